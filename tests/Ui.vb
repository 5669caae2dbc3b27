Imports System.Reflection
Imports System.Threading

''' <summary>
''' Drives the programs' windows from a test: a program's own start runs on its own UI thread, steps
''' run on the thread that owns the window, and a watcher closes message boxes (answering from
''' Answers, else OK) and keeps their texts in Messages; file dialogs take the paths in Files.
''' </summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    ''' <summary>Paths a file dialog is answered with, in turn; with none queued it is cancelled. Other common dialogs get OK.</summary>
    Public ReadOnly Files As New Queue(Of String)
    ''' <summary>Seconds a step, a window or a condition is waited for before the test fails (a busy machine is slow).</summary>
    Public Const Bound As Integer = 90
    Private watcher As Thread
    Private host As Control
    ''' <summary>Programs started whose entry point has not returned.</summary>
    Private running As Integer

    ''' <summary>
    ''' Runs a program's entry point, as its start does, on the one UI thread: Mono's X11 windows deadlock when two
    ''' threads run message loops at once.
    ''' </summary>
    Public Sub StartProgram(asm As Assembly, ParamArray args() As String)
        Interlocked.Increment(running)
        UiThread().BeginInvoke(Sub()
                                   Try
                                       asm.EntryPoint.Invoke(Nothing, New Object() {args})
                                   Finally
                                       Interlocked.Decrement(running)
                                   End Try
                               End Sub)
    End Sub

    ''' <summary>Creates a window on the UI thread and shows it.</summary>
    Public Function Open(Of T As Form)(create As Func(Of T)) As T
        Return Run(UiThread(), Function()
                                   Dim f = create()
                                   f.Show()
                                   Return f
                               End Function)
    End Function

    Private Function UiThread() As Control
        If host Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim th As New Thread(Sub()
                                     ' An exception a program's handler leaves is printed and the thread goes on, as the exception
                                     ' dialog's Continue does; without a handler Mono closes every window on the thread, the
                                     ' running test's and the other program's too.
                                     AddHandler Application.ThreadException, Sub(s, e) Console.WriteLine(e.Exception)
                                     host = New Control  ' no window of its own, so Application.Exit leaves it
                                     Dim h = host.Handle
                                     ready.Set()
                                     Do  ' a main window's Application.Exit ends one loop; the thread goes on serving
                                         Application.Run()
                                     Loop
                                 End Sub)
            th.SetApartmentState(ApartmentState.STA)
            th.IsBackground = True
            th.Start()
            ready.WaitOne(Bound * 1000)
        End If
        Return host
    End Function

    ''' <summary>Waits until a visible window of type T is open and returns the newest.</summary>
    Public Function Find(Of T As Form)(Optional seconds As Integer = Bound) As T
        Watch()
        Dim until = Date.Now.AddSeconds(seconds)
        Do
            For Each f As Form In OpenForms().Reverse()
                If TypeOf f Is T AndAlso f.Visible Then Return CType(f, T)
            Next
            Thread.Sleep(100)
        Loop While Date.Now < until
        Throw New TimeoutException("no window " & GetType(T).Name & "; open: " & Shown())
    End Function

    ''' <summary>The open windows, for a timeout's message: type, text, and a file dialog's folder and file box.</summary>
    Private Function Shown() As String
        Return String.Join(", ", OpenForms().Select(Function(f)
                                                        Dim s = f.GetType().Name & " '" & f.Text & "' " & f.Visible
                                                        Dim owner = Field(f, "owner")
                                                        If TypeOf owner Is FileDialog Then
                                                            Dim view = CType(Field(owner, "mwfFileView"), ListView)
                                                            s &= " in " & CStr(view.GetType().GetProperty("CurrentFolder", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)?.GetValue(view)) &
                                                                 " file '" & CType(Field(owner, "fileNameComboBox"), ComboBox).Text & "' selected " & view.SelectedItems.Count
                                                        End If
                                                        Return s
                                                    End Function))
    End Function

    ''' <summary>Runs a step on the thread that owns the window and waits for it, Bound seconds at most.</summary>
    Public Sub Run(f As Control, a As Action)
        Run(f, Function() As Object
                   a()
                   Return Nothing
               End Function)
    End Sub

    Public Function Run(Of T)(f As Control, fn As Func(Of T)) As T
        Watch()
        Dim r = f.BeginInvoke(fn)
        If Not r.AsyncWaitHandle.WaitOne(Bound * 1000) Then Throw New TimeoutException("a step on " & f.Name & " did not end")
        Return CType(f.EndInvoke(r), T)
    End Function

    ''' <summary>Starts a step that opens a modal window; it goes on while the test waits for that window.</summary>
    Public Sub Post(f As Control, a As Action)
        Watch()
        f.BeginInvoke(a)
    End Sub

    ''' <summary>Waits until a condition holds, checked on the window's thread.</summary>
    Public Sub WaitUntil(f As Control, cond As Func(Of Boolean), Optional seconds As Integer = Bound)
        Dim until = Date.Now.AddSeconds(seconds)
        Do Until Run(f, cond)
            If Date.Now > until Then Throw New TimeoutException("condition not met; open: " & Shown())
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Disposes every window, waits until they are gone, and drops what the test left queued or shown.</summary>
    Public Sub CloseAll()
        For Each f In OpenForms()
            If Not f.IsDisposed Then
                Try
                    f.BeginInvoke(Sub() f.Dispose())
                Catch ex As InvalidOperationException
                End Try
            End If
        Next
        Dim until = Date.Now.AddSeconds(10)
        Do While OpenForms().Any() AndAlso Date.Now < until
            Thread.Sleep(100)
        Loop
        ' A program's loop that outlived its windows is ended, so the next start runs afresh and shows its window:
        ' Mono posts no quit when the main window goes while another loop's context is current, and posts a later
        ' quit to the loop's main window, gone by then, unless the context holds none.
        until = Date.Now.AddSeconds(Bound)
        Dim ask = Date.Now.AddSeconds(2)
        Do While running > 0 AndAlso Date.Now < until
            If Date.Now > ask Then
                host.BeginInvoke(Sub()
                                     If OpenForms().Any() Then Return
                                     Dim mwf = GetType(Application).GetNestedType("MWFThread", BindingFlags.NonPublic)
                                     Dim current = mwf.GetProperty("Current", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing)
                                     Dim context = CType(mwf.GetProperty("Context", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(current), ApplicationContext)
                                     If context IsNot Nothing Then context.MainForm = Nothing
                                     Application.ExitThread()
                                 End Sub)
                ask = Date.Now.AddSeconds(2)
            End If
            Thread.Sleep(100)
        Loop
        ' A path or answer a test queued for a dialog that never came must not answer the next test's dialog.
        SyncLock Files : Files.Clear() : End SyncLock
        SyncLock Answers : Answers.Clear() : End SyncLock
        SyncLock Messages : Messages.Clear() : End SyncLock
    End Sub

    ''' <summary>Raises Activated as a window manager does on focusing the window (bare Xvfb has none).</summary>
    Public Sub Activate(f As Form)
        Run(f, Sub() GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {EventArgs.Empty}))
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
        Dim handled As New HashSet(Of Form)
        ' One thread looks every 200 ms, so no two looks overlap on a busy machine.
        watcher = New Thread(Sub()
                                 Do
                                     handled.RemoveWhere(Function(h) Not h.Visible)  ' a dialog shown again (one SaveFileDialog) is answered again
                                     For Each f As Form In OpenForms()
                                         If Not f.Visible OrElse handled.Contains(f) Then Continue For
                                         Dim kind = f.GetType().Name
                                         Try
                                             If kind = "MessageBoxForm" Then
                                                 handled.Add(f)
                                                 Dim answer = DialogResult.OK
                                                 SyncLock Answers
                                                     If Answers.Count > 0 Then answer = Answers.Dequeue()
                                                 End SyncLock
                                                 SyncLock Messages
                                                     Messages.Add(CStr(Field(f, "msgbox_text")))
                                                 End SyncLock
                                                 f.BeginInvoke(Sub() f.DialogResult = answer)
                                             ElseIf kind = "DialogForm" Then
                                                 handled.Add(f)
                                                 Dim owner = Field(f, "owner")
                                                 Dim file As String = Nothing
                                                 If TypeOf owner Is FileDialog Then
                                                     SyncLock Files
                                                         If Files.Count > 0 Then file = Files.Dequeue()
                                                     End SyncLock
                                                 End If
                                                 f.BeginInvoke(Sub()
                                                                   If file IsNot Nothing Then
                                                                       ' The filter whose pattern ends with the file's extension is chosen first.
                                                                       Dim pats = CType(owner, FileDialog).Filter.Split("|"c).Where(Function(x, i) i Mod 2 = 1).ToList()
                                                                       Dim k = pats.FindIndex(Function(x) x.EndsWith(IO.Path.GetExtension(file), StringComparison.OrdinalIgnoreCase))
                                                                       If k > 0 Then CType(Field(owner, "fileTypeComboBox"), ComboBox).SelectedIndex = k
                                                                       CType(Field(owner, "fileNameComboBox"), ComboBox).Text = file
                                                                       CType(Field(owner, "openSaveButton"), Button).PerformClick()
                                                                   Else
                                                                       f.DialogResult = If(TypeOf owner Is FileDialog, DialogResult.Cancel, DialogResult.OK)
                                                                   End If
                                                               End Sub)
                                             End If
                                         Catch ex As InvalidOperationException     ' the window went away
                                         End Try
                                     Next
                                     Thread.Sleep(200)
                                 Loop
                             End Sub) With {.IsBackground = True}
        watcher.Start()
    End Sub

    Private Function Field(o As Object, name As String) As Object
        Dim t = o.GetType()
        Do Until t Is Nothing
            Dim fi = t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        Loop
        Return Nothing
    End Function
End Module

''' <summary>Base of the tests that open windows: after each test every window is closed.</summary>
Public MustInherit Class WindowTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub
End Class
