Option Compare Text

Imports System
Imports System.Threading
Imports System.IO
Imports System.Text
Imports System.Threading.Thread

Imports NationalInstruments.Visa
Imports System.Windows.Forms.Application

''' <summary>
''' VISA serial session wrapper with the same interface as VBCOM. It uses a 9600-baud link,
''' LF-terminated reads and a 3000 ms timeout.
''' </summary>
Public Class VISAASRL

    Inherits System.Windows.Forms.Control

    'object creation
    Private _rm As ResourceManager
#Region "Variable"

    Private PerformFreq As Long
    Private IConnected As Boolean = False
    Private portOpenFlag As Boolean = False
    ''' <summary>
    ''' VISA resource string. It must name a serial instrument resource, or the cast in Connect
    ''' fails.
    ''' </summary>
    Private strPortName As String = "ASRL0::INSTR"

    '传输数据
    Public mbSession As SerialSession

    Private ErrMessage As ErrorMessage

    'for Write with Callback
    Private WriteCompleted As Boolean = False
    Private asyncHandle As IAsyncResult

    Private Const DefaultSuffix As [String] = vbCrLf


#End Region

#Region "Structure Variable"
    Structure ErrorMessage
        Dim Message As String
        Sub Clear()
            Message = ""
        End Sub
    End Structure

#End Region

#Region "Public Declare Function"
#End Region

#Region "Property List"
    Private Property rm() As ResourceManager
        Get
            Return _rm
        End Get
        Set(ByVal value As ResourceManager)
            _rm = value
        End Set
    End Property
    ''' <summary>
    ''' Reflects only this class's flag, which Connect and Disconnect set, not the live state of the
    ''' session.
    ''' </summary>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return portOpenFlag
        End Get
    End Property

    Public Property PortName() As String
        Get
            Return strPortName
        End Get
        Set(ByVal value As String)
            strPortName = value
        End Set
    End Property
