Option Strict Off
Option Explicit On

Imports System
Imports System.Resources
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports LMFField
Imports LMWebCreatorKernelRes11
Imports LMHypKernelWrp11
Imports LMHypKernelWrp11.CLM.HypKernel
Imports KernManage
Imports KernelManageObject
Imports KernFileIO


Public Class OBJForm
    Inherits CLMManageObject

    Private m_kernel As LMHypKernelWrp11.CLMKernel
    Private m_kernelmanage As KernManage.CKernelManage

    Public m_netcomclass As FormPropertyClass

    Public m_Action As String = ""
    Public m_actionType As Integer
    Public m_to As String = ""
    Public m_from As String = "DATAFORM@formrelay.example"
    Public m_subject As String = ""
    Public m_urlback As String = ""
    Public m_SerialSecurity As String = ""
    Public m_EmailSecurity As String = ""

    Public m_bmpDraw As Bitmap
    Public m_bmpThumbnail As Bitmap

    Private m_ResMan As ResourceManager = New ResourceManager("ObteTia.strings", Me.GetType().Assembly)

    ''' <summary>
    ''' Reads the wrapper's current event names and descriptions, appends OnSubmit and OnReset, and
    ''' writes both arrays back. It then does the same for the action list with FSubmit();/FReset().
    ''' ReDim Preserve to an upper bound of icount + 1 adds exactly two slots, at icount and icount
    ''' + 1. For example, with three existing events (indices 0 to 2), icount is 3 and the new
    ''' entries land at 3 and 4. The event names must match the '_OnSubmit'/'_OnReset' names passed
    ''' to FireEvent in ExportHTMLLayoutObjectPre.
    ''' </summary>
    Private Sub AddEventsActions()
        Dim aevt(), adesc() As String
        Dim icount As Integer
        Me.m_objectwrp.GetEventsName(aevt)
        Me.m_objectwrp.GetEventsDescription(adesc)
        icount = aevt.Count
        ReDim Preserve aevt(icount + 1)
        ReDim Preserve adesc(icount + 1)

        aevt(icount) = "OnSubmit"
        adesc(icount) = m_ResMan.GetString("RES_EVENT_ONSUBMIT")

        aevt(icount + 1) = "OnReset"
        adesc(icount + 1) = m_ResMan.GetString("RES_EVENT_ONRESET")

        Me.m_objectwrp.SetEventsNameDescription(aevt, adesc)
        ' The same two variables are passed ByRef again to fetch the action lists, so they are
        ' cleared before that reuse.
        aevt = Nothing
        adesc = Nothing

        Me.m_objectwrp.GetActionsName(aevt)
        Me.m_objectwrp.GetActionsDescription(adesc)

        icount = aevt.Count
        ReDim Preserve aevt(icount + 1)
        ReDim Preserve adesc(icount + 1)

        aevt(icount) = "FSubmit();"
        adesc(icount) = m_ResMan.GetString("RES_ACTION_SUBMIT")

        aevt(icount + 1) = "FReset();"
        adesc(icount + 1) = m_ResMan.GetString("RES_ACTION_RESET")

        Me.m_objectwrp.SetActionsNameDescription(aevt, adesc)
    End Sub

    ''' <summary>
    ''' Order matters here: m_privateobjectwrp must be set first because the m_objectwrp property
    ''' casts it. After that come the kernel, the property class and the bitmaps. AddEventsActions
    ''' runs last and needs both the wrapper and m_ResMan.
    ''' </summary>
    Public Overrides Sub Init(ByVal objet As Object)
        ' Appelée lors des opérations de création
        ' Peut servir à la nomination automatique d'un objet
        m_privateobjectwrp = objet
        ' GetKernel fills m_kernel through its ByRef argument. Load and both export walks depend
        ' on it, so Init must run before them.
        m_objectwrp.GetKernel(m_kernel)
        m_kernelmanage = New KernManage.CKernelManage

        m_netcomclass = New FormPropertyClass(m_objectwrp, Me)

        m_bmpDraw = CType(m_ResMan.GetObject("ImageDraw"), Bitmap)
        m_bmpThumbnail = CType(m_ResMan.GetObject("ImageThumbnail"), Bitmap)
        ' Only the thumbnail has magenta made transparent; m_bmpDraw keeps its magenta pixels when
        ' drawn on the canvas.
        m_bmpThumbnail.MakeTransparent(Color.Magenta)
        AddEventsActions()

        IsVirtual = True
    End Sub

    ''' <summary>
    ''' Reads fields in the same order Save writes them, skipping blocks that a page of the current
    ''' version does not contain. Each string read as "NULL" turns back into an empty string, except
    ''' m_from, which reverts to the default sender. Any exception makes Load return False, and
    ''' fields already read before the failure keep their new values.
    ''' </summary>
    Public Overrides Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
        ' Charge les propriétés spécifiques de l'objet
        Dim stmp As String = ""

        Try
            'Chargement de la propriété Action
            fio.LoadStringW(m_Action)
            If m_Action = "NULL" Then
                m_Action = ""
            End If
            If m_kernel.GetCurPageVersion >= m_kernel.VersionStringToDouble("7.0.0.5") Then
                fio.LoadStringW(stmp)
                m_actionType = CInt(stmp)

                fio.LoadStringW(m_to)
                If m_to = "NULL" Then
                    m_to = ""
                End If

                fio.LoadStringW(m_from)
                If m_from = "NULL" Then
                    m_from = "DATAFORM@formrelay.example"
                End If

                fio.LoadStringW(m_subject)
                If m_subject = "NULL" Then
                    m_subject = ""
                End If

                fio.LoadStringW(m_urlback)
                If m_urlback = "NULL" Then
                    m_urlback = ""
                End If
            End If

            If (m_kernel.GetCurPageVersion >= m_kernel.VersionStringToDouble("7.0.0.7") And m_kernel.GetCurPageVersion < m_kernel.VersionStringToDouble("8.0.0.0")) Or _
                (m_kernel.GetCurPageVersion >= m_kernel.VersionStringToDouble("8.0.0.22")) Then
                fio.LoadStringW(m_SerialSecurity)
                If m_SerialSecurity = "NULL" Then
                    m_SerialSecurity = ""
                End If

                fio.LoadStringW(m_EmailSecurity)
                If m_EmailSecurity = "NULL" Then
                    m_EmailSecurity = ""
                End If
            End If

            ' Old pages carry no stored type, so it is inferred from the action's prefix, ignoring
            ' case. "MAILTO:a@b" gives amt_email, "javascript:go()" gives amt_javascript, and
            ' anything else, including an empty action, gives amt_url.
            If m_kernel.GetCurPageVersion < m_kernel.VersionStringToDouble("7.0.0.5") Then
                If m_Action.ToLower.StartsWith("mailto:") Then
                    m_actionType = ActionTypeEnum.amt_email
                ElseIf m_Action.ToLower.StartsWith("javascript:") Then
                    m_actionType = ActionTypeEnum.amt_javascript
                Else
                    m_actionType = ActionTypeEnum.amt_url
                End If
            End If
        Catch
            Return False
        End Try

        Return True
    End Function

    Public Overrides Function SetPageMarkerTag() As String
        Return "FORM {"
    End Function

    ''' <summary>
    ''' Writes all eight values unconditionally, in the order Load expects for a page that includes
    ''' both version blocks. An empty string is written as "NULL", so Load can map it back.
    ''' </summary>
    Public Overrides Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
        ' Sauvegarde les propriétés spécifiques de l'objet
        Dim stmp As String

        'Sauvegarde de la propriété Action
        stmp = m_Action
        If stmp = "" Then
            stmp = "NULL"
        End If
        fio.WriteString(stmp)
        ' The action type is stored as its decimal text, which Load converts back with CInt.
        fio.WriteString(CStr(m_actionType))

        stmp = m_to
        If stmp = "" Then
            stmp = "NULL"
        End If
        fio.WriteString(stmp)

        stmp = m_from
        If stmp = "" Then
            stmp = "NULL"
        End If
        fio.WriteString(stmp)

        stmp = m_subject
        If stmp = "" Then
            stmp = "NULL"
        End If
        fio.WriteString(stmp)

        stmp = m_urlback
        If stmp = "" Then
            stmp = "NULL"
        End If
        fio.WriteString(stmp)

        stmp = m_SerialSecurity
        If stmp = "" Then
            stmp = "NULL"
        End If
        fio.WriteString(stmp)

        stmp = m_EmailSecurity
        If stmp = "" Then
            stmp = "NULL"
        End If
        fio.WriteString(stmp)

        Return True
    End Function

    ''' <summary>
    ''' Fills the given rectangle with gray, then places m_bmpDraw centered in the object's own w
    ''' and h (from the wrapper, not wi and hi). The Double result is rounded to Integer with
    ''' banker's rounding. A 48-wide object with a 32-wide bitmap gives 8 + 0.5 = 8.5, which rounds
    ''' to 8. A gap of 17 gives 9.0, which becomes 9. An object smaller than the bitmap gives a
    ''' negative offset, so the image overhangs.
    ''' </summary>
    Public Overrides Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        ' Appelée lors des opérations de rendu
        Dim xc, yc As Integer

        graf.FillRectangle(Brushes.LightGray, xi, yi, wi, hi)
        xc = (m_objectwrp.w - m_bmpDraw.Width) / 2 + 0.5
        yc = (m_objectwrp.h - m_bmpDraw.Height) / 2 + 0.5

        graf.DrawImage(m_bmpDraw, xi + xc, yi + yc)
    End Sub

    ''' <summary>
    ''' Stretches the thumbnail to the full requested size, with no aspect-ratio handling.
    ''' </summary>
    Public Overrides Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        ' Appelée lors des opérations de rendu de thumbnail
        graf.DrawImage(m_bmpThumbnail, 0, 0, wi, hi)
    End Sub

    Public Overrides ReadOnly Property ObjectName() As String
        Get
            ' Before Init there is no wrapper, so the name is empty rather than an exception.
            If m_objectwrp Is Nothing Then Return ""
            Return m_objectwrp.objectname
        End Get
    End Property

    ''' <summary>
    ''' Typed view of the wrapper stored by Init; it is Nothing until Init has run.
    ''' </summary>
    Public ReadOnly Property m_objectwrp() As CLMObject
        Get
            Return CType(m_privateobjectwrp, LMHypKernelWrp11.CLMObject)
        End Get
    End Property

    ''' <summary>
    ''' Turns each UTF-16 character into exactly four lowercase hex digits, zero-padded on the left.
    ''' "A" (0x41) becomes "0041", and "é" (0xE9) becomes "00e9". Output is four times the input
    ''' length, and an empty input gives "".
    ''' </summary>
    Public Function StrToHex(ByVal str As String) As String
        Dim i As Integer
        Dim ss As String
        Dim result As String

        result = ""
        For i = 1 To str.Length
            ss = Mid(str, i, 1)
            ss = Hex(AscW(ss)).ToLower
            If ss.Length = 1 Then
                ss = "000" & ss
            ElseIf ss.Length = 2 Then
                ss = "00" & ss
            ElseIf ss.Length = 3 Then
                ss = "0" & ss
            End If
            result += ss
        Next

        Return result
    End Function

    ''' <summary>
    ''' XORs each character code with the key character at position i Mod key length, so the key
    ''' repeats along the input. Output has the same length as the input. Applying it twice with the
    ''' same key restores the original, since XOR is its own inverse. The result can contain
    ''' non-printable characters, which is why callers hex-encode it again.
    ''' </summary>
    Public Function EnDecrypStr(ByVal sSecret As String) As String
        Dim sResult As String
        Dim sKey As String
        Dim sKeyCode As String
        Dim sChar As String
        Dim i As Integer
        Dim lKeySecretMod As Integer
        Dim lKeySecret As Integer
        Dim lCharCode As Integer
        Dim lEncodeChar As Integer

        sResult = sSecret

        sKey = "$%¢£²¼|*°«¢@%)-¾?"

        sKeyCode = ""
        lKeySecretMod = sKey.Length

        If lKeySecretMod = 0 Then Return sResult

        For i = 0 To sResult.Length - 1
            'Code de la lettre de la cle

            'boucler dans la cle
            lKeySecret = i Mod lKeySecretMod

            lKeySecret = AscW(sKey.Chars(lKeySecret))

            lCharCode = AscW(sResult.Chars(i))

            lEncodeChar = lCharCode Xor lKeySecret
            'codage de la nouvelle lettre
            sChar = ChrW(lEncodeChar)

            'on additionne les lettres
            sKeyCode = sKeyCode & sChar
        Next

        Return sKeyCode
    End Function

    ''' <summary>
    ''' Emits four script variables named after this object with suffixes v1 to v4. They hold the
    ''' serial security string, the email security string, the recipient and the core serial number.
    ''' Each value goes through hex, then XOR, then hex again, so every source character becomes 16
    ''' hex digits. A 10-character m_to yields 160 digits, and an empty one yields "".
    ''' </summary>
    Public Overrides Function ExportDHTMLOtherScriptPre(ByVal fio As KernFileIO.KernFileIO, ByVal zindex As Integer, ByVal fiojs As KernFileIO.KernFileIO) As Boolean

        Dim strtoadd As String

        strtoadd = StrToHex(Me.m_SerialSecurity)
        strtoadd = EnDecrypStr(strtoadd)
        strtoadd = StrToHex(strtoadd)

        fiojs.WriteString("var " & Me.ObjectName & "v1=" & """" & strtoadd & """")

        strtoadd = StrToHex(Me.m_EmailSecurity)
        strtoadd = EnDecrypStr(strtoadd)
        strtoadd = StrToHex(strtoadd)

        fiojs.WriteString("var " & Me.ObjectName & "v2=" & """" & strtoadd & """")

        strtoadd = StrToHex(Me.m_to)
        strtoadd = EnDecrypStr(strtoadd)
        strtoadd = StrToHex(strtoadd)

        fiojs.WriteString("var " & Me.ObjectName & "v3=" & """" & strtoadd & """")

        strtoadd = StrToHex(LMWebCreatorCommon.Context.CoreCtx.SerialNumber)
        strtoadd = EnDecrypStr(strtoadd)
        strtoadd = StrToHex(strtoadd)

        fiojs.WriteString("var " & Me.ObjectName & "v4=" & """" & strtoadd & """")

        Return True
    End Function

    Public Overrides Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean

    End Function

    ''' <summary>
    ''' Writes the opening form tag, then the layout of every published field owned by this form,
    ''' then the hidden inputs needed by the amt_dalsatix action, then the closing tag. Fields
    ''' therefore appear nested inside this form element. The onsubmit/onreset attributes route to
    ''' FireEvent with this object's name.
    ''' </summary>
    Public Overrides Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
        Dim events As String
        events = "onsubmit=FireEvent('" & Me.ObjectName & "','_OnSubmit') onreset=FireEvent('" & Me.ObjectName & "','_OnReset')"

        ' amt_dalsatix posts to a fixed web service and ignores m_Action. mailto uses text/plain.
        ' URL and javascript actions use multipart/form-data. The user's action string is
        ' HTML-encoded before going into the attribute.
        Select Case Me.m_actionType
            Case ActionTypeEnum.amt_dalsatix  'Dataform
                fio.WriteString("<form method=post id='" & ObjectName & "' name='" & ObjectName & "' action='https://webservices.formrelay.example/send-form/dataformV6' " & events & ">")
            Case ActionTypeEnum.amt_email  'mailto
                fio.WriteString("<form method=post id='" & ObjectName & "' name='" & ObjectName & "' enctype='text/plain' action='" & System.Net.WebUtility.HtmlEncode(m_Action) & "' " & events & ">")
            Case ActionTypeEnum.amt_url  'script
                fio.WriteString("<form method=post id='" & ObjectName & "' name='" & ObjectName & "' enctype='multipart/form-data' action='" & System.Net.WebUtility.HtmlEncode(m_Action) & "' " & events & ">")
            Case ActionTypeEnum.amt_javascript  'javascript:
                fio.WriteString("<form method=post id='" & ObjectName & "' name='" & ObjectName & "' enctype='multipart/form-data' action='" & System.Net.WebUtility.HtmlEncode(m_Action) & "' " & events & ">")
        End Select

        Dim list_objnames() As String
        m_kernel.GetListObjectName(list_objnames)
        If list_objnames Is Nothing Then Return False

        Dim i As Integer

        ' The loop starts at index 1, so the first name in the kernel's list is never visited.
        For i = 1 To list_objnames.Count - 1
            Dim objman As CLMManageObject = m_kernelmanage.GetManageObjectFromName(m_kernel, list_objnames(i))

            If objman Is Nothing Then
                Continue For
            End If

            If objman.ObjectName = "" Then
                Continue For
            End If

            ' A field is emitted only if it is an OBJFField, is published on the internet, and has
            ' m_OwnerForm equal to this form's name. Renaming the form without updating its
            ' fields' m_OwnerForm drops them from the output.
            If TypeOf objman Is OBJFField Then
                With CType(objman, OBJFField)
                    If .m_objectwrp.PublishOnInternet Then
                        If .m_OwnerForm = Me.ObjectName Then
                            .FormFieldExportHTMLLayout(fio, Me.ObjectName)
                        End If
                    End If
                End With
            End If
        Next

        ' Sender, subject and return address go out HTML-encoded. lmto, lmserial, lmserialemail
        ' and lmserialwc are written empty, so the recipient and security strings reach the page
        ' only through the encoded script variables from ExportDHTMLOtherScriptPre.
        If Me.m_actionType = ActionTypeEnum.amt_dalsatix Then
            fio.WriteString("<input type='hidden' name='lmcheck' value='0'>")
            fio.WriteString("<input type='hidden' name='lmserialwc' value=''>")
            fio.WriteString("<input type='hidden' name='lmto' value=''>")
            fio.WriteString("<input type='hidden' name='lmfrom' value='" & System.Net.WebUtility.HtmlEncode(Me.m_from) & "'>")
            fio.WriteString("<input type='hidden' name='lmsubject' value='" & System.Net.WebUtility.HtmlEncode(Me.m_subject) & "'>")
            fio.WriteString("<input type='hidden' name='lmadr' value='" & System.Net.WebUtility.HtmlEncode(Me.m_urlback) & "'>")
            fio.WriteString("<input type='hidden' name='lmserial' value=''>")
            fio.WriteString("<input type='hidden' name='lmserialemail' value=''>")

        End If

        fio.WriteString("</form>")

        Return True
    End Function

    ''' <summary>
    ''' Repeats the ownership walk of ExportHTMLLayoutObjectPre but calls each owned field's DHTML
    ''' export, passing strBaseParam and this form's name. It returns False only when the kernel
    ''' gives no name list.
    ''' </summary>
    Public Overrides Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
        Dim list_objnames() As String
        m_kernel.GetListObjectName(list_objnames)
        If list_objnames Is Nothing Then Return False

        Dim i As Integer

        For i = 1 To list_objnames.Count - 1
            Dim objman As CLMManageObject = m_kernelmanage.GetManageObjectFromName(m_kernel, list_objnames(i))

            If objman Is Nothing Then
                Continue For
            End If

            If objman.ObjectName = "" Then
                Continue For
            End If

            If TypeOf objman Is OBJFField Then
                With CType(objman, OBJFField)
                    If .m_objectwrp.PublishOnInternet Then
                        If .m_OwnerForm = Me.ObjectName Then
                            .FormFieldExportToDHTML(fio, strBaseParam, Me.ObjectName)
                        End If
                    End If
                End With
            End If
        Next


        Return True
    End Function


    Public Overrides Function ExportDHTMLOtherScriptNext(ByVal fio As KernFileIO.KernFileIO, ByVal zindex As Integer, ByVal fiojs As KernFileIO.KernFileIO) As Boolean
        ' Written to the script file after the object scripts; the call receives this form's name.
        fiojs.WriteString("FormBindSubmitReset(" & "'" & ObjectName & "');")
        Return True
    End Function

    Public Overrides Function GetPresetName() As String
        Return "Form"
    End Function

    Public Overrides Function GetPropertyClass() As Object
        Return Me.m_netcomclass
    End Function

    Public Overrides Function GetInfo() As String
        Return m_Action
    End Function

    ''' <summary>
    ''' Keeps one TabForm per DLL name in m_tabelems. The first call creates and initialises it, and
    ''' later calls re-point the same panel at the current object with Reset. Either way it is then
    ''' added to the given tab page.
    ''' </summary>
    Public Overrides Sub ShowTabElement(ByVal tab As System.Windows.Forms.TabPage)
        Dim w As TabForm

        If Not m_tabelems.ContainsKey(Me.m_objectwrp.dllname) Then
            w = New TabForm(Me, Me.m_objectwrp)
            w.BackColor = Color.FromKnownColor(KnownColor.Control)
            w.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
            w.Init()
            m_tabelems.Add(Me.m_objectwrp.dllname, w)
        Else
            w = CType(m_tabelems.Item(Me.m_objectwrp.dllname), TabForm)
            w.Reset(Me, Me.m_objectwrp)
        End If
        tab.Controls.Add(w)
    End Sub

    Public Overrides Sub SetTabOptions(ByVal tab As Object)
        ' The tab parameter is typed Object, so Init and Visible are resolved late-bound under
        ' Option Strict Off.
        tab.Init(Me.m_objectwrp, m_ResMan.GetString("RES_ABRVNAMEFORM"))
        tab.Visible = True
    End Sub

    ''' <summary>
    ''' Copies the eight persisted fields from another form. The cast throws if obj is not an
    ''' OBJForm. Bitmaps and the property class are not copied, because each instance builds its own
    ''' in Init.
    ''' </summary>
    Public Overrides Sub CopyFrom(ByVal obj As CLMManageObject)
        Dim p As OBJForm = CType(obj, OBJForm)
        m_Action = p.m_Action
        m_actionType = p.m_actionType
        m_to = p.m_to
        m_from = p.m_from
        m_subject = p.m_subject
        m_urlback = p.m_urlback
        m_SerialSecurity = p.m_SerialSecurity
        m_EmailSecurity = p.m_EmailSecurity
    End Sub

    Public Overrides Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        w = 48
        h = 48
    End Sub

    ''' <summary>
    ''' Returning 0 and False from these Want members opts the form out of the kernel's default
    ''' link, mouse, visual and control-bar behaviours.
    ''' </summary>
    Public Overrides Function WantLink() As Integer

        Return 0
    End Function

    Public Overrides Function WantDefaultMouseEvents() As Boolean
        Return False
    End Function

    Public Overrides Function WantDefaultVisualActions() As Boolean
        Return False
    End Function

    Public Overrides Function WantDefaultControlBarActions() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The form can be moved but is anchored to no edge and is not forced to scale proportionally.
    ''' </summary>
    Public Overrides Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        bMove = True
        bForceProportional = False
        bLeft = False
        bTop = False
        bRight = False
        bBottom = False
    End Sub

    Public Overrides Sub SetTabPosition(ByVal tab As Object)
        ' Late-bound like SetTabOptions; only the last flag passed is True.
        tab.InitTP(Me.m_objectwrp, False, False, False, False, False, False, False, False, True)
        tab.Visible = True
    End Sub

End Class

''' <summary>
''' Property grid object for OBJForm. It shadows inherited properties as read-only and hides most of
''' them with Browsable(False), so the grid shows little beyond width and height.
''' </summary>
Public Class FormPropertyClass
    Inherits ClassBasePropertiesObject

    Private m_Form As OBJForm

    Public Sub New(ByVal objet As LMHypKernelWrp11.CLMObject, ByVal manobjet As CLMManageObject)
        MyBase.New()

        ' The base is bound to the wrapper before the owning form is stored. The cast throws if
        ' manobjet is not an OBJForm.
        SetObjectBase(objet)
        m_Form = CType(manobjet, OBJForm)

    End Sub

#Region "Description Properties"
    <System.ComponentModel.Browsable(False)> _
   Public Shadows ReadOnly Property Maximize() As Boolean
        Get
            Return MyBase.Maximize
        End Get
    End Property
    ''' <summary>
    ''' Width and Height stay visible under the dimensions category but are read-only here, so they
    ''' cannot be edited from this grid.
    ''' </summary>
    <GlobalizedCategory("CAT_DIMENSIONS")> _
    Public Shadows ReadOnly Property Width() As Integer
        Get
            Return MyBase.Width
        End Get
    End Property
    <GlobalizedCategory("CAT_DIMENSIONS")> _
    Public Shadows ReadOnly Property Height() As Integer
        Get
            Return MyBase.Height
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
   Public Shadows ReadOnly Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
   Public Shadows ReadOnly Property Delai_App() As String
        Get
            Return MyBase.Delai_App
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Delai_DisApp() As String
        Get
            Return MyBase.Delai_DisApp
        End Get
    End Property

    ''' <summary>
    ''' The setter discards the assigned value, so Effect always reads back the base value.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Effect() As String
        Get
            Return MyBase.Effect

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
   Public Shadows ReadOnly Property Link() As CLink
        Get
            Return MyBase.Link
        End Get

    End Property
    <System.ComponentModel.Browsable(False)> _
   Public Shadows ReadOnly Property ToolTip() As String
        Get
            Return MyBase.ToolTip
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
   Public Shadows ReadOnly Property RollOver() As String
        Get
            Return MyBase.RollOver
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Shadows ReadOnly Property Event_Action() As String
        Get
            Return MyBase.Event_Action
        End Get
    End Property

#End Region

End Class
