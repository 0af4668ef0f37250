' Stand-in for the web-page editor's kernel (LMHypKernelWrp11.CLMKernel): it holds the page's
' objects by name, the page's version, the undo steps and the names of the published pages.
Namespace LMHypKernelWrp11

    Public Class CLMKernel
        ' The version of this kernel: the one written into a new page.
        Public Const KernelVersion As String = "8.0.0.22"

        ' The host's settings.
        Public WebPath As String = ""
        Public ApplicationLanguage As String = "en-US"
        Public CurrentPageFilename As String = ""
        ' The version written in the page file being read; the kernel's own for a new page.
        Public PageVersion As String = KernelVersion
        ' One snapshot of the object's saved state per undo step.
        Public ReadOnly UndoSteps As New List(Of String)

        Private ReadOnly m_names As New List(Of String)
        Private ReadOnly m_objects As New Dictionary(Of String, CLMObject)
        Friend ReadOnly m_manage As New Dictionary(Of String, KernelManageObject.CLMManageObject)

        Public Sub New()
            ' Element 0 is the page itself, an object that no plug-in manages.
            AddObject(New CLMObject(Me, "Page", "PAGE"), Nothing)
        End Sub

        Public Sub AddObject(ByVal obj As CLMObject, ByVal manage As KernelManageObject.CLMManageObject)
            m_names.Add(obj.objectname)
            m_objects(obj.objectname) = obj
            m_manage(obj.objectname) = manage
        End Sub

        Public Sub GetAppliactionLanguage(ByRef lang As String)
            lang = ApplicationLanguage
        End Sub

        Public Sub PushUndoModifyObject(ByVal obj As CLMObject, ByVal grouped As Boolean)
            Dim fio As New KernFileIO.KernFileIO()
            Dim manage As KernelManageObject.CLMManageObject = Nothing
            If m_manage.TryGetValue(obj.objectname, manage) AndAlso manage IsNot Nothing Then manage.Save(fio)
            UndoSteps.Add(obj.objectname & ":" & String.Join("|", fio.Lines))
        End Sub

        Public Function GetCurrentPageFilename() As String
            Return CurrentPageFilename
        End Function

        Public Sub GetListObjectName(ByRef names As String())
            names = m_names.ToArray()
        End Sub

        Public Sub GetObjectFromName(ByVal name As String, ByRef obj As CLMObject)
            obj = Nothing
            m_objects.TryGetValue(name, obj)
        End Sub

        ' A page file gives its published .html in the web folder; a URL stays as it is.
        Public Sub GetExportName(ByVal page As String, ByRef exported As String)
            If page.Contains("://") Then
                exported = page
            Else
                exported = Path.Combine(WebPath, Path.GetFileNameWithoutExtension(page) & ".html")
            End If
        End Sub

        ' A path under the web folder made relative to it with "/"; anything else unchanged.
        Public Function FileToRelatifPathWeb(ByVal filepath As String) As String
            Dim root As String = WebPath.TrimEnd("/"c, "\"c) & Path.DirectorySeparatorChar
            If WebPath = "" OrElse Not filepath.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then Return filepath
            Return filepath.Substring(root.Length).Replace("\", "/")
        End Function

        Public Function GetCurPageVersion() As Double
            Return VersionStringToDouble(PageVersion)
        End Function

        ' "a.b.c.d" as a Double that orders versions: each part counts up to 999.
        Public Function VersionStringToDouble(ByVal version As String) As Double
            Dim result As Double = 0
            For Each part As String In version.Split("."c)
                result = result * 1000 + CDbl(part)
            Next
            Return result
        End Function
    End Class

End Namespace
