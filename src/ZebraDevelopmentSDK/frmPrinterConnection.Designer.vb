Namespace ZebraDevelopmentSDK
<System.ComponentModel.DesignerCategory("Code")> _
Partial Class frmPrinterConnection
    Inherits PellaLia.ZebraDevelopmentSDK.ZebraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.connectButton = New System.Windows.Forms.MenuItem
        Me.mnuItmOptions = New System.Windows.Forms.MenuItem
        Me.mnuItmGoToMain = New System.Windows.Forms.MenuItem
        Me.mnuItmStartOver = New System.Windows.Forms.MenuItem
        Me.mnuItmPrevious = New System.Windows.Forms.MenuItem
        Me.mnuItmLogOut = New System.Windows.Forms.MenuItem
        Me.lblErrorMsg = New System.Windows.Forms.Label
        Me.onScreenKeypad = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.connectionPanel = New PellaLia.ZebraDevelopmentSDK.ConnectionPanel
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.connectButton)
        Me.mainMenu1.MenuItems.Add(Me.mnuItmOptions)
        '
        'connectButton
        '
        Me.connectButton.Text = "Reprint Citation"
        AddHandler Me.connectButton.Click, AddressOf Me.ReprintCitation_Click
        '
        'mnuItmOptions
        '
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmGoToMain)
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmStartOver)
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmPrevious)
        Me.mnuItmOptions.MenuItems.Add(Me.mnuItmLogOut)
        Me.mnuItmOptions.Text = "Menu Options"
        '
        'mnuItmGoToMain
        '
        Me.mnuItmGoToMain.Text = "Go To Main"
        '
        'mnuItmStartOver
        '
        Me.mnuItmStartOver.Text = "Start Over"
        '
        'mnuItmPrevious
        '
        Me.mnuItmPrevious.Text = "Prev Screen"
        '
        'mnuItmLogOut
        '
        Me.mnuItmLogOut.Text = "LogOut"
        '
        'lblErrorMsg
        '
        Me.lblErrorMsg.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMsg.Location = New System.Drawing.Point(3, 140)
        Me.lblErrorMsg.Name = "lblErrorMsg"
        Me.lblErrorMsg.Size = New System.Drawing.Size(225, 36)
        Me.lblErrorMsg.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'connectionPanel
        '
        Me.connectionPanel.BackColor = System.Drawing.Color.White
        Me.connectionPanel.BluetoothMacAddress = ""
        Me.connectionPanel.ConnectionType = "IP/DNS"
        Me.connectionPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.connectionPanel.IPAddress = ""
        Me.connectionPanel.Location = New System.Drawing.Point(0, 0)
        Me.connectionPanel.Name = "connectionPanel"
        Me.connectionPanel.PortNum = 6101
        Me.connectionPanel.SerialBaudRate = CType(9600, Long)
        Me.connectionPanel.SerialComPortName = "COM1"
        Me.connectionPanel.SerialDataBits = 8
        Me.connectionPanel.SerialHandshake = System.IO.Ports.Handshake.None
        Me.connectionPanel.SerialParity = System.IO.Ports.Parity.None
        Me.connectionPanel.SerialStopBits = System.IO.Ports.StopBits.One
        Me.connectionPanel.Size = New System.Drawing.Size(240, 268)
        Me.connectionPanel.TabIndex = 0
        '
        'frmPrinterConnection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.connectionPanel)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmPrinterConnection"
        Me.Text = "Print Citation"
        Me.ControlBox = False
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Private connectButton As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmGoToMain As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmStartOver As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmPrevious As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItmLogOut As System.Windows.Forms.MenuItem
    Private onScreenKeypad As Microsoft.WindowsCE.Forms.InputPanel
    Private connectionPanel As PellaLia.ZebraDevelopmentSDK.ConnectionPanel
    Friend WithEvents lblErrorMsg As System.Windows.Forms.Label

End Class
End Namespace
