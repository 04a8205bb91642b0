' On load, records the screen DPI, centers the form in the primary working area and turns it into
' a layered window.
Partial Class _Raltanor_Splash

  Public Const GWL_EXSTYLE As Integer = -20
  Public Const WS_EX_LAYERED As Integer = &H80000
  Public Const LWA_ALPHA As Integer = &H2
  Public Const LWA_COLORKEY As UInteger = &H1

  Private iterator As Integer
  Private [step] As Point
  Private seq As List(Of Bitmap)
  Private bmpImage As Bitmap
  Private dpi As Point

  Private Sub _Raltanor_Splash_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    dpi = New Point()
    Using g As Graphics = Me.CreateGraphics()
      dpi.X = CInt(g.DpiX)
      dpi.Y = CInt(g.DpiY)
    End Using
    With Me
      ' A 1920x1040 working area and 400x300 client give (760, 370).
      .Location = New Point(CInt((Screen.PrimaryScreen.WorkingArea.Width - Me.ClientSize.Width) / 2), CInt((Screen.PrimaryScreen.WorkingArea.Height - Me.ClientSize.Height) / 2))
      ' The existing extended style is ORed with WS_EX_LAYERED, so its other bits are kept.
      Win32.SetWindowLong(Me.Handle, GWL_EXSTYLE, Win32.GetWindowLong(Me.Handle, GWL_EXSTYLE) Or WS_EX_LAYERED)
    End With
  End Sub

End Class
