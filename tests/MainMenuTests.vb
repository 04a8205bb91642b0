Imports PellaLia

''' <summary>
''' Drives the program through Program.Main and MainView with a scripted officer, and checks the
''' main menu's navigation and the Citation icon's routing. The first test uses one Screens callback
''' for every window. Login is answered with the password, each MainView appearance takes the next
''' action from a queue, and each sub-screen closes itself, so the whole order of opened windows can
''' be asserted. The second test shows MainView on its own and reads SessionVariables.FormNameToShow
''' to learn where tapping the first icon leads, first with no agency data and then with a plate
''' already in the session.
''' </summary>
Public Class MainMenuTests

    <Fact>
    Public Sub TheMenuOpensEachScreenAndLogoutReturnsToLogin()
        TestData.Reset()
        TestData.CopyAgencyData()
        ' The defaults are saved with the wake-up preference set to 1, which is what the events
        ' file assertion at the end depends on.
        TestData.SaveDefaults("jsmith", runOnWakeup:=1)
        Dim events As String = Path.GetTempFileName()
        ' Event calls from the program are written to this temporary file; only the first
        ' space-separated field of each line is compared at the end.
        Environment.SetEnvironmentVariable("COREDLL_EVENTS", events)
        ' There is one action per MainView appearance, in this order: Options, the citation list
        ' icon, About, the sync icon, then the second top-level menu item, which logs out. A sixth
        ' appearance would make Dequeue throw; Screens records that failure and rethrows it on
        ' Dispose.
        Dim menusLeft As New Queue(Of Action(Of MainView))({
            Sub(view) view.menuCitation.MenuItems(0).MenuItems(3).PerformClick(),
            Sub(view) Screens.Tap(view.lvMenuImage, 1),
            Sub(view) view.menuCitation.MenuItems(0).MenuItems(4).PerformClick(),
            Sub(view) Screens.Tap(view.lvMenuImage, 2),
            Sub(view) view.menuCitation.MenuItems(1).PerformClick()})
        Dim logins As Integer = 0
        Dim script As Action(Of Form) =
            Sub(f)
                If TypeOf f Is Login Then
                    logins += 1
                    ' The second Login is the one shown after logout. Closing it instead of
                    ' logging in again lets Program.Main return.
                    If logins = 2 Then f.Close() : Return
                    DirectCast(f, Login).txtPassword.Text = TestData.Password
                    DirectCast(f, Login).btnSubmit.PerformClick()
                ElseIf TypeOf f Is MainView Then
                    menusLeft.Dequeue()(DirectCast(f, MainView))
                ElseIf TypeOf f Is frmOptionsScreen Then
                    DirectCast(f, frmOptionsScreen).mnuItmClose.PerformClick()
                ElseIf TypeOf f Is frmCitationList Then
                    DirectCast(f, frmCitationList).mnuItmClose.PerformClick()
                ElseIf TypeOf f Is frmAboutScreen Then
                    DirectCast(f, frmAboutScreen).mnuItmClose.PerformClick()
                ElseIf TypeOf f Is frmSyncScreen Then
                    DirectCast(f, frmSyncScreen).mnuItmClose.PerformClick()
                End If
            End Sub
        Using officer As New Screens(script)
            Program.Main()
            ' Windows are listed in the order Screens took them. The splash and MainForm are
            ' filtered out, so only the navigated screens are compared.
            Assert.Equal({"Login", "MainView", "frmOptionsScreen", "MainView", "frmCitationList", "MainView", "frmAboutScreen",
                          "MainView", "frmSyncScreen", "MainView", "Login"},
                         officer.Opened.Select(Function(f) f.GetType.Name).Where(Function(name) name <> "_Raltanor_Splash" AndAlso name <> "MainForm"))
        End Using
        ' Run on wake-up is on for this officer: registered once, clearing the old registration first.
        Assert.Equal({"0", "11"}, File.ReadAllLines(events).Select(Function(line) line.Split(" "c)(0)))
        File.Delete(events)
    End Sub

    <Fact>
    Public Sub CitationGoesToSyncBeforeSetupAndAsksAboutACitationInProgress()
        TestData.Reset()
        ' Reset cleared the singleton, so this reference is the fresh session that the MainView
        ' instances below write into.
        Dim session As SessionVariables = SessionVariables.GetSingleton
        ' Shows a new MainView, taps its first icon once it appears, and returns the screen name
        ' left in the session after ShowDialog returns.
        Dim tapCitation = Function(officer As Screens) As String
                              officer.OnForm = Sub(f) Screens.Tap(DirectCast(f, MainView).lvMenuImage, 0)
                              Using view As New MainView
                                  view.ShowDialog()
                              End Using
                              Return session.FormNameToShow
                          End Function
        Using officer As New Screens
            ' With no agency data, the tap is routed to SyncCitations and exactly one message is
            ' shown.
            Assert.Equal("SyncCitations", tapCitation(officer))
            Assert.Contains("not set up", officer.Messages.Single())

            TestData.CopyAgencyData()
            session.PlateNbr = "ABC123"
            ' With a plate in the session, a question is asked. OK keeps the plate and Cancel
            ' clears it, and both answers lead to ValidatePlate.
            officer.Answers.Enqueue(DialogResult.OK)
            Assert.Equal("ValidatePlate", tapCitation(officer))
            Assert.Equal("ABC123", session.PlateNbr)
            officer.Answers.Enqueue(DialogResult.Cancel)
            Assert.Equal("ValidatePlate", tapCitation(officer))
            Assert.Equal("", session.PlateNbr)
        End Using
    End Sub

End Class
