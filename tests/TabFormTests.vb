Imports LMWebCreatorCommon.Context

''' <summary>
''' Tests of the form's property tab: action-type radios, Enter and Escape editing with undo steps,
''' prefix handling of the action, validation messages, deleting the return page, serial defaulting,
''' reuse of the tab and the generator button.
''' </summary>
Public Class TabFormTests
    <Fact>
    Public Sub EachActionTypeRadioSetsTheTypeWithOneUndoStepAndShowsItsPanel()
        Dim kernel As New CLMKernel
        Dim form = NewForm(kernel, "Form1")
        Dim tab = ShowTab(form)
        Dim steps As New List(Of String)
        ' Each radio change adds exactly one undo step, so the count climbs from 1 to 4. The
        ' e-mail, URL and script radios give types 1, 2 and 3 and share Panel2 with one label per
        ' type, while the DALSATIX radio gives type 0 and shows its own panel instead.
        For Each radio In {tab.RadioEMail, tab.RadioURL, tab.RadioJavascript, tab.RadioDALSATIX}
            radio.Checked = True
            steps.Add(form.m_actionType & ":" & kernel.UndoSteps.Count & ":" & tab.Panel2.Visible & tab.panDALSATIX.Visible &
                      ":" & tab.LabelEmail.Visible & tab.LabelURL.Visible & tab.LabelJavascript.Visible)
        Next
        Assert.Equal({"1:1:TrueFalse:TrueFalseFalse", "2:2:TrueFalse:FalseTrueFalse", "3:3:TrueFalse:FalseFalseTrue",
                      "0:4:FalseTrue:FalseFalseFalse"}, steps)
    End Sub

    <Fact>
    Public Sub EnterCommitsARelayFieldOnceAndEscapeRestoresTheModel()
        Dim kernel As New CLMKernel
        Dim form = NewForm(kernel, "Form1")
        form.m_subject = "Hello"
        Dim tab = ShowTab(form)
        tab.txtTo.Text = "to@site.example"
        ' Enter commits the text and the following Leave does not commit it again, so there is a
        ' single undo step. That step holds the form name and the record from before the change,
        ' with to still NULL.
        Key(tab.txtTo, Keys.Enter)
        Leave(tab.txtTo)
        Assert.Equal("to@site.example", form.m_to)
        Assert.Single(kernel.UndoSteps)
        Assert.Equal("Form1:NULL|0|NULL|DATAFORM@formrelay.example|Hello|NULL|NULL|NULL", kernel.UndoSteps(0))
        tab.txtSubject.Text = "Typo"
        ' Escape puts back the model's value and adds no undo step.
        Key(tab.txtSubject, Keys.Escape)
        Assert.Equal("Hello", tab.txtSubject.Text)
        Assert.Single(kernel.UndoSteps)
    End Sub

    <Theory>
    <InlineData(1, "mailto:")>
    <InlineData(2, "")>
    <InlineData(3, "javascript:")>
    Public Sub TheActionIsStoredWithItsPrefixAndShownWithout(ByVal type As Integer, ByVal prefix As String)
        Dim kernel As New CLMKernel
        Dim form = NewForm(kernel, "Form1")
        ' The box shows the action without its type's prefix (type 2 has none), and Enter stores
        ' the edit with the prefix added back: for type 1, old is shown and new is stored as
        ' mailto:new. Escape then restores the last committed text without the prefix.
        form.m_actionType = type : form.m_Action = prefix & "old"
        Dim tab = ShowTab(form)
        Assert.Equal("old", tab.TextAction.Text)
        tab.TextAction.Text = "new"
        Key(tab.TextAction, Keys.Enter)
        Leave(tab.TextAction)
        Assert.Equal(prefix & "new", form.m_Action)
        Assert.Single(kernel.UndoSteps)
        tab.TextAction.Text = "edit"
        Key(tab.TextAction, Keys.Escape)
        Assert.Equal("new", tab.TextAction.Text)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(3)>
    Public Sub AnActionWithoutItsPrefixIsShownWhole(ByVal type As Integer)
        Dim form = NewForm(New CLMKernel, "Form1")
        ' An action that does not start with its type's prefix is shown whole, and Escape restores
        ' it whole.
        form.m_actionType = type : form.m_Action = "http://site.example/send"
        Dim tab = ShowTab(form)
        Assert.Equal("http://site.example/send", tab.TextAction.Text)
        tab.TextAction.Text = "edit"
        Key(tab.TextAction, Keys.Escape)
        Assert.Equal("http://site.example/send", tab.TextAction.Text)
    End Sub

    <Fact>
    Public Sub ChecksReportAnEmptyActionAloneAndEachEmptyRelayFieldOnItsOwnLine()
        Dim form = NewForm(New CLMKernel, "Form1")
        form.m_subject = "Hi" : form.m_to = "" : form.m_SerialSecurity = "S"
        Dim tab = ShowTab(form)
        ' Each empty relay field adds its own message ending in a line break. After switching to
        ' the URL type, an empty action replaces them all with one message that has no line break.
        tab.ValidateObjForm()
        Assert.Equal("The destination e-mail address is empty." & vbCrLf & "The registered e-mail address is empty." & vbCrLf, tab.TextError.Text)
        tab.RadioURL.Checked = True
        Assert.Equal("The form's action is empty.", tab.TextError.Text)
    End Sub

    <Fact>
    Public Sub DeleteClearsTheReturnPageWithAnUndoStep()
        Dim kernel As New CLMKernel
        Dim form = NewForm(kernel, "Form1")
        form.m_urlback = "thanks.html"
        Dim tab = ShowTab(form)
        Assert.Equal("thanks.html", tab.txtUrl.Text)
        ' The delete button clears both the model and the box as a single undo step.
        tab.butDelLink.PerformClick()
        Assert.Equal("", form.m_urlback & tab.txtUrl.Text)
        Assert.Single(kernel.UndoSteps)
    End Sub

    <Fact>
    Public Sub AnEmptySerialTakesTheCopysSerialNumber()
        Dim form = NewForm(New CLMKernel, "Form1")
        ' CoreCtx.SerialNumber is shared state, so it is reset in Finally. Showing the tab with an
        ' empty serial writes the copy's number into both the box and the model.
        CoreCtx.SerialNumber = "SN-TEST"
        Try
            Dim tab = ShowTab(form)
            Assert.Equal("SN-TEST", tab.txtSerialRegistered.Text)
            Assert.Equal("SN-TEST", form.m_SerialSecurity)
        Finally
            CoreCtx.SerialNumber = ""
        End Try
    End Sub

    <Fact>
    Public Sub AnotherFormReusesTheTabAndShowsItsValues()
        Dim kernel As New CLMKernel
        Dim first = NewForm(kernel, "Form1"), second = NewForm(kernel, "Form2")
        first.m_to = "first@x" : second.m_to = "second@x"
        Dim tab = ShowTab(first)
        ' There is one tab instance: showing the second form moves that control onto the new page
        ' and rebinds it, and loading the values into the boxes records no undo step.
        Dim page As New TabPage
        second.ShowTabElement(page)
        Assert.Same(tab, page.Controls(0))
        Assert.Same(second, tab.m_form)
        Assert.Equal("second@x", tab.txtTo.Text)
        Assert.Empty(kernel.UndoSteps)
    End Sub

    <Fact>
    Public Sub TheGeneratorButtonShowsOnlyWithTheCaptchaFeature()
        Dim form = NewForm(New CLMKernel, "Form1")
        ' The feature flag is read whenever the tab is shown, so changing it between ShowTab calls
        ' changes whether the button is visible.
        AppCtx.Config.Features.CaptchaEnabled = False
        Assert.False(ShowTab(form).butGenerate.Visible)
        AppCtx.Config.Features.CaptchaEnabled = True
        Assert.True(ShowTab(form).butGenerate.Visible)
    End Sub
End Class
