' The editor's part, done over the stand-ins in stubs/: a page of forms and their fields, in one
' window that shows, saves, publishes and duplicates the forms.
' Usage: ObteTiaExample PAGEFILE WEBFOLDER [NAME=KIND[:KEY] ...]   (KIND: text, file, submit, params)
Imports LMHypKernelWrp11
Imports LMFField
Imports LMWebCreatorKernelRes11

Module Program
    ''' <summary>
    ''' Exits with code 2 unless both a page file and a web folder are given.
    ''' </summary>
    Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: ObteTiaExample PAGEFILE WEBFOLDER [NAME=KIND[:KEY] ...]")
            Environment.Exit(2)
        End If
        ' As the editor does, a plug-in's error is shown, and the window stays.
        AddHandler Application.ThreadException, Sub(s, e) MsgBox(e.Exception.Message, MsgBoxStyle.Critical)
        Application.Run(New HostWindow(args(0), args(1), args.Skip(2)))
    End Sub
End Module

''' <summary>
''' Forms and the list box items stay in the same order, so a list index also indexes forms; only
''' AddForm appends to either.
''' </summary>
Class HostWindow
    Inherits Form

    ReadOnly kernel As New CLMKernel
    ReadOnly forms As New List(Of OBJForm)
    ReadOnly pageFile As String
    ReadOnly list As New ListBox With {.Bounds = New Rectangle(10, 10, 120, 160)}
    ReadOnly canvas As New PictureBox With {.Bounds = New Rectangle(10, 180, 120, 100), .BorderStyle = BorderStyle.FixedSingle}
    ReadOnly thumbnail As New PictureBox With {.Bounds = New Rectangle(10, 290, 48, 48), .BorderStyle = BorderStyle.FixedSingle}
    ReadOnly tabs As New TabControl With {.Bounds = New Rectangle(140, 10, 440, 440)}
    ReadOnly formTab As New TabPage("Form")
    ReadOnly options As New TabOptions With {.Dock = DockStyle.Fill}
    ReadOnly position As New TabPosition With {.Dock = DockStyle.Fill}
    ReadOnly grid As New PropertyGrid With {.Bounds = New Rectangle(590, 10, 240, 440)}
    ReadOnly status As New Label With {.Bounds = New Rectangle(10, 495, 820, 20)}

    ''' <summary>
    ''' A page file holds a version string, then for each form a marker, its name and whatever the
    ''' form's Load reads; the loop below stops only when LoadStringW throws EndOfStreamException
    ''' past the last string.
    ''' </summary>
    Sub New(ByVal page As String, ByVal web As String, ByVal fields As IEnumerable(Of String))
        pageFile = page
        kernel.WebPath = web
        kernel.CurrentPageFilename = page
        LMWebCreatorCommon.Context.AppCtx.Config.Features.CaptchaEnabled = True
        If File.Exists(page) Then
            Dim fio As New KernFileIO.KernFileIO(page, False)
            Dim marker As String = "", name As String = ""
            fio.LoadStringW(kernel.PageVersion)
            Try
                Do
                    fio.LoadStringW(marker)
                    fio.LoadStringW(name)
                    AddForm(name).Load(fio)
                Loop
            Catch ex As EndOfStreamException
            End Try
        Else
            ' A missing page starts with one form, so forms(0) exists for the field owner and for
            ' the first selection.
            AddForm("Form1")
        End If
        Dim kinds As New Dictionary(Of String, OBJFField.EFormType) From {
            {"text", OBJFField.EFormType.eText}, {"file", OBJFField.EFormType.eFile},
            {"submit", OBJFField.EFormType.eSubmitPOP}, {"params", OBJFField.EFormType.eSubmitParams}}
        For Each spec As String In fields
            ' "Cv=file:k1" gives parts {"Cv","file:k1"} and kind {"file","k1"}: variable Cv, type
            ' eFile, key k1; "Name=text" leaves the key empty, and a KIND not in kinds throws
            ' KeyNotFoundException.
            Dim parts = spec.Split("="c), kind = parts(1).Split(":"c)
            ' Every command-line field belongs to the first form.
            Dim field As New OBJFField With {.m_Variable = parts(0), .m_type = kinds(kind(0)), .m_OwnerForm = forms(0).ObjectName}
            If kind.Length > 1 Then field.m_privatekey = kind(1)
            ' The field is registered in the kernel with itself as the managed object, so name
            ' lookups through the kernel find it.
            field.Init(New CLMObject(kernel, parts(0), "LMFFIELD.DLL"))
            kernel.AddObject(field.m_objectwrp, field)
        Next

        Text = "ObteTia - " & page
        ClientSize = New Size(840, 520)
        tabs.TabPages.Add(formTab)
        tabs.TabPages.Add("Options")
        tabs.TabPages.Add("Position")
        tabs.TabPages(1).Controls.Add(options)
        tabs.TabPages(2).Controls.Add(position)
        Controls.AddRange(New Control() {list, canvas, thumbnail, tabs, grid, status,
            NewButton("Save", 140, AddressOf Save), NewButton("Publish", 230, AddressOf Publish),
            NewButton("Duplicate", 320, AddressOf Duplicate)})
        AddHandler list.SelectedIndexChanged, Sub() ShowForm(forms(list.SelectedIndex))
        AddHandler canvas.Paint, Sub(s, e) Selected.Draw(e.Graphics, 10, 10, Selected.m_objectwrp.w, Selected.m_objectwrp.h)
        AddHandler thumbnail.Paint, Sub(s, e) Selected.DrawThumbnail(e.Graphics, thumbnail.Width, thumbnail.Height)
        ' Set after the handlers are attached, so the change event shows the first form.
        list.SelectedIndex = 0
    End Sub

    ReadOnly Property Selected() As OBJForm
        Get
            ' No selection gives -1; Math.Max maps it to the first form, so paint events always
            ' have one.
            Return forms(Math.Max(list.SelectedIndex, 0))
        End Get
    End Property

    Function NewButton(ByVal caption As String, ByVal x As Integer, ByVal click As Action) As Button
        Dim button As New Button With {.Text = caption, .Bounds = New Rectangle(x, 460, 80, 26)}
        AddHandler button.Click, Sub() click()
        Return button
    End Function

    ''' <summary>
    ''' The form's default size goes into the wrapper before the form is registered and given that
    ''' wrapper.
    ''' </summary>
    Function AddForm(ByVal name As String) As OBJForm
        Dim form As New OBJForm
        Dim wrp As New CLMObject(kernel, name, "OBTETIA.DLL")
        form.GetDefaultWH(wrp.w, wrp.h)
        kernel.AddObject(wrp, form)
        form.Init(wrp)
        forms.Add(form)
        list.Items.Add(name)
        Return form
    End Function

    Sub ShowForm(ByVal form As OBJForm)
        form.ShowTabElement(formTab)
        form.SetTabOptions(options)
        form.SetTabPosition(position)
        grid.SelectedObject = form.GetPropertyClass()
        status.Text = form.GetPresetName() & " " & form.ObjectName & ": " & form.GetInfo()
        ' Both boxes repaint through Selected, which is this form by now.
        canvas.Invalidate()
        thumbnail.Invalidate()
    End Sub

    ''' <summary>
    ''' Mirrors the constructor's read: the version, then marker, name and form data for each form;
    ''' the version written is the kernel's own, not the one read from the page.
    ''' </summary>
    Sub Save()
        Dim fio As New KernFileIO.KernFileIO(pageFile, True)
        fio.WriteString(CLMKernel.KernelVersion)
        For Each form In forms
            fio.WriteString(form.SetPageMarkerTag())
            fio.WriteString(form.ObjectName)
            form.Save(fio)
        Next
        fio.Close()
        status.Text = "Saved " & pageFile
    End Sub

    Sub Publish()
        Dim exported As String = ""
        kernel.GetExportName(pageFile, exported)
        Dim html As New KernFileIO.KernFileIO(exported, True), js As New KernFileIO.KernFileIO(Path.ChangeExtension(exported, ".js"), True)
        ' For each form: HTML layout, then script, then the pre and next script hooks, which get
        ' both files; empty strings and 0 fill the other arguments.
        For Each form In forms
            form.ExportHTMLLayoutObjectPre(html, "", "", "", "", 0)
            form.ExportToDHTML(js, "", "")
            form.ExportDHTMLOtherScriptPre(html, 0, js)
            form.ExportDHTMLOtherScriptNext(html, 0, js)
        Next
        html.Close()
        js.Close()
        status.Text = "Published " & exported
    End Sub

    Sub Duplicate()
        ' With Form1 and Form3, n starts at 3, Form3 is taken, so the copy is named Form4.
        Dim n As Integer = forms.Count + 1
        Do While forms.Exists(Function(f) f.ObjectName = "Form" & n)
            n += 1
        Loop
        ' Selected is read after AddForm, which leaves the selection alone, so the copy comes from
        ' the form that is still selected.
        AddForm("Form" & n).CopyFrom(Selected)
        ' Selecting the new entry fires the change handler, which shows the copy.
        list.SelectedIndex = forms.Count - 1
    End Sub
End Class
