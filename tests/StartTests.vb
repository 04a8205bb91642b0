Imports PellaLia

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program and closes the first screen shown, checking that Login is the only screen
''' reached and that closing it sets the session to CloseApp.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub LoginIsTheFirstScreenAndClosingItEndsTheProgram()
        TestData.Reset()
        Using officer As New Screens(Sub(f) If TypeOf f Is Login Then f.Close())
            Program.Main()
            Dim screensShown = officer.Opened.Where(Function(f) Not TypeOf f Is _Raltanor_Splash AndAlso Not TypeOf f Is MainForm).ToList()
            Assert.IsType(Of Login)(screensShown.Single())
        End Using
        Assert.Equal("CloseApp", SessionVariables.GetSingleton.FormNameToShow)
    End Sub

End Class
