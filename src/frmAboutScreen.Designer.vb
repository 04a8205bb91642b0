<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutScreen))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuItmClose = New System.Windows.Forms.MenuItem
        Me.pnlAbout = New System.Windows.Forms.Panel
        Me.lblVersion = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblCopyRight = New System.Windows.Forms.Label
        Me.picBoxRALTANOR = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAboutHeader = New System.Windows.Forms.Label
        Me.ipKeyboard = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.pnlAbout.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuItmClose)
        '
        'mnuItmClose
        '
        Me.mnuItmClose.Text = "Close"
        '
        'pnlAbout
        '
        Me.pnlAbout.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlAbout.AutoScroll = True
        Me.pnlAbout.Controls.Add(Me.lblVersion)
        Me.pnlAbout.Controls.Add(Me.Label3)
        Me.pnlAbout.Controls.Add(Me.lblCopyRight)
        Me.pnlAbout.Controls.Add(Me.picBoxRALTANOR)
        Me.pnlAbout.Controls.Add(Me.Label1)
        Me.pnlAbout.Controls.Add(Me.lblAboutHeader)
        Me.pnlAbout.Location = New System.Drawing.Point(0, 0)
        Me.pnlAbout.Name = "pnlAbout"
        Me.pnlAbout.Size = New System.Drawing.Size(240, 268)
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersion.ForeColor = System.Drawing.Color.Navy
        Me.lblVersion.Location = New System.Drawing.Point(5, 103)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(230, 23)
        Me.lblVersion.Text = "Parking Enforcement"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(227, 17)
        Me.Label3.Text = "All Rights Reserved."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCopyRight
        '
        Me.lblCopyRight.Location = New System.Drawing.Point(5, 146)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.Size = New System.Drawing.Size(232, 17)
        Me.lblCopyRight.Text = "© 2012 Example Township"
        Me.lblCopyRight.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picBoxRALTANOR
        '
        Me.picBoxRALTANOR.Image = CType(resources.GetObject("picBoxRALTANOR.Image"), System.Drawing.Image)
        Me.picBoxRALTANOR.Location = New System.Drawing.Point(53, 45)
        Me.picBoxRALTANOR.Name = "picBoxRALTANOR"
        Me.picBoxRALTANOR.Size = New System.Drawing.Size(135, 35)
        Me.picBoxRALTANOR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(3, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 20)
        Me.Label1.Text = "Handheld"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAboutHeader
        '
        Me.lblAboutHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblAboutHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAboutHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblAboutHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblAboutHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblAboutHeader.Name = "lblAboutHeader"
        Me.lblAboutHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblAboutHeader.Text = "RALTANOR Handheld v. 1.0.3"
        Me.lblAboutHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmAboutScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlAbout)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmAboutScreen"
        Me.Text = "About"
        Me.pnlAbout.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlAbout As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAboutHeader As System.Windows.Forms.Label
    Friend WithEvents lblCopyRight As System.Windows.Forms.Label
    Friend WithEvents picBoxRALTANOR As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents mnuItmClose As System.Windows.Forms.MenuItem
    Friend WithEvents ipKeyboard As Microsoft.WindowsCE.Forms.InputPanel

End Class
