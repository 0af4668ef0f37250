Imports System.IO
Imports LMWebCreatorKernelRes11

''' <summary>
''' xUnit builds a new instance for each test, so each test gets its own temporary site, and the
''' constructor creates its web folder.
''' </summary>
Public Class FormGeneratorTests
    Private ReadOnly site As String = Path.Combine(Path.GetTempPath(), "obtetia-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly kernel As New CLMKernel With {.WebPath = Path.Combine(site, "web"), .CurrentPageFilename = Path.Combine(site, "page.lmw")}

    Public Sub New()
        Directory.CreateDirectory(kernel.WebPath)
        LMWebCreatorCommon.Context.AppCtx.Config.Features.CaptchaEnabled = True
    End Sub

    <Fact>
    Public Sub WritesTheReceptionPageAndPointsTheFormAtIt()
        Dim form = NewForm(kernel, "Form1")
        AddField(kernel, "Name", OBJFField.EFormType.eText, "Form1")
        AddField(kernel, "Cv", OBJFField.EFormType.eFile, "Form1")
        AddField(kernel, "Send", OBJFField.EFormType.eSubmitParams, "Form1")
        AddField(kernel, "Other", OBJFField.EFormType.eText, "Form2")
        Dim tab = ShowTab(form)
        Dim page = Path.Combine(kernel.WebPath, "sub", "mail.php")
        Directory.CreateDirectory(Path.GetDirectoryName(page))
        ' The dialog answers are queued before the click below, because that click opens modal
        ' dialogs that block until they are answered.
        Answer(Sub()
                   ' The quote, the double quotes and the dollar sign check the escaping seen in
                   ' the expected mail() line.
                   Opened(Of FormGenerator).txtSubject.Text = "It's ""new"" at $5"
                   Opened(Of FormGenerator).butConfirmPage.PerformClick()
               End Sub,
               Sub()
                   ' The reception file is saved under web\sub, so the expected redirect to this
                   ' thanks page is ../thanks.html.
                   Opened(Of FormPageChooser).PageName = Path.Combine(site, "thanks.lmw")
                   Opened(Of FormPageChooser).AcceptButton.PerformClick()
               End Sub,
               Sub() Opened(Of FormGenerator).ButGenerate.PerformClick(),
               Sub() SaveAs(page))
        tab.butGenerate.PerformClick()
        Dim php = File.ReadAllText(page)
        ' The captcha check uses the private key of the submit-parameters field, Send.
        For Each line In {"    $resp = recaptcha_check_answer (""key-Send"",",
                          "alert('The CAPTCHA wasn\'t entered correctly. Try it again.');",
                          "    $strHeader .= ""name"" . "" = "" . htmlspecialchars((string)$_POST[""name""], ENT_QUOTES, 'UTF-8') . ""<BR>"";",
                          "    $strHeader .= ""cv"" . "" =     (see attachment)<BR>"";",
                          "    if($_FILES[""cv""][""name""] != """")",
                          "    mail(""recipient@mail.example"", ""It\'s \""new\"" at \$5"", null, $strHeader);",
                          "    header(""Location: ../thanks.html"");"}
            Assert.Contains(line, php)
        Next
        Assert.DoesNotContain("other", php)
        Assert.Equal("./sub/mail.php", form.m_Action)
        ' 2 is amt_url in ActionTypeEnum; the form also records exactly one undo step.
        Assert.Equal(2, form.m_actionType)
        Assert.Single(kernel.UndoSteps)
        Assert.True(tab.RadioURL.Checked)
        Assert.Equal("./sub/mail.php", tab.TextAction.Text)
    End Sub

    <Fact>
    Public Sub NoCaptchaCheckWithoutASubmitParametersFieldAndAUrlStaysAsItIs()
        Dim form = NewForm(kernel, "Form1")
        AddField(kernel, "Name", OBJFField.EFormType.eText, "Form1")
        ' The submit-parameters field belongs to Form2, so Form1's page gets no captcha check.
        AddField(kernel, "Send", OBJFField.EFormType.eSubmitParams, "Form2")
        ' An object under the field DLL name with no managed object behind it; generation still
        ' completes.
        kernel.AddObject(New CLMObject(kernel, "Lost", "LMFFIELD.DLL"), Nothing)
        Dim page = Path.Combine(kernel.WebPath, "reception.php")
        Answer(Sub() Opened(Of FormGenerator).butUrlConfirmation.PerformClick(),
               Sub()
                   Opened(Of FormURL).txtURL.Text = "https://site.example/thanks"
                   Click("OK")
               End Sub,
               Sub() Opened(Of FormGenerator).ButGenerate.PerformClick(),
               Sub() SaveAs(page))
        ShowTab(form).butGenerate.PerformClick()
        Dim php = File.ReadAllText(page)
        Assert.DoesNotContain("recaptcha", php)
        ' A URL confirmation goes into the Location header unchanged.
        Assert.Contains("    header(""Location: https://site.example/thanks"");", php)
        ' The action is still the reception file's path relative to the web folder.
        Assert.Equal("./reception.php", form.m_Action)
    End Sub

    <Fact>
    Public Sub APathOutsideTheWebFolderIsRefusedAndTheDialogShownAgain()
        Dim form = NewForm(kernel, "Form1")
        Dim outside = Path.Combine(site, "reception.php")
        Dim message As String = "", again As String = ""
        ' Steps: generate, save outside the web folder, read and close the refusal message, cancel
        ' the save dialog that is shown again, then cancel the generator.
        Answer(Sub() Opened(Of FormGenerator).ButGenerate.PerformClick(),
               Sub() SaveAs(outside),
               Sub() message = CloseMessage(),
               Sub()
                   again = Opened(Of Form)().Text
                   Click("Cancel")
               End Sub,
               Sub() Opened(Of FormGenerator).ButCancel.PerformClick())
        ShowTab(form).butGenerate.PerformClick()
        Assert.Equal("The page must be under the Web folder if you want it to be accessible!", message)
        Assert.Equal("Save the reception file as", again)
        ' A refusal writes nothing: no file, no action and no undo step.
        Assert.False(File.Exists(outside))
        Assert.Equal("", form.m_Action)
        Assert.Empty(kernel.UndoSteps)
    End Sub
End Class
