Imports System.Reflection
Imports System.Threading

''' <summary>
''' Drives the programs' windows from a test: a program's own start runs on its own UI thread, steps
''' run on the thread that owns the window, and a watcher closes message boxes (answering from
''' Answers, else OK) and keeps their texts in Messages.
''' </summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Private watcher As Timer
    Private host As Form

    ''' <summary>Runs a program's entry point, as its start does, on a new UI thread.</summary>
    Public Sub StartProgram(asm As Assembly, ParamArray args() As String)
        Dim t As New Thread(Sub() asm.EntryPoint.Invoke(Nothing, New Object() {args}))
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>Creates a window on the shared UI thread and shows it.</summary>
    Public Function Open(Of T As Form)(create As Func(Of T)) As T
        If host Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim th As New Thread(Sub()
                                     host = New Form With {.ShowInTaskbar = False}
                                     Dim h = host.Handle
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
            th.SetApartmentState(ApartmentState.STA)
            th.IsBackground = True
            th.Start()
            ready.WaitOne()
        End If
        Return CType(host.Invoke(Function()
                                     Dim f = create()
                                     f.Show()
                                     Return f
                                 End Function), T)
    End Function

    ''' <summary>Waits until a visible window of type T is open and returns it.</summary>
    Public Function Find(Of T As Form)(Optional seconds As Integer = 20) As T
        Watch()
        Dim until = Date.Now.AddSeconds(seconds)
        Do
            For Each f As Form In OpenForms()
                If TypeOf f Is T AndAlso f.Visible Then Return CType(f, T)
            Next
            Thread.Sleep(100)
        Loop While Date.Now < until
        Throw New TimeoutException("no window " & GetType(T).Name)
    End Function

    ''' <summary>Runs a step on the thread that owns the window and waits for it.</summary>
    Public Sub Run(f As Control, a As Action)
        Watch()
        f.Invoke(a)
    End Sub

    Public Function Run(Of T)(f As Control, fn As Func(Of T)) As T
        Watch()
        Return CType(f.Invoke(fn), T)
    End Function

    ''' <summary>Starts a step that opens a modal window; it goes on while the test waits for that window.</summary>
    Public Sub Post(f As Control, a As Action)
        Watch()
        f.BeginInvoke(a)
    End Sub

    ''' <summary>Waits until a condition holds, checked on the window's thread.</summary>
    Public Sub WaitUntil(f As Control, cond As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim until = Date.Now.AddSeconds(seconds)
        Do Until Run(f, cond)
            If Date.Now > until Then Throw New TimeoutException("condition not met")
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>A control of the window by its name, private ones included.</summary>
    Public Function Ctl(Of T As Control)(f As Control, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Function OpenForms() As Form()
        SyncLock Application.OpenForms
            Dim l As New List(Of Form)
            Try
                For Each f As Form In Application.OpenForms
                    l.Add(f)
                Next
            Catch ex As InvalidOperationException
            End Try
            Return l.ToArray()
        End SyncLock
    End Function

    Private Sub Watch()
        If watcher IsNot Nothing Then Return
        watcher = New Timer(Sub()
                                For Each f As Form In OpenForms()
                                    If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                        Dim fld = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                        Dim text = If(fld Is Nothing, "", CStr(fld.GetValue(f)))
                                        Dim answer = DialogResult.OK
                                        SyncLock Answers
                                            If Answers.Count > 0 Then answer = Answers.Dequeue()
                                        End SyncLock
                                        SyncLock Messages
                                            Messages.Add(text)
                                        End SyncLock
                                        f.BeginInvoke(Sub() f.DialogResult = answer)
                                    End If
                                Next
                            End Sub, Nothing, 200, 200)
    End Sub
End Module
