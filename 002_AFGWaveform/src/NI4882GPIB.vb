Option Compare Text
Imports NationalInstruments.NI4882
''' <summary>
''' Wraps one NI-488.2 device on a GPIB board. Every send and read needs a successful Connect first.
''' Errors outside Connect are appended to ErrMessage rather than thrown, except in SendQuery.
''' </summary>
Public Class NI4882GPIB
    Inherits Control

    Dim PerformFreq As Long               'Performance Counter Frequency

    <System.Runtime.InteropServices.DllImport("winmm.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
    SetLastError:=True, ExactSpelling:=True, EntryPoint:="timeGetTime")> _
    Public Shared Function timeGetTime() As Long
    End Function
    ''' <summary>
    ''' VB Long is 64-bit, which matches the counter values these calls fill in.
    ''' </summary>


    Public Sub New()
    End Sub
    Dim IConnected As Boolean = False
    Dim portOpenFlag As Boolean = False
    Dim strPortName As String = "10"
    Dim PriAddress As Integer = 10
    Public GpibDevice As Device
    Public BoardNo As Integer = 0
    Private ErrMessage As ErrorMessage
    Private WriteCompleted As Boolean = False
    Private WriteFailed As Boolean = False
    Private asyncHandle As IAsyncResult
    Private Const DefaultSuffix As String = vbCrLf
    ''' <summary>Defines if the port is open or closed (read only)</summary>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return portOpenFlag
        End Get
    End Property
    ''' <summary>Defines the port to use.</summary>
    Public Property PortName() As String
        Get
            Return strPortName
        End Get
        Set(ByVal Value As String)
            strPortName = Value
        End Set
    End Property


    ''' <summary>Set/Get GPIB Primary Address of the 4882 GPIB Board</summary>
    Public Property PrimaryAddress() As Integer
        Get
            Return PriAddress
        End Get
        Set(ByVal Value As Integer)
            PriAddress = Value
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

                Try

                    ' BoardNo and PriAddress are read only here, so changing them takes effect at
                    ' the next Connect.
                    If portOpenFlag Then
                        GpibDevice.Dispose()
                        portOpenFlag = False
                    End If
                    GpibDevice = New Device(BoardNo, PriAddress)
                    GpibDevice.IOTimeout = TimeoutValue.T3s
                    ' Set only after the device and its 3 s timeout are in place. Every Dispose in
                    ' this class is guarded by this flag.
                    portOpenFlag = True

                Catch e As System.InvalidCastException
                    MsgBox(e.ToString)

                Catch e As System.Reflection.TargetInvocationException
                    'a weak version of the driver exists
                Catch e As System.Exception
                    MessageBox.Show(e.ToString)
                Finally
                    ' Runs whether or not opening succeeded.
                    Cursor.Current = Cursors.Default
                End Try

                ' If opening failed, portOpenFlag is still False, so GetIDN throws and the
                ' exception reaches the Else branch below, which rethrows it.
                CommandResponse = GetIDN()

                Delay(100)
            Catch ex As System.Exception

                'Most of all due to the fact the another process got to the port at the same time, so I retry once
                ConnectRetryCounter = ConnectRetryCounter + 1
                ' The type is matched by its short name only. With the counter at most 1 this
                ' allows a single retry, so two attempts in all.
                If ex.GetType.Name = "UnauthorizedAccessException" _
                    And ConnectRetryCounter <= 1 Then
                    RetryOperation = True
                ElseIf ex.GetType.Name = "IOException" Then
                    'I cannot discriminate between a 4294 and a different instrument from the 
                    'IOException so I check the IDN

                Else
                    If portOpenFlag = True Then
                        GpibDevice.Dispose()
                    End If
                    Throw ex
                End If

            End Try
        Loop While RetryOperation

        ' InStr returns 0 when a tag is absent and its position otherwise, so the Or is nonzero
        ' when either tag appears anywhere in the reply, in any case. An empty reply, as left by a
        ' swallowed IOException, returns False.
        If InStr(CommandResponse, "AFG", CompareMethod.Text) Or _
                InStr(CommandResponse, "FGX", CompareMethod.Text) Then
            Return True
        Else
            If portOpenFlag = True Then
                GpibDevice.Dispose()
                portOpenFlag = False
            End If
            Return False
        End If

    End Function
    ''' <summary>Disconnects from the instrument</summary>
    Public Sub Disconnect()
        Try
            If portOpenFlag Then
                GpibDevice.Dispose()
                portOpenFlag = False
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
            ' A Delay_mS of zero or less returns at once. Each pass sleeps 10 ms, so the wait can
            ' overrun by up to about that much.
            Do While ElapsedMilliSeconds < Delay_mS
                System.Threading.Thread.Sleep(10)
                ' Keeps the form responsive during the wait. Event handlers may run, and call back
                ' into this class, before Delay returns.
                Application.DoEvents()
                QueryPerformanceCounter(Count2)
                ' At 10,000,000 counts per second, a difference of 1,000,000 counts gives 1000 *
                ' 1,000,000 / 10,000,000 = 100 ms.
                ElapsedMilliSeconds = (1000 * (Count2 - Count1)) / PerformFreq
            Loop


        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>Send a command to the GPIB port.</summary>
    ''' <param name="CommandString">Command to be sent in Ascii format, apart Errors and Timeout all others are catched
    ''' and saved under the Error object.</param>
    Public Function SendCMD(ByVal CommandString As String, _
                 Optional ByVal Suffix As String = DefaultSuffix) As Boolean
        Try
            ' When the port is not open nothing is written, and the function returns False without
            ' logging anything.
            If IsOpen Then

                GpibDevice.Write(CommandString + Suffix)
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

    ''' <summary>Send a command to the GPIB port.</summary>
    ''' <param name="CommandString">Command to be sent as byte array format, apart Errors and Timeout all others are catched
    ''' and saved under the Error object.</param>
    Public Function SendCMD_Bin(ByRef CommandString() As Byte) As Boolean
        Try
            If IsOpen Then
                GpibDevice.Write(CommandString)
                ' Blocks until the board reports the write finished, so True means the whole array
                ' went out.
                GpibDevice.Wait(GpibStatusFlags.IOComplete)
                SendCMD_Bin = True

            End If

        Catch ex As System.Exception
            If ex.GetType.Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message & ex.Message
            End If
            SendCMD_Bin = False
        End Try

    End Function

    ''' <summary>
    ''' Starts the write with BeginWrite and spins until OnWriteComplete reports the end, so it
    ''' returns only after the write, as SendCMD_Bin does.
    ''' </summary>
    Public Function SendCMD_Bin_Asynchronous(ByRef CommandString() As Byte) As Boolean

        'setting this property to true
        'ensures that all callbacks are handled in a 
        'synchronous manner
        GpibDevice.SynchronizeCallbacks = True

        Try

            If IsOpen Then

                Dim txResp As String = ""
                WriteCompleted = False
                WriteFailed = False


                asyncHandle = GpibDevice.BeginWrite(CommandString, AddressOf OnWriteComplete, Nothing)

                ' WriteCompleted is set once EndWrite returns or fails; WriteFailed marks a failure.
                Do While WriteCompleted = False

                    'give an opportunity for other events to occur
                    Application.DoEvents()

                Loop
                SendCMD_Bin_Asynchronous = Not WriteFailed
            End If

        Catch ex As System.Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            SendCMD_Bin_Asynchronous = False
        End Try

    End Function

    Private Sub OnWriteComplete(ByVal result As IAsyncResult)

        Dim retCount As String
        Dim myTitle As String
        Dim txError As Exception

        Try
            ' Any error from the background write is raised here.
            GpibDevice.EndWrite(result)

            myTitle = GpibDevice.LastStatus.ToString
            ' BeginWrite was given Nothing as state, which converts to 0.
            retCount = (CType(result.AsyncState, Integer)).ToString

            WriteCompleted = True

        Catch txError
            WriteFailed = True
            WriteCompleted = True
            MessageBox.Show(txError.Message)
            Exit Sub
        End Try

    End Sub 'OnWriteComplete

    ''' <summary>Reads a string from the incoming bytes stream.</summary>
    Public Function ReadByBytes(ByRef InByte() As Byte, Optional ByVal Length As Long = 0) As Boolean
        Dim k As Integer
        Try

            ReDim InByte(0 To k - 1)
            InByte = CType(GpibDevice.ReadByteArray(Length), Byte())
            ' A Nothing result and any exception, timeout or not, both give False. Exceptions are
            ' also logged.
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
            inString = GpibDevice.ReadString()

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
    ''' Turns literal \n and \r into LF and CR, writes the command, then reads one reply. No suffix
    ''' is added, so the command text must carry its own terminator. Unlike the other sends,
    ''' exceptions are logged and then rethrown, and inString is left unchanged.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, ByRef inString As String) As Boolean

        Dim success As Boolean = False
        Dim response As String
        Dim result As Boolean = False
        response = ""

        Try

            GpibDevice.Write(ReplaceCommonEscapeSequences(Command))
            response = GpibDevice.ReadString()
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
        ' Comparing the Boolean with 0 is true when the port is not open. Connect relies on this
        ' throw when opening failed.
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
