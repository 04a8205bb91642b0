' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the soft keyboard of the .NET Compact Framework.
' A desktop has a real keyboard, so the panel only keeps the state that the forms give it.
Namespace Global.Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits System.ComponentModel.Component

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Property Enabled As Boolean

    End Class

End Namespace
