' The host's part in the tests: a page of the kernel holding forms and form fields.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Host
    Function NewForm(ByVal kernel As CLMKernel, ByVal name As String) As OBJForm
        Dim wrp As New CLMObject(kernel, name, "OBTETIA.DLL") With {.w = 48, .h = 48}
        Dim form As New OBJForm
        kernel.AddObject(wrp, form)
        form.Init(wrp)
        Return form
    End Function

    Function AddField(ByVal kernel As CLMKernel, ByVal name As String, ByVal type As OBJFField.EFormType, ByVal owner As String) As OBJFField
        Dim wrp As New CLMObject(kernel, name, "LMFFIELD.DLL")
        Dim field As New OBJFField With {.m_type = type, .m_OwnerForm = owner, .m_Variable = name.ToLower, .m_privatekey = "key-" & name}
        field.Init(wrp)
        kernel.AddObject(wrp, field)
        Return field
    End Function

    Function Saved(ByVal form As OBJForm) As String
        Dim fio As New KernFileIO.KernFileIO()
        form.Save(fio)
        Return String.Join("|", fio.Lines)
    End Function

    Function Strings(ByVal ParamArray values As String()) As KernFileIO.KernFileIO
        Dim fio As New KernFileIO.KernFileIO()
        fio.Lines.AddRange(values)
        Return fio
    End Function
End Module

Friend Module TabHost
    ' The form's tab as the host shows it: in a TabPage of a shown window, a new tab control each time.
    Function ShowTab(ByVal form As OBJForm) As TabForm
        KernelManageObject.CLMManageObject.m_tabelems.Clear()
        Dim window As New Form, tabs As New TabControl With {.Dock = DockStyle.Fill}, page As New TabPage
        tabs.TabPages.Add(page)
        window.Controls.Add(tabs)
        form.ShowTabElement(page)
        window.Show()
        Return CType(page.Controls(0), TabForm)
    End Function

    Sub Key(ByVal control As Control, ByVal pressed As Keys)
        Raise(control, "OnKeyUp", New KeyEventArgs(pressed))
    End Sub

    Sub Leave(ByVal control As Control)
        Raise(control, "OnLostFocus", EventArgs.Empty)
    End Sub

    Private Sub Raise(ByVal control As Control, ByVal method As String, ByVal args As EventArgs)
        GetType(Control).InvokeMember(method, Reflection.BindingFlags.InvokeMethod Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, control, {args})
    End Sub
End Module

Friend Module DialogHost
    ' Answers the modal dialogs that the code opens: one step a tick, each step may open the next dialog.
    Sub Answer(ByVal ParamArray steps As Action())
        If steps.Length = 0 Then Return
        Dim timer As New Timer With {.Interval = 400}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   Answer(steps.Skip(1).ToArray())
                                   steps(0)()
                               End Sub
        timer.Start()
    End Sub

    Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ' Answers the save dialog as a user does: the path in its file name box, then its Save button.
    Sub SaveAs(ByVal path As String)
        Dim all = Descendants(Opened(Of Form)())
        all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
        all.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
    End Sub

    Sub Click(ByVal caption As String)
        Descendants(Opened(Of Form)()).OfType(Of Button).First(Function(b) b.Text = caption).PerformClick()
    End Sub

    Private Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ' Closes the message box opened last and returns its text.
    Function CloseMessage() As String
        Dim box = Opened(Of Form)()
        Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
        box.DialogResult = DialogResult.OK
        Return text
    End Function
End Module
