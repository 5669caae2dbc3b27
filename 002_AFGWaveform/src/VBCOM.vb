' Extends SerialPort with a connect handshake, a UI-friendly delay, and helpers for sending
' commands and reading replies. Connect sets the line settings, opens the port and calls GetIDN,
' which sends "*IDN?" through SendQuery and SendCMD. The port stays open only if the reply
' contains one of the accepted identifiers. The send and read helpers add exception text to the
' shared ErrMessage field instead of throwing, except the string SendQuery, which also rethrows.
' Each query waits in Delay between writing and reading.
Option Compare Text

Imports System.IO.Ports

Public Class VBCOM
    Inherits SerialPort
    Private PerformFreq As Long
    Private IConnected As Boolean = False

    Private ErrMessage As ErrorMessage

    ''' <summary>
    ''' Error text from failed sends and reads is appended here and never replaced, so it grows
    ''' until Clear is called.
    ''' </summary>
    Structure ErrorMessage
        Dim Message As String
        Sub Clear()
            Message = ""
        End Sub
    End Structure


    Public Function Connect() As Boolean
        Dim AllUsedPorts() As String
        Dim strErrCounter As String = ""
        Dim inData As String = ""
        Dim i As Integer = 0
        Dim Connected As Boolean = False
        Dim IDN As String = ""
        ' Connected is reused as a retry flag. Only UnauthorizedAccessException sets it, for i
        ' from 1 to 10, so there are at most 11 attempts before the exception is rethrown.
        Do
            Connected = False

            Try
                If IsOpen = False Then
                    BaudRate = 115200
                    DataBits = 8
                    StopBits = StopBits.One
                    Parity = IO.Ports.Parity.None
                    Handshake = IO.Ports.Handshake.None
                    ReadBufferSize = 1024 * 1024

                    Call Delay(100)
                    Open()
                    Call Delay(200)

                    ' When the port is already open, this block is skipped and IDN stays empty.
                    ' Connect then closes the port and returns False.
                    IDN = GetIDN()
                End If
            Catch ex As Exception
                i = i + 1
                If (ex.GetType().Name = "UnauthorizedAccessException") And i <= 10 Then
                    Connected = True
                ElseIf ex.GetType().Name = "IOException" Then
                Else
                    Throw ex
                End If
            End Try
        Loop While Connected
        ' InStr returns a position, and Or combines the positions bitwise. Any nonzero result
        ' counts as a match, and the match ignores case. For example, a reply with "fgx" at
        ' position 5 gives 5, which is True.
        If InStr(IDN, "DALVIREN", CompareMethod.Text) Or InStr(IDN, "MCF", CompareMethod.Text) Or InStr(IDN, "MFG", CompareMethod.Text) Or InStr(IDN, "FGX", CompareMethod.Text) Then
            Return True
        Else
            If IsOpen Then Me.Close()
            Return False
        End If

    End Function
    Public Sub Disconnect()
        Try
            If IsOpen Then
                Close()
                Call Delay(500)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Polls the Win32 high-resolution counter every 10 ms while pumping UI messages. A 100 ms
    ''' request with a frequency of 10,000,000 ends once 1,000,000 ticks have passed, and the actual
    ''' wait is rounded up to the 10 ms polling step.
    ''' </summary>
    Public Sub Delay(ByVal Delay_mS As Long)
        Dim LastTime As Long
        Dim NowTime As Long
        Dim IntvTime As Long
        Try
            QueryPerformanceFrequency(PerformFreq)
            QueryPerformanceCounter(LastTime)
            While IntvTime < Delay_mS
                System.Threading.Thread.Sleep(10)
                Application.DoEvents()
                QueryPerformanceCounter(NowTime)
                IntvTime = CLng((1000 * (NowTime - LastTime)) / PerformFreq)
            End While
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' When the port is closed, the function falls through and returns False without recording an
    ''' error. A TimeoutException also returns False but is not recorded.
    ''' </summary>
    Public Function SendCMD(ByVal CommandString As String, Optional ByVal Suffix As String = vbLf) As Boolean
        Try
            If IsOpen Then
                Write(CommandString & Suffix)
                Return True
            End If
        Catch ex As Exception
            If ex.GetType().Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message & ex.Message
            End If
            Return False
        End Try
    End Function
    Public Function SendCMD_Bin(ByRef CommandString() As Byte) As Boolean
        Try
            If IsOpen Then
                Write(CommandString, 0, CommandString.Length)
                Return True
            End If
        Catch ex As Exception
            If ex.GetType().Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message & ex.Message
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads only bytes already buffered and sizes InByte to exactly that count. When nothing is
    ''' waiting, it returns False and leaves InByte unchanged.
    ''' </summary>
    Public Function ReadByBytes(ByRef InByte() As Byte) As Boolean
        Dim Length As Integer
        Try
            Length = BytesToRead
            If Length > 0 Then
                ReDim InByte(Length - 1)
                Read(InByte, 0, Length)
                Return True
            End If
            Return False
        Catch ex As TimeoutException
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        End Try
    End Function

    Public Function ReadIncomBytes(ByRef InByte() As Byte) As Boolean
        Return ReadByBytes(InByte)
    End Function


    Public Function ReadIncomBytes(ByRef inString As String) As Boolean
        Dim Length As Integer
        Try
            Length = BytesToRead
            If Length > 0 Then
                inString = ReadExisting()
                Return True
            End If
            Return False
        Catch ex As TimeoutException
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The timeout is measured in milliseconds from before the send, using timeGetTime. With the
    ''' default BytesMustRecieve of 0, the loop ends after the first delay. The function returns
    ''' True even on timeout or an empty read.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, ByRef inbyte() As Byte, Optional ByVal Delay_mS As Long = 50, Optional ByVal BytesMustRecieve As Integer = 0, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim Retry As Boolean = False
        Dim CountTo As Long
        Dim Length As Integer
        Dim TimeOutBool As Boolean = False
        TimeOut_S = TimeOut_S * 1000

        CountTo = timeGetTime()
        If SendCMD(Command) Then
            Delay(Delay_mS)
            Length = BytesToRead
            ' After a timeout is detected, one more Delay and one more BytesToRead run before the
            ' loop test, so the wait overshoots by about one Delay.
            Do Until Length >= BytesMustRecieve Or TimeOutBool = True
                If (timeGetTime() - CountTo) >= TimeOut_S Then
                    TimeOutBool = True
                Else
                    TimeOutBool = False
                End If
                Delay(Delay_mS)
                Length = BytesToRead
            Loop
            ReadIncomBytes(inbyte)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Collects reply text until EOFChar appears or TimeOut_S seconds pass. The extra ReadExisting
    ''' after the loop picks up bytes that arrived after the terminator.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 50, Optional ByVal EOFChar As Char = ControlChars.Cr, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim retVal As Boolean = False
        Dim CountTo As Long
        Dim RcvString As String = ""
        Dim TimeOutBool As Boolean = False
        Try
            TimeOut_S = TimeOut_S * 1000
            CountTo = timeGetTime()
            If SendCMD(Command) Then
                Delay(Delay_mS)
                RcvString = ReadExisting()
                Do Until InStr(RcvString, EOFChar) > 0 Or TimeOutBool = True
                    If (timeGetTime() - CountTo) >= TimeOut_S Then
                        TimeOutBool = True
                    Else
                        TimeOutBool = False
                    End If
                    Delay(Delay_mS)
                    RcvString = RcvString & ReadExisting()
                Loop
                RcvString = RcvString & ReadExisting()
                retVal = True
            Else
                retVal = False
            End If
        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            retVal = False
            Throw ex
        End Try
        inString = RcvString
        Return retVal
    End Function

    Public Function GetIDN() As String
        Dim inString As String = ""
        If Not IsOpen Then
            Throw New Exception("Serialport Closed")
        End If
        ' Uses the default carriage-return terminator and a 1 second timeout. Whatever arrived by
        ' then is returned, even if it is incomplete.
        Call SendQuery("*IDN?", inString)

        Return inString
    End Function

End Class
