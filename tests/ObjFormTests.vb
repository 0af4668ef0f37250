Imports System.ComponentModel
Imports LMWebCreatorKernelRes11

''' <summary>
''' Tests of the form object: its paired event and action lists, its pipe-separated saved record,
''' version-dependent loading, drawing, HTML and script publishing, its property grid and the
''' answers it gives the host.
''' </summary>
Public Class ObjFormTests
    <Fact>
    Public Sub CreateAddsEventsActionsAndProperties()
        Dim form = NewForm(New CLMKernel, "Form1")
        Dim names() As String = Nothing, descs() As String = Nothing
        ' Names and descriptions come back as parallel arrays in the same order, so index 0 of the
        ' descriptions explains index 0 of the names; the same holds for actions below.
        form.m_objectwrp.GetEventsName(names)
        form.m_objectwrp.GetEventsDescription(descs)
        Assert.Equal({"OnSubmit", "OnReset"}, names)
        Assert.Equal({"When the form is submitted", "When the form is reset"}, descs)
        form.m_objectwrp.GetActionsName(names)
        form.m_objectwrp.GetActionsDescription(descs)
        Assert.Equal({"FSubmit();", "FReset();"}, names)
        Assert.Equal({"Submit the form", "Reset the form"}, descs)
        Assert.True(form.IsVirtual)
        ' The property grid edits the same object held in m_netcomclass, so changes made through
        ' the grid land directly on the form.
        Assert.Same(form.m_netcomclass, form.GetPropertyClass())
    End Sub

    <Fact>
    Public Sub SaveWritesNullForEmptyValuesAndLoadReadsThemBack()
        Dim kernel As New CLMKernel
        Dim form = NewForm(kernel, "Form1")
        Assert.Equal("FORM {", form.SetPageMarkerTag())
        ' The record holds eight fields in a fixed order: action, action type, to, from, subject,
        ' return page, serial, e-mail security. Empty text is written as NULL, the type starts at
        ' 0 and the from field starts at the relay default rather than empty.
        Assert.Equal("NULL|0|NULL|DATAFORM@formrelay.example|NULL|NULL|NULL|NULL", Saved(form))
        form.m_to = "to@site.example" : form.m_from = "" : form.m_subject = "Hi"
        form.m_urlback = "thanks.html" : form.m_SerialSecurity = "S1" : form.m_EmailSecurity = "me@site.example"
        Dim fio As New KernFileIO.KernFileIO()
        ' m_from is set to empty, yet after save and reload it reads back as the relay default,
        ' because empty is written as NULL; every non-empty field survives the round trip
        ' unchanged.
        form.Save(fio)
        Dim loaded = NewForm(kernel, "Form2")
        Assert.True(loaded.Load(fio))
        Assert.Equal("NULL|0|to@site.example|DATAFORM@formrelay.example|Hi|thanks.html|S1|me@site.example", Saved(loaded))
    End Sub

    <Theory>
    <InlineData("mailto:a@b.example", 1)>
    <InlineData("JavaScript:go()", 3)>
    <InlineData("send.php", 2)>
    Public Sub LoadBefore7005TakesTheTypeFromThePrefix(ByVal action As String, ByVal type As Integer)
        Dim kernel As New CLMKernel With {.PageVersion = "7.0.0.4"}
        Dim form = NewForm(kernel, "Form1")
        Assert.True(form.Load(Strings(action)))
        Assert.Equal(type, form.m_actionType)
        Assert.Equal(action, form.m_Action)
    End Sub

    <Theory>
    <InlineData("7.0.0.5", False)>
    <InlineData("7.0.0.7", True)>
    <InlineData("8.0.0.0", False)>
    <InlineData("8.0.0.22", True)>
    Public Sub LoadReadsSerialAndEmailOnlyInTheVersionsThatHoldThem(ByVal version As String, ByVal held As Boolean)
        Dim form = NewForm(New CLMKernel With {.PageVersion = version}, "Form1")
        Assert.True(form.Load(Strings("NULL", "0", "to@x", "NULL", "S", "NULL", "SERIAL", "NULL")))
        Assert.Equal(If(held, "SERIAL", ""), form.m_SerialSecurity)
        Assert.Equal("DATAFORM@formrelay.example", form.m_from)
    End Sub

    <Fact>
    Public Sub LoadOfATruncatedFormFails()
        ' At the current page version a two-field record is too short, and Load signals this by
        ' returning False.
        Dim form = NewForm(New CLMKernel, "Form1")
        Assert.False(form.Load(Strings("send.php", "2")))
    End Sub

    <Fact>
    Public Sub DrawCentresTheImageOnGrayAndThumbnailFills()
        Dim form = NewForm(New CLMKernel, "Form1")
        Using bmp As New Bitmap(100, 100), g = Graphics.FromImage(bmp)
            ' Draw fills the 48 by 48 box at (10,20) with light gray and centres the image in it.
            ' The corners at (18,28) and (49,59) are white while (17,27) and (50,60) stay gray,
            ' which matches a 32-pixel image offset by (48-32)/2 = 8.
            form.Draw(g, 10, 20, 48, 48)
            Assert.Equal(Color.LightGray.ToArgb, bmp.GetPixel(17, 27).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(18, 28).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(49, 59).ToArgb)
            Assert.Equal(Color.LightGray.ToArgb, bmp.GetPixel(50, 60).ToArgb)
            ' Unlike Draw, which leaves a gray ring, the thumbnail paints white out to (95,5).
            form.DrawThumbnail(g, 100, 10)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(95, 5).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub PublishWritesTheRelayFormWithItsOwnPublishedFields()
        Dim kernel As New CLMKernel
        Dim form = NewForm(kernel, "Form1")
        form.m_to = "a@b" : form.m_subject = "It's" : form.m_urlback = "ok.html"
        ' Only published fields owned by Form1 are written: Other belongs to Form2 and Hidden has
        ' publishing switched off, so neither appears in either output.
        AddField(kernel, "Name", OBJFField.EFormType.eText, "Form1")
        AddField(kernel, "Other", OBJFField.EFormType.eText, "Form2")
        AddField(kernel, "Hidden", OBJFField.EFormType.eText, "Form1").m_objectwrp.PublishOnInternet = False
        AddField(kernel, "Cv", OBJFField.EFormType.eFile, "Form1")
        Dim html As New KernFileIO.KernFileIO(), js As New KernFileIO.KernFileIO()
        ' The export calls must run in this order. The opening form tag comes first, the field
        ' inputs next, and the hidden relay inputs and the closing tag last, with the html and
        ' script files filled alongside each other.
        Assert.True(form.ExportHTMLLayoutObjectPre(html, "", "", "", "", 0))
        Assert.True(form.ExportToDHTML(js, "", "base"))
        Assert.True(form.ExportDHTMLOtherScriptPre(html, 0, js))
        Assert.True(form.ExportDHTMLOtherScriptNext(html, 0, js))
        ' Field ids keep their case but the name attribute is lowercased ('Name' to 'name'), and
        ' the apostrophe in the subject is written as &#39; inside the single-quoted value.
        Assert.Equal({"<form method=post id='Form1' name='Form1' action='https://webservices.formrelay.example/send-form/dataformV6' onsubmit=FireEvent('Form1','_OnSubmit') onreset=FireEvent('Form1','_OnReset')>",
                      "<input type='text' id='Name' name='name' form='Form1'>",
                      "<input type='file' id='Cv' name='cv' form='Form1'>",
                      "<input type='hidden' name='lmcheck' value='0'>",
                      "<input type='hidden' name='lmserialwc' value=''>",
                      "<input type='hidden' name='lmto' value=''>",
                      "<input type='hidden' name='lmfrom' value='DATAFORM@formrelay.example'>",
                      "<input type='hidden' name='lmsubject' value='It&#39;s'>",
                      "<input type='hidden' name='lmadr' value='ok.html'>",
                      "<input type='hidden' name='lmserial' value=''>",
                      "<input type='hidden' name='lmserialemail' value=''>",
                      "</form>"}, html.Lines)
        ' Each published field is bound to the form with the base path given to ExportToDHTML,
        ' four Form1vN variables follow, and the submit/reset binding comes last.
        Assert.Equal({"FormFieldBind('Form1','Name','base');",
                      "FormFieldBind('Form1','Cv','base');",
                      "var Form1v1=""""", "var Form1v2=""""",
                      "var Form1v3=""00140015009400920082008c0048001a0080009b00940072""",
                      "var Form1v4=""""",
                      "FormBindSubmitReset('Form1');"}, js.Lines)
    End Sub

    <Theory>
    <InlineData(1, "mailto:a@b", "enctype='text/plain' action='mailto:a@b'")>
    <InlineData(2, "send.php", "enctype='multipart/form-data' action='send.php'")>
    <InlineData(3, "javascript:go('x')", "enctype='multipart/form-data' action='javascript:go(&#39;x&#39;)'")>
    Public Sub PublishOtherActionTypesPostToTheActionWithoutRelayInputs(ByVal type As Integer, ByVal action As String, ByVal attributes As String)
        ' Action types 1 to 3 post straight to m_Action and emit no hidden relay inputs. mailto:
        ' uses text/plain and the others multipart, with quotes in the action escaped as &#39;.
        Dim form = NewForm(New CLMKernel, "Form1")
        form.m_actionType = type : form.m_Action = action
        Dim html As New KernFileIO.KernFileIO()
        form.ExportHTMLLayoutObjectPre(html, "", "", "", "", 0)
        Assert.Equal({"<form method=post id='Form1' name='Form1' " & attributes & " onsubmit=FireEvent('Form1','_OnSubmit') onreset=FireEvent('Form1','_OnReset')>", "</form>"}, html.Lines)
    End Sub

    <Fact>
    Public Sub PropertiesShowOnlyWidthAndHeightUnderDimensions()
        Dim form = NewForm(New CLMKernel, "Form1")
        form.m_objectwrp.w = 120 : form.m_objectwrp.h = 30
        ' Filtering on Browsable leaves only Width and Height, both under CAT_DIMENSIONS, and
        ' their values read through to the wrapper's w and h.
        Dim shown = TypeDescriptor.GetProperties(form.GetPropertyClass(), {BrowsableAttribute.Yes})
        Assert.Equal({"Height:CAT_DIMENSIONS=30", "Width:CAT_DIMENSIONS=120"},
                     shown.Cast(Of PropertyDescriptor).Select(Function(p) p.Name & ":" & p.Category & "=" & p.GetValue(form.GetPropertyClass()).ToString).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub AnswersWhatTheHostAsks()
        Dim kernel As New CLMKernel
        Dim form = NewForm(kernel, "Form1")
        form.m_Action = "send.php" : form.m_actionType = 2 : form.m_to = "t" : form.m_EmailSecurity = "e"
        Assert.Equal("Form", form.GetPresetName())
        ' GetInfo returns the action text as stored, prefix included.
        Assert.Equal("send.php", form.GetInfo())
        Dim options As New TabOptions With {.Visible = False}, position As New TabPosition With {.Visible = False}
        form.SetTabOptions(options)
        form.SetTabPosition(position)
        Assert.Equal("Form1 (Form)", options.Text)
        Assert.Equal("Form1: 0 0 0 0 0 0 0 0 1", position.Text)
        Dim w, h As Integer
        form.GetDefaultWH(w, h)
        ' The default size is the same 48 by 48 box used in the drawing test.
        Assert.Equal({48, 48}, {w, h})
        Assert.Equal(0, form.WantLink())
        Assert.False(form.WantDefaultMouseEvents() Or form.WantDefaultVisualActions() Or form.WantDefaultControlBarActions())
        Dim flags(5) As Boolean
        form.GetAnchorFlags(flags(0), flags(1), flags(2), flags(3), flags(4), flags(5))
        ' Of the six anchor flags, only the first is set.
        Assert.Equal({True, False, False, False, False, False}, flags)
        Dim copy = NewForm(kernel, "Form2")
        ' CopyFrom carries over every saved field, so both records match, including the action
        ' type and e-mail security set above.
        copy.CopyFrom(form)
        Assert.Equal(Saved(form), Saved(copy))
    End Sub
End Class
