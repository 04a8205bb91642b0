<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSyncScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.mnuItmClose = New System.Windows.Forms.MenuItem()
        Me.lblSyncHeader = New System.Windows.Forms.Label()
        Me.btnStartSync = New System.Windows.Forms.Button()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.lstProgress = New System.Windows.Forms.ListBox()
        Me.ddAgency = New System.Windows.Forms.ComboBox()
        Me.lblAgency = New System.Windows.Forms.Label()
        Me.ipKeyboard = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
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
        'lblSyncHeader
        '
        Me.lblSyncHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSyncHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSyncHeader.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblSyncHeader.ForeColor = System.Drawing.SystemColors.MenuText
        Me.lblSyncHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblSyncHeader.Name = "lblSyncHeader"
        Me.lblSyncHeader.Size = New System.Drawing.Size(240, 20)
        Me.lblSyncHeader.Text = "Upload/Download Data"
        Me.lblSyncHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnStartSync
        '
        Me.btnStartSync.Location = New System.Drawing.Point(3, 237)
        Me.btnStartSync.Name = "btnStartSync"
        Me.btnStartSync.Size = New System.Drawing.Size(234, 28)
        Me.btnStartSync.TabIndex = 3
        Me.btnStartSync.Text = "Start Sync Process"
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(3, 20)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(234, 42)
        Me.lblProgress.Text = "Click Start Sync Button"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lstProgress
        '
        Me.lstProgress.Location = New System.Drawing.Point(3, 65)
        Me.lstProgress.Name = "lstProgress"
        Me.lstProgress.Size = New System.Drawing.Size(234, 170)
        Me.lstProgress.TabIndex = 11
        '
        'ddAgency
        '
        Me.ddAgency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ddAgency.Location = New System.Drawing.Point(74, 37)
        Me.ddAgency.Name = "ddAgency"
        Me.ddAgency.Size = New System.Drawing.Size(163, 22)
        Me.ddAgency.TabIndex = 101
        '
        'lblAgency
        '
        Me.lblAgency.Location = New System.Drawing.Point(1, 39)
        Me.lblAgency.Name = "lblAgency"
        Me.lblAgency.Size = New System.Drawing.Size(72, 20)
        Me.lblAgency.Text = "Agency:"
        Me.lblAgency.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmSyncScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.ddAgency)
        Me.Controls.Add(Me.lblAgency)
        Me.Controls.Add(Me.lstProgress)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.btnStartSync)
        Me.Controls.Add(Me.lblSyncHeader)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmSyncScreen"
        Me.Text = "Sync"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSyncHeader As System.Windows.Forms.Label
    Friend WithEvents btnStartSync As System.Windows.Forms.Button
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents lstProgress As System.Windows.Forms.ListBox
    Friend WithEvents ddAgency As System.Windows.Forms.ComboBox
    Friend WithEvents lblAgency As System.Windows.Forms.Label
    Friend WithEvents mnuItmClose As System.Windows.Forms.MenuItem
    Friend WithEvents ipKeyboard As Microsoft.WindowsCE.Forms.InputPanel
End Class
