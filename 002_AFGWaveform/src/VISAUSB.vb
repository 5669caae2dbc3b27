' Wraps a VISA USB link to an instrument as a Windows Forms control. Connect builds a
' ResourceManager and opens the resource named by PortName. It keeps the session only if the *IDN?
' reply contains "AFG". After that, SendCMD and SendCMD_Bin write raw text or bytes,
' ReadIncomBytes and ReadByBytes read replies, and SendQuery pairs a write with a fixed wait and a
' string read. All I/O goes through mbSession and the bnisOpen flag, so Connect must succeed
' before other calls and Disconnect releases the session; read and write failures are mostly
' appended to ErrMessage rather than thrown.
Option Compare Text
Imports System.Reflection
Imports NationalInstruments.Visa

Public Class VISAUSB

    Inherits Windows.Forms.Control


    Private _rm As ResourceManager
    Private Property rm() As ResourceManager
        Get
            Return _rm
        End Get
        Set(ByVal value As ResourceManager)
            _rm = value
        End Set
    End Property

    ''' <summary>
    ''' Counter ticks per second, refreshed on every Delay call and used to turn tick differences
    ''' into milliseconds.
    ''' </summary>
    Private PerformFreq As Long

    'Constructor
    Public Sub New()
        MyBase.New()
    End Sub
    Private IConnected As Boolean = False

    ''' <summary>
    ''' Set True only after the session is opened and configured; Connect, Disconnect and the send
    ''' methods check it before touching mbSession.
    ''' </summary>
    Private bnisOpen As Boolean = False
    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return bnisOpen
        End Get
    End Property
    Public mbSession As UsbSession
    ''' <summary>
    ''' Default resource string in USB board::vendor::product::serial::INSTR form; assign PortName
    ''' before Connect to reach another device.
    ''' </summary>
    Private strPortName As String = "USB0::0x2184::0x0011::00000000::INSTR"
    Public Property PortName() As String
        Get
            Return strPortName
        End Get
        Set(ByVal value As String)
            strPortName = value
        End Set
    End Property

    Private ErrMessage As ErrorMessage

    Public Function Connect() As Boolean
        Dim nCnt As Integer
        Dim ErrCheckMsg As String

        Dim strResult As String = ""
        Dim cmdResponse As String = ""
        Dim retry As Integer = 0
        Dim bRetry As Boolean = False
        ErrCheckMsg = ""

ResourceNameRetry:

        ' Repeats only when bRetry is set. Because retry is incremented before the test, only the
        ' first UnauthorizedAccessException causes a second pass, and a later one is disposed of
        ' and rethrown.
        Do
            bRetry = False
            Try
                ' Disposes the manager from an earlier attempt or call before creating a fresh
                ' one.
                If rm IsNot Nothing Then
                    rm.Dispose()
                End If
                rm = New NationalInstruments.Visa.ResourceManager
