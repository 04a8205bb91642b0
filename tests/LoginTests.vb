Imports PellaLia

''' <summary>
''' Tests of the login screen in three states of the device. With no agency data, the setup user is
''' preselected and sent to sync. After CopyAgencyData, the device user must pass the password
''' checks, and goes to preferences because none are saved. With saved defaults, the user goes
''' straight to the main menu. Each test opens Login modally through RunLogin and reads the screen
''' that login chose from the session.
''' </summary>
Public Class LoginTests

    ''' <summary>
    ''' Shows Login as MainForm does, runs the officer's steps on it once it is up, and returns the
    ''' screen it chose.
    ''' </summary>
    Private Function RunLogin(ByVal officer As Screens, ByVal steps As Action(Of Login)) As String
        ' The type check means the steps run only on the Login form, even if OnForm is called for
        ' another form.
        officer.OnForm = Sub(f) If TypeOf f Is Login Then steps(DirectCast(f, Login))
        Using screen As New Login
            screen.ShowDialog()
        End Using
        Return SessionVariables.GetSingleton.FormNameToShow
    End Function

    <Fact>
    Public Sub BeforeSetupTheSetupUserIsSentToSync()
        TestData.Reset()
        Using officer As New Screens
            Dim chosenUser As Object = Nothing
            Dim nextScreen = RunLogin(officer, Sub(login)
                                                   chosenUser = login.ddUsername.SelectedValue
                                                   ' Before setup, submitting without a password is
                                                   ' still expected to move on to SyncCitations, with a
                                                   ' single "not set up" message.
                                                   login.btnSubmit.PerformClick()
                                               End Sub)
            Assert.Equal("XXSETUPUSER", chosenUser)
            Assert.Equal("SyncCitations", nextScreen)
            Assert.Contains("not set up", officer.Messages.Single())
        End Using
    End Sub

    <Fact>
    Public Sub AfterSetupTheDeviceUserLogsInWithTheRightPassword()
        TestData.Reset()
        TestData.CopyAgencyData()
        Using officer As New Screens
            Dim chosenUser As Object = Nothing
            Dim errors As New List(Of String)
            Dim nextScreen = RunLogin(officer, Sub(login)
                                                   chosenUser = login.ddUsername.SelectedValue
                                                   login.txtPassword.Text = "wrong"
                                                   login.btnSubmit.PerformClick()
                                                   ' An error label is read after each submit. A wrong
                                                   ' password gives "Invalid password."; after Clear,
                                                   ' the user choice is empty and gives "Username
                                                   ' Required."; with JSMITH chosen but no password, it
                                                   ' gives "Password Required.".
                                                   errors.Add(login.lblErrorMsg.Text)
                                                   login.btnClear.PerformClick()
                                                   login.btnSubmit.PerformClick()
                                                   errors.Add(login.lblErrorMsg.Text)
                                                   login.ddUsername.SelectedValue = "JSMITH"
                                                   login.btnSubmit.PerformClick()
                                                   errors.Add(login.lblErrorMsg.Text)
                                                   login.txtPassword.Text = TestData.Password
                                                   ' Only the right password passes. With no
                                                   ' preferences saved, the user goes to UserPref after
                                                   ' one "preference not found" message and is logged
                                                   ' in as user 101.
                                                   login.btnSubmit.PerformClick()
                                               End Sub)
            Assert.Equal("JSMITH", chosenUser)
            Assert.Equal({"Invalid password.", "Username Required.", "Password Required."}, errors)
            Assert.Equal("UserPref", nextScreen)
            Assert.Contains("preference not found", officer.Messages.Single())
            Assert.Equal(101, SessionVariables.GetSingleton.LoginUserID)
        End Using
    End Sub

    <Fact>
    Public Sub AnOfficerWithSavedPreferencesGoesToTheMainMenu()
        TestData.Reset()
        TestData.CopyAgencyData()
        ' The defaults saved for jsmith let the login go to MainForm with no message at all.
        TestData.SaveDefaults("jsmith")
        Using officer As New Screens
            Dim nextScreen = RunLogin(officer, Sub(login)
                                                   login.txtPassword.Text = TestData.Password
                                                   login.btnSubmit.PerformClick()
                                               End Sub)
            Assert.Equal("MainForm", nextScreen)
            Assert.Empty(officer.Messages)
        End Using
    End Sub

End Class
