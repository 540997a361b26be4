' Test helpers: one UI thread holds every form the tests create (as the program's own message loop
' would), modal dialogs get answered while a step runs, and each test class starts from a scratch
' settings folder.
Imports System.Threading
Imports System.Windows.Forms

Public Module TestUi
    Private Host As Form
    Private ReadOnly Answers As New Dictionary(Of Type, Action(Of Form))
    ''' <summary>Texts of the message boxes closed by the answering timer, newest last.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Runs Action on the UI thread and waits; its exception fails the test.</summary>
    Public Sub OnUi(ByVal Action As Action)
        If Host Is Nothing Then
            Dim Ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    Host = New Form
                                    Dim h = Host.Handle
                                    Dim tm As New Windows.Forms.Timer With {.Interval = 100}
                                    AddHandler tm.Tick, AddressOf AnswerOpenDialogs
                                    tm.Start()
                                    Ready.Set()
                                    Application.Run()
                                End Sub)
            t.IsBackground = True
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            Ready.WaitOne()
        End If
        Dim Failure As Exception = Nothing
        Host.Invoke(New MethodInvoker(Sub()
                                          Try
                                              Action()
                                          Catch ex As Exception
                                              Failure = ex
                                          End Try
                                      End Sub))
        If Failure IsNot Nothing Then Throw New Exception(Failure.ToString(), Failure)
    End Sub

    ''' <summary>From now on each modal form of type T that opens is handed to Answer, which fills and closes it.</summary>
    Public Sub Answer(Of T As Form)(ByVal Handler As Action(Of T))
        Answers(GetType(T)) = Sub(f) Handler(DirectCast(f, T))
    End Sub

    ''' <summary>Stops answering forms of type T (a test that registered an answer removes it when done).</summary>
    Public Sub ClearAnswer(Of T As Form)()
        Answers.Remove(GetType(T))
    End Sub

    Private Sub AnswerOpenDialogs(ByVal sender As Object, ByVal e As EventArgs)
        Dim Open As List(Of Form)
        Try
            Open = Application.OpenForms.Cast(Of Form).ToList()
        Catch ex As InvalidOperationException
            Exit Sub ' a form opened or closed on another thread (a worker's MsgBox): next tick
        End Try
        For Each f As Form In Open
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If Answers.ContainsKey(f.GetType) Then
                Answers(f.GetType)(f)
            ElseIf f.GetType.Name = "MessageBoxForm" Then
                Messages.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & MessageBoxText(f))
                f.Close()
            End If
        Next
    End Sub

    Private Function MessageBoxText(ByVal f As Form) As String
        Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If fi Is Nothing Then Return ""
        Return CStr(fi.GetValue(f))
    End Function

    ''' <summary>Runs Action once the UI is idle, as a user's click comes after a dialog ends; f still
    ''' locked (disabled) then is reported to Locked, and unlocked only so that the test can end.</summary>
    Public Sub WhenIdle(ByVal f As Form, ByVal Action As Action, ByVal Locked As Action)
        Dim Run As EventHandler = Nothing
        Run = Sub()
                  RemoveHandler Application.Idle, Run
                  If Not f.Enabled Then Locked() : f.Enabled = True
                  Action()
              End Sub
        AddHandler Application.Idle, Run
    End Sub

    ''' <summary>Lets the UI thread run its queued work (timers, invokes) for the given time.</summary>
    Public Sub Pump(ByVal Milliseconds As Integer)
        Dim Until = Now.AddMilliseconds(Milliseconds)
        Do While Now < Until
            OnUi(Sub() Application.DoEvents())
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Waits until Condition (checked on the UI thread) holds, or fails after Seconds.</summary>
    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 20)
        Dim Until = Now.AddSeconds(Seconds)
        Dim Done As Boolean
        Do
            OnUi(Sub() Done = Condition())
            If Done Then Exit Sub
            Thread.Sleep(50)
        Loop While Now < Until
        Throw New TimeoutException("condition not met in " & Seconds & " s")
    End Sub
End Module
