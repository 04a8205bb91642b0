Imports Microsoft.WindowsCE.Forms

Public Class frmAboutScreen

    Private Sub mnuItmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuItmClose.Click
        Dim sv As SessionVariables = SessionVariables.GetSingleton()
        sv.FormNameToShow = "MainForm"
        Me.Close()
    End Sub

    Private Sub frmAboutScreen_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.lblCopyRight.Text = "© " & Year(Now()).ToString() & " Example Township"
        ' Activated fires each time this form regains focus, so the input panel is disabled again
        ' every time.
        ipKeyboard.Enabled = False
    End Sub

End Class
