Imports PellaLia

Public Class RuleTests

    <Fact>
    Public Sub ACitationNumberIsTheYearAgencyDeviceAndTheDevicesNextTicketNumber()
        TestData.Reset()
        Assert.Equal("***Error***", DBUtil.GenerateCitationNbr())
        TestData.CopyAgencyData()
        Assert.Equal(Now.ToString("yy") & "ETHH0100001", DBUtil.GenerateCitationNbr())
        Assert.Equal(Now.ToString("yy") & "ETHH0100002", DBUtil.GenerateCitationNbr())
        Assert.Equal({"2", "101"}, {TestData.Field("HH_DEVICE_TB.xml", "LAST_TICKET_NBR_SYNC"), TestData.Field("HH_DEVICE_TB.xml", "USER_ID")})
    End Sub

    <Fact>
    Public Sub APermitIsFoundByStateAndPlateTogether()
        TestData.Reset()
        TestData.CopyAgencyData()
        Dim permits As String = DBUtil.GetXmlPath("XMLData\HH_PLATES_WITH_PERMITS_TB")
        Dim permitOf = Function(statePlate As String) DBUtil.GetFieldValue(permits, "VEH_PLATE_STATE~VEH_PLATE_NBR", statePlate, "CODE_ID")
        Assert.Equal({"1", "", ""}, {permitOf("MI~PRM123"), permitOf("OH~PRM123"), permitOf("MI~ABC123")})
    End Sub

End Class
