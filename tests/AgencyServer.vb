''' <summary>
''' The agency server's stand-in, started for a test on a free loopback port with its own copy of
''' the stand-in's data, and the program's web service setting pointed at it.
''' </summary>
Public NotInheritable Class AgencyServer
    Implements IDisposable

    Public ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
    Private ReadOnly _server As HandheldServer.HandheldServer

    Public Sub New()
        Directory.CreateDirectory(DataFolder)
        For Each sFile As String In Directory.GetFiles(Path.Combine(Path.GetDirectoryName(GetType(AgencyServer).Assembly.Location), "Data"))
            File.Copy(sFile, Path.Combine(DataFolder, Path.GetFileName(sFile)))
        Next
        Dim url As String = "http://127.0.0.1:" & FreePort() & "/HandheldCitationWS/DataManager.asmx"
        _server = New HandheldServer.HandheldServer(url, DataFolder)
        PointProgramAt(url)
    End Sub

    Public Shared Function FreePort() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>
    ''' Sets the program's HandheldWebServiceUrl setting for this test process.
    ''' </summary>
    Public Shared Sub PointProgramAt(ByVal url As String)
        Global.PellaLia.My.MySettings.Default("HandheldWebServiceUrl") = url
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Stop()
        Directory.Delete(DataFolder, True)
    End Sub

End Class
