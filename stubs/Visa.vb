' Stands in for the IVI VISA.NET (Ivi.Visa) and NI-VISA .NET (NationalInstruments.Visa) libraries.
' A session reaches its instrument over loopback TCP: "TCPIP[n]::host::port::SOCKET" connects to host:port,
' every other resource name is looked up in the environment variable VISA_ROUTES
' ("NAME=127.0.0.1:port;NAME2=127.0.0.1:port2", names compared case-insensitively).
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Ivi.Visa

Namespace Ivi.Visa

    Public Interface IMessageBasedSession
        Inherits IDisposable
        ReadOnly Property FormattedIO As NationalInstruments.Visa.MessageBasedSession
        ReadOnly Property RawIO As NationalInstruments.Visa.MessageBasedSession
        Property TerminationCharacterEnabled As Boolean
        ReadOnly Property HardwareInterfaceType As HardwareInterfaceType
        Property TimeoutMilliseconds As Integer
    End Interface

    Public Interface ISerialSession
        Inherits IMessageBasedSession
        Sub SetBufferSize(mask As IOBuffers, size As Integer)
        Property SendEndEnabled As Boolean
        Property ReadTermination As SerialTerminationMethod
    End Interface

    <Flags> Public Enum IOBuffers
        Read = 1
        Write = 2
    End Enum

    Public Enum SerialParity
        None = 0
    End Enum

    Public Enum SerialStopBitsMode
        One = 10
    End Enum

    Public Enum SerialTerminationMethod
        None = 0
        TerminationCharacter = 2
    End Enum

    Public Enum HardwareInterfaceType
        Gpib = 1
        Serial = 4
        Tcp = 6
        Usb = 7
    End Enum

    Public Class VisaException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class IOTimeoutException
        Inherits VisaException
        Public Sub New()
            MyBase.New("Timeout expired before operation completed.")
        End Sub
    End Class

    Public Class NativeVisaException
        Inherits VisaException
        Public ReadOnly Property ErrorCode As Integer
        Public Sub New(code As Integer, message As String)
            MyBase.New(message)
            ErrorCode = code
        End Sub
    End Class

    Public NotInheritable Class NativeErrorCode
        Friend Const ResourceNotFound As Integer = &HBFFF0011
        Friend Const ConnectionLost As Integer = &HBFFF00A6
        Public Shared Function GetMacroNameFromStatusCode(code As Integer) As String
            Return If(code = ResourceNotFound, "VI_ERROR_RSRC_NFOUND", If(code = ConnectionLost, "VI_ERROR_CONN_LOST", "0x" & code.ToString("X8")))
        End Function
    End Class

End Namespace