#End Region


    '
    '   Connect for serial port communication.
    '
    Public Function Connect() As Boolean
        Dim AllUsedPorts() As String
        Dim strErrCounter As String = ""
        Dim inData As String = ""
        Dim i As Integer = 0
        Dim Connected As Boolean = False
        Dim IDN As String = ""
        Do
            Connected = False

            Try

                ' A new ResourceManager is created on every attempt.
                rm = New ResourceManager()

                ' Open and setup errors are caught here and shown to the user. portOpenFlag then
                ' stays False, so GetIDN throws "Port Closed", which the outer handler rethrows.
                Try
                    Me.mbSession = CType(rm.Open(PortName), SerialSession)
                    mbSession.SetBufferSize(Ivi.Visa.IOBuffers.Write Or Ivi.Visa.IOBuffers.Read, 4096)

                    mbSession.BaudRate = 9600
                    mbSession.DataBits = 8
                    mbSession.Parity = Ivi.Visa.SerialParity.None
                    mbSession.StopBits = Ivi.Visa.SerialStopBitsMode.One
                    ' Reads end at LF (character 10). ReadString in SendQuery and ReadIncomBytes
                    ' depends on this to stop without waiting for the timeout.
                    mbSession.ReadTermination = Ivi.Visa.SerialTerminationMethod.TerminationCharacter
                    mbSession.TerminationCharacter = 10
                    mbSession.TerminationCharacterEnabled = True

                    ' Bounds every ReadString. A missing LF in a reply costs 3 seconds and then
                    ' raises a timeout.
                    mbSession.TimeoutMilliseconds = 3000
                    mbSession.SendEndEnabled = True

                    portOpenFlag = True
                Catch ex As InvalidCastException
                    MessageBox.Show("Resource selected must be a message-based session")
                Catch ex As Reflection.TargetInvocationException
                    MessageBox.Show(If(ex.InnerException, ex).ToString())
                Catch ex As Exception
                    MessageBox.Show(ex.ToString())
                Finally
                    Cursor.Current = Cursors.Default
                End Try

                IDN = GetIDN()
            Catch ex As Exception

                i = i + 1
                ' An access-denied error allows only one retry here, compared with ten in VBCOM.
                If (ex.GetType().Name = "UnauthorizedAccessException") And i <= 1 Then
                    Connected = True
                ElseIf ex.GetType().Name = "IOException" Then
                Else
                    If portOpenFlag Then
                        Me.mbSession.Dispose()
                        portOpenFlag = False
                    End If

                    Throw ex

                End If
            End Try

        Loop While Connected
        ' Accepts fewer identity tags than VBCOM.Connect.
        If InStr(IDN, "DALVIREN", CompareMethod.Text) Or InStr(IDN, "FGX", CompareMethod.Text) Then
            Return True
        Else
            If portOpenFlag Then
                Me.mbSession.Dispose()
                portOpenFlag = False
            End If
            Return False
        End If

    End Function

    '
    '   Disconnection for serial port communication.
    '
    Public Sub Disconnect()
        Try
            If portOpenFlag Then
                'Dispose of Session
                Me.mbSession.Dispose()
                ' Clearing the flag makes IsOpen False and stops later sends from using the
                ' disposed session.
                portOpenFlag = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '
    '   1mS Exact delay function.
    '
    Public Sub Delay(ByVal Delay_mS As Long)
        Dim LastTime As Long
        Dim NowTime As Long
        Dim IntvTime As Long
        Try
            QueryPerformanceFrequency(PerformFreq)
            QueryPerformanceCounter(LastTime)
            While IntvTime < Delay_mS
                Sleep(10)
                Application.DoEvents()
                QueryPerformanceCounter(NowTime)
                IntvTime = CLng((1000 * (NowTime - LastTime)) / PerformFreq)
            End While
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    '
    '   SendCMD transmits the command string without waiting for any response.
    '
    Function SendCMD(ByVal CommandString As String, Optional ByVal Suffix As String = vbCrLf) As Boolean

        Try
            If IsOpen Then
                mbSession.RawIO.Write(CommandString + Suffix)
                Return True
            End If
        Catch ex As Exception
            If ex.GetType().Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message + ex.Message
            End If
            Return False
        End Try

    End Function
    Function SendCMD_Bin(ByRef CommandString() As Byte) As Boolean

        Try
            If IsOpen Then
                mbSession.RawIO.Write(CommandString)
                Return True
            End If
        Catch ex As Exception
            If ex.GetType().Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message + ex.Message
            End If
            Return False
        End Try

    End Function

    '
    '   ReadByBytes collects incoming data in the input buffer byte by byte until the timeout period specified by the
    '   TimeOut property has elapsed.
    '
    Public Function ReadByBytes(ByRef InByte() As Byte, Optional Length As Long = 0) As Boolean

        Dim strCnt As Integer

        Try
            ReDim InByte(strCnt - 1)
            InByte = If(Length > 0, mbSession.RawIO.Read(Length), mbSession.RawIO.Read())
            If InByte Is Nothing Then Return False
            Return True
        Catch ex As TimeoutException
            ErrMessage.Message = ErrMessage.Message + ex.Message
            Return False
        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message + ex.Message
            Return False
        End Try

    End Function

    '
    '   ReadIncomBytes collects incoming data in the input buffer until the timeout period specified by the
    '   TimeOut property has elapsed.
    '
    Public Function ReadIncomBytes(ByRef InByte() As Byte) As Boolean
        Return ReadByBytes(InByte)
    End Function
    Public Function ReadIncomBytes(ByRef inString As String) As Boolean

        Try
            inString = ""
            ' Blocks until LF or the session timeout. An empty reply returns False.
            inString = mbSession.RawIO.ReadString()
            If Len(inString) = 0 Then Return False
            Return True
        Catch ex As TimeoutException
            ErrMessage.Message = ErrMessage.Message + ex.Message
            Return False
        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message + ex.Message
            Return False
        End Try

    End Function

    '
    '   Perform write command first, and check for the response.
    '   If any response is received, then the response is stored in inString.
    '   An empty response makes the function return False.
    '   The response is assumed to terminate with LF character.
    '
    Public Function SendQuery(ByVal Command As String, ByRef inString As String) As Boolean
        Dim retVal As Boolean = False
        Dim RcvString As String = ""
        Dim Retry As Boolean = False
        Dim fullResponse As Boolean = False
        Dim strResponse As String = ""

        Try
            mbSession.RawIO.Write(ReplaceCommonEscapeSequences(Command))
            RcvString = mbSession.RawIO.ReadString() ' Let Visa take care of the available bytes ..
            If Len(RcvString) > 0 Then
                retVal = True
            Else

                retVal = False
            End If

        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message + ex.Message
            retVal = False
            ' ErrMessage is updated before the rethrow, and inString is left unchanged.
            Throw ex
        End Try

        inString = RcvString
        Return retVal

    End Function

    Function GetIDN() As String
        Dim inString As String = ""

        If Not portOpenFlag Then
            Throw New Exception("Port Closed")
        End If


        ' "\n" here is two literal characters. ReplaceCommonEscapeSequences turns it into LF, so 7
        ' characters are sent: "*IDN?" plus LF.
        Dim ret As Boolean = Me.SendQuery("*IDN?\n", inString)

        Return inString
    End Function
#Region "Private Function"
    ''' <summary>
    '''  Takes a string parameter and returns the same string with 
    '''  common escape sequences replaced with their ASCII equivalents.
    ''' </summary>
    ''' <param name="s">string to be converted</param>
    ''' <returns>String with common escape sequences in it replaced</returns>
    Private Function ReplaceCommonEscapeSequences(ByVal s As String) As String
        ' Only "\n" and "\r" are converted. Other backslash sequences are sent unchanged.
        Return s.Replace("\n", vbLf).Replace("\r", vbCr)
    End Function

    ''' <summary>
    '''  Takes a string parameter and returns the same string with ASCII 
    '''  characters replaced with their escape sequences.
    ''' </summary>
    ''' <param name="s">string to be converted</param>
    ''' <returns>String with ASCII characters replaces with escape sequences</returns>
    Private Function InsertCommonEscapeSequences(ByVal s As String) As String
        Return s.Replace(vbLf, "\n").Replace(vbCr, "\r")
    End Function

#End Region

End Class
