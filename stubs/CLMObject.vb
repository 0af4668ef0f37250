' Stand-in for the web-page editor's wrapper of one object on a page (LMHypKernelWrp11.CLMObject),
' and for the kernel's enumeration of form action types.
Namespace LMHypKernelWrp11

    Public Class CLMObject
        Public objectname As String
        Public dllname As String
        Public w As Integer
        Public h As Integer
        Public PublishOnInternet As Boolean = True

        Private ReadOnly m_kernel As CLMKernel
        Private m_events As String() = {}
        Private m_eventsdesc As String() = {}
        Private m_actions As String() = {}
        Private m_actionsdesc As String() = {}

        Public Sub New(ByVal kernel As CLMKernel, ByVal name As String, ByVal dll As String)
            m_kernel = kernel
            objectname = name
            dllname = dll
        End Sub

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub

        Public Sub GetEventsName(ByRef names As String())
            names = m_events
        End Sub

        Public Sub GetEventsDescription(ByRef descs As String())
            descs = m_eventsdesc
        End Sub

        Public Sub SetEventsNameDescription(ByVal names As String(), ByVal descs As String())
            m_events = names
            m_eventsdesc = descs
        End Sub

        Public Sub GetActionsName(ByRef names As String())
            names = m_actions
        End Sub

        Public Sub GetActionsDescription(ByRef descs As String())
            descs = m_actionsdesc
        End Sub

        Public Sub SetActionsNameDescription(ByVal names As String(), ByVal descs As String())
            m_actions = names
            m_actionsdesc = descs
        End Sub
    End Class

End Namespace

Namespace LMHypKernelWrp11.CLM.HypKernel

    Public Enum ActionTypeEnum
        amt_dalsatix = 0
        amt_email = 1
        amt_url = 2
        amt_javascript = 3
    End Enum

End Namespace
