' Stand-in for the editor's form-field plug-in (LMFField.OBJFField): a field of a form on the page,
' which writes its input element and its line of page script when the form is published.
Imports LMHypKernelWrp11

Namespace LMFField

    Public Class OBJFField
        Inherits KernelManageObject.CLMManageObject

        Public Enum EFormType
            eText
            eFile
            eSubmitPOP
            eSubmitParams
        End Enum

        Public m_type As EFormType
        Public m_OwnerForm As String = ""
        Public m_Variable As String = ""
        Public m_privatekey As String = ""

        Public ReadOnly Property m_objectwrp() As CLMObject
            Get
                Return CType(m_privateobjectwrp, CLMObject)
            End Get
        End Property

        Public Overrides ReadOnly Property ObjectName() As String
            Get
                Return m_objectwrp.objectname
            End Get
        End Property

        Public Sub FormFieldExportHTMLLayout(ByVal fio As KernFileIO.KernFileIO, ByVal form As String)
            Dim kind As String = "text"
            If m_type = EFormType.eFile Then
                kind = "file"
            ElseIf m_type <> EFormType.eText Then
                kind = "submit"
            End If
            fio.WriteString("<input type='" & kind & "' id='" & ObjectName & "' name='" & m_Variable & "' form='" & form & "'>")
        End Sub

        Public Sub FormFieldExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal base As String, ByVal form As String)
            fio.WriteString("FormFieldBind('" & form & "','" & ObjectName & "','" & base & "');")
        End Sub
    End Class

End Namespace
