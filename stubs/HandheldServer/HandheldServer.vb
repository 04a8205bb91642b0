' Stand-in for the agency's server: the SOAP web service that frmSyncScreen calls through
' src/HandheldWebService/Reference.vb. It answers SOAP 1.1 on loopback with HttpListener, at the path
' of the URL it is given, and does the work on one agency's tables, kept as DataSet XML files in a
' data folder (a copy of Data/). A table changes when its file is written. Sign-in is not checked.
'
'     mono HandheldServer.exe <service URL> <data folder>
Imports System.Net

''' <summary>
''' Serves requests one at a time on a background thread that the constructor starts: the first
''' child of each SOAP Body is sent by its local name to an operation method, and that method's
''' Result children are wrapped in the operation's Response and Result elements. An exception inside
''' an operation becomes a reply with SuccessInd false and an ErrorMsg. An unknown operation or an
''' unreadable envelope gets a SOAP Fault with status 500. Uploads and sync-date updates rewrite
''' HH_DEVICE_TB, so later requests see their changes.
''' </summary>
Public Class HandheldServer

    Private Shared ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Shared ReadOnly Tempuri As XNamespace = "http://tempuri.org/"
    Private ReadOnly _listener As New HttpListener
    Private ReadOnly _dataFolder As String

    Public Shared Sub Main(ByVal args As String())
        Dim server As New HandheldServer(args(0), args(1))
        Console.WriteLine("Agency server stand-in at " & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Public Sub New(ByVal serviceUrl As String, ByVal dataFolder As String)
        _dataFolder = dataFolder
        _listener.Prefixes.Add(serviceUrl.Substring(0, serviceUrl.LastIndexOf("/"c) + 1))
        _listener.Start()
        Dim worker As New Threading.Thread(AddressOf Serve)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext
            Try
                context = _listener.GetContext()
            Catch ex As Exception
                Return ' stopped
            End Try
            Dim response As XElement
            Try
                Dim operation As XElement = XDocument.Load(context.Request.InputStream).Root.Element(Soap + "Body").Elements.First
                Dim outcome As XElement = Answer(operation)
                response = New XElement(Tempuri + (operation.Name.LocalName & "Response"),
                                        New XElement(Tempuri + (operation.Name.LocalName & "Result"), outcome.Elements))
            Catch ex As Exception
                context.Response.StatusCode = 500
                response = New XElement(Soap + "Fault", New XElement("faultcode", "soap:Server"), New XElement("faultstring", ex.Message))
            End Try
            context.Response.ContentType = "text/xml; charset=utf-8"
            Dim body As New XDocument(New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap), New XElement(Soap + "Body", response)))
            Using writer As New StreamWriter(context.Response.OutputStream)
                writer.Write(body.ToString(SaveOptions.DisableFormatting))
            End Using
        Loop
    End Sub

    ''' <summary>
    ''' Runs the operation that the request element names, and returns its SuccessInd, ErrorMsg and
    ''' LookupData.
    ''' </summary>
    Private Function Answer(ByVal operation As XElement) As XElement
        Dim arg = Function(name As String) If(operation.Elements.FirstOrDefault(Function(e) e.Name.LocalName = name)?.Value, "")
        Try
            Select Case operation.Name.LocalName
                Case "Validate_HH_Device"
                    Return ValidateDevice(arg("sAgencyCode"), arg("sDeviceCode"))
                Case "Download_Sync_Monitor"
                    Return DownloadSyncMonitor(arg("sAgencyCode"), Xml.XmlConvert.ToDateTime(arg("dtLastSyncDate"), Xml.XmlDateTimeSerializationMode.Local))
                Case "Download_Table"
                    Return DownloadTable(arg("sTableName"), arg("sColumnAsAttribute"), arg("sFilterColumnName"), arg("sFilterColumnValue"), arg("sColumnToSort"))
                Case "Upload_Hanheld_Tickets"
                    Return UploadTicket(arg("sAgencyCode"), arg("sDeviceCode"), arg("sTicket"))
                Case "Update_Sync_date"
                    Return UpdateSyncDate(arg("sAgencyCode"), arg("sDeviceCode"), arg("sColumnToUpdate"))
            End Select
        Catch ex As Exception
            Return Result(False, "Error: " & ex.Message)
        End Try
        Throw New InvalidOperationException("Unknown operation " & operation.Name.LocalName)
    End Function

    Private Shared Function Result(ByVal success As Boolean, Optional ByVal errorMsg As String = Nothing, Optional ByVal lookupData As String = Nothing) As XElement
        Return New XElement("Result", New XElement(Tempuri + "SuccessInd", success),
                            If(errorMsg Is Nothing, Nothing, New XElement(Tempuri + "ErrorMsg", errorMsg)),
                            If(lookupData Is Nothing, Nothing, New XElement(Tempuri + "LookupData", lookupData)))
    End Function

    Private Function TablePath(ByVal tableName As String) As String
        Return Path.Combine(_dataFolder, tableName & ".xml")
    End Function

    Private Function LoadTable(ByVal tableName As String) As DataSet
        Dim ds As New DataSet
        ds.ReadXml(TablePath(tableName))
        Return ds
    End Function

    Private Shared Function Stamp() As String
        Return DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss.fff")
    End Function

    Private Shared Function DeviceRow(ByVal devices As DataSet, ByVal agencyCode As String, ByVal deviceCode As String) As DataRow
        Return devices.Tables(0).Rows.Cast(Of DataRow).FirstOrDefault(Function(r) r("AGENCY_CD").ToString = agencyCode AndAlso r("DEVICE_CD").ToString = deviceCode)
    End Function

    ''' <summary>
    ''' The rows as DataSet XML, in a data set of the table's own name.
    ''' </summary>
    Private Shared Function DataSetXml(ByVal source As DataSet, ByVal rows As IEnumerable(Of DataRow), Optional ByVal keyColumn As String = "") As String
        Dim table As DataTable = source.Tables(0).Clone()
        For Each row As DataRow In rows
            table.ImportRow(row)
        Next
        If table.Columns.Contains(keyColumn) Then table.Columns(keyColumn).ColumnMapping = MappingType.Attribute
        Dim result As New DataSet(source.DataSetName)
        result.Tables.Add(table)
        Return result.GetXml()
    End Function

    Private Function ValidateDevice(ByVal agencyCode As String, ByVal deviceCode As String) As XElement
        Dim devices As DataSet = LoadTable("HH_DEVICE_TB")
        Dim row As DataRow = DeviceRow(devices, agencyCode, deviceCode)
        If row Is Nothing OrElse row("ACTIVE_IND").ToString <> "Y" Then
            Return Result(False, "Device " & deviceCode & " is not an active device of agency " & agencyCode)
        End If
        Return Result(True, Nothing, DataSetXml(devices, {row}))
    End Function

    ''' <summary>
    ''' The agency's monitored tables whose files were written after the given date, with that date.
    ''' </summary>
    Private Function DownloadSyncMonitor(ByVal agencyCode As String, ByVal lastSync As DateTime) As XElement
        Dim monitor As New DataSet("dsServerSyncMonitor")
        Dim changes As DataTable = monitor.Tables.Add("HH_SYNC_MONITOR_TB")
        changes.Columns.Add("AGENCY_CD")
        changes.Columns.Add("TABLE_NAME")
        changes.Columns.Add("UPDATED_DT")
        For Each row As DataRow In LoadTable("HH_SYNC_MONITOR_TB").Tables(0).Rows
            Dim changed As DateTime = File.GetLastWriteTime(TablePath(row("TABLE_NAME").ToString))
            If row("AGENCY_CD").ToString = agencyCode AndAlso changed > lastSync Then
                changes.Rows.Add(agencyCode, row("TABLE_NAME"), changed.ToString("yyyy-MM-ddTHH:mm:ss.fff"))
            End If
        Next
        If changes.Rows.Count = 0 Then Return Result(True)
        Return Result(True, Nothing, monitor.GetXml())
    End Function

    ''' <summary>
    ''' The table's rows where the filter column holds the value (a prefix such as "a." is the table
    ''' alias of the server's SQL), ordered by the sort column, with the key column as an attribute.
    ''' </summary>
    Private Function DownloadTable(ByVal tableName As String, ByVal keyColumn As String, ByVal filterColumn As String, ByVal filterValue As String, ByVal sortColumn As String) As XElement
        If Not File.Exists(TablePath(tableName)) Then Return Result(False, "Error: unknown table " & tableName)
        Dim unaliased = Function(column As String) column.Substring(column.IndexOf("."c) + 1)
        Dim source As DataSet = LoadTable(tableName)
        Dim rows As IEnumerable(Of DataRow) = source.Tables(0).Rows.Cast(Of DataRow)
        If filterColumn <> "" Then rows = rows.Where(Function(r) String.Equals(r(unaliased(filterColumn)).ToString, filterValue, StringComparison.OrdinalIgnoreCase))
        If sortColumn <> "" Then rows = rows.OrderBy(Function(r) r(unaliased(sortColumn)).ToString)
        Return Result(True, Nothing, DataSetXml(source, rows.ToList, keyColumn))
    End Function

    ''' <summary>
    ''' Keeps the citation in CITATIONS/ and moves the device's last ticket number up to it, so that
    ''' the device goes on counting from there.
    ''' </summary>
    Private Function UploadTicket(ByVal agencyCode As String, ByVal deviceCode As String, ByVal ticket As String) As XElement
        Dim citation As XElement = XElement.Parse(ticket)
        Dim citationNbr As String = citation.Element("HH_CITATION_NBR").Value
        Dim citationPath As String = Path.Combine(Directory.CreateDirectory(Path.Combine(_dataFolder, "CITATIONS")).FullName, citationNbr & ".xml")
        If File.Exists(citationPath) Then Return Result(False, "Error: Duplicate citation found")
        Dim ticketNbr As Integer = CInt(citationNbr.Substring(citationNbr.Length - 5))
        citation.Save(citationPath)
        Dim devices As DataSet = LoadTable("HH_DEVICE_TB")
        Dim row As DataRow = DeviceRow(devices, agencyCode, deviceCode)
        If row IsNot Nothing AndAlso ticketNbr > CInt(row("LAST_TICKET_NBR_SYNC")) Then
            row("LAST_TICKET_NBR_SYNC") = ticketNbr
            row("LAST_TICKET_SYNC_DATE") = Stamp()
            devices.WriteXml(TablePath("HH_DEVICE_TB"))
        End If
        Return Result(True)
    End Function

    Private Function UpdateSyncDate(ByVal agencyCode As String, ByVal deviceCode As String, ByVal column As String) As XElement
        Dim devices As DataSet = LoadTable("HH_DEVICE_TB")
        Dim row As DataRow = DeviceRow(devices, agencyCode, deviceCode)
        If row Is Nothing Then Return Result(False, "Device " & deviceCode & " is not a device of agency " & agencyCode)
        row(column) = Stamp()
        devices.WriteXml(TablePath("HH_DEVICE_TB"))
        Return Result(True)
    End Function

End Class
