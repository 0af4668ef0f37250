' Stand-in for the web-page editor's file writer and reader (KernFileIO.KernFileIO): a page file,
' or memory, written and read one string a line at a time.
Namespace KernFileIO

    Public Class KernFileIO
        Public ReadOnly Lines As New List(Of String)
        Private ReadOnly m_path As String
        Private m_pos As Integer

        ' In memory.
        Public Sub New()
        End Sub

        ' A file: read from the start, or written anew when Close is called.
        Public Sub New(ByVal filepath As String, ByVal write As Boolean)
            If write Then
                m_path = filepath
            Else
                Lines.AddRange(File.ReadAllLines(filepath))
            End If
        End Sub

        Public Sub WriteString(ByVal str As String)
            Lines.Add(str)
        End Sub

        ' Throws EndOfStreamException past the last string.
        Public Sub LoadStringW(ByRef str As String)
            If m_pos >= Lines.Count Then Throw New EndOfStreamException()
            str = Lines(m_pos)
            m_pos += 1
        End Sub

        Public Sub Close()
            If m_path IsNot Nothing Then File.WriteAllLines(m_path, Lines)
        End Sub
    End Class

End Namespace
