' Stand-ins for the web-page editor's shared user interface (LMWebCreatorKernelRes11): its look for
' a panel, its URL and page chooser dialogs, and the options and position tabs that it shows beside
' an object's own tab.
Imports LMHypKernelWrp11

Namespace LMWebCreatorKernelRes11

    Public Module VBHelpers
        ' The editor's look for a panel: the stand-in keeps the controls as they are.
        Public Sub LMInitControls(ByVal controls As Control.ControlCollection)
        End Sub
    End Module

    ' A dialog with one text box, OK and Cancel.
    Public Class TextDialog
        Inherits Form

        Protected ReadOnly Box As New TextBox With {.Left = 10, .Top = 10, .Width = 300}

        Public Sub New(ByVal title As String)
            Dim ok As New Button With {.Text = "OK", .Left = 150, .Top = 40, .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Text = "Cancel", .Left = 235, .Top = 40, .DialogResult = DialogResult.Cancel}
            Text = title
            ClientSize = New Size(320, 75)
            Controls.AddRange(New Control() {Box, ok, cancel})
            AcceptButton = ok
            CancelButton = cancel
        End Sub
    End Class

    Public Class FormURL
        Inherits TextDialog

        Public ReadOnly txtURL As TextBox = Box

        Public Sub New(ByVal kernel As CLMKernel)
            MyBase.New("URL")
        End Sub
    End Class

    Public Class FormPageChooser
        Inherits TextDialog

        Public Sub New()
            MyBase.New("Page")
        End Sub

        Public Property PageName() As String
            Get
                Return Box.Text
            End Get
            Set(ByVal value As String)
                Box.Text = value
            End Set
        End Property
    End Class

    ' The editor's options tab: the object's name and abbreviation.
    Public Class TabOptions
        Inherits Label

        Public Sub Init(ByVal obj As CLMObject, ByVal abbreviation As String)
            Text = obj.objectname & " (" & abbreviation & ")"
        End Sub
    End Class

    ' The editor's position tab: which of the nine position settings the object allows.
    Public Class TabPosition
        Inherits Label

        Public Sub InitTP(ByVal obj As CLMObject, ParamArray allowed As Boolean())
            Text = obj.objectname & ": " & String.Join(" ", Array.ConvertAll(allowed, Function(b) If(b, "1", "0")))
        End Sub
    End Class

End Namespace