Reopen:
                ' Open failures are reported here and not rethrown, so bnisOpen stays False and
                ' the following GetIDN throws "Port Closed" into the outer handler.
                Try
                    bnisOpen = False
                    mbSession = rm.Open(PortName)
                    mbSession.MaximumInterruptSize = 32767
                    mbSession.SendEndEnabled = True
                    bnisOpen = True
                Catch ex As InvalidCastException
                    MessageBox.Show("Resource selected must be a message-based session")
                Catch ex1 As Reflection.TargetInvocationException
                Catch ex3 As Exception
                    MessageBox.Show(ex3.ToString())
                Finally
                    Cursor.Current = Cursors.Default
                End Try
                Delay(200)
                ' Init
                ErrCheckMsg = GetIDN()
                Delay(100)
            Catch ex As Exception
                retry = retry + 1
                ' An IOException is swallowed, which ends the loop with an empty reply and makes
                ' Connect return False.
                If ex.GetType.Name = "UnauthorizedAccessException" And retry <= 1 Then
                    bRetry = True
                ElseIf ex.GetType.Name = "IOException" Then
                Else
                    If bnisOpen Then
                        mbSession.Dispose()
                        bnisOpen = False
                    End If
                    Throw ex
                End If
            End Try
        Loop While (bRetry)
        ' The reply must contain "AFG" in any letter case. For example, "... AFG-2225 ..." passes,
        ' while an empty reply fails and any open session is disposed.
        If InStr(ErrCheckMsg, "AFG", CompareMethod.Text) Then
            Return True
        Else
            If bnisOpen Then
                mbSession.Dispose()
                bnisOpen = False
            End If
            Return False
        End If

    End Function

    Public Sub Disconnect()
        Try
            If bnisOpen Then
                ' Waits before disposing so the instrument has time after the last command.
                Delay(200)
                mbSession.Dispose()
                bnisOpen = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Elapsed milliseconds are 1000 * tick difference / frequency. For example, 2,000,000 ticks at
    ''' 10,000,000 per second gives 200. Each pass sleeps 10 ms and pumps window messages, so the UI
    ''' stays responsive and other event handlers can run during the wait.
    ''' </summary>
    Public Sub Delay(ByVal Delay_mS As Long)
        Dim StartTime As Long, CounterTime As Long
        Dim TimeOut As Long

        Try
            QueryPerformanceFrequency(PerformFreq)
            QueryPerformanceCounter(StartTime)
            Do While TimeOut < Delay_mS
                Threading.Thread.Sleep(10)
                Application.DoEvents()
                QueryPerformanceCounter(CounterTime)
                TimeOut = 1000 * (CounterTime - StartTime) / PerformFreq
            Loop
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Const DefaultSuffix As String = vbCr
    ''' <summary>
    ''' Appends a carriage return by default. Returns True only when the session is open and the
    ''' write completes; timeouts return False without adding to ErrMessage.
    ''' </summary>
    Public Function SendCMD(ByVal CommandString As String, Optional ByVal Suffix As String = DefaultSuffix) As Boolean
        Dim CmdLength As Integer = Len(CommandString)
        Dim ByteArray(CmdLength + 1) As Byte

        Try
            If Me.IsOpen Then
                mbSession.RawIO.Write(CommandString + Suffix)
                Return True
            End If
        Catch ex As Exception
            If ex.GetType.Name <> "TimeoutException" Then
                ErrMessage.Message += ex.Message
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the bytes exactly as given with no terminator; it uses the same open check and error
    ''' handling as SendCMD.
    ''' </summary>
    Public Function SendCMD_Bin(ByRef CommandString() As Byte) As Boolean
        Try
            If Me.IsOpen Then
                mbSession.RawIO.Write(CommandString)
                Return True
            End If
        Catch ex As Exception
            If ex.GetType.Name <> "TimeoutException" Then
                ErrMessage.Message += ex.Message
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Read all bytes currently available from the instrument
    ''' </summary>
    Public Function ReadByBytes(ByRef InByte As Byte()) As Boolean
        Dim ReadCount As Integer
        Dim intLen As Integer
        Try
            Dim value As Byte
            ReDim InByte(ReadCount - 1)
            ' The array passed in is replaced by whatever the driver returns.
            InByte = mbSession.RawIO.Read()
            If InByte Is Nothing Then Return False Else Return True
        Catch ex As TimeoutException
            ErrMessage.Message += ex.Message
            Return False
        Catch ex As Exception
            ErrMessage.Message += ex.Message
            Return False
        End Try
    End Function
    Public Function ReadIncomBytes(ByRef InByte() As Byte) As Boolean
        Dim bSuccess As Boolean = ReadByBytes(InByte)
        Return bSuccess
    End Function
    ''' <summary>
    ''' Returns True only for a non-empty reply. Unlike the send methods, timeouts here are also
    ''' appended to ErrMessage.
    ''' </summary>
    Public Function ReadIncomBytes(ByRef inString As String) As Boolean
        Dim bSuccess As Boolean
        Try
            inString = ""
            inString = mbSession.RawIO.ReadString()

            If Len(inString) <> 0 Then Return True Else Return False
        Catch ex As TimeoutException
            ErrMessage.Message += ex.Message
            Return False
        Catch ex As Exception
            ErrMessage.Message += ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Always sends with a carriage return, waits a fixed 500 ms, then reads one string. inString
    ''' receives the reply even when it is empty, and the result is True only if the reply is
    ''' non-empty.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 10, Optional ByVal EOFChar As Char = vbCr, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim bSuccess As Boolean = False
        Dim nCnt As Integer
        Dim bRead As Boolean = False
        Dim strTemp As String = ""

        Try
            SendCMD(Command, vbCr)
            Delay(500)
            ReadIncomBytes(strTemp)
            If Len(strTemp) > 0 Then bSuccess = True Else bSuccess = False
        Catch ex As Exception
            ErrMessage.Message += ex.Message
            bSuccess = False
            Throw ex
        End Try
        inString = strTemp
        Return bSuccess
    End Function
    ''' <summary>
    ''' Get device information via idn query
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetIDN() As String
        Dim strResult As String = ""
        ' Throwing here is what lets Connect route a failed open into its retry and cleanup
        ' handling.
        If Not bnisOpen Then
            Throw New System.Exception("Port Closed")
        End If
        SendQuery("*IDN?", strResult)
        Return strResult
    End Function
    'This struct is used locally in the class to collect error messages.
    Structure ErrorMessage
        'The message that was captured.
        Dim Message As String

        'Clear the message.
        Sub Clear()
            ' Clears the accumulated text. Because ErrorMessage is a structure, this must be
            ' called on the field itself and not on a copy.
            Me.Message = String.Empty
        End Sub
    End Structure
End Class
