<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblLineBreak As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents picBoxRALTANOR As System.Windows.Forms.PictureBox
    Friend WithEvents lblErrorMsg As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents ddUsername As System.Windows.Forms.ComboBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents ipKeyboard As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblTest As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.lblLineBreak = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.picBoxRALTANOR = New System.Windows.Forms.PictureBox
        Me.lblErrorMsg = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.ddUsername = New System.Windows.Forms.ComboBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.ipKeyboard = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.lblTest = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblLineBreak
        '
        Me.lblLineBreak.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblLineBreak.Location = New System.Drawing.Point(0, 54)
        Me.lblLineBreak.Name = "lblLineBreak"
        Me.lblLineBreak.Size = New System.Drawing.Size(240, 1)
        Me.lblLineBreak.Text = "Label1"
        '
        'lblDescription
        '
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblDescription.ForeColor = System.Drawing.Color.Navy
        Me.lblDescription.Location = New System.Drawing.Point(150, 6)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(81, 43)
        Me.lblDescription.Text = "Handheld Parking Enforcement"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picBoxRALTANOR
        '
        Me.picBoxRALTANOR.Image = CType(resources.GetObject("picBoxRALTANOR.Image"), System.Drawing.Image)
        Me.picBoxRALTANOR.Location = New System.Drawing.Point(3, 3)
        Me.picBoxRALTANOR.Name = "picBoxRALTANOR"
        Me.picBoxRALTANOR.Size = New System.Drawing.Size(145, 45)
        Me.picBoxRALTANOR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblErrorMsg
        '
        Me.lblErrorMsg.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMsg.Location = New System.Drawing.Point(6, 156)
        Me.lblErrorMsg.Name = "lblErrorMsg"
        Me.lblErrorMsg.Size = New System.Drawing.Size(225, 22)
        Me.lblErrorMsg.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(159, 133)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(72, 20)
        Me.btnClear.TabIndex = 108
        Me.btnClear.Text = "Clear"
        '
        'btnSubmit
        '
        Me.btnSubmit.Location = New System.Drawing.Point(79, 133)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(72, 20)
        Me.btnSubmit.TabIndex = 107
        Me.btnSubmit.Text = "Submit"
        '
        'ddUsername
        '
        Me.ddUsername.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ddUsername.Location = New System.Drawing.Point(79, 78)
        Me.ddUsername.Name = "ddUsername"
        Me.ddUsername.Size = New System.Drawing.Size(152, 22)
        Me.ddUsername.TabIndex = 109
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(79, 106)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(152, 21)
        Me.txtPassword.TabIndex = 103
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(6, 107)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(72, 20)
        Me.lblPassword.Text = "Password: "
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUserName
        '
        Me.lblUserName.Location = New System.Drawing.Point(6, 80)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(72, 20)
        Me.lblUserName.Text = "Username:"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTest
        '
        Me.lblTest.BackColor = System.Drawing.Color.Red
        Me.lblTest.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTest.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTest.Location = New System.Drawing.Point(0, 49)
        Me.lblTest.Name = "lblTest"
        Me.lblTest.Size = New System.Drawing.Size(240, 26)
        Me.lblTest.Text = "FOR TRAINING ONLY!!!"
        Me.lblTest.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblTest.Visible = False
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.lblTest)
        Me.Controls.Add(Me.lblLineBreak)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.picBoxRALTANOR)
        Me.Controls.Add(Me.lblErrorMsg)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.ddUsername)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUserName)
        Me.KeyPreview = True
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.Text = "Login"
        Me.ResumeLayout(False)

    End Sub

End Class
