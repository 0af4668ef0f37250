' Stand-in for the web-page editor's plug-in object model (KernelManageObject and KernManage):
' the base class of every plug-in object, the base of their property classes, and the lookup of
' the plug-in object behind a name.
Imports System.ComponentModel
Imports LMHypKernelWrp11

Namespace KernelManageObject

    Public MustInherit Class CLMManageObject
        ' One tab control per dllname, shared by all objects and reused for each of them.
        Public Shared m_tabelems As New Dictionary(Of String, Control)

        Public m_privateobjectwrp As Object
        Public IsVirtual As Boolean

        Public Overridable ReadOnly Property ObjectName() As String
            Get
                Return ""
            End Get
        End Property

        Public Overridable Sub Init(ByVal objet As Object)
            m_privateobjectwrp = objet
        End Sub

        Public Overridable Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function SetPageMarkerTag() As String
            Return ""
        End Function

        Public Overridable Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Function ExportDHTMLOtherScriptPre(ByVal fio As KernFileIO.KernFileIO, ByVal zindex As Integer, ByVal fiojs As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
            Return True
        End Function

        Public Overridable Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
            Return True
        End Function

        Public Overridable Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
            Return True
        End Function

        Public Overridable Function ExportDHTMLOtherScriptNext(ByVal fio As KernFileIO.KernFileIO, ByVal zindex As Integer, ByVal fiojs As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function GetPresetName() As String
            Return ""
        End Function

        Public Overridable Function GetPropertyClass() As Object
            Return Nothing
        End Function

        Public Overridable Function GetInfo() As String
            Return ""
        End Function

        Public Overridable Sub ShowTabElement(ByVal tab As TabPage)
        End Sub

        Public Overridable Sub SetTabOptions(ByVal tab As Object)
        End Sub

        Public Overridable Sub SetTabPosition(ByVal tab As Object)
        End Sub

        Public Overridable Sub CopyFrom(ByVal obj As CLMManageObject)
        End Sub

        Public Overridable Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        End Sub

        Public Overridable Function WantLink() As Integer
            Return 1
        End Function

        Public Overridable Function WantDefaultMouseEvents() As Boolean
            Return True
        End Function

        Public Overridable Function WantDefaultVisualActions() As Boolean
            Return True
        End Function

        Public Overridable Function WantDefaultControlBarActions() As Boolean
            Return True
        End Function

        Public Overridable Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        End Sub
    End Class

    ' The properties that the editor's property panel shows for every object, read from its wrapper.
    Public Class ClassBasePropertiesObject
        Private m_obj As CLMObject

        Public Sub SetObjectBase(ByVal obj As CLMObject)
            m_obj = obj
        End Sub

        Public ReadOnly Property Maximize() As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property Width() As Integer
            Get
                Return m_obj.w
            End Get
        End Property

        Public ReadOnly Property Height() As Integer
            Get
                Return m_obj.h
            End Get
        End Property

        Public ReadOnly Property Visible() As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property Delai_App() As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property Delai_DisApp() As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property Effect() As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property Link() As CLink
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ToolTip() As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property RollOver() As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property Event_Action() As String
            Get
                Return ""
            End Get
        End Property
    End Class

    ' An object's link.
    Public Class CLink
    End Class

    ' A property category named by its key.
    Public Class GlobalizedCategory
        Inherits CategoryAttribute

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub
    End Class

End Namespace

Namespace KernManage

    Public Class CKernelManage
        ' The plug-in object behind a name, Nothing for the page itself.
        Public Function GetManageObjectFromName(ByVal kernel As CLMKernel, ByVal name As String) As KernelManageObject.CLMManageObject
            Dim manage As KernelManageObject.CLMManageObject = Nothing
            kernel.m_manage.TryGetValue(name, manage)
            Return manage
        End Function
    End Class

End Namespace
