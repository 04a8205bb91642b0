Imports PellaLia

''' <summary>
''' An end-to-end test of writing a citation. Agency data is copied in, jsmith's defaults are saved,
''' and the whole program runs under a Screens officer. The script answers the login, the main menu
''' and the lookup viewer as each appears. RunProgram's body walks the citation screen panel by
''' panel, changing controls through Act and looking at them through Read and WaitUntil. After the
''' program ends, the test reloads the saved citation into the session and checks its fields and the
''' printer's output file.
''' </summary>
Public Class CitationTests

    ''' <summary>
    ''' Picks the line of a list that starts with the text.
    ''' </summary>
    Private Shared Sub Pick(ByVal list As ListBox, ByVal text As String)
        ' FindIndex gives -1 when no line starts with the text, and that clears the selection.
        list.SelectedIndex = list.Items.Cast(Of Object).ToList.FindIndex(Function(item) item.ToString.StartsWith(text))
    End Sub

    <Fact>
    Public Sub AnOfficerWritesACitationWithTheirDefaultsAndSavesAndPrintsIt()
        TestData.Reset()
        TestData.CopyAgencyData()
        TestData.SaveDefaults("jsmith")
        ' With ZEBRA_PRINTER_DIR set, the stub printer connection appends what is printed to a
        ' .prn file in the temp folder; without it, Open throws and the print fails.
        Environment.SetEnvironmentVariable("ZEBRA_PRINTER_DIR", Path.GetTempPath())
        Dim session As SessionVariables = SessionVariables.GetSingleton
        Dim script As Action(Of Form) =
            Sub(f)
                If TypeOf f Is Login Then
                    DirectCast(f, Login).txtPassword.Text = TestData.Password
                    DirectCast(f, Login).btnSubmit.PerformClick()
                ElseIf TypeOf f Is MainView Then
                    Screens.Tap(DirectCast(f, MainView).lvMenuImage, 0)
                ElseIf TypeOf f Is frmGenericViewer Then
                    ' The viewer serves more than one lookup, so the session's GenericTableName
                    ' decides the pick: "Blocking hydrant" for GENERAL_NOTES, and the "Permit
                    ' Code:" line otherwise.
                    Pick(DirectCast(f, frmGenericViewer).lstBoxReview, If(session.GenericTableName = "GENERAL_NOTES", "Blocking hydrant", "Permit Code:"))
                End If
            End Sub
        ' The expected number is the year's two digits followed by ETHH01 and a five-digit count,
        ' 00001 for this device's first citation.
        Dim number As String = Now.ToString("yy") & "ETHH0100001"
        Using officer As New Screens(script)
            Dim lastMessage = Function() officer.Messages.Last
            officer.RunProgram(
                Sub(main)
                    officer.WaitUntil(Function() main.ddValPlateState.SelectedIndex > -1)
                    Assert.Equal("23", officer.Read(Function() main.ddValPlateState.SelectedValue))
                    officer.Act(Sub() main.btnCheckPlate.PerformClick())
                    ' Checking the plate with no plate number is expected to be refused, and the
                    ' refusal is read as the latest message.
                    Assert.Equal("Plate number is required.", officer.Read(lastMessage))
                    officer.Act(Sub()
                                    main.txtValPlateNbr.Text = "PRM123"
                                    main.btnCheckPlate.PerformClick()
                                End Sub)

                    ' After PRM123 is checked, the test expects the permit description to be set
                    ' and the state, type and year to be filled in for the plate.
                    officer.WaitUntil(Function() main.pnlPlateInfoEntry.Visible)
                    Assert.Equal("RESIDENTIAL ZONE B", session.PermitDesc)
                    Assert.Equal({"23", "1", "2027"}, officer.Read(Function() {main.ddPlateState.SelectedValue, main.ddPlateType.SelectedValue, main.ddYear.Text}))
                    ' A state changed here, with the same plate, is the citation's state.
                    officer.Act(Sub()
                                    ' Index 2 is the third month, which the final check expects
                                    ' saved as "03-Mar"; state 36 is expected to come back as
                                    ' "OH".
                                    main.ddPlateState.SelectedValue = "36"
                                    main.ddMonth.SelectedIndex = 2
                                    main.btnNext2.PerformClick()
                                End Sub)

                    Assert.Equal("1", officer.Read(Function() main.ddStyle.SelectedValue))
                    officer.Act(Sub() main.ddMake.SelectedValue = "11")
                    ' Choosing make 11 is expected to narrow the model list to the two models of
                    ' that make.
                    Assert.Equal({"CAMR - Camry", "CORL - Corolla"}, officer.Read(Function() main.ddModel.Items.Cast(Of DataRowView).Select(Function(r) r("DESCRIPTION").ToString).ToArray))
                    officer.Act(Sub()
                                    main.ddModel.SelectedValue = "110"
                                    main.ddColor.SelectedValue = "1"
                                    main.btnNext3.PerformClick()
                                End Sub)

                    Assert.Equal({"1", "25"}, officer.Read(Function() {main.ddViolation.SelectedValue, main.txtViolationFee.Text}))
                    officer.Act(Sub()
                                    main.ddViolation.SelectedValue = "4"
                                    main.btnNext4.PerformClick()
                                End Sub)
                    ' Violation 4 is expected to leave the fee empty, so Next is refused;
                    ' violation 3 then passes, and its fee 75 is the one the final check expects.
                    Assert.Equal("Fee amt. is required.", officer.Read(lastMessage))
                    officer.Act(Sub()
                                    main.ddViolation.SelectedValue = "3"
                                    main.btnNext4.PerformClick()
                                End Sub)

                    Assert.Equal({"2", "TIRES CHALKED"}, officer.Read(Function() {main.ddLocation.SelectedValue, main.txtLocationComments.Text}))
                    officer.Act(Sub()
                                    main.txtMeterNbr.Text = "M-12"
                                    ' The link opens the generic viewer, which the script answers
                                    ' with "Blocking hydrant". The wait needs the location panel
                                    ' back and the comment ending in "hydrant", and the saved
                                    ' comment is expected to be "TIRES CHALKED,Blocking hydrant".
                                    Screens.Click(main.lnkLabelCommentsLookup)
                                End Sub)
                    officer.WaitUntil(Function() main.pnlLocationInfo5.Visible AndAlso main.txtLocationComments.Text.EndsWith("hydrant"))
                    officer.Act(Sub() main.btnNext5.PerformClick())

                    Assert.Equal("Citation #: " & number, officer.Read(Function() main.lstBoxReview.Items(0)))
                    ' The local device table is expected to hold 1 as its last ticket number
                    ' already at review, before saving, which matches the trailing 00001.
                    Assert.Equal("1", TestData.Field("HH_DEVICE_TB.xml", "LAST_TICKET_NBR_SYNC"))
                    ' Picking the vehicle line goes back to the vehicle panel, and stepping on
                    ' through Next3 to Next5 is expected to return to review with the same number,
                    ' not a new one.
                    officer.Act(Sub() Pick(main.lstBoxReview, "Veh:"))
                    Assert.True(officer.Read(Function() main.pnlVehicleInfo3.Visible))
                    officer.Act(Sub()
                                    main.btnNext3.PerformClick()
                                    main.btnNext4.PerformClick()
                                    main.btnNext5.PerformClick()
                                End Sub)
                    Assert.Equal("Citation #: " & number, officer.Read(Function() main.lstBoxReview.Items(0)))

                    ' The Yes answers the save-and-print question; seeing the plate validation
                    ' panel again is the sign that the citation was saved and the screen was
                    ' reset.
                    officer.Read(Function() officer.Answers).Enqueue(DialogResult.Yes)
                    officer.Act(Sub() main.btnSaveAndPrint.PerformClick())
                    officer.WaitUntil(Function() main.pnlValidatePlate.Visible)
                End Sub)
        End Using

        Assert.Equal("Success", DBUtil.LoadCitationInMemory(session, number))
        Assert.Equal({"PRM123", "OH", "03-Mar", "2027", "CAMRY", "BLACK", "75", "CITY HALL LOT", "M-12", "TIRES CHALKED,Blocking hydrant"},
                     {session.PlateNbr, session.PlateStateCode, session.ExpDateMonth, session.ExpDateYear, session.VehModelDesc, session.VehColorDesc,
                      session.ViolationFee.ToString, session.LocationDesc, session.LocationMeterNbr, session.LocationCommentsDesc})
        ' The file name is the printer's Bluetooth address with its colons removed, the way the
        ' stub's Open builds it; it is deleted so that a later run does not read old output.
        Assert.Contains("BARCODE 128 1 1 50 10 ", File.ReadAllText(Path.Combine(Path.GetTempPath(), "00225831AB12.prn")))
        File.Delete(Path.Combine(Path.GetTempPath(), "00225831AB12.prn"))
    End Sub

End Class
