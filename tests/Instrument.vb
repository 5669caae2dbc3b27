Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Runs the instrument stand-in (stubs/Instrument) on a free loopback port and keeps every
''' command it prints. Route maps VISA resource names to it through VISA_ROUTES.
''' </summary>
Public Class Instrument
    Implements IDisposable

    ''' <summary>
    ''' The loopback port the child process listens on. It is chosen before the process starts, and
    ''' Route writes it into each mapping.
    ''' </summary>
    Public ReadOnly Port As Integer
    Private ReadOnly p As Process
    Private ReadOnly lines As New List(Of String)

    Public Sub New(Optional identity As String = "DALVIREN,DALVIREN-2100,SN0001,1.05.002", Optional answers As String = Nothing)
        ' Binding to port 0 lets the OS pick a free port. The listener is then stopped so the
        ' child process can bind that port itself.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Instrument.exe")
        ' The child gets the port, then the quoted identity, and then, when answers are given, the
        ' quoted path of a temp file holding them.
        Dim args = Port & " """ & identity & """"
        If answers IsNot Nothing Then
            Dim f = IO.Path.GetTempFileName()
            IO.File.WriteAllText(f, answers)
            args &= " """ & f & """"
        End If
        ' The child runs under mono with stdout redirected, so each command it prints reaches the
        ' handler below.
        p = New Process With {.StartInfo = New ProcessStartInfo("mono", """" & exe & """ " & args) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}}
        AddHandler p.OutputDataReceived, Sub(s, e)
                                             ' Output events arrive on another thread while tests
                                             ' read Received, so the list is locked. A null Data,
                                             ' which marks the end of the stream, is skipped.
                                             If e.Data IsNot Nothing Then SyncLock lines : lines.Add(e.Data) : End SyncLock
                                         End Sub
        p.Start()
        p.BeginOutputReadLine()
        ' This polls up to 100 times, 100 ms apart (about 10 seconds), until the child accepts a
        ' connection. If it never does, the constructor returns anyway and later waits time out.
        For i = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", Port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>Points these VISA resource names at this instrument.</summary>
    Public Sub Route(ParamArray names() As String)
        Environment.SetEnvironmentVariable("VISA_ROUTES", String.Join(";", names.Select(Function(n) n & "=127.0.0.1:" & Port)))
    End Sub

    ''' <summary>The commands received so far.</summary>
    Public ReadOnly Property Received As String()
        Get
            SyncLock lines
                ' Returns a copy, so callers can iterate over it while output keeps arriving.
                Return lines.ToArray()
            End SyncLock
        End Get
    End Property

    ''' <summary>Waits until a received command starts with the text (case-insensitive) and returns it.</summary>
    Public Function WaitFor(command As String, Optional seconds As Integer = Bound) As String
        Dim until = Date.Now.AddSeconds(seconds)
        Do
            ' Each pass rescans every line from the start, so the earliest match is returned, even
            ' one an earlier WaitFor already returned.
            For Each c In Received
                If c.StartsWith(command, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Threading.Thread.Sleep(50)
        Loop While Date.Now < until
        Throw New TimeoutException("the instrument did not receive " & command & vbLf & String.Join(vbLf, Received))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The child is killed only while it still runs, because Kill on an exited process throws.
        If Not p.HasExited Then p.Kill()
    End Sub
End Class
