Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the forms under test on one thread with a message loop of its own, and answers the dialogs
''' they open as a person would.
''' </summary>
Public NotInheritable Class Ui
    Private Shared ReadOnly _host As Form
    Private Shared ReadOnly _answers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private Shared ReadOnly _answered As New HashSet(Of Form)

    ''' <summary>
    ''' The texts of the message boxes answered so far.
    ''' </summary>
    Public Shared ReadOnly Messages As New List(Of String)

    Shared Sub New()
        Dim ready As New ManualResetEvent(False)
        Dim host As Form = Nothing
        Dim thread As New Thread(
            Sub()
                host = New Form With {.ShowInTaskbar = False}
                host.Handle.ToString()
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick, AddressOf AnswerDialogs
                timer.Start()
                ready.Set()
                Application.Run()
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        ready.WaitOne()
        _host = host
    End Sub

    Public Shared Sub Run(ByVal action As Action)
        _host.Invoke(action)
    End Sub

    Public Shared Function Run(Of T)(ByVal func As Func(Of T)) As T
        Return CType(_host.Invoke(func), T)
    End Function

    ''' <summary>
    ''' Answers the next form of type T that is shown with the action.
    ''' </summary>
    Public Shared Sub Answer(Of T As Form)(ByVal action As Action(Of T))
        Answer(Function(f) TypeOf f Is T, Sub(f) action(CType(f, T)))
    End Sub

    ''' <summary>
    ''' Answers the next message box with the result, keeping its text in Messages.
    ''' </summary>
    Public Shared Sub AnswerMessage(ByVal result As DialogResult)
        Answer(Function(f) f.GetType().Name = "MessageBoxForm",
               Sub(f)
                   Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                   f.DialogResult = result
               End Sub)
    End Sub

    Public Shared Sub Answer(ByVal isDialog As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        SyncLock _answers
            _answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(isDialog, action))
        End SyncLock
    End Sub

    ''' <summary>
    ''' Whether every answer given has been used.
    ''' </summary>
    Public Shared ReadOnly Property AllAnswered As Boolean
        Get
            SyncLock _answers
                Return _answers.Count = 0
            End SyncLock
        End Get
    End Property

    Private Shared Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not form.Visible OrElse _answered.Contains(form) Then Continue For
            Dim answer As Action(Of Form) = Nothing
            SyncLock _answers
                Dim index As Integer = _answers.FindIndex(Function(a) a.Key(form))
                If index < 0 Then Continue For
                answer = _answers(index).Value
                _answers.RemoveAt(index)
            End SyncLock
            _answered.Add(form)
            answer(form)
        Next
    End Sub

    ''' <summary>
    ''' Runs the action and answers what it threw, or Nothing.
    ''' </summary>
    Public Shared Function Thrown(ByVal action As Action) As Exception
        Try
            Run(action)
        Catch ex As Exception
            While TypeOf ex Is Reflection.TargetInvocationException
                ex = ex.InnerException
            End While
            Return ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Raises the control's Leave event, as moving the focus away does.
    ''' </summary>
    Public Shared Sub Leave(ByVal control As Control)
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Calls a private member of the form.
    ''' </summary>
    Public Shared Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Shared Function GetPrivate(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function
End Class
