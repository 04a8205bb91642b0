' Stand-in for the Zebra printer SDK (ZSDK_API) and the Bluetooth printer that it talks to. The
' stand-in printer speaks CPCL: what a connection writes is appended to the file <address>.prn, the
' address without its colons, in the folder that the environment variable ZEBRA_PRINTER_DIR names.
' Without that folder, or without an address, no printer answers.
Namespace Global.ZSDK_API.Comm

    Public Class BluetoothPrinterConnection
        Private ReadOnly _macAddress As String
        Private _stream As IO.FileStream

        Public Sub New(ByVal macAddress As String)
            _macAddress = If(macAddress, "").Trim()
        End Sub

        Public Sub Open()
            Dim sFolder As String = Environment.GetEnvironmentVariable("ZEBRA_PRINTER_DIR")
            If String.IsNullOrEmpty(sFolder) OrElse _macAddress.Length = 0 Then
                Throw New IO.IOException("No printer answered at Bluetooth address """ & _macAddress & """.")
            End If
            _stream = New IO.FileStream(IO.Path.Combine(sFolder, _macAddress.Replace(":", "") & ".prn"), IO.FileMode.Append)
        End Sub

        Public Sub Write(ByVal data As Byte())
            _stream.Write(data, 0, data.Length)
            _stream.Flush()
        End Sub

        Public Sub Close()
            If _stream IsNot Nothing Then _stream.Close()
            _stream = Nothing
        End Sub
    End Class

End Namespace

Namespace Global.ZSDK_API.Printer

    Public Enum PrinterLanguage
        ZPL
        CPCL
    End Enum

    Public Class ZebraPrinter
        Public Function GetPrinterControlLanguage() As PrinterLanguage
            Return PrinterLanguage.CPCL
        End Function
    End Class

    Public Class ZebraPrinterFactory
        Public Shared Function GetInstance(ByVal connection As Comm.BluetoothPrinterConnection) As ZebraPrinter
            Return New ZebraPrinter
        End Function
    End Class

End Namespace
