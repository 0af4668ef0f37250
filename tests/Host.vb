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
