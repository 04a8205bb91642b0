Imports PellaLia

''' <summary>
''' Checks rules of the data layer without any screen: how citation numbers are formed and counted,
''' where lookup tables are saved, and how a permit is matched.
''' </summary>
Public Class RuleTests

    <Fact>
    Public Sub ACitationNumberIsTheYearAgencyDeviceAndTheDevicesNextTicketNumber()
        TestData.Reset()
        ' Without the agency's device table, the generator returns the error text instead of a
        ' number.
        Assert.Equal("***Error***", DBUtil.GenerateCitationNbr())
        TestData.CopyAgencyData()
        ' The number is the two-digit year, the agency and device letters, and a five-digit
        ' counter. A second call gives 00002, and the device table then keeps 2 as its last ticket
        ' number.
        Assert.Equal(Now.ToString("yy") & "ETHH0100001", DBUtil.GenerateCitationNbr())
        Assert.Equal(Now.ToString("yy") & "ETHH0100002", DBUtil.GenerateCitationNbr())
        Assert.Equal({"2", "101", "7"}, {TestData.Field("HH_DEVICE_TB.xml", "LAST_TICKET_NBR_SYNC"), TestData.Field("HH_DEVICE_TB.xml", "USER_ID"), TestData.Field("HH_DEVICE_TB.xml", "CREATED_BY")})
        Assert.StartsWith("2025-06-01T08:00:00", TestData.Field("HH_DEVICE_TB.xml", "CREATED_DT"))
    End Sub

    <Fact>
    Public Sub MiscLookupDataIsKeptBesideTheProgramWhateverTheWorkingFolder()
        TestData.Reset()
        Dim workingFolder As String = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Try
            ' The working folder is moved to the temp folder, so a path resolved against it would
            ' land there. The file must still appear in the program's own XMLData folder.
            LookupData.SaveLookupData(New LookupData With {.CODE_CD = "MISC"})
        Finally
            Directory.SetCurrentDirectory(workingFolder)
        End Try
        Assert.True(File.Exists(Path.Combine(TestData.Folder, "HH_LU_MISC_TB.xml")))
    End Sub

    <Fact>
    Public Sub APermitIsFoundByStateAndPlateTogether()
        TestData.Reset()
        TestData.CopyAgencyData()
        Dim permits As String = DBUtil.GetXmlPath("XMLData\HH_PLATES_WITH_PERMITS_TB")
        ' The key names two fields joined by ~ and is matched against state and plate joined the
        ' same way. A match on the plate alone or the state alone returns empty.
        Dim permitOf = Function(statePlate As String) DBUtil.GetFieldValue(permits, "VEH_PLATE_STATE~VEH_PLATE_NBR", statePlate, "CODE_ID")
        Assert.Equal({"1", "", ""}, {permitOf("MI~PRM123"), permitOf("OH~PRM123"), permitOf("MI~ABC123")})
    End Sub

End Class
