Imports System.Threading

Namespace ZebraDevelopmentSDK

    Public Delegate Sub PrinterConnectionHandler()

    ''' <summary>
    ''' Base of the print screens. ConnectToPrinterAndPrint connects to the printer chosen on
    ''' zebraConnectionPanel off the UI thread and raises connectionEstablished; disconnect closes
    ''' the connection and raises connectionClosed. Both events arrive on the worker thread.
    ''' </summary>
    Public Class ZebraForm
        Inherits System.Windows.Forms.Form

        Public Event connectionEstablished As PrinterConnectionHandler
        Public Event connectionClosed As PrinterConnectionHandler

        Protected zebraConnectionPanel As ConnectionPanel
        Private connection As ZSDK_API.Comm.BluetoothPrinterConnection
        Private printer As ZSDK_API.Printer.ZebraPrinter

        ''' <summary>
        ''' The handlers call Invoke, which needs the window. A print started before the window
        ''' exists, as from a constructor, begins once the form is shown.
        ''' </summary>
        Protected Sub ConnectToPrinterAndPrint()
            Dim worker As New Thread(AddressOf connectAndPrint)
            worker.IsBackground = True
            If IsHandleCreated Then
                worker.Start()
            Else
                AddHandler Shown, Sub() worker.Start()
            End If
        End Sub

        Private Sub connectAndPrint()
            Try
                updateGuiFromWorkerThread("Connecting to " & zebraConnectionPanel.BluetoothMacAddress, Color.Goldenrod)
                connection = New ZSDK_API.Comm.BluetoothPrinterConnection(zebraConnectionPanel.BluetoothMacAddress)
                connection.Open()
                printer = ZSDK_API.Printer.ZebraPrinterFactory.GetInstance(connection)
                updateGuiFromWorkerThread("Connected", Color.Green)
            Catch ex As Exception
                updateGuiFromWorkerThread("Connection failed: " & ex.Message, Color.Red)
                disconnect()
                Return
            End Try
            RaiseEvent connectionEstablished()
        End Sub

        Protected Function getPrinter() As ZSDK_API.Printer.ZebraPrinter
            Return printer
        End Function

        Protected Function getConnection() As ZSDK_API.Comm.BluetoothPrinterConnection
            Return connection
        End Function

        ''' <summary>
        ''' Shows a status line on the panel from any thread.
        ''' </summary>
        Protected Sub updateGuiFromWorkerThread(ByVal sText As String, ByVal oColor As Color)
            If zebraConnectionPanel.InvokeRequired Then
                zebraConnectionPanel.Invoke(New Action(Of String, Color)(AddressOf updateGuiFromWorkerThread), sText, oColor)
            Else
                zebraConnectionPanel.lblStatus.Text = sText
                zebraConnectionPanel.lblStatus.ForeColor = oColor
            End If
        End Sub

        Protected Sub disconnect()
            If connection IsNot Nothing Then connection.Close()
            connection = Nothing
            printer = Nothing
            RaiseEvent connectionClosed()
        End Sub

    End Class

End Namespace
