Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the program's forms on one thread with a message loop, as the program does, and answers
''' the modal windows they open: message boxes (their texts are kept in Messages) and dialogs.
''' </summary>
Public Module Ui
    Private Host As Control
    Private Watcher As System.Windows.Forms.Timer
    Private ReadOnly Handled As New HashSet(Of Form)
    Private ReadOnly Responders As New List(Of KeyValuePair(Of Type, Action(Of Form)))

    ''' <summary>Texts of the message boxes shown so far.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Answers for the next message boxes in order; the first button when empty.</summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)

    Friend ReadOnly Property Forms As Beauty_Parlor.My.MyProject.MyForms
        Get
            Return Beauty_Parlor.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Runs the action on the UI thread and rethrows what it throws.</summary>
    Public Sub Run(ByVal action As Action)
        If Host Is Nothing Then Start()
        Dim failure As Exception = Nothing
        Host.Invoke(New MethodInvoker(Sub()
                                          Try
                                              action()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub))
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>Reads a value on the UI thread, where My.Forms keeps the program's forms.</summary>
    Public Function Eval(Of T)(ByVal getter As Func(Of T)) As T
        Dim value As T
        Run(Sub() value = getter())
        Return value
    End Function

    ''' <summary>Answers the next modal showing of a form of type T with the action.</summary>
    Public Sub OnDialog(Of T As Form)(ByVal action As Action(Of T))
        Responders.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(CType(f, T))))
    End Sub

    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim thread As New Thread(Sub()
                                     Host = New Control()
                                     Dim handle = Host.Handle
                                     Watcher = New System.Windows.Forms.Timer With {.Interval = 50}
                                     AddHandler Watcher.Tick, AddressOf Watch
                                     Watcher.Start()
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
        thread.IsBackground = True
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        ready.WaitOne()
        ' The UI thread stops before the runner unloads the tests' domain, so that no painting
        ' is left running in it.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Run(Sub() Application.ExitThread())
    End Sub

    Private Sub Watch(ByVal sender As Object, ByVal e As EventArgs)
        Handled.RemoveWhere(Function(f) Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Handled.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                MarkAnswered(f)
                Messages.Add(CStr(Field(f, "msgbox_text")))
                Dim answer As DialogResult = DialogResult.OK
                If Answers.Count > 0 Then
                    answer = Answers.Dequeue()
                ElseIf CType(Field(f, "msgbox_buttons"), MessageBoxButtons) >= MessageBoxButtons.YesNoCancel Then
                    answer = DialogResult.Yes
                End If
                Host.BeginInvoke(New MethodInvoker(Sub() f.DialogResult = answer))
            ElseIf f.Modal Then
                Dim responder = Responders.FirstOrDefault(Function(r) r.Key Is f.GetType())
                If responder.Value IsNot Nothing Then
                    MarkAnswered(f)
                    Responders.Remove(responder)
                    ' An answer that throws closes the window and keeps the error, so that the test fails instead of waiting.
                    Host.BeginInvoke(New MethodInvoker(Sub()
                                                           Try
                                                               responder.Value.Invoke(f)
                                                           Catch ex As Exception
                                                               Messages.Add(ex.ToString())
                                                               f.DialogResult = DialogResult.Cancel
                                                           End Try
                                                       End Sub))
                Else
                    ' A window that no test answers is closed, and its name kept, so that the
                    ' run goes on.
                    MarkAnswered(f)
                    Messages.Add("unanswered " & f.Name)
                    Host.BeginInvoke(New MethodInvoker(Sub() f.DialogResult = DialogResult.Cancel))
                End If
            End If
        Next
    End Sub

    ''' <summary>Marks one showing of a window as answered; the program shows its dialogs again and again.</summary>
    Private Sub MarkAnswered(ByVal f As Form)
        Handled.Add(f)
        AddHandler f.FormClosed, Sub() Handled.Remove(f)
    End Sub

    Private Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function
End Module
