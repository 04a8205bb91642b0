Namespace Global.PellaLia
Class Program
    Friend Shared ScaleFactor As Single = 1.0F

    Private Sub New()
    End Sub

    <MTAThread()> _
    Public Shared Sub Main()
        ' Run blocks until MainForm closes, which ends the application.
        Application.Run(New MainForm)
    End Sub
End Class
End Namespace
