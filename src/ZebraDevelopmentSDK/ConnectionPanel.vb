Namespace ZebraDevelopmentSDK

    ''' <summary>
    ''' The printer connection settings of a print screen and its status line. Only Bluetooth is
    ''' used: PrinterSelected, a CODE_ID of ZEBRA_PRINTER, sets the Bluetooth address to connect to.
    ''' </summary>
    Public Class ConnectionPanel
        Inherits System.Windows.Forms.UserControl

        Friend lblStatus As New Label
        Private _PrinterSelected As Integer

        Public Sub New()
            lblStatus.Dock = DockStyle.Fill
            lblStatus.TextAlign = ContentAlignment.MiddleCenter
            Controls.Add(lblStatus)
        End Sub

        Public Property BluetoothMacAddress As String
        Public Property ConnectionType As String
        Public Property IPAddress As String
        Public Property PortNum As Integer
        Public Property SerialBaudRate As Long
        Public Property SerialComPortName As String
        Public Property SerialDataBits As Integer
        Public Property SerialHandshake As IO.Ports.Handshake
        Public Property SerialParity As IO.Ports.Parity
        Public Property SerialStopBits As IO.Ports.StopBits

        Public Property PrinterSelected() As Integer
            Get
                Return _PrinterSelected
            End Get
            Set(ByVal Value As Integer)
                _PrinterSelected = Value
                BluetoothMacAddress = DBUtil.GetFieldValue(DBUtil.GetXmlPath(DBUtil.XML_LU_ZEBRA_PRINTER), "CODE_ID", Value.ToString, "PRINTER_MAC_ADDRESS")
                lblStatus.Text = "Printer: " & BluetoothMacAddress
            End Set
        End Property

    End Class

End Namespace
