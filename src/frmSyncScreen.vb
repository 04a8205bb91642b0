' Synchronises a handheld with the server through the handheld web service: it checks the device,
' sends stored citation files, then refreshes local lookup tables kept as XML files. Whether the
' local HH_DEVICE_TB file exists decides the mode. Without it the form runs an initial setup that
' needs an agency from the dropdown; with it the session's agency is used and pending citations
' are uploaded first. The Start Sync handler drives the run, calling CheckCitationsToUpload and
' then CheckLookupDataToSync. That second step downloads the tables the server's sync monitor
' lists, moves the sync date on and re-downloads the device table. Session values are shared
' through the LoginValues singleton, which the last step also updates.
Imports System.IO
Imports Microsoft.Win32
Imports System.Data
Imports System.Xml


Public Class frmSyncScreen

    ''' <summary>
    ''' Shared session state: agency code, credentials and the unique device id sent with every web
    ''' service call, plus the flags this form sets for the login screen.
    ''' </summary>
    Dim LoginValues As SessionVariables = SessionVariables.GetSingleton
    ''' <summary>
    ''' Existence of this file is tested in Load, in the Start Sync handler and in
    ''' CheckLookupDataToSync to tell an initial setup from a regular sync. It is created when
    ''' HH_DEVICE_TB is written at the end of a successful sync.
    ''' </summary>
    Dim HH_DEVICE_XML_FNAME = DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB")

  
    Private Sub frmSyncScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ipKeyboard.Enabled = False

        ' No device file yet means first-time setup, so the user must pick an agency from the list
        ' of agencies stored locally.
        If Not File.Exists(HH_DEVICE_XML_FNAME) Then
            lblAgency.Visible = True
            ddAgency.Visible = True

            Dim strError As String
            strError = DBUtil.BindDropdown("XMLData\HH_AGENCIES_TB", ddAgency, "AGENCY_CD", "AGENCY_NAME")
            ' BindDropdown reports failure by returning a non-empty message rather than throwing.
            If strError.Length > 0 Then
                lstProgress.Items.Add("Error: " + strError)
            End If
            lblProgress.Text = "Choose agency and click ""Start Sync"" button."
        Else
            lblAgency.Visible = False
            ddAgency.Visible = False
        End If

    End Sub


    Private Sub btnStartSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartSync.Click

        ' The device name comes from the Ident registry key; "0000" is used when the Name value is
        ' absent.
        Dim strHandheldDeviceID As String = CType(Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", "0000"), String)

        If Not File.Exists(HH_DEVICE_XML_FNAME) Then
            ' Only the initial setup needs the dropdown, because a regular sync takes the agency
            ' from the session.
            If ddAgency.SelectedIndex < 0 Then
                MsgBox("Please choose agency first.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Agency Required.")
                Exit Sub
            End If

            lblProgress.Text = "Selected: " & ddAgency.SelectedValue.ToString() & "::" & strHandheldDeviceID
            ' Repaints the label before the blocking web service calls that follow.
            Application.DoEvents()
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The sync calls Application.DoEvents repeatedly, so clicks are processed mid-run.
        ' Disabling these controls keeps a second sync or a close from starting until every exit
        ' path below re-enables them.
        btnStartSync.Enabled = False
        mnuItmClose.Enabled = False
        ddAgency.Enabled = False
        lstProgress.Items.Clear()

        ' Regular sync: validate with the session agency, upload pending citations, then confirm
        ' the device is known in the local device table.
        If File.Exists(HH_DEVICE_XML_FNAME) Then
            Dim LookUpService As New PellaLia.HandheldWebService.Service

            Try
                Dim lookupResultValidateDevice As PellaLia.HandheldWebService.LookupInfo = LookUpService.ValidateDevice(LoginValues.AgencyCode, strHandheldDeviceID, LoginValues.LoginUserName, LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)
                ' Validation counts as passed only when SuccessInd is set and LookupData is
                ' present; a success flag with no data is treated as a rejected device.
                If lookupResultValidateDevice.SuccessInd AndAlso Not lookupResultValidateDevice.LookupData Is Nothing Then
                    lblProgress.Text = "Device validated... Please wait..."
                Else
                    MsgBox("Error: " & lookupResultValidateDevice.ErrorMsg & "." & vbCrLf & _
                    "Go to Start/Settings/System/About => Device ID tab and change it.", _
                        MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Invalid Device ID")

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                    btnStartSync.Enabled = True
                    mnuItmClose.Enabled = True
                    ddAgency.Enabled = True
                    Exit Sub

                End If
                ' Citations are sent only after the device has been validated, and never during an
                ' initial setup.
                CheckCitationsToUpload()
            Catch ex As Exception
                ' Any exception from the calls, validating or uploading, is reported as a connection
                ' problem.
                MsgBox("Problem with connecting to the server!!! Please make sure handheld is docked in the cradle or there is a valid wireless connection. ", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Validate Device")
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                btnStartSync.Enabled = True
                mnuItmClose.Enabled = True
                ddAgency.Enabled = True

                Exit Sub
            End Try

            ' Looks up DEVICE_ID for the row whose DEVICE_CD equals the registry device name; a
            ' value of zero is reported as an unrecognised device.
            Dim nDeviceID As Integer = CInt(DBUtil.GetFieldValue(HH_DEVICE_XML_FNAME, "DEVICE_CD", Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", "0000"), "DEVICE_ID"))
            If nDeviceID = 0 Then
                MsgBox("The device ID is not recognized in the system." & vbCrLf &
                "Go to Start/Settings/System/About => Device ID tab and change it.", _
                    MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Invalid Device ID")

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                btnStartSync.Enabled = True
                mnuItmClose.Enabled = True
                ddAgency.Enabled = True
                Exit Sub
            End If
        Else

            ' Initial setup: validate against the agency picked in the dropdown, and adopt it as
            ' the session agency only once validation succeeds.
            Dim LookUpService As New PellaLia.HandheldWebService.Service

            Try
                Dim lookupResultValidateDevice As PellaLia.HandheldWebService.LookupInfo = LookUpService.ValidateDevice(ddAgency.SelectedValue.ToString(), strHandheldDeviceID, LoginValues.LoginUserName, LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)
                If lookupResultValidateDevice.SuccessInd AndAlso Not lookupResultValidateDevice.LookupData Is Nothing Then
                    lblProgress.Text = "Device validated... Please wait..."
                    LoginValues.AgencyCode = ddAgency.SelectedValue.ToString()
                Else
                    MsgBox("Error: " & lookupResultValidateDevice.ErrorMsg & "." & vbCrLf & _
                    "Go to Start/Settings/System/About => Device ID tab and change it.", _
                        MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Invalid Device ID")

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                    btnStartSync.Enabled = True
                    mnuItmClose.Enabled = True
                    ddAgency.Enabled = True
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("Problem with connecting to the server!!! Please make sure handheld is docked in the cradle or there is a valid wireless connection. ", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Validate Device")
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                btnStartSync.Enabled = True
                mnuItmClose.Enabled = True
                ddAgency.Enabled = True
                Exit Sub
            End Try

        End If

        Try
            ' Runs in both modes once validation has passed. Any exception escaping the download
            ' step is shown as a connection problem, and the cursor and controls are restored
            ' afterwards either way.
            CheckLookupDataToSync()
        Catch ex As Exception
            MsgBox("Problem with connecting to the server!!! Please make sure handheld is docked in the cradle or there is a valid wireless connection. ", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Download Tables")
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        btnStartSync.Enabled = True
        mnuItmClose.Enabled = True
        ddAgency.Enabled = True

    End Sub
    
    Private Sub CheckCitationsToUpload()
        ' Uploads every stored TICKET_ file one at a time, then deletes or renames each file
        ' according to the server's answer.
        Dim strHandheldDeviceID As String = CType(Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", "0000"), String)

        Application.DoEvents()

        ' Ticket files are read from the XMLData folder beside the running assembly.
        Dim strFolder As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\XMLData"
        Dim strFile As String
        Dim sFiles() As String
        sFiles = System.IO.Directory.GetFiles(strFolder, "TICKET_*.xml")
        ' Sorting is by full path string, so uploads follow text order, not numeric order:
        ' TICKET_10.xml goes before TICKET_9.xml.
        Array.Sort(sFiles)

        ' The count includes any bare TICKET_.xml file, which the loop skips. With TICKET_1,
        ' TICKET_2 and TICKET_ present, this reports 3 but at most 2 are uploaded.
        lblProgress.Text = String.Format("Found {0} citations to upload. Preparing....", sFiles.Length)
        Application.DoEvents()

        Dim CurUploadCount As Integer = 0
        For Each strFile In sFiles
            ' A file with nothing between TICKET_ and .xml carries no ticket id and is left in
            ' place untouched.
            If strFile.EndsWith("TICKET_.xml") Then
                Continue For
            End If

            ' Strips either install folder prefix, plus TICKET_ and .xml, to get the ticket id for
            ' display. For example, "\Program Files\PellaLia\XMLData\TICKET_1234.xml" becomes
            ' "1234". From any other folder the full path remains.
            Dim strCurTicketId = strFile.Replace("\Program Files\RALTANOR Handheld\XMLData\", "").Replace("TICKET_", "").Replace(".xml", "")
            strCurTicketId = strCurTicketId.Replace("\Program Files\PellaLia\XMLData\", "").Replace("TICKET_", "").Replace(".xml", "")

            ' A fresh proxy and result object are made for each ticket; both references are
            ' dropped at the end of the iteration.
            Dim ws As New PellaLia.HandheldWebService.Service
            Dim lookupResultUploadCitation As New PellaLia.HandheldWebService.LookupInfo()
            Dim xmlTicketDoc As New XmlDocument()
            Try
                xmlTicketDoc.Load(strFile)
                ' The whole ticket document is sent as its outer XML string, with the session
                ' agency and credentials.
                lookupResultUploadCitation = ws.UploadTicket(LoginValues.AgencyCode, strHandheldDeviceID, xmlTicketDoc.OuterXml, LoginValues.LoginUserName, LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)
            Catch ex As XmlException
                ' A malformed ticket file is not sent; it is moved aside below as ERR_TICKET_.
                lookupResultUploadCitation.ErrorMsg = "Error: " & ex.Message
            End Try

            ' A successful upload removes the file, so it is not sent again on the next sync.
            If (lookupResultUploadCitation.SuccessInd) Then
                CurUploadCount += 1
                lblProgress.Text = "Uploading Citations... Please wait... "
                lstProgress.Items.Add("Citation " & strCurTicketId & " uploaded .")
                File.Delete(strFile)
            Else
                ' Failed tickets are moved aside by copy then delete, renaming the TICKET_ prefix.
                ' A server duplicate becomes DUP_TICKET_1234.xml and any other failure becomes
                ' ERR_TICKET_1234.xml, so neither is picked up again.
                If lookupResultUploadCitation.ErrorMsg.Contains("Error: Duplicate citation found") Then
                    File.Copy(strFile, strFile.Replace("TICKET_", "DUP_TICKET_"))
                    File.Delete(strFile)
                Else
                    File.Copy(strFile, strFile.Replace("TICKET_", "ERR_TICKET_"))
                    File.Delete(strFile)
                End If
                lstProgress.Items.Add(lookupResultUploadCitation.ErrorMsg & ":::" & strCurTicketId & " " & lookupResultUploadCitation.SuccessInd)
            End If

            Application.DoEvents()

            ws = Nothing
            lookupResultUploadCitation = Nothing
        Next

        lblProgress.Text = "Upload Citation Successful! "
        lstProgress.Items.Add(String.Format("Uploaded " & CurUploadCount & " of {0}  citations.", sFiles.Length))
    End Sub

    Private Sub CheckLookupDataToSync()
        ' Asks the server which lookup tables changed since the last lookup sync, downloads each
        ' one into its local XML file, then records the new sync date and refreshes the device
        ' table.
        Dim strHandheldDeviceID As String = CType(Registry.GetValue("HKEY_LOCAL_MACHINE\Ident", "Name", "0000"), String)
        Dim bIsInitialSync As Boolean = False

        If Not File.Exists(HH_DEVICE_XML_FNAME) Then
            bIsInitialSync = True
        End If

        'Check if sync is successful after initial setup then reset username dropdown in login form
        'by forcing to reload data in it
        If bIsInitialSync = True Then
            ' The agency is re-checked here as well as in the click handler, because this method
            ' reads the dropdown itself during an initial setup.
            If ddAgency.SelectedIndex < 0 Then
                MsgBox("Agency is required.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Agency Required!")
                Exit Sub
            Else
                LoginValues.AgencyCode = ddAgency.SelectedValue.ToString()
            End If
        End If

        Dim ws As New PellaLia.HandheldWebService.Service
        Dim lookupResultSyncMonitor As New PellaLia.HandheldWebService.LookupInfo()
        Dim lookupResultDownloadTable As New PellaLia.HandheldWebService.LookupInfo()

        Dim SyncMonitorXmlPath As String = DBUtil.GetXmlPath("XMLData\SERVER_SYNC_MONITOR_TB")
        ' Fixed starting date, used when the device file is missing or its LAST_LOOKUP_SYNC_DATE
        ' is empty, so a first sync asks for every change since then.
        Dim strSyncDateTime As String = "2012-01-01 00:00:01"

        lblProgress.Text = ""
        If System.IO.File.Exists(HH_DEVICE_XML_FNAME) Then
            Dim strLookupSyncDate As String
            strLookupSyncDate = DBUtil.GetFieldValue(HH_DEVICE_XML_FNAME, "DEVICE_CD", strHandheldDeviceID, "LAST_LOOKUP_SYNC_DATE")
            If strLookupSyncDate.Length > 0 Then
                strSyncDateTime = strLookupSyncDate
            End If
        End If

        Try
            ' CDate parses the stored date text with the device's current culture settings. A
            ' failure to reach the monitor call ends the sync here with no date update.
            lookupResultSyncMonitor = ws.DownloadSyncMonitor(LoginValues.AgencyCode, strHandheldDeviceID, CDate(strSyncDateTime), LoginValues.LoginUserName, LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)
        Catch subEx As Exception
            MsgBox(subEx.Message, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Download Sync Monitor")
            Exit Sub
        End Try
        ' The sync date moves on only when the monitor and every table it lists came down, so that
        ' missed changes are asked for again at the next sync.
        Dim bDownloadFailed As Boolean = Not lookupResultSyncMonitor.SuccessInd

        ' The monitor result is saved as SERVER_SYNC_MONITOR_TB. Each row of its first table names
        ' a TABLE_NAME and AGENCY_CD to download.
        If lookupResultSyncMonitor.SuccessInd AndAlso Not lookupResultSyncMonitor.LookupData Is Nothing Then
            Dim ds_SyncMonitor As New DataSet()
            Dim sr As StringReader = New StringReader(lookupResultSyncMonitor.LookupData.ToString())
            ds_SyncMonitor.DataSetName = "dsServerSyncMonitor"
            ds_SyncMonitor.ReadXml(sr)
            ds_SyncMonitor.WriteXml(SyncMonitorXmlPath)
            sr.Dispose()

            'DOWNLOAD TABLES THAT NEED TO UPDATE
            For Each dr As DataRow In ds_SyncMonitor.Tables(0).Rows
                Dim whereCol, whereVal, orderbyCol, keyCol As String
                whereCol = ""
                whereVal = ""
                orderbyCol = ""
                keyCol = ""

                ' Chooses filter, sort and key columns per table. For example, HH_USER_TB is
                ' filtered on AGENCY_CD equal to the row's agency, sorted by USERNAME and keyed on
                ' ROW_ID. Any table not listed is requested with empty filter columns and keyed
                ' and sorted by CODE_CD.
                Select Case dr("TABLE_NAME").ToString().ToUpper()
                    Case "HH_DEVICE_TB"
                        whereCol = "DEVICE_CD"
                        whereVal = strHandheldDeviceID
                        orderbyCol = "DEVICE_CD"
                        keyCol = "ROW_ID"
                    Case "HH_AGENCY_TB"
                        whereCol = "a.AGENCY_CD"
                        whereVal = dr("AGENCY_CD").ToString().ToUpper()
                        orderbyCol = "a.AGENCY_CD"
                        keyCol = "AGENCY_CD"
                    Case "HH_VIOLATION_TB"
                        whereCol = "AGENCY_CD"
                        whereVal = dr("AGENCY_CD").ToString().ToUpper()
                        orderbyCol = "VIOLATION_DESC"
                        keyCol = "VIOLATION_ID"
                    Case "HH_USER_TB"
                        whereCol = "AGENCY_CD"
                        whereVal = dr("AGENCY_CD").ToString().ToUpper()
                        orderbyCol = "USERNAME"
                        keyCol = "ROW_ID"
                    Case Else
                        whereCol = ""
                        whereVal = ""
                        orderbyCol = "CODE_CD"
                        keyCol = "CODE_CD"
                End Select
                ' The agency sent here comes from the monitor row, not from the session.
                lookupResultDownloadTable = ws.DownloadTable(dr("AGENCY_CD").ToString().ToUpper(), strHandheldDeviceID, dr("TABLE_NAME").ToString().ToUpper(), keyCol, whereCol, whereVal, orderbyCol, LoginValues.LoginUserName, LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)

                If lookupResultDownloadTable.SuccessInd AndAlso Not lookupResultDownloadTable.LookupData Is Nothing Then
                    Dim dsData As New DataSet()
                    dsData.DataSetName = "ds_" & dr("TABLE_NAME").ToString().ToUpper()
                    sr = New StringReader(lookupResultDownloadTable.LookupData.ToString())
                    dsData.ReadXml(sr)
                    ' Each downloaded table replaces the local XML file named after it, inside a
                    ' DataSet named ds_ plus the table name.
                    dsData.WriteXml(DBUtil.GetXmlPath("XMLData\" & dr("TABLE_NAME").ToString().ToUpper()))
                    sr.Dispose()
                    dsData.Dispose()
                    lstProgress.Items.Add(dr("TABLE_NAME").ToString().ToUpper() & " copy - Success.")
                Else
                    ' Only an explicit failure marks the sync as failed; a success with no data
                    ' writes nothing and is not counted as an error.
                    If Not lookupResultDownloadTable.SuccessInd Then
                        bDownloadFailed = True
                        lstProgress.Items.Add("Error: " & dr("TABLE_NAME").ToString().ToUpper() & " copy.")
                        MsgBox("There was an error downloading " & dr("TABLE_NAME").ToString().ToUpper() & " >> " & lookupResultDownloadTable.ErrorMsg & vbCrLf & "Please call RALTANOR support. ", _
                        MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Download Error")
                    End If
                End If
                Application.DoEvents()
            Next

        ElseIf lookupResultSyncMonitor.SuccessInd Then
            lstProgress.Items.Add("No data downloaded.")
            lstProgress.Items.Add("All lookup tables are up to date.")
        ElseIf Not lookupResultSyncMonitor.SuccessInd Then
            lblProgress.Text = "Error: Webservice call => " & lookupResultSyncMonitor.ErrorMsg
            MsgBox("Error: " & lookupResultSyncMonitor.ErrorMsg, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Webservice Call")
        End If

        'UPDATE LOOKUP SYNC DATETIME
        If Not bDownloadFailed Then lookupResultSyncMonitor = ws.UpdateSyncDate(LoginValues.AgencyCode, strHandheldDeviceID, "LAST_LOOKUP_SYNC_DATE", LoginValues.LoginUserName, LoginValues.LoginPassword)
        If Not lookupResultSyncMonitor.SuccessInd Then
            lstProgress.Items.Add("Error updating look up sync date.")
        Else
            'DOWNLOAD HH_DEVICE_TB (VALIDATE DEVICE)
            lookupResultDownloadTable = ws.DownloadTable(LoginValues.AgencyCode, strHandheldDeviceID, "HH_DEVICE_TB", "ROW_ID", "DEVICE_CD", strHandheldDeviceID, "DEVICE_CD", LoginValues.LoginUserName, LoginValues.LoginPassword, LoginValues.HandheldUniqueDeviceID)
            If lookupResultDownloadTable.SuccessInd AndAlso Not lookupResultDownloadTable.LookupData Is Nothing Then
                Dim dsData As New DataSet()
                dsData.DataSetName = "ds_HH_DEVICE_TB"
                Dim sr As StringReader = New StringReader(lookupResultDownloadTable.LookupData.ToString())
                dsData.ReadXml(sr)
                dsData.WriteXml(DBUtil.GetXmlPath("XMLData\HH_DEVICE_TB"))
                sr.Dispose()
                dsData.Dispose()
                lblProgress.Text = "SYNCH PROCESS FINISHED SUCCESFULLY!!!"

                'Set username dropdown reload flag in login form
                LoginValues.ReloadUserDropdown = 1

                ' Together with ReloadUserDropdown, this tells the login form to reload its
                ' dropdowns from the newly downloaded tables.
                LoginValues.CallingFormName = "ReloadDropDowns"
                ' After an initial setup the user is logged off: the user id is cleared and Login
                ' is recorded as the next form before this form closes.
                If bIsInitialSync = True Then
                    MsgBox("Initial Setup successful!!! You will now be logged off.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Success!!!")
                    LoginValues.LoginUserID = 0
                    LoginValues.FormNameToShow = "Login"
                    Me.Close()
                End If
            End If
        End If

    End Sub


    Private Sub lstProgress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstProgress.SelectedIndexChanged
        ' Clearing the list leaves no line chosen.
        If lstProgress.SelectedItem Is Nothing Then Exit Sub
        ' Copies the chosen progress line into the status label.
        lblProgress.Text = lstProgress.SelectedItem.ToString()
        Application.DoEvents()
    End Sub


    Private Sub mnuItmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmClose.Click
        ' Records MainForm as the next form to show. This menu item is disabled while a sync runs.
        LoginValues.FormNameToShow = "MainForm"
        Me.Close()
    End Sub

End Class
