' Generates a PHP reception script for a designer form and rewires the form to post to it. The
' dialog lets the user choose a confirmation page or URL, a sender and recipient address, a
' subject and a CAPTCHA error text. ButGenerate_Click then writes the script, which optionally
' checks a reCAPTCHA answer, mails the posted values and uploaded files as one multipart message,
' and redirects to the confirmation page. BuildBody and EscapeForPhpString supply parts of that
' script. Afterwards the form's action is pointed at the new file and the tab form is refreshed.
Imports LMHypKernelWrp11
Imports LMHypKernelWrp11.CLM.HypKernel
Imports LMFField
Imports LMWebCreatorKernelRes11
Public Class FormGenerator
    ''' <summary>
    ''' The kernel supplies the web folder, page names, the object list and undo. m_form is the form
    ''' whose action is rewritten, and m_tabform is reset to show the change.
    ''' </summary>
    Private m_kernel As LMHypKernelWrp11.CLMKernel
    Private m_form As OBJForm
    Private m_tabform As TabForm

    Public Sub New(ByVal kern As LMHypKernelWrp11.CLMKernel, _
                   ByVal form As OBJForm, _
                   ByVal tform As TabForm)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_kernel = kern
        m_form = form
        m_tabform = tform
        ' The confirmation target starts as the current page's filename until one of the two
        ' buttons below replaces it.
        txtConfirmation.Text = m_kernel.GetCurrentPageFilename

        txtErrorMsg.Text = "The CAPTCHA wasn't entered correctly. Try it again."


    End Sub

    Private Sub butConfirmPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butConfirmPage.Click
        Dim pagechooser As FormPageChooser

        pagechooser = New FormPageChooser

        ' The chooser opens on the current text and only replaces it when closed with OK, so
        ' cancelling keeps the previous target.
        pagechooser.PageName = txtConfirmation.Text
        pagechooser.ShowDialog(Me)
        If pagechooser.DialogResult = Windows.Forms.DialogResult.OK Then
            txtConfirmation.Text = pagechooser.PageName
        End If
    End Sub

    Private Sub butUrlConfirmation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUrlConfirmation.Click
        Dim urlform As LMWebCreatorKernelRes11.FormURL
        urlform = New LMWebCreatorKernelRes11.FormURL(m_kernel)
        ' Text containing a backslash is treated as a file path rather than a URL, so the URL
        ' dialog opens empty instead of showing it.
        If txtConfirmation.Text.IndexOf("\") = -1 Then
            urlform.txtURL.Text = txtConfirmation.Text
        End If
        urlform.ShowDialog(Me)
        If urlform.DialogResult = Windows.Forms.DialogResult.OK Then
            txtConfirmation.Text = urlform.txtURL.Text
        End If
    End Sub


    Private Sub ButGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButGenerate.Click

        Dim saveFileDialog As New SaveFileDialog
        Dim l As Long

        saveFileDialog.Title = "Save the reception file as"
        saveFileDialog.InitialDirectory = m_kernel.WebPath
        saveFileDialog.RestoreDirectory = False
        saveFileDialog.CheckFileExists = False
        saveFileDialog.CheckPathExists = True
        saveFileDialog.ValidateNames = True
        saveFileDialog.FileName = "reception"
        saveFileDialog.DefaultExt = "php"
        saveFileDialog.Filter = "PHP file (*.php)|*.php"
        ' The dialog is shown again until the chosen path contains the web folder, compared
        ' case-insensitively through ToUpper. Cancel at any point leaves without writing anything.
        While True
            If saveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then
                Return
            End If

            If (saveFileDialog.FileName.ToUpper).Contains(m_kernel.WebPath.ToUpper) Then
                Exit While
            Else
                MsgBox("The page must be under the Web folder if you want it to be accessible!")
            End If

        End While

        l = FreeFile()
        ' FreeFile gives an unused file number. The file stays open and locked against other
        ' writers until FileClose below.
        FileOpen(l, saveFileDialog.FileName, OpenMode.Output, OpenAccess.Write, OpenShare.LockWrite)

        Print(l, "<?php" & vbCrLf)

        Dim formobjects As String()
        Dim CurField As LMFField.OBJFField = Nothing
        ' This first pass picks the first field object of type eSubmitParams owned by this form.
        ' Its private key switches on the CAPTCHA check. Only objects from LMFFIELD.DLL are looked
        ' up as field objects.
        m_kernel.GetListObjectName(formobjects)
        For Each o_name As String In formobjects
            Dim obj As LMHypKernelWrp11.CLMObject
            m_kernel.GetObjectFromName(o_name, obj)
            If obj.dllname = "LMFFIELD.DLL" Then
                Dim curobj As LMFField.OBJFField
                Dim manager As New KernManage.CKernelManage
                curobj = manager.GetManageObjectFromName(m_kernel, o_name)
                If Not curobj Is Nothing Then
                    If curobj.m_type = LMFField.OBJFField.EFormType.eSubmitParams And curobj.m_OwnerForm = m_form.ObjectName Then
                        CurField = curobj
                        Exit For
                    End If
                End If
            End If
        Next

        If Not CurField Is Nothing Then

            Print(l, "    require_once('recaptchalib.php');" & vbCrLf)

            ' The generated PHP checks the posted challenge and response against the visitor's
            ' address. On failure it alerts the escaped error text, goes back a page and exits, so
            ' no mail is sent.
            Print(l, "    $resp = recaptcha_check_answer (""" & CurField.m_privatekey & """," & vbCrLf)
            Print(l, "                                    $_SERVER[""REMOTE_ADDR""]," & vbCrLf)
            Print(l, "                                    $_POST[""recaptcha_challenge_field""]," & vbCrLf)
            Print(l, "                                    $_POST[""recaptcha_response_field""]);" & vbCrLf)
            Print(l, "    if (!$resp->is_valid) {" & vbCrLf)
            Print(l, "        echo ""<script type='text/javascript'>alert('" & EscapeForPhpString(txtErrorMsg.Text) & "');window.history.back();</script>"";" & vbCrLf)
            Print(l, "        exit;" & vbCrLf)
            Print(l, "    }" & vbCrLf & vbCrLf)
        End If

        ' $strSid becomes the multipart boundary. Every part separator and the closing marker use
        ' it.
        Print(l, "    $strSid = md5(uniqid(time()));" & vbCrLf)

        ' The whole message body is built inside the header string, and mail() later receives null
        ' as its message argument.
        Print(l, "    $strHeader  = ""From: " & Me.txtEmail.Text & "\n"";" & vbCrLf)
        Print(l, "    $strHeader .= ""MIME-Version: 1.0\n"";" & vbCrLf)
        Print(l, "    $strHeader .= ""Content-Type: multipart/mixed; boundary=\""" & """ . $strSid . ""\" & """\n\n"";" & vbCrLf)

        Print(l, "    $strHeader .= ""This is a multi-part message in MIME format.\n"";" & vbCrLf)

        Print(l, "    $strHeader .= ""--"" . $strSid . ""\n"";" & vbCrLf)
        Print(l, "    $strHeader .= ""Content-type: text/html; charset=utf-8\n"";" & vbCrLf)
        Print(l, "    $strHeader .= ""Content-Transfer-Encoding: 7bit\n\n"";" & vbCrLf)
        ' This inserts the field lines, a blank line, then one attachment part per uploaded file,
        ' all before the closing boundary on the next line.
        Print(l, BuildBody() & vbCrLf)
        Print(l, "    $strHeader .= ""--"" . $strSid . ""--\n"";" & vbCrLf)
        Print(l, "    mail(""" & Me.txtEmail.Text & """, """ & EscapeForPhpString(txtSubject.Text) & """, null, $strHeader);" & vbCrLf)

        Dim RelativePath As String
        Dim ExportName As String
        ' The reception page's path relative to the web folder, with "/".
        Dim ReceptionPath As String = m_kernel.FileToRelatifPathWeb(saveFileDialog.FileName)
        ' If the exported name is not under the web folder, FileToRelatifPathWeb returns it
        ' unchanged, and it is used as given.
        m_kernel.GetExportName(txtConfirmation.Text, ExportName)

        RelativePath = m_kernel.FileToRelatifPathWeb(ExportName)
        ' A page under the web folder is reached from the reception page's folder: one "../" for
        ' each of its subfolders.
        If RelativePath <> ExportName Then
            ' For example, with ReceptionPath "forms/reception.php" the split gives 2 pieces, so
            ' one "../" is added and "pages/thanks.html" becomes "../pages/thanks.html". With
            ' "reception.php" nothing is added.
            RelativePath = String.Concat(Enumerable.Repeat("../", ReceptionPath.Split("/"c).Length - 1)) & RelativePath
        End If

        ' After mailing, the visitor is sent to the confirmation page.
        Print(l, "    header(""Location: " & RelativePath & """);" & vbCrLf)
        Print(l, "    exit;" & vbCrLf)


        Print(l, "?>" & vbCrLf)


        FileClose(l)

        ' Opens the generated script in Notepad so the user can inspect or edit it.
        Process.Start("c:\windows\notepad.exe", saveFileDialog.FileName)

        ' Undo state is saved before the action fields change. The action then targets the script
        ' relative to the web root, and Reset redisplays the form with the new values.
        m_kernel.PushUndoModifyObject(m_form.m_objectwrp, False)
        m_form.m_Action = "./" & ReceptionPath
        m_form.m_actionType = ActionTypeEnum.amt_url
        m_tabform.Reset(m_form, m_form.m_objectwrp)

        Me.Close()

    End Sub


    ''' <summary>
    ''' Makes one pass over the kernel's objects and returns PHP lines that append to $strHeader,
    ''' for field objects owned by this form only.
    ''' </summary>
    Private Function BuildBody() As String

        Dim manager As New KernManage.CKernelManage
        Dim formobjects As String()
        Dim obj As LMHypKernelWrp11.CLMObject
        Dim curobj As LMFField.OBJFField
        Dim strResult As String = ""
        Dim strResultFile As String = ""

        m_kernel.GetListObjectName(formobjects)
        For Each o_name As String In formobjects
            m_kernel.GetObjectFromName(o_name, obj)
            If obj.dllname = "LMFFIELD.DLL" Then
                curobj = manager.GetManageObjectFromName(m_kernel, o_name)

                If Not curobj Is Nothing AndAlso curobj.m_OwnerForm = m_form.ObjectName Then
                    ' Submit fields are skipped because they contribute no value to the mail.
                    If curobj.m_type = LMFField.OBJFField.EFormType.eSubmitParams Or curobj.m_type = LMFField.OBJFField.EFormType.eSubmitPOP Then
                        Continue For
                    ElseIf curobj.m_type = LMFField.OBJFField.EFormType.eFile Then
                        ' A file field gets two pieces. One is a placeholder line in the HTML
                        ' part. The other is an attachment block that the PHP emits only when a
                        ' file was actually uploaded.
                        strResult = strResult & "    $strHeader .= """ & curobj.m_Variable & """ . "" =     (see attachment)<BR>"";" & vbCrLf
                        strResultFile = strResultFile & "    if($_FILES[""" & curobj.m_Variable & """][""name""] != """")" & vbCrLf
                        strResultFile = strResultFile & "    {" & vbCrLf
                        ' CR, LF and double quotes are stripped from the uploaded name because it
                        ' is placed inside quoted MIME header lines.
                        strResultFile = strResultFile & "        $strFilesName = str_replace(array(""\r"", ""\n"", ""\""""), """", $_FILES[""" & curobj.m_Variable & """][""name""]);" & vbCrLf
                        strResultFile = strResultFile & "        $strContent = chunk_split(base64_encode(file_get_contents($_FILES[""" & curobj.m_Variable & """][""tmp_name""])));" & vbCrLf
                        strResultFile = strResultFile & "        $strHeader .= ""--"".$strSid.""\n"";" & vbCrLf
                        strResultFile = strResultFile & "        $strHeader .= ""Content-Type: application/octet-stream; name=\"""".$strFilesName.""\""\n"";" & vbCrLf
                        strResultFile = strResultFile & "        $strHeader .= ""Content-Transfer-Encoding: base64\n"";" & vbCrLf
                        strResultFile = strResultFile & "        $strHeader .= ""Content-Disposition: attachment; filename=\"""".$strFilesName.""\""\n\n"";" & vbCrLf
                        strResultFile = strResultFile & "        $strHeader .= $strContent.""\n\n"";" & vbCrLf
                        strResultFile = strResultFile & "    }" & vbCrLf
                    Else
                        ' Every other field becomes a "name = value<BR>" line, with the posted
                        ' value HTML-escaped, including quotes, as UTF-8.
                        strResult = strResult & "    $strHeader .= """ & curobj.m_Variable & """ . "" = "" . htmlspecialchars((string)$_POST[""" & curobj.m_Variable & """], ENT_QUOTES, 'UTF-8') . ""<BR>"";" & vbCrLf
                    End If
                End If
            End If

        Next

        ' The field lines must come before the attachment blocks, since each attachment opens a
        ' new boundary after the HTML part.
        Return strResult & "    $strHeader .= ""\n\n"";" & vbCrLf & strResultFile
    End Function

    ''' <summary>
    ''' Escapes text for the generated PHP's double-quoted strings: each \ is doubled, each ' becomes
    ''' \' and " and $ get a backslash, e.g. It's "ok" becomes It\'s \"ok\".
    ''' </summary>
    Private Function EscapeForPhpString(ByVal src As String) As String

        ' Backslashes are doubled first so the backslashes added by the later replacements are not
        ' doubled again.
        src = src.Replace("\", "\\")
        src = src.Replace("'", "\'")
        src = src.Replace("""", "\""")
        src = src.Replace("$", "\$")
        Return src

    End Function

End Class
