<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGenerator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormGenerator))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.ButGenerate = New System.Windows.Forms.Button
        Me.ButCancel = New System.Windows.Forms.Button
        Me.butConfirmPage = New System.Windows.Forms.Button
        Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
        Me.butUrlConfirmation = New System.Windows.Forms.Button
        Me.txtConfirmation = New LMUtilRes11.LMPathBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtErrorMsg = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Destination e-mail:"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(176, 94)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(223, 20)
        Me.txtEmail.TabIndex = 0
        Me.txtEmail.Text = "recipient@mail.example"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Subject:"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(176, 121)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(223, 20)
        Me.txtSubject.TabIndex = 1
        Me.txtSubject.Text = "Ceci est un test!"
        '
        'ButGenerate
        '
        Me.ButGenerate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButGenerate.Location = New System.Drawing.Point(276, 242)
        Me.ButGenerate.Name = "ButGenerate"
        Me.ButGenerate.Size = New System.Drawing.Size(87, 23)
        Me.ButGenerate.TabIndex = 5
        Me.ButGenerate.Text = "Generate..."
        '
        'ButCancel
        '
        Me.ButCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButCancel.Location = New System.Drawing.Point(368, 242)
        Me.ButCancel.Name = "ButCancel"
        Me.ButCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButCancel.TabIndex = 6
        Me.ButCancel.Text = "Cancel"
        '
        'butConfirmPage
        '
        Me.butConfirmPage.FlatAppearance.BorderSize = 0
        Me.butConfirmPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butConfirmPage.ImageIndex = 0
        Me.butConfirmPage.ImageList = Me.ImageUtilList
        Me.butConfirmPage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.butConfirmPage.Location = New System.Drawing.Point(401, 145)
        Me.butConfirmPage.Name = "butConfirmPage"
        Me.butConfirmPage.Size = New System.Drawing.Size(22, 22)
        Me.butConfirmPage.TabIndex = 132
        '
        'ImageUtilList
        '
        Me.ImageUtilList.ImageStream = CType(resources.GetObject("ImageUtilList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUtilList.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageUtilList.Images.SetKeyName(0, "")
        Me.ImageUtilList.Images.SetKeyName(1, "")
        '
        'butUrlConfirmation
        '
        Me.butUrlConfirmation.FlatAppearance.BorderSize = 0
        Me.butUrlConfirmation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.butUrlConfirmation.ImageIndex = 1
        Me.butUrlConfirmation.ImageList = Me.ImageUtilList
        Me.butUrlConfirmation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.butUrlConfirmation.Location = New System.Drawing.Point(421, 145)
        Me.butUrlConfirmation.Name = "butUrlConfirmation"
        Me.butUrlConfirmation.Size = New System.Drawing.Size(22, 22)
        Me.butUrlConfirmation.TabIndex = 134
        '
        'txtConfirmation
        '
        Me.txtConfirmation.Location = New System.Drawing.Point(176, 146)
        Me.txtConfirmation.Name = "txtConfirmation"
        Me.txtConfirmation.Size = New System.Drawing.Size(223, 20)
        Me.txtConfirmation.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(17, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 133
        Me.Label3.Text = "Confirmation page:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(17, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 13)
        Me.Label4.TabIndex = 139
        Me.Label4.Text = "reCaptcha error message:"
        '
        'txtFolder
        '
        Me.txtFolder.Location = New System.Drawing.Point(176, 198)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(223, 20)
        Me.txtFolder.TabIndex = 4
        Me.txtFolder.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 201)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 142
        Me.Label5.Text = "Folder for files:"
        Me.Label5.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(20, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(420, 64)
        Me.Label6.TabIndex = 144
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'txtErrorMsg
        '
        Me.txtErrorMsg.Location = New System.Drawing.Point(176, 172)
        Me.txtErrorMsg.Name = "txtErrorMsg"
        Me.txtErrorMsg.Size = New System.Drawing.Size(223, 20)
        Me.txtErrorMsg.TabIndex = 3
        '
        'FormGenerator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(452, 277)
        Me.Controls.Add(Me.txtErrorMsg)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ButGenerate)
        Me.Controls.Add(Me.ButCancel)
        Me.Controls.Add(Me.butConfirmPage)
        Me.Controls.Add(Me.butUrlConfirmation)
        Me.Controls.Add(Me.txtConfirmation)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormGenerator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form Reception Page Generator"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents ButGenerate As System.Windows.Forms.Button
    Friend WithEvents ButCancel As System.Windows.Forms.Button
    Friend WithEvents butConfirmPage As System.Windows.Forms.Button
    Friend WithEvents ImageUtilList As System.Windows.Forms.ImageList
    Friend WithEvents butUrlConfirmation As System.Windows.Forms.Button
    Friend WithEvents txtConfirmation As LMUtilRes11.LMPathBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtErrorMsg As System.Windows.Forms.TextBox
End Class
