''' <summary>
''' Pairs an integer ID with text, and ToString returns that text for display.
''' </summary>
Public Class GenericIDValueList
    Public ListID As Integer
    Public ListText As String
    Public Sub New(ByVal ID As Integer, ByVal Value As String)
        ListID = ID
        ListText = Value
    End Sub

    Public Overrides Function ToString() As String
        Return Me.ListText
    End Function


End Class
