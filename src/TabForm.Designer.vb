<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabForm
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TextError As System.Windows.Forms.TextBox

    'Required by the Control. Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TabForm))
        Me.PanelForm = New System.Windows.Forms.Panel()
        Me.butGenerate = New System.Windows.Forms.Button()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.RadioDALSATIX = New System.Windows.Forms.RadioButton()
        Me.RadioJavascript = New System.Windows.Forms.RadioButton()
        Me.RadioURL = New System.Windows.Forms.RadioButton()
        Me.RadioEMail = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panDALSATIX = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtEmailRegistered = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSerialRegistered = New System.Windows.Forms.TextBox()
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.butDelLink = New System.Windows.Forms.Button()
        Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LmShadowLine2 = New LMUtilRes11.LMShadowLine()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TextAction = New System.Windows.Forms.TextBox()
        Me.LabelJavascript = New System.Windows.Forms.Label()
        Me.LabelEmail = New System.Windows.Forms.Label()
        Me.LabelURL = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.LmShadowLine1 = New LMUtilRes11.LMShadowLine()
        Me.TextError = New System.Windows.Forms.TextBox()
        Me.PanelForm.SuspendLayout()
        Me.panDALSATIX.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelForm
        '
        resources.ApplyResources(Me.PanelForm, "PanelForm")
        Me.PanelForm.Controls.Add(Me.butGenerate)
        Me.PanelForm.Controls.Add(Me.LinkLabel2)
        Me.PanelForm.Controls.Add(Me.LinkLabel1)
        Me.PanelForm.Controls.Add(Me.RadioDALSATIX)
        Me.PanelForm.Controls.Add(Me.RadioJavascript)
        Me.PanelForm.Controls.Add(Me.RadioURL)
        Me.PanelForm.Controls.Add(Me.RadioEMail)
        Me.PanelForm.Controls.Add(Me.Label1)
        Me.PanelForm.Name = "PanelForm"
        '
        'butGenerate
        '
        resources.ApplyResources(Me.butGenerate, "butGenerate")
        Me.butGenerate.Name = "butGenerate"
        Me.butGenerate.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        resources.ApplyResources(Me.LinkLabel2, "LinkLabel2")
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Red
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.UseCompatibleTextRendering = True
        '
        'LinkLabel1
        '
        resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Red
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabStop = True
        '
        'RadioDALSATIX
        '
        resources.ApplyResources(Me.RadioDALSATIX, "RadioDALSATIX")
        Me.RadioDALSATIX.Checked = True
        Me.RadioDALSATIX.Name = "RadioDALSATIX"
        Me.RadioDALSATIX.TabStop = True
        '
        'RadioJavascript
        '
        resources.ApplyResources(Me.RadioJavascript, "RadioJavascript")
        Me.RadioJavascript.Name = "RadioJavascript"
        '
        'RadioURL
        '
        resources.ApplyResources(Me.RadioURL, "RadioURL")
        Me.RadioURL.Name = "RadioURL"
        '
        'RadioEMail
        '
        resources.ApplyResources(Me.RadioEMail, "RadioEMail")
        Me.RadioEMail.Name = "RadioEMail"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'panDALSATIX
        '
        resources.ApplyResources(Me.panDALSATIX, "panDALSATIX")
        Me.panDALSATIX.Controls.Add(Me.Label9)
        Me.panDALSATIX.Controls.Add(Me.txtEmailRegistered)
        Me.panDALSATIX.Controls.Add(Me.Label8)
        Me.panDALSATIX.Controls.Add(Me.Label3)
        Me.panDALSATIX.Controls.Add(Me.txtSerialRegistered)
        Me.panDALSATIX.Controls.Add(Me.txtUrl)
        Me.panDALSATIX.Controls.Add(Me.Label6)
        Me.panDALSATIX.Controls.Add(Me.Label5)
        Me.panDALSATIX.Controls.Add(Me.Label4)
        Me.panDALSATIX.Controls.Add(Me.txtSubject)
        Me.panDALSATIX.Controls.Add(Me.txtTo)
        Me.panDALSATIX.Controls.Add(Me.butDelLink)
        Me.panDALSATIX.Controls.Add(Me.Label7)
        Me.panDALSATIX.Controls.Add(Me.LmShadowLine2)
        Me.panDALSATIX.Name = "panDALSATIX"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'txtEmailRegistered
        '
        resources.ApplyResources(Me.txtEmailRegistered, "txtEmailRegistered")
        Me.txtEmailRegistered.Name = "txtEmailRegistered"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtSerialRegistered
        '
        resources.ApplyResources(Me.txtSerialRegistered, "txtSerialRegistered")
        Me.txtSerialRegistered.Name = "txtSerialRegistered"
        '
        'txtUrl
        '
        resources.ApplyResources(Me.txtUrl, "txtUrl")
        Me.txtUrl.Name = "txtUrl"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtSubject
        '
        resources.ApplyResources(Me.txtSubject, "txtSubject")
        Me.txtSubject.Name = "txtSubject"
        '
        'txtTo
        '
        resources.ApplyResources(Me.txtTo, "txtTo")
        Me.txtTo.Name = "txtTo"
        '
        'butDelLink
        '
        resources.ApplyResources(Me.butDelLink, "butDelLink")
        Me.butDelLink.ImageList = Me.ImageUtilList
        Me.butDelLink.Name = "butDelLink"
        '
        'ImageUtilList
        '
        Me.ImageUtilList.ImageStream = CType(resources.GetObject("ImageUtilList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUtilList.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageUtilList.Images.SetKeyName(0, "")
        Me.ImageUtilList.Images.SetKeyName(1, "")
        Me.ImageUtilList.Images.SetKeyName(2, "")
        Me.ImageUtilList.Images.SetKeyName(3, "")
        Me.ImageUtilList.Images.SetKeyName(4, "")
        Me.ImageUtilList.Images.SetKeyName(5, "")
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'LmShadowLine2
        '
        resources.ApplyResources(Me.LmShadowLine2, "LmShadowLine2")
        Me.LmShadowLine2.Name = "LmShadowLine2"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.TextAction)
        Me.Panel2.Controls.Add(Me.LabelJavascript)
        Me.Panel2.Controls.Add(Me.LabelEmail)
        Me.Panel2.Controls.Add(Me.LabelURL)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Name = "Panel2"
        '
        'TextAction
        '
        resources.ApplyResources(Me.TextAction, "TextAction")
        Me.TextAction.Name = "TextAction"
        '
        'LabelJavascript
        '
        resources.ApplyResources(Me.LabelJavascript, "LabelJavascript")
        Me.LabelJavascript.Name = "LabelJavascript"
        '
        'LabelEmail
        '
        resources.ApplyResources(Me.LabelEmail, "LabelEmail")
        Me.LabelEmail.Name = "LabelEmail"
        '
        'LabelURL
        '
        resources.ApplyResources(Me.LabelURL, "LabelURL")
        Me.LabelURL.Name = "LabelURL"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'LmShadowLine1
        '
        resources.ApplyResources(Me.LmShadowLine1, "LmShadowLine1")
        Me.LmShadowLine1.Name = "LmShadowLine1"
        '
        'TextError
        '
        resources.ApplyResources(Me.TextError, "TextError")
        Me.TextError.BackColor = System.Drawing.SystemColors.Window
        Me.TextError.ForeColor = System.Drawing.Color.Red
        Me.TextError.Name = "TextError"
        Me.TextError.ReadOnly = True
        '
        'TabForm
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TextError)
        Me.Controls.Add(Me.PanelForm)
        Me.Controls.Add(Me.panDALSATIX)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "TabForm"
        Me.PanelForm.ResumeLayout(False)
        Me.PanelForm.PerformLayout()
        Me.panDALSATIX.ResumeLayout(False)
        Me.panDALSATIX.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSerialRegistered As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtEmailRegistered As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents LmShadowLine1 As LMUtilRes11.LMShadowLine
    Friend WithEvents LmShadowLine2 As LMUtilRes11.LMShadowLine
    Friend WithEvents PanelForm As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelJavascript As System.Windows.Forms.Label
    Friend WithEvents TextAction As System.Windows.Forms.TextBox
    Friend WithEvents LabelEmail As System.Windows.Forms.Label
    Friend WithEvents LabelURL As System.Windows.Forms.Label
    Friend WithEvents RadioJavascript As System.Windows.Forms.RadioButton
    Friend WithEvents RadioURL As System.Windows.Forms.RadioButton
    Friend WithEvents RadioEMail As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents RadioDALSATIX As System.Windows.Forms.RadioButton
    Friend WithEvents panDALSATIX As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents butDelLink As System.Windows.Forms.Button
    Friend WithEvents ImageUtilList As System.Windows.Forms.ImageList
    Friend WithEvents txtUrl As System.Windows.Forms.TextBox
    Friend WithEvents butGenerate As System.Windows.Forms.Button
End Class
