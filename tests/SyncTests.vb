Imports PellaLia

''' <summary>
''' Exercises the Sync screen against a local agency server: first setup, regular syncs that upload
''' citations and download changed tables, and the error paths. RunSync opens frmSyncScreen as a
''' dialog while the Screens callback runs the steps, copies the progress list and closes the
''' screen. FirstSetup first sets the session's agency and user, then picks an agency and starts the
''' sync. Each test resets the data folder, and the regular sync test runs FirstSetup first so the
''' device and lookup tables exist.
''' </summary>
Public Class SyncTests

    ''' <summary>
    ''' Opens the Sync screen as MainForm does, runs the officer's steps on it, and returns the
    ''' lines of its progress list as they were when the steps ended.
    ''' </summary>
    Private Function RunSync(ByVal officer As Screens, ByVal steps As Action(Of frmSyncScreen)) As List(Of String)
        ' The list is filled inside the callback, which runs while the dialog is open, so it is
        ' complete by the time ShowDialog returns.
        Dim progress As New List(Of String)
        officer.OnForm = Sub(f)
                             Dim sync As frmSyncScreen = TryCast(f, frmSyncScreen)
                             ' Windows other than the Sync screen are left alone by this callback.
                             If sync Is Nothing Then Return
                             steps(sync)
                             progress.AddRange(sync.lstProgress.Items.Cast(Of Object).Select(Function(i) i.ToString))
                             ' A step may have closed the screen already, and in that case
                             ' clicking Close is skipped.
                             If sync.Visible Then sync.mnuItmClose.PerformClick()
                         End Sub
        Using screen As New frmSyncScreen
            screen.ShowDialog()
        End Using
        Return progress
    End Function

    Private Function FirstSetup(ByVal officer As Screens, ByVal agencyCode As String) As List(Of String)
        Dim session As SessionVariables = SessionVariables.GetSingleton
        ' The session starts with agency code XX and user name XXSETUPUSER, and the real agency
        ' comes from the drop-down.
        session.AgencyCode = "XX"
        session.LoginUserName = "XXSETUPUSER"
        Return RunSync(officer, Sub(sync)
                                    sync.ddAgency.SelectedValue = agencyCode
                                    sync.btnStartSync.PerformClick()
                                End Sub)
    End Function

    Private Function Local(ByVal fileName As String) As String
        ' Local files are looked up in the program's XMLData folder.
        Return Path.Combine(TestData.Folder, fileName)
    End Function

    <Fact>
    Public Sub FirstSetupDownloadsTheAgencyAndLogsTheOfficerOff()
        TestData.Reset()
        Using server As New AgencyServer, officer As New Screens
            FirstSetup(officer, "ET")
            Assert.Equal("Initial Setup successful!!! You will now be logged off.", officer.Messages.Single())
            ' Every table listed in the server's sync monitor table must now exist locally under
            ' the same name.
            For Each monitored As XElement In XElement.Load(Path.Combine(server.DataFolder, "HH_SYNC_MONITOR_TB.xml")).Elements
                Assert.True(File.Exists(Local(monitored.Element("TABLE_NAME").Value & ".xml")), monitored.Element("TABLE_NAME").Value)
            Next
            Assert.Equal("HH01", TestData.Field("HH_DEVICE_TB.xml", "DEVICE_CD"))
            Dim session As SessionVariables = SessionVariables.GetSingleton
            ' After setup, the session points to Login, records ReloadDropDowns as the caller and
            ' holds user ID 0.
            Assert.Equal({"Login", "ReloadDropDowns", "0"}, {session.FormNameToShow, session.CallingFormName, session.LoginUserID.ToString})

            Dim users As New List(Of String)
            officer.OnForm = Sub(f)
                                 Dim login As Login = TryCast(f, Login)
                                 If login Is Nothing Then Return
                                 ' The Login drop-down must list the downloaded officers by ID, in
                                 ' upper case and in this order.
                                 users.AddRange(login.ddUsername.Items.Cast(Of DataRowView).Select(Function(r) r("ID").ToString))
                                 login.Close()
                             End Sub
            Using login As New Login
                login.ShowDialog()
            End Using
            Assert.Equal({"JSMITH", "MJONES"}, users)
        End Using
    End Sub

    <Fact>
    Public Sub RegularSyncUploadsCitationsAndDownloadsWhatChanged()
        TestData.Reset()
        Using server As New AgencyServer, officer As New Screens
            FirstSetup(officer, "ET")
            SessionVariables.GetSingleton.AgencyCode = "ET"
            Dim startSync As Action(Of frmSyncScreen) = Sub(sync) sync.btnStartSync.PerformClick()

            ' A citation numbered 12 is saved locally. The sync must upload it, delete the local
            ' file, raise the device's last ticket number to 12 and report nothing downloaded.
            Citation.SaveCitation(New Citation With {.AGENCY_CD = "ET", .HH_CITATION_NBR = "26ETHH0100012"})
            Dim progress = RunSync(officer, startSync)
            Assert.False(File.Exists(Local("TICKET_26ETHH0100012.xml")))
            Assert.True(File.Exists(Path.Combine(server.DataFolder, "CITATIONS", "26ETHH0100012.xml")))
            Assert.Contains("Uploaded 1 of 1  citations.", progress)
            Assert.Contains("No data downloaded.", progress)
            Assert.Equal("12", TestData.Field("HH_DEVICE_TB.xml", "LAST_TICKET_NBR_SYNC"))

            ' The same number is saved again, so nothing is counted as uploaded and the local file
            ' is kept under a DUP_ name.
            Citation.SaveCitation(New Citation With {.AGENCY_CD = "ET", .HH_CITATION_NBR = "26ETHH0100012"})
            Dim violations As XElement = XElement.Load(Path.Combine(server.DataFolder, "HH_VIOLATION_TB.xml"))
            ' Changing one fee on the server makes the violation table the only one copied down,
            ' and the new value 30 is then found locally.
            violations.Elements.First.Element("FEE_AMT").Value = "30"
            violations.Save(Path.Combine(server.DataFolder, "HH_VIOLATION_TB.xml"))
            progress = RunSync(officer, startSync)
            Assert.True(File.Exists(Local("DUP_TICKET_26ETHH0100012.xml")))
            Assert.False(File.Exists(Local("TICKET_26ETHH0100012.xml")))
            Assert.Contains("Uploaded 0 of 1  citations.", progress)
            Assert.Equal({"HH_VIOLATION_TB copy - Success."}, progress.Where(Function(line) line.EndsWith("copy - Success.")))
            Assert.Equal("30", DBUtil.GetFieldValue(Local("HH_VIOLATION_TB.xml"), "VIOLATION_ID", "1", "FEE_AMT"))

            ' A malformed citation file is moved aside. A table that fails to come down keeps the
            ' sync date, so the next sync asks for it again.
            File.WriteAllText(Local("TICKET_26ETHH0100013.xml"), "<Citation>")
            Dim colors As String = Path.Combine(server.DataFolder, "COLOR_CODE.xml")
            ' Renaming the CODE_CD elements in the server's color table makes that table's
            ' download fail.
            File.WriteAllText(colors, File.ReadAllText(colors).Replace("CODE_CD>", "COLOR_CD>"))
            Dim syncDate As String = TestData.Field("HH_DEVICE_TB.xml", "LAST_LOOKUP_SYNC_DATE")
            progress = RunSync(officer, startSync)
            Assert.True(File.Exists(Local("ERR_TICKET_26ETHH0100013.xml")))
            Assert.False(File.Exists(Local("TICKET_26ETHH0100013.xml")))
            Assert.Contains("Error: COLOR_CODE copy.", progress)
            Assert.Equal(syncDate, TestData.Field("HH_DEVICE_TB.xml", "LAST_LOOKUP_SYNC_DATE"))
        End Using
    End Sub

    <Fact>
    Public Sub AnUnknownDeviceAnUnsetSyncDateAndADownServerAreReported()
        TestData.Reset()
        Using server As New AgencyServer, officer As New Screens
            FirstSetup(officer, "SC")
            ' Agency SC has no active device HH01, so setup stops with a single message naming
            ' both.
            Assert.Contains("Device HH01 is not an active device of agency SC", officer.Messages.Single())
        End Using
        Using server As New AgencyServer, officer As New Screens
            Dim devices As String = Path.Combine(server.DataFolder, "HH_DEVICE_TB.xml")
            ' Renaming the sync date element on the server makes the update fail. That failure is
            ' reported in the progress list only, with no message box.
            File.WriteAllText(devices, File.ReadAllText(devices).Replace("LAST_LOOKUP_SYNC_DATE>", "LOOKUP_SYNC_DATE>"))
            Assert.Contains("Error updating look up sync date.", FirstSetup(officer, "ET"))
            Assert.Empty(officer.Messages)
        End Using
        ' The program is pointed at a free port, where nothing is listening, so the connection
        ' fails.
        AgencyServer.PointProgramAt("http://127.0.0.1:" & AgencyServer.FreePort() & "/HandheldCitationWS/DataManager.asmx")
        Using officer As New Screens
            FirstSetup(officer, "ET")
            Assert.Contains("Problem with connecting to the server", officer.Messages.Single())
        End Using
        ' After the server was unreachable in the last setup, no device table is left in the data
        ' folder.
        Assert.False(File.Exists(Local("HH_DEVICE_TB.xml")))
    End Sub

End Class