Namespace NationalInstruments.Visa

    Public Class ResourceManager
        ' The mapped names that match a VISA pattern (? = one character, * = any run of characters).
        Public Function Find(pattern As String) As String()
            Return Link.Routes().Keys.Where(Function(k) k.ToUpper() Like pattern.ToUpper()).ToArray()
        End Function

        Public Function Open(name As String) As MessageBasedSession
            Dim u = name.ToUpper()
            If u.StartsWith("ASRL") Then Return New SerialSession(name)
            If u.StartsWith("TCPIP") AndAlso u.EndsWith("::SOCKET") Then Return New TcpipSocket(name)
            If u.StartsWith("USB") Then Return New UsbSession(name)
            Return New MessageBasedSession(name, If(u.StartsWith("TCPIP"), HardwareInterfaceType.Tcp, HardwareInterfaceType.Gpib))
        End Function

        ' Sessions own their connections, so the manager has nothing to release.
        Public Sub Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Every session kind. FormattedIO and RawIO are the session itself; writes go out at once, so
    ''' FlushWrite has nothing left to send. A read ends at the termination character when
    ''' TerminationCharacterEnabled is set and ReadTermination is TerminationCharacter; ReadLine
    ''' always ends at a line feed. Strings keep their terminator.
    ''' </summary>
    Public Class MessageBasedSession
        Implements ISerialSession

        Private ReadOnly conn As Link
        Public ReadOnly Property HardwareInterfaceType As HardwareInterfaceType Implements IMessageBasedSession.HardwareInterfaceType
        Public Property TerminationCharacter As Byte = 10
        Public Property TerminationCharacterEnabled As Boolean Implements IMessageBasedSession.TerminationCharacterEnabled
        Public Property ReadTermination As SerialTerminationMethod = SerialTerminationMethod.TerminationCharacter Implements ISerialSession.ReadTermination
        Public Property SendEndEnabled As Boolean = True Implements ISerialSession.SendEndEnabled
        Public Property WriteBufferSize As Integer = 4096
        Public Property ReadBufferSize As Integer = 4096

        Friend Sub New(name As String, kind As HardwareInterfaceType)
            conn = New Link(name)
            HardwareInterfaceType = kind
        End Sub

        Public ReadOnly Property FormattedIO As MessageBasedSession Implements IMessageBasedSession.FormattedIO
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property RawIO As MessageBasedSession Implements IMessageBasedSession.RawIO
            Get
                Return Me
            End Get
        End Property

        Public Property TimeoutMilliseconds As Integer Implements IMessageBasedSession.TimeoutMilliseconds
            Get
                Return conn.Timeout
            End Get
            Set(value As Integer)
                conn.Timeout = value
            End Set
        End Property

        ' Buffers are the socket's own; the sizes are not used.
        Public Sub SetBufferSize(mask As IOBuffers, size As Integer) Implements ISerialSession.SetBufferSize
        End Sub

        Public Sub Write(s As String)
            conn.Send(Link.Latin1.GetBytes(s))
        End Sub

        Public Sub Write(data As Byte())
            conn.Send(data)
        End Sub

        Public Sub WriteLine(s As String)
            Write(s & vbLf)
        End Sub

        ''' <summary>Sends data as an IEEE 488.2 definite-length block "#&lt;n&gt;&lt;len&gt;&lt;bytes&gt;".</summary>
        Public Sub WriteBinary(data As Byte())
            Dim len = data.Length.ToString()
            Write("#" & len.Length & len)
            Write(data)
        End Sub

        Public Sub FlushWrite(sendEnd As Boolean)
        End Sub

        Private Function Term() As Integer
            Return If(TerminationCharacterEnabled AndAlso ReadTermination = SerialTerminationMethod.TerminationCharacter, TerminationCharacter, -1)
        End Function

        Public Function ReadLine() As String
            Return Link.Latin1.GetString(conn.Receive(-1, 10))
        End Function

        Public Function ReadString() As String
            Return Link.Latin1.GetString(conn.Receive(-1, Term()))
        End Function

        ''' <summary>count bytes; without a count (or 0), what has arrived.</summary>
        Public Function Read(Optional count As Long = -1) As Byte()
            Return conn.Receive(CInt(count), Term())
        End Function

        ''' <summary>Skips to '#' and returns the bytes of the definite-length block; what follows it stays unread.</summary>
        Public Function ReadBinaryBlockOfByte() As Byte()
            Do
            Loop Until conn.Receive(1, -1)(0) = AscW("#")
            Dim len = CInt(Link.Latin1.GetString(conn.Receive(conn.Receive(1, -1)(0) - AscW("0"), -1)))
            Return If(len = 0, New Byte() {}, conn.Receive(len, -1))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            conn.Close()
        End Sub
    End Class

    ''' <summary>Serial settings are kept; the link itself is TCP.</summary>
    Public Class SerialSession
        Inherits MessageBasedSession
        Public Property BaudRate As Integer = 9600
        Public Property DataBits As Short = 8
        Public Property Parity As SerialParity
        Public Property StopBits As SerialStopBitsMode = SerialStopBitsMode.One
        Friend Sub New(name As String)
            MyBase.New(name, HardwareInterfaceType.Serial)
        End Sub
    End Class

    Public Class TcpipSocket
        Inherits MessageBasedSession
        Friend Sub New(name As String)
            MyBase.New(name, HardwareInterfaceType.Tcp)
        End Sub
    End Class

    Public Class UsbSession
        Inherits MessageBasedSession
        Public Property MaximumInterruptSize As Short
        Friend Sub New(name As String)
            MyBase.New(name, HardwareInterfaceType.Usb)
        End Sub
    End Class

    ''' <summary>
    ''' The connection to one resource, also used by NI4882.vb. A read that does not complete within
    ''' Timeout milliseconds raises IOTimeoutException; an unmapped or unreachable name raises
    ''' NativeVisaException (VI_ERROR_RSRC_NFOUND), and so does a connection the instrument closed
    ''' (VI_ERROR_CONN_LOST).
    ''' </summary>
    Friend Class Link
        Public Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
        Public Timeout As Integer = 2000
        Private ReadOnly sock As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Private ReadOnly pending As New List(Of Byte)

        Public Shared Function Routes() As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each pair In If(Environment.GetEnvironmentVariable("VISA_ROUTES"), "").Split(";"c)
                Dim i = pair.IndexOf("="c)
                If i > 0 Then d(pair.Substring(0, i).Trim()) = pair.Substring(i + 1).Trim()
            Next
            Return d
        End Function

        Public Sub New(name As String)
            Dim target As String = Nothing
            Dim p = name.Split({"::"}, StringSplitOptions.None)
            If p.Length = 4 AndAlso p(0).ToUpper().StartsWith("TCPIP") AndAlso p(3).ToUpper() = "SOCKET" AndAlso Not Routes().ContainsKey(name) Then
                target = p(1) & ":" & p(2)
            ElseIf Not Routes().TryGetValue(name, target) Then
                Throw New NativeVisaException(NativeErrorCode.ResourceNotFound, name & " is not in VISA_ROUTES")
            End If
            Dim c = target.LastIndexOf(":"c)
            Try
                sock.Connect(target.Substring(0, c), CInt(target.Substring(c + 1)))
            Catch ex As SocketException
                Throw New NativeVisaException(NativeErrorCode.ResourceNotFound, name & " (" & target & "): " & ex.Message)
            End Try
        End Sub

        Public Sub Send(data As Byte())
            Try
                sock.Send(data)
            Catch ex As SocketException
                Throw New NativeVisaException(NativeErrorCode.ConnectionLost, ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Up to and including the byte term (when term &gt;= 0), at most count bytes (when count &gt; 0);
        ''' with neither, what has arrived (waiting for the first byte).
        ''' </summary>
        Public Function Receive(count As Integer, term As Integer) As Byte()
            Dim deadline = Environment.TickCount + Timeout
            Do
                Dim t = If(term >= 0, pending.IndexOf(CByte(term)), -1)
                Dim n = If(t >= 0, t + 1, If(count > 0, If(pending.Count >= count, count, 0), If(term < 0, pending.Count, 0)))
                If count > 0 AndAlso n > count Then n = count
                If n > 0 Then
                    Dim r = pending.GetRange(0, n).ToArray()
                    pending.RemoveRange(0, n)
                    Return r
                End If
                Dim wait = deadline - Environment.TickCount
                If wait <= 0 OrElse Not sock.Poll(wait * 1000, SelectMode.SelectRead) Then Throw New IOTimeoutException()
                Dim buf(65535) As Byte
                Dim got = 0
                Try
                    got = sock.Receive(buf)
                Catch ex As SocketException
                End Try
                If got = 0 Then Throw New NativeVisaException(NativeErrorCode.ConnectionLost, "The instrument closed the connection.")
                pending.AddRange(New ArraySegment(Of Byte)(buf, 0, got))
            Loop
        End Function

        Public Sub Close()
            sock.Close()
        End Sub
    End Class

End Namespace
