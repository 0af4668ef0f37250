' Edits where a form object sends its data: an e-mail, URL or JavaScript action, or the DALSATIX
' type with its recipient, subject, return URL, serial and e-mail fields. Init copies the OBJForm
' values into the controls through FillFormTab and only then marks itself ready, so the handlers
' ignore the radio changes that this filling raises. After that, each radio choice or committed
' text edit calls PushUndoModifyObject on the kernel, writes the value into the shared OBJForm,
' and reruns ValidateObjForm, which rewrites TextError with any missing-field messages. Text boxes
' commit on Enter or lost focus and revert to the stored value on Escape.
Imports LMHypKernelWrp11.CLM.HypKernel

Public Class TabForm
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The wrapped object passed to every PushUndoModifyObject call; Reset can replace it.
    ''' </summary>
    Public m_objwrp As LMHypKernelWrp11.CLMObject
    ''' <summary>
    ''' Shared model that every handler reads and writes; the controls only mirror it.
    ''' </summary>
    Public m_form As OBJForm
    ''' <summary>
    ''' Taken from the object in the constructor and kept as is by Reset, even when Reset is given
    ''' another object.
    ''' </summary>
    Public m_kernel As LMHypKernelWrp11.CLMKernel
    ''' <summary>
    ''' Language and sub-language codes, split from the kernel's application language in the
    ''' constructor.
    ''' </summary>
    Public lang As String
    Public slang As String

    ''' <summary>
    ''' Stays False until FillFormTab has run, so the radio handlers skip the Checked changes made
    ''' while filling.
    ''' </summary>
    Dim m_blnInitDone As Boolean = False

    ''' <summary>
    ''' Messages come from the "ObteTia.strings" resources in this assembly. GetString returns
    ''' Nothing for a missing key, and the &amp; concatenations below treat that as an empty string.
    ''' </summary>
    Dim ResMan As System.Resources.ResourceManager = New System.Resources.ResourceManager("ObteTia.strings", Me.GetType().Assembly)

    Public Sub New(objmanage As OBJForm, obj As LMHypKernelWrp11.CLMObject)

        m_form = objmanage
        m_objwrp = obj
        ' The kernel is fetched first because the language lookup below needs it.
        m_objwrp.GetKernel(m_kernel)
        Dim languages() As String
        Dim l As String
        m_kernel.GetAppliactionLanguage(l)
        ' The language must contain a hyphen: "es-ES" gives lang "es" and slang "ES", and a value
        ' without one leaves no second element for slang.
        languages = l.Split("-")
        lang = languages(0)
        slang = languages(1)
        InitializeComponent()

        ' Runs after InitializeComponent so that the designer-created controls already exist in
        ' Controls.
        LMWebCreatorKernelRes11.VBHelpers.LMInitControls(Controls)


    End Sub

    ''' <summary>
    ''' Splits "text  [assoc]" into its parts: for "ab  [cd]", "[" is at 5, so value is the first 2
    ''' characters, "ab", and associate is the 2 characters between "[" and the last "]", "cd". Two
    ''' characters are taken as the separator before "[". With no "[", value is the whole string and
    ''' associate is empty.
    ''' </summary>
    Private Sub GetValueAndAssociateFromString(str As String, ByRef value As String, ByRef associate As String)
        Dim pos As Integer
        Dim posjustend As Integer
        value = str
        associate = ""
        pos = InStr(value, "[")
        If pos > 0 Then
            posjustend = InStrRev(value, "]")
            value = Mid(str, 1, pos - 3)
            associate = Mid(str, pos + 1, posjustend - pos - 1)

        End If
    End Sub
    ''' <summary>
    ''' Called after every edit and Escape; it rebuilds TextError from the model alone, so the box
    ''' reflects stored values, not what is being typed.
    ''' </summary>
    Public Sub ValidateObjForm()

        TextError.Clear()
        ' Any action type above zero with an empty action shows only this message and skips the
        ' checks below.
        If m_form.m_actionType > 0 And m_form.m_Action = "" Then
            TextError.Text = ResMan.GetString("RES_GENERAL_EMPTY_ACTION")
            Exit Sub
        End If

        ' The DALSATIX type gathers every missing field, one message per line, instead of stopping
        ' at the first.
        If m_form.m_actionType = ActionTypeEnum.amt_dalsatix Then
            Dim str As String = ""
            If m_form.m_to = "" Then
                str = str & ResMan.GetString("RES_GENERAL_EMPTY_EMAIL") & vbCrLf
            End If

            If m_form.m_subject = "" Then
                str = str & ResMan.GetString("RES_GENERAL_EMPTY_SUBJECT") & vbCrLf
            End If

            If m_form.m_SerialSecurity = "" Then
                str = str & ResMan.GetString("RES_GENERAL_EMPTY_SERIAL_SECURITY") & vbCrLf
            End If

            If m_form.m_EmailSecurity = "" Then
                str = str & ResMan.GetString("RES_GENERAL_EMPTY_EMAIL_SECURITY") & vbCrLf
            End If

            TextError.Text = str

        End If

    End Sub
    ''' <summary>
    ''' Runs once until Reset clears the flag; later calls return at once.
    ''' </summary>
    Public Sub Init()

        If m_blnInitDone Then Exit Sub

        FillFormTab()

        ' When the feature is off in the app configuration, the generate button is hidden and its
        ' dialog can't be opened.
        If Not LMWebCreatorCommon.Context.AppCtx.Config.Features.CaptchaEnabled Then
            butGenerate.Visible = False
        End If

        Me.BringToFront()

        ' Set last, after the controls are filled, so the radio handlers raised by FillFormTab
        ' don't push undo entries or change the action type.
        m_blnInitDone = True

    End Sub
    ''' <summary>
    ''' Points the control at another form object and refills it; the kernel from construction is
    ''' kept.
    ''' </summary>
    Public Sub Reset(objmanage As OBJForm, obj As LMHypKernelWrp11.CLMObject)

        m_blnInitDone = False
        m_form = objmanage
        m_objwrp = obj
        Init()

    End Sub

    ''' <summary>
    ''' Picks the radio, labels and panel for the stored action type; a type matching no case leaves
    ''' the controls as they are.
    ''' </summary>
    Private Sub FillFormTab()

        Select Case m_form.m_actionType
            Case ActionTypeEnum.amt_dalsatix
                RadioDALSATIX.Checked = True
                LabelEmail.Visible = False
                LabelJavascript.Visible = False
                LabelURL.Visible = False
                Panel2.Visible = False
                panDALSATIX.Visible = True
                txtTo.Text = m_form.m_to
                txtSubject.Text = m_form.m_subject
                txtUrl.Text = m_form.m_urlback
                txtSerialRegistered.Text = m_form.m_SerialSecurity
                ' An empty serial is filled from the core context and written into the model
                ' directly, with no undo entry.
                If txtSerialRegistered.Text = "" Then
                    txtSerialRegistered.Text = LMWebCreatorCommon.Context.CoreCtx.SerialNumber
                    m_form.m_SerialSecurity = LMWebCreatorCommon.Context.CoreCtx.SerialNumber
                End If
                txtEmailRegistered.Text = m_form.m_EmailSecurity
            Case ActionTypeEnum.amt_email
                RadioEMail.Checked = True
                LabelEmail.Visible = True
                LabelJavascript.Visible = False
                LabelURL.Visible = False
                ' The box holds the address without "mailto:"; TextAction_LostFocus puts the
                ' prefix back on commit.
                TextAction.Text = ActionWithoutPrefix("mailto:")
                Panel2.Visible = True
                panDALSATIX.Visible = False
            Case ActionTypeEnum.amt_url
                RadioURL.Checked = True
                LabelEmail.Visible = False
                LabelJavascript.Visible = False
                LabelURL.Visible = True
                TextAction.Text = m_form.m_Action
                Panel2.Visible = True
                panDALSATIX.Visible = False

            Case ActionTypeEnum.amt_javascript
                RadioJavascript.Checked = True
                LabelEmail.Visible = False
                LabelJavascript.Visible = True
                LabelURL.Visible = False
                TextAction.Text = ActionWithoutPrefix("javascript:")
                Panel2.Visible = True
                panDALSATIX.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' The action as the box shows it: the part after the prefix, or the whole action when it has none.
    ''' </summary>
    Private Function ActionWithoutPrefix(prefix As String) As String
        ' InStr finds the prefix anywhere, and text before it is dropped: "mailto:a@b" gives pos
        ' 1, so the result starts at character 8, "a@b".
        Dim pos = InStr(m_form.m_Action, prefix)
        Return If(pos = 0, m_form.m_Action, Mid(m_form.m_Action, pos + prefix.Length))
    End Function

    'TAB RadioButtons
    Private Sub RadioEMail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioEMail.CheckedChanged

        ' CheckedChanged also fires for the button being cleared, so the layout is set either way,
        ' but the undo entry and type change only happen below when this button is the one
        ' checked.
        If Not (m_blnInitDone) Then
            Exit Sub
        End If

        LabelEmail.Visible = True
        LabelJavascript.Visible = False
        LabelURL.Visible = False
        Panel2.Visible = True
        panDALSATIX.Visible = False

        If RadioEMail.Checked = True Then
            ' Each change to m_form in this control is preceded by an undo push on the kernel.
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_actionType = ActionTypeEnum.amt_email
            ValidateObjForm()
        End If

    End Sub
    Private Sub RadioURL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioURL.CheckedChanged

        If Not (m_blnInitDone) Then
            Exit Sub
        End If

        LabelEmail.Visible = False
        LabelJavascript.Visible = False
        LabelURL.Visible = True
        Panel2.Visible = True
        panDALSATIX.Visible = False

        If RadioURL.Checked = True Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_actionType = ActionTypeEnum.amt_url
            ValidateObjForm()
        End If

    End Sub
    Private Sub RadioJavascript_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioJavascript.CheckedChanged

        If Not (m_blnInitDone) Then
            Exit Sub
        End If

        LabelEmail.Visible = False
        LabelJavascript.Visible = True
        LabelURL.Visible = False
        Panel2.Visible = True
        panDALSATIX.Visible = False

        If RadioJavascript.Checked = True Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_actionType = ActionTypeEnum.amt_javascript
            ValidateObjForm()
        End If

    End Sub
    Private Sub RadioDALSATIX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioDALSATIX.CheckedChanged

        If Not (m_blnInitDone) Then
            Exit Sub
        End If

        LabelEmail.Visible = False
        LabelJavascript.Visible = False
        LabelURL.Visible = False
        Panel2.Visible = False
        panDALSATIX.Visible = True

        If RadioDALSATIX.Checked = True Then
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_actionType = ActionTypeEnum.amt_dalsatix
            ValidateObjForm()
        End If

    End Sub
    ''' <summary>
    ''' Shows the e-mail warning text in a message box, with the control's Text as its title.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        MsgBox(ResMan.GetString("RES_WARNING_EMAIL"), MsgBoxStyle.Exclamation, Text)
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Opens the license warning link through the shell.
        Process.Start(LMObjectsFactoryCommon.links.DATAFORM_WarningLicense)
    End Sub
    ''' <summary>
    ''' Clears the return URL in the model and in the box together, as one undoable step.
    ''' </summary>
    Private Sub butDelLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelLink.Click

        m_kernel.PushUndoModifyObject(m_objwrp, False)
        m_form.m_urlback = ""
        txtUrl.Text = ""
        ValidateObjForm()

    End Sub

    'TAB TextBox
    Private Sub txtTo_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTo.KeyUp

        ' Enter commits through the LostFocus handler; the handlers don't use their arguments, so
        ' Nothing is passed.
        If e.KeyCode = Keys.Enter Then
            txtTo_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            ' Escape throws away the typed text, puts back the stored value and moves the caret to
            ' its end.
            txtTo.Text = m_form.m_to
            txtTo.SelectionStart = txtTo.Text.Length
            ValidateObjForm()
        End If

    End Sub
    Private Sub txtTo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTo.LostFocus
        Try
            ' Nothing is pushed to undo when the text already matches the model, so leaving an
            ' unchanged box adds no undo entry.
            If m_form.m_to = txtTo.Text Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_to = txtTo.Text
            ValidateObjForm()
        Catch
        End Try
    End Sub

    Private Sub txtSubject_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSubject.KeyUp

        ' Same Enter-commits, Escape-reverts pattern as txtTo, for the subject.
        If e.KeyCode = Keys.Enter Then
            txtSubject_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            txtSubject.Text = m_form.m_subject
            txtSubject.SelectionStart = txtSubject.Text.Length
            ValidateObjForm()
        End If

    End Sub
    Private Sub txtSubject_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.LostFocus
        Try
            If m_form.m_subject = txtSubject.Text Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_subject = txtSubject.Text
            ValidateObjForm()
        Catch
        End Try
    End Sub

    Private Sub txtUrl_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrl.KeyUp

        ' Same pattern for the return URL.
        If e.KeyCode = Keys.Enter Then
            txtUrl_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            txtUrl.Text = m_form.m_urlback
            txtUrl.SelectionStart = txtUrl.Text.Length
            ValidateObjForm()
        End If

    End Sub
    Private Sub txtUrl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrl.LostFocus
        Try
            If m_form.m_urlback = txtUrl.Text Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_urlback = txtUrl.Text
            ValidateObjForm()
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Same pattern for the serial; an emptied serial is stored as empty and is refilled only by a
    ''' later FillFormTab.
    ''' </summary>
    Private Sub txtSerialRegistered_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSerialRegistered.KeyUp
        If e.KeyCode = Keys.Enter Then
            txtSerialRegistered_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            txtSerialRegistered.Text = m_form.m_SerialSecurity
            txtSerialRegistered.SelectionStart = txtSerialRegistered.Text.Length
            ValidateObjForm()
        End If

    End Sub
    Private Sub txtSerialRegistered_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerialRegistered.LostFocus
        Try
            If m_form.m_SerialSecurity = txtSerialRegistered.Text Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_SerialSecurity = txtSerialRegistered.Text
            ValidateObjForm()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the registered e-mail.
    ''' </summary>
    Private Sub txtEmailRegistered_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmailRegistered.KeyUp
        If e.KeyCode = Keys.Enter Then
            txtEmailRegistered_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            txtEmailRegistered.Text = m_form.m_EmailSecurity
            txtEmailRegistered.SelectionStart = txtEmailRegistered.Text.Length
            ValidateObjForm()
        End If

    End Sub
    Private Sub txtEmailRegistered_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailRegistered.LostFocus
        Try
            If m_form.m_EmailSecurity = txtEmailRegistered.Text Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_EmailSecurity = txtEmailRegistered.Text
            ValidateObjForm()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Escape restores the stored action the way FillFormTab shows it, so the prefix is hidden
    ''' again.
    ''' </summary>
    Private Sub TextAction_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextAction.KeyUp

        If e.KeyCode = Keys.Enter Then
            TextAction_LostFocus(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.Escape Then
            'restore action
            If m_form.m_actionType = ActionTypeEnum.amt_javascript Then
                Dim pos = InStr(m_form.m_Action, "javascript:")
                ' 11 is the length of "javascript:", so the text after the prefix is kept, as in
                ' ActionWithoutPrefix.
                TextAction.Text = If(pos = 0, m_form.m_Action, Mid(m_form.m_Action, pos + 11))
            ElseIf m_form.m_actionType = ActionTypeEnum.amt_email Then
                Dim pos = InStr(m_form.m_Action, "mailto:")
                ' 7 is the length of "mailto:".
                TextAction.Text = If(pos = 0, m_form.m_Action, Mid(m_form.m_Action, pos + 7))
            Else
                TextAction.Text = m_form.m_Action
            End If
            TextAction.SelectionStart = TextAction.Text.Length
            ValidateObjForm()
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the full action from the box: e-mail type with "a@b" becomes "mailto:a@b",
    ''' JavaScript gets "javascript:", and any other type keeps the text unchanged.
    ''' </summary>
    Private Sub TextAction_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextAction.LostFocus
        Try
            Dim action As String = TextAction.Text
            If m_form.m_actionType = ActionTypeEnum.amt_javascript Then
                action = "javascript:" & TextAction.Text
            ElseIf m_form.m_actionType = ActionTypeEnum.amt_email Then
                action = "mailto:" & TextAction.Text
            End If
            ' The comparison is on the prefixed value, so retyping the same address doesn't push
            ' an undo entry.
            If m_form.m_Action = action Then Exit Sub
            m_kernel.PushUndoModifyObject(m_objwrp, False)
            m_form.m_Action = action
            ValidateObjForm()
        Catch
        End Try
    End Sub


    Private Sub butGenerate_Click(sender As Object, e As EventArgs) Handles butGenerate.Click

        ' The dialog gets the kernel, the model and this control; it is shown modally and disposed
        ' once it closes.
        Dim formGenerator As New FormGenerator(m_kernel, m_form, Me)
        formGenerator.ShowDialog()
        formGenerator.Dispose()

    End Sub


End Class
