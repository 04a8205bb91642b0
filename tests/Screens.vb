''' <summary>
''' Plays the officer for a test, on the test's own thread: every message box is read and answered
''' (from Answers in turn, else with OK), and every other window that opens is handed to OnForm.
''' </summary>
Public NotInheritable Class Screens
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public ReadOnly Opened As New List(Of Form)
    Public OnForm As Action(Of Form)
    Private ReadOnly _timer As New Timer With {.Interval = 100}
    Private ReadOnly _appeared As New List(Of Form)
    Private ReadOnly _failures As New List(Of Exception)

    Public Sub New(Optional ByVal onForm As Action(Of Form) = Nothing)
        Me.OnForm = onForm
        AddHandler _timer.Tick, AddressOf Tick
        _timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse Opened.Contains(f) Then Continue For
            ' A window is taken one tick after it appears, once it has been activated.
            If Not _appeared.Remove(f) Then
                _appeared.Add(f)
                Continue For
            End If
            Opened.Add(f)
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            ElseIf OnForm IsNot Nothing Then
                ' Run apart from the tick, so that the message boxes of the steps are answered.
                ' A step that fails closes its window, and the failure is thrown when the test ends.
                Dim window As Form = f
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        OnForm(window)
                                                    Catch ex As Exception
                                                        _failures.Add(ex)
                                                        window.Close()
                                                    End Try
                                                End Sub))
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
        If _failures.Any Then Throw New AggregateException(_failures)
    End Sub

End Class
