Imports PellaLia

''' <summary>
''' Prints the citation held in the session through the printer connection screen, then reads back
''' the label file the program writes into a fresh temporary folder. Each case sets the agency's
''' NOTES3 text, the screen the print started from and a location. It then answers Yes to the single
''' question and checks the label contents and the next screen in the session.
''' </summary>
Public Class PrintTests

    <Theory>
    <InlineData("~WITH HEADER~COMMENTS", "CitationList", "CitationList", "MAIN ST")>
    <InlineData("TEST TICKET~~", "CitationReview", "ValidatePlate", "MAIN ST")>
    <InlineData("", "CitationReview", "ValidatePlate", "MAIN ST")>
    <InlineData("~WITH HEADER", "CitationReview", "ValidatePlate", "CITYHALLPARKINGLOTNORTH")>
    Public Sub TheCitationInTheSessionIsPrintedOnTheChosenPrinter(ByVal notes3 As String, ByVal printedFrom As String, ByVal screenAfterYes As String, ByVal location As String)
        TestData.Reset()
        TestData.CopyAgencyData()
        Dim agency As XElement = XElement.Load(Path.Combine(TestData.Folder, "HH_AGENCY_TB.xml"))
        ' The NOTES3 text controls optional label parts. WITH HEADER adds the parking violation
        ' header and TEST TICKET adds the void warning, while an empty value adds neither.
        agency.Descendants("NOTES3").Single.Value = notes3
        agency.Save(Path.Combine(TestData.Folder, "HH_AGENCY_TB.xml"))
        Dim printers As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)).FullName
        ' The label is read back from a file in this new folder, and the folder is deleted after
        ' reading.
        Environment.SetEnvironmentVariable("ZEBRA_PRINTER_DIR", printers)
        Dim session As SessionVariables = SessionVariables.GetSingleton
        TestData.SaveDefaults("jsmith")
        session.LoginUserName = "jsmith"
        session.CurrentCitationNbr = "26ETHH0100042"
        session.CitationDate = #12/15/2026 9:30:00 AM#
        session.PlateStateCode = "MI"
        session.PlateNbr = "ABC123"
        session.ViolationDesc = "EXPIRED METER"
        session.ViolationFee = 25
        session.LocationDesc = location
        ' Printing from CitationList leads back to CitationList, while printing from
        ' CitationReview leads to ValidatePlate, as the InlineData pairs show.
        session.CallingFormName = printedFrom

        Using officer As New Screens
            officer.Answers.Enqueue(DialogResult.Yes)
            Using screen As New ZebraDevelopmentSDK.frmPrinterConnection
                screen.ShowDialog()
            End Using
            Assert.Contains("print successfully", officer.Messages.Single())
        End Using

        Dim label As String = File.ReadAllText(Path.Combine(printers, "00225831AB12.prn"))
        Directory.Delete(printers, True)
        Assert.StartsWith("! 0 200 200 ", label)
        Assert.Contains("Parking Citation # 26ETHH0100042", label)
        Assert.Contains("MI ABC123", label)
        Assert.Contains("Viol: EXPIRED METER", label)
        ' Only the first 20 characters of the location are expected, so the long lot name case
        ' checks that it is cut.
        Assert.Contains(Left(location, 20), label)
        Assert.Contains("Fine Amount: $25", label)
        Assert.Matches("BARCODE 128 1 1 50 10 \d+ 26ETHH0100042", label)
        Assert.Equal(notes3.Contains("WITH HEADER"), label.Contains("PARKING VIOLATION" & vbCrLf & "LEFT"))
        Assert.Equal(notes3.Contains("TEST TICKET"), label.Contains("TEST CITATION... PLEASE VOID..."))
        Assert.EndsWith("PRINT" & vbCrLf, label)
        Assert.Equal(screenAfterYes, session.FormNameToShow)
        ' A finished print clears the citation number from the session.
        Assert.Equal("", session.CurrentCitationNbr)
    End Sub

End Class
