Option Compare Text
Imports NationalInstruments.Visa
''' <summary>
''' Same members as NI4882GPIB, but over a VISA TCPIP socket session opened from PortName.
''' </summary>
Public Class VISARAWSOCKET
    Inherits Control

    Private _rm As ResourceManager
    Private Property rm() As ResourceManager
        Get
            Return _rm
        End Get
        Set(ByVal Value As ResourceManager)
            _rm = Value
        End Set
    End Property

    Dim PerformFreq As Long               'Performance Counter Frequency
    <System.Runtime.InteropServices.DllImport("winmm.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
                SetLastError:=True, ExactSpelling:=True, EntryPoint:="timeGetTime")> _
                Public Shared Function timeGetTime() As Long
    End Function


    Public Sub New()
    End Sub
    Dim IConnected As Boolean = False
    Dim portOpenFlag As Boolean = False
    Dim strPortName As String = "ASRL0::INSTR"
    Public mbSession As TcpipSocket

    Private ErrMessage As ErrorMessage
    Private WriteCompleted As Boolean = False
    Private asyncHandle As IAsyncResult
    Private Const DefaultSuffix As String = vbCrLf
    ''' <summary>Defines if the port is open or closed (read only)</summary>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return portOpenFlag
        End Get
    End Property
    ''' <summary>Defines the resource to use.</summary>
    Public Property PortName() As String
        Get
            Return strPortName
        End Get
        Set(ByVal Value As String)
            strPortName = Value
        End Set
    End Property

    ''' <summary>Connects to the instrument</summary>
    Public Function Connect() As Boolean

        Dim ConnectRetryCounter As Integer
        Dim CommandResponse As String
        Dim IDNstring As String = ""
        Dim CommandString As String = ""
        ConnectRetryCounter = 0
        Dim RetryOperation As Boolean = False
        CommandResponse = ""

        Do
            RetryOperation = False
            Try
                ' A ResourceManager is made once and reused on later attempts.
                If rm Is Nothing Then rm = New ResourceManager
                If Me.mbSession IsNot Nothing Then
                    Me.mbSession.Dispose()
                    Me.mbSession = Nothing
                End If
                portOpenFlag = False

                Try
                    ' PortName must name a TCPIP socket resource. Any other session type fails the
                    ' DirectCast and leaves the port closed.
                    Me.mbSession = DirectCast(rm.Open(Me.PortName), TcpipSocket)

                    'need this to specify 4096 bytes
                    mbSession.SetBufferSize(Ivi.Visa.IOBuffers.Write Or Ivi.Visa.IOBuffers.Read, 4096)

                    ' With LF as termination character, a read returns at the first line feed,
                    ' which is how each reply is delimited.
                    mbSession.TerminationCharacter = CByte(&HA)
                    mbSession.TerminationCharacterEnabled = True
                    ' Same 3 second limit as the GPIB link.
                    mbSession.TimeoutMilliseconds = 3000

                    mbSession.SendEndEnabled = True
                    ' Set only after every setting above succeeded. Every Dispose in this class is
                    ' guarded by the session field.
                    portOpenFlag = True

                Catch e As System.InvalidCastException
                    MessageBox.Show("Resource selected must be a message-based session")

                Catch e As System.Reflection.TargetInvocationException
                    'a weak version of the driver exists
                Catch e As System.Exception
                    MessageBox.Show(e.ToString)
                Finally
                    Cursor.Current = Cursors.Default
                End Try

                ' If opening failed, portOpenFlag is still False, so GetIDN throws and the Else
                ' branch below rethrows it.
                CommandResponse = GetIDN()

            Catch ex As System.Exception

                'Most of all due to the fact the another process got to the port at the same time, so I retry once
                ConnectRetryCounter = ConnectRetryCounter + 1
                ' The type is matched by its short name only. This allows a single retry, so two
                ' attempts in all.
                If ex.GetType.Name = "UnauthorizedAccessException" _
                    And ConnectRetryCounter <= 1 Then
                    RetryOperation = True
                ElseIf ex.GetType.Name = "IOException" Then
                    'I cannot discriminate between a 4294 and a different instrument from the 
                    'IOException so I check the IDN

                Else
                    If Me.mbSession IsNot Nothing Then
                        Me.mbSession.Dispose()
                        Me.mbSession = Nothing
                    End If
                    portOpenFlag = False
                    Throw ex
                End If

            End Try
        Loop While RetryOperation

        ' InStr returns 0 when a tag is absent, so the Or is nonzero when either tag appears
        ' anywhere in the reply, in any case. An empty reply returns False.
        If InStr(CommandResponse, "DALVIREN", CompareMethod.Text) Or _
                InStr(CommandResponse, "FGX", CompareMethod.Text) Then
            Return True
        Else
            If Me.mbSession IsNot Nothing Then
                Me.mbSession.Dispose()
                Me.mbSession = Nothing
            End If
            portOpenFlag = False
            Return False
        End If

    End Function
    ''' <summary>Disconnects from the instrument</summary>
    Public Sub Disconnect()
        Try
            If mbSession IsNot Nothing Then
                mbSession.Dispose()
                mbSession = Nothing
            End If
            portOpenFlag = False
            If rm IsNot Nothing Then
                rm.Dispose()
                rm = Nothing
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>Simple Delay routine.</summary>
    ''' <param name="Delay_mS ">Time delay to be expressed in Milliseconds (mS) </param>
    ''' <remarks>Based on High resolution API.</remarks>
    Public Sub Delay(ByVal Delay_mS As Long)
        Dim Count1 As Long
        Dim Count2 As Long
        Dim ElapsedMilliSeconds As Long

        Try
            QueryPerformanceFrequency(PerformFreq)
            QueryPerformanceCounter(Count1)
            ' A Delay_mS of zero or less returns at once. The 10 ms sleep lets the wait overrun by
            ' up to about that much.
            Do While ElapsedMilliSeconds < Delay_mS
                System.Threading.Thread.Sleep(10)
                Application.DoEvents()
                QueryPerformanceCounter(Count2)
                ' At 10,000,000 counts per second, a difference of 1,000,000 counts gives 100 ms.
                ElapsedMilliSeconds = (1000 * (Count2 - Count1)) / PerformFreq
            Loop


        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>Send a command to the Ascii port.</summary>
    ''' <param name="CommandString">Command to be sent in Ascii format, apart Errors and Timeout all others are catched
    ''' and saved under the Error object.</param>
    Public Function SendCMD(ByVal CommandString As String, _
                 Optional ByVal Suffix As String = DefaultSuffix) As Boolean
        Try
            ' When the port is not open nothing is written, and the function returns False without
            ' logging.
            If IsOpen Then

                mbSession.RawIO.Write(CommandString + Suffix)
                SendCMD = True

            End If

        Catch ex As System.Exception
            ' Timeouts still return False but are left out of the log.
            If ex.GetType.Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message & ex.Message
            End If
            SendCMD = False
        End Try

    End Function

    ''' <summary>Send a command to the Ascii port.</summary>
    ''' <param name="CommandString">Command to be sent as byte array format, apart Errors and Timeout all others are catched
    ''' and saved under the Error object.</param>
    Public Function SendCMD_Bin(ByRef CommandString() As Byte) As Boolean
        Try
            If IsOpen Then

                ' Unlike the GPIB link there is no wait for completion after the write.
                mbSession.RawIO.Write(CommandString)
                SendCMD_Bin = True

            End If

        Catch ex As System.Exception
            If ex.GetType.Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message & ex.Message
            End If
            SendCMD_Bin = False
        End Try

    End Function

    ''' <summary>Reads a string from the incoming bytes stream.</summary>
    Public Function ReadByBytes(ByRef InByte() As Byte, Optional ByVal Length As Long = 0) As Boolean
        Dim k As Integer
        Try

            ReDim InByte(0 To k - 1)
            If Length = 0 Then
                InByte = CType(mbSession.RawIO.Read(), Byte())
            Else
                InByte = CType(mbSession.RawIO.Read(Length), Byte())
            End If
            ' A Nothing result and any exception both give False. Exceptions are also logged.
            If InByte Is Nothing Then
                Return False
            Else
                Return True
            End If

        Catch ex As System.TimeoutException
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        Catch ex As System.Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        End Try

    End Function

    ''' <summary>Reads all incoming bytes.</summary>
    Public Function ReadIncomBytes(ByRef InByte() As Byte) As Boolean

        Return ReadByBytes(InByte, 0)

    End Function

    ''' <summary>Read all incoming bytes</summary>
    Public Function ReadIncomBytes(ByRef inString As String) As Boolean

        Try
            inString = ""
            inString = mbSession.RawIO.ReadString()

            ' An empty reply counts as a failure.
            If Len(inString) = 0 Then
                ReadIncomBytes = False
            Else
                ReadIncomBytes = True
            End If

        Catch ex As System.TimeoutException
            ErrMessage.Message = ErrMessage.Message & ex.Message
            ReadIncomBytes = False
        Catch ex As System.Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            ReadIncomBytes = False
        End Try

    End Function

    ''' <summary>
    ''' Turns literal \n and \r into LF and CR and writes the command with no suffix, then reads up
    ''' to the termination character. Exceptions are logged and rethrown, and inString is left
    ''' unchanged.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, ByRef inString As String) As Boolean

        Dim success As Boolean = False
        Dim response As String
        Dim result As Boolean = False
        response = ""

        Try

            mbSession.RawIO.Write(ReplaceCommonEscapeSequences(Command))
            response = mbSession.RawIO.ReadString()
            ' A zero-length reply returns False but is still passed back in inString.
            If Len(response) > 0 Then
                success = True
            Else
                success = False
            End If

        Catch ex As System.Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            SendQuery = False
            Throw ex
        End Try

        'Since inString is marked as ByRef, I need to assign it
        inString = response
        SendQuery = success
    End Function

    ''' <summary>Send a query to the AFG (*IDN?) and displays the identity description.</summary>
    ''' <remarks>GET String</remarks>
    Public Function GetIDN() As String

        Dim s As String = ""
        ' True when the port is not open. Connect relies on this throw when opening failed.
        If portOpenFlag = 0 Then
            Throw New Exception("Port Closed")
        End If

        ' The return value is dropped, so an empty string is how the caller sees a missing reply.
        Dim result As Boolean = SendQuery("*IDN?\n", s)
        Return s

    End Function

    Private Function ReplaceCommonEscapeSequences(ByVal s As String) As String
        Return s.Replace("\n", ControlChars.Lf).Replace("\r", ControlChars.Cr)
    End Function

    Private Function InsertCommonEscapeSequences(ByVal s As String) As String
        Return s.Replace(ControlChars.Lf, "\n").Replace(ControlChars.Cr, "\r")
    End Function


    ''' <summary>
    ''' Messages are appended with no separator, so several errors run together until Clear.
    ''' </summary>
    Public Structure ErrorMessage

        Public Message As String
        Public Sub Clear()
            Message = ""
        End Sub
    End Structure


End Class
