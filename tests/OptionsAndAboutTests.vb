Imports PellaLia

''' <summary>
''' Opens the Options and About screens as dialogs, lets a Screens callback read and operate their
''' controls, and checks the saved preference file, the events file and the session. The Options
''' test runs three dialogs in a row on the same preference file and the same events file. Each
''' later assertion therefore includes the lines written by the earlier dialogs. Show disposes each
''' screen after its dialog returns.
''' </summary>
Public Class OptionsAndAboutTests

    ''' <summary>
    ''' The screen is disposed whenever ShowDialog returns, including when a failing step closed it.
    ''' </summary>
    Private Shared Sub Show(ByVal screen As Form)
        Using screen
            screen.ShowDialog()
        End Using
    End Sub

    <Fact>
    Public Sub OptionsShowTheSavedDefaultsAndSaveThemWithThePrinterAddressAndWakeUp()
        TestData.Reset()
        TestData.CopyAgencyData()
        TestData.SaveDefaults("jsmith")
        SessionVariables.GetSingleton.LoginUserName = "jsmith"
        Dim events As String = Path.GetTempFileName()
        ' Event lines accumulate in this temporary file across all three dialogs below; only the
        ' first space-separated field of each line is compared.
        Environment.SetEnvironmentVariable("COREDLL_EVENTS", events)
        Dim shown As String() = Nothing
        Using officer As New Screens(Sub(f)
                                         Dim options As frmOptionsScreen = DirectCast(f, frmOptionsScreen)
                                         ' Captures the seven drop-down values and the year text
                                         ' before anything changes, so the assertion shows what
                                         ' the screen loaded from the saved defaults, for example
                                         ' state 23, location 2 and year 2027.
                                         shown = {options.ddPlateState, options.ddPlateType, options.ddStyle, options.ddViolation, options.ddLocation, options.ddComment, options.ddPrinter}.Select(Function(list) CStr(list.SelectedValue)).Concat({options.ddYear.Text}).ToArray
                                         ' Printer 2 and the wake-up box are changed before Save,
                                         ' so the saved file must show PRINTER_ID 2 and
                                         ' RUN_ON_WAKEUP 1 rather than the defaults.
                                         options.ddPrinter.SelectedValue = "2"
                                         options.chkRunAppOnWakeUp.Checked = True
                                         options.mnuitmSave.PerformClick()
                                     End Sub)
            Show(New frmOptionsScreen)
            Assert.Equal({"23", "1", "1", "1", "2", "1", "1", "2027"}, shown)
            Assert.Equal("User preference saved successfully.", officer.Messages.Single())
        End Using
        ' A successful save leaves MainForm as the next screen in the session.
        Assert.Equal("MainForm", SessionVariables.GetSingleton.FormNameToShow)
        Assert.Equal({"2", "00:22:58:31:AB:13", "1"}, {"PRINTER_ID", "PRINTER_MAC_ADDRESS", "RUN_ON_WAKEUP"}.Select(Function(e) TestData.Field("USER_PREF_jsmith.xml", e)))
        Assert.Equal({"0", "11"}, File.ReadAllLines(events).Select(Function(line) line.Split(" "c)(0)))

        Using officer As New Screens(Sub(f)
                                         Dim options As frmOptionsScreen = DirectCast(f, frmOptionsScreen)
                                         ' The second dialog must load the printer and wake-up
                                         ' choice that the first dialog saved.
                                         shown = {CStr(options.ddPrinter.SelectedValue), options.chkRunAppOnWakeUp.Checked.ToString}
                                         options.chkRunAppOnWakeUp.Checked = False
                                         ' Clear writes 0 to the preference fields checked below
                                         ' and appends one event line whose first field is 0.
                                         options.mnuItmClear.PerformClick()
                                     End Sub)
            Show(New frmOptionsScreen)
        End Using
        Assert.Equal({"2", "True"}, shown)
        Assert.Equal({"0", "0", "0"}, {"PLATE_STATE_ID", "PRINTER_ID", "RUN_ON_WAKEUP"}.Select(Function(e) TestData.Field("USER_PREF_jsmith.xml", e)))
        Assert.Equal({"0", "11", "0"}, File.ReadAllLines(events).Select(Function(line) line.Split(" "c)(0)))

        ' Turned on again in the same session, it is registered again.
        Using officer As New Screens(Sub(f)
                                         Dim options As frmOptionsScreen = DirectCast(f, frmOptionsScreen)
                                         options.chkRunAppOnWakeUp.Checked = True
                                         options.mnuitmSave.PerformClick()
                                     End Sub)
            Show(New frmOptionsScreen)
        End Using
        ' Saving with wake-up on appends the same two lines again, so the file now holds five.
        Assert.Equal({"0", "11", "0", "0", "11"}, File.ReadAllLines(events).Select(Function(line) line.Split(" "c)(0)))
        File.Delete(events)
    End Sub

    <Fact>
    Public Sub AboutShowsThisYearAndCloses()
        TestData.Reset()
        Dim copyright As String = ""
        Using officer As New Screens(Sub(f)
                                         copyright = DirectCast(f, frmAboutScreen).lblCopyRight.Text
                                         DirectCast(f, frmAboutScreen).mnuItmClose.PerformClick()
                                     End Sub)
            Show(New frmAboutScreen)
        End Using
        Assert.Equal("© " & Now.Year & " Example Township", copyright)
        Assert.Equal("MainForm", SessionVariables.GetSingleton.FormNameToShow)
    End Sub

End Class
