''' <summary>
''' Plays the officer for a test, on the program's thread: every message box is read and answered
''' (a question from Answers in turn, else with OK), and every other window that opens is handed to
''' OnForm. RunProgram runs steps on the main window besides.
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
    Private _main As PellaLia.MainForm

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
            If TypeOf f Is PellaLia.MainForm Then _main = DirectCast(f, PellaLia.MainForm)
            If f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                Dim onlyOK As Boolean = CInt(f.GetType.GetField("msgbox_buttons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)) = MessageBoxButtons.OK
                f.DialogResult = If(onlyOK OrElse Answers.Count = 0, DialogResult.OK, Answers.Dequeue())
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

    ''' <summary>
    ''' Starts the program as Program.Main does, with the officer's steps acting on its main window
    ''' from another thread (through Act, Read and WaitUntil); the program ends with the steps.
    ''' </summary>
    Public Sub RunProgram(ByVal steps As Action(Of PellaLia.MainForm))
        Dim failure As Exception = Nothing
        Dim officer As New Threading.Thread(Sub()
                                                Try
                                                    WaitUntil(Function() True)
                                                    steps(_main)
                                                Catch ex As Exception
                                                    failure = ex
                                                End Try
                                                Act(Sub() Application.Exit())
                                            End Sub)
        officer.Start()
        PellaLia.Program.Main()
        officer.Join()
        If failure IsNot Nothing Then Throw New Exception("The officer's steps failed: " & failure.Message, failure)
    End Sub

    Public Sub Act(ByVal action As Action)
        _main.Invoke(action)
    End Sub

    Public Function Read(Of T)(ByVal value As Func(Of T)) As T
        Return CType(_main.Invoke(value), T)
    End Function

    ''' <summary>
    ''' Waits until the main window is up and the condition holds on it, for at most 20 seconds.
    ''' </summary>
    Public Sub WaitUntil(ByVal condition As Func(Of Boolean))
        Dim deadline As DateTime = DateTime.Now.AddSeconds(20)
        Do Until _main IsNot Nothing AndAlso Read(condition)
            If DateTime.Now > deadline Then Throw New TimeoutException()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Taps an icon of a list view, as the officer's stylus does.
    ''' </summary>
    Public Shared Sub Tap(ByVal icons As ListView, ByVal index As Integer)
        icons.Items(index).Selected = True
        GetType(ListView).GetMethod("OnItemActivate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(icons, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Clicks a control that has no PerformClick, such as a link label.
    ''' </summary>
    Public Shared Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
        If _failures.Any Then Throw New AggregateException(_failures)
    End Sub

End Class
