Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the program's forms on one UI thread, as the program does, and answers the modal forms and
''' message boxes they open in the order a test queues them. A modal form that no step expects is
''' closed after a few seconds and fails the test, so nothing hangs.
''' </summary>
Public Module Ui
    Private ReadOnly Steps As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly Busy As New HashSet(Of Form)
    Private Host As Form
    Private Failure As String
    Private Waiting As Form
    Private WaitingSince As DateTime
    Private ActiveAtLastTick As Form
    ''' <summary>Every message box shown, as "caption: text".</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Starts the UI thread on first use.</summary>
    Private Sub Start()
        If Host IsNot Nothing Then Return
        Dim ready As New ManualResetEvent(False)
        Dim thread As New Thread(
            Sub()
                Dim form As New Form()
                Dim handle As IntPtr = form.Handle
                Dim timer As New System.Windows.Forms.Timer() With {.Interval = 50}
                AddHandler timer.Tick, AddressOf Tick
                timer.Start()
                Host = form
                ready.Set()
                Application.Run()
            End Sub)
        thread.IsBackground = True
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Queues the handling of the next modal form of type T.</summary>
    Public Sub Expect(Of T As Form)(act As Action(Of T))
        Steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) TypeOf f Is T, Sub(f) act(DirectCast(f, T))))
    End Sub

    ''' <summary>Queues the answer to the next message box, which must have this caption.</summary>
    Public Sub Answer(caption As String, result As DialogResult)
        Steps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Text = caption,
            Sub(f) f.DialogResult = result))
    End Sub

    ''' <summary>Runs act on the UI thread; fails if a queued step was not used or a modal form was not expected.</summary>
    Public Sub Run(act As Action)
        Start()
        Failure = Nothing
        Host.Invoke(act)
        Dim left As Integer = Steps.Count
        Steps.Clear()
        If Failure IsNot Nothing Then Throw New Xunit.Sdk.XunitException(Failure)
        Assert.True(left = 0, left & " expected dialog(s) never opened; messages: " & String.Join(" | ", Messages))
    End Sub

    ''' <summary>Closes and forgets every form of the program, so that the next test starts afresh.</summary>
    Public Sub Reset()
        Steps.Clear()
        Messages.Clear()
        Start()
        Host.Invoke(New Action(
            Sub()
                Dim forms As Object = Ekiden.My.MyProject.Forms
                For Each prop As PropertyInfo In forms.GetType().GetProperties()
                    Dim field As FieldInfo = forms.GetType().GetField("m_" & prop.Name)
                    If field IsNot Nothing AndAlso field.GetValue(forms) IsNot Nothing Then prop.SetValue(forms, Nothing, Nothing)
                Next
            End Sub))
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        Dim top As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso f.Modal AndAlso Not Busy.Contains(f) Then top = f
        Next
        If top Is Nothing Then ActiveAtLastTick = Nothing : Return
        If top IsNot Waiting Then
            If top.GetType().Name = "MessageBoxForm" Then Messages.Add(Describe(top))
            Waiting = top
            WaitingSince = DateTime.Now
        End If
        ' A step acts once its window is active, as a user does, or after a few seconds where the window
        ' manager does not activate it. Mono's ActiveForm follows the window manager before the form's
        ' Activated handlers have run, so the window must have been active at the tick before as well.
        Dim active As Boolean = top Is Form.ActiveForm
        Dim ready As Boolean = (active AndAlso ActiveAtLastTick Is top) OrElse DateTime.Now - WaitingSince > TimeSpan.FromSeconds(3)
        ActiveAtLastTick = If(active, top, Nothing)
        If Steps.Count > 0 AndAlso ready AndAlso Steps.Peek().Key(top) Then
            Dim act As Action(Of Form) = Steps.Dequeue().Value
            ' Runs after this tick returns, so that the timer goes on ticking for the dialogs the step opens.
            Busy.Add(top)
            Host.BeginInvoke(New Action(
                Sub()
                    Try
                        act(top)
                    Catch ex As Exception
                        Failure = If(Failure, "in " & top.Text & ": " & ex.ToString())
                        top.DialogResult = DialogResult.Cancel
                    Finally
                        Busy.Remove(top)
                    End Try
                End Sub))
        ElseIf ready AndAlso DateTime.Now - WaitingSince > TimeSpan.FromSeconds(5) Then
            Failure = If(Failure, "unexpected dialog " & Describe(top) & "; messages: " & String.Join(" | ", Messages))
            top.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Function Describe(f As Form) As String
        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return f.Text & ": " & If(text Is Nothing, f.GetType().Name, CStr(text.GetValue(f)))
    End Function
End Module
