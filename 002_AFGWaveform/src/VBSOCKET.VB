Option Compare Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Text



Public Class VBSOCKET
    Inherits System.Net.Sockets.TcpClient

    Private PerformFreq As Long
    Private IConnected As Boolean = False
    Private ErrMessage As ErrorMessage
    Private ReadCompleted As Boolean = False
    Private IPAddress As String
    Private IPPort As Integer = 1026
    Property LanIPAddress() As String
        Get
            Return IPAddress
        End Get
        Set(ByVal value As String)
            IPAddress = value
        End Set
    End Property

    Public Function ConnectDevice() As Boolean
        Dim bSuccess As Boolean
        Dim ConnectNCount As Integer = 0
        Dim strIDN As String = ""
        Try
            If Not Connected Then
                Connect(IPAddress, IPPort)
                Me.GetStream.ReadTimeout = 3000
                Me.GetStream.WriteTimeout = 60000
                If Connected Then strIDN = GetIDN()
            End If

        Catch ex As Exception
            ConnectNCount += 1
            Throw ex
        End Try

        If Connected Then
            If InStr(strIDN, "AFG", CompareMethod.Text) Or InStr(strIDN, "MCF", CompareMethod.Text) Or InStr(strIDN, "MFG", CompareMethod.Text) Or InStr(strIDN, "FGX", CompareMethod.Text) Then Return True Else Return bSuccess
        End If
    End Function
    Public Sub Disconnect()
        Try
            If Me.Connected Then
                Me.GetStream.Close()
                Me.Close()
                Delay(500)

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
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
    Public Function DataProcess() As Boolean
        Dim bSuccess As Boolean = False
        Dim ReceiveBuffer(1024) As Byte

        Try
            If Me.Connected Then
                Delay(3000)
                Dim bytesRead As Integer
                Dim stm As NetworkStream = GetStream()
                stm.ReadTimeout = 20000
                bytesRead = GetStream.Read(ReceiveBuffer, 0, ReceiveBuffer.Length)
                Dim strRec As String = Encoding.ASCII.GetString(ReceiveBuffer, 0, bytesRead)
                If String.Compare(strRec, "done") = 0 Then
                    bSuccess = True
                End If
            End If
        Catch ex As Exception
            ErrMessage.Message += ex.Message
            bSuccess = False
            Exit Function
        End Try
        Return bSuccess
    End Function

    Private Sub OnReadComplete(ByVal result As IAsyncResult)
        Try
            GetStream.EndRead(result)
            ReadCompleted = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Function SendCMD(ByVal CommandString As String, Optional ByVal Suffix As String = vbCrLf) As Boolean
        Try
            If Me.Connected Then
                Try
                    Dim strm As NetworkStream = GetStream()
                    Dim mMsg As Byte()
                    mMsg = System.Text.Encoding.Default.GetBytes(CommandString + Suffix)

                    strm.Write(mMsg, 0, mMsg.Length)
                Catch ex As Exception
                    ErrMessage.Message += ex.Message
                End Try
                Return True
            End If
        Catch ex As Exception
            ErrMessage.Message += ex.Message
            Return False
        End Try
    End Function
    Public Function SendCMD_Bin(ByRef CommandString As Byte()) As Boolean
        Try
            If Me.Connected Then
                Try
                    Dim strm As NetworkStream = GetStream()

                    strm.Write(CommandString, 0, CommandString.Length)
                Catch ex As Exception
                    ErrMessage.Message += ex.Message
                End Try
                Return True
            End If
        Catch ex As Exception
            ErrMessage.Message += ex.Message
            Return False
        End Try
    End Function
    Public Function ReadByBytes(ByRef InByte() As Byte) As Boolean
        Dim ReadCount As Integer
        Try
            ReadCount = Available

            If ReadCount > 0 Then
                ReDim InByte(ReadCount - 1)
                Dim bytesRead As Integer = GetStream.Read(InByte, 0, InByte.Length)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrMessage.Message += ex.Message
            Return False
        End Try
    End Function
    Public Function ReadIncomBytes(ByRef InByte() As Byte) As Boolean
        Dim bSuccess As Boolean = ReadByBytes(InByte)
        Return bSuccess
    End Function
    Public Function ReadIncomBytes(ByRef inString As String) As Boolean
        Dim bSuccess As Boolean
        Dim receiveByte(1024) As Byte
        Try
            Do While True
                If GetStream.DataAvailable Then Exit Do
                Application.DoEvents()
            Loop
            Dim bytesRead As Integer = GetStream.Read(receiveByte, 0, receiveByte.Length)
            inString = Encoding.ASCII.GetString(receiveByte, 0, bytesRead)
            bSuccess = True
        Catch ex As Exception
            ErrMessage.Message += ex.Message
            bSuccess = False
            Exit Function
        End Try
        Return bSuccess
    End Function
    'Send a query command to and instrument and receive a reply
    Public Function SendQuery(ByVal Command As String, ByRef inbyte() As Byte, Optional ByVal Delay_mS As Long = 50, Optional ByVal BytesMustRecieve As Integer = 0, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim bSuccess As Boolean = False
        Dim nCnt As Integer
        Dim StartTime As Long
        Dim bRead As Boolean = False
        TimeOut_S = TimeOut_S * 1000
        StartTime = timeGetTime()
        If (SendCMD(Command + vbCrLf)) Then
            Delay(Delay_mS)
            nCnt = GetStream.Read(inbyte, 0, inbyte.Length)
            bSuccess = True
        Else
            bSuccess = False
        End If
        Return bSuccess
    End Function
    Public Function SendQuery(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 50, Optional ByVal EOFChar As Char = vbCr, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim bSuccess As Boolean = False
        Dim nCnt As Integer
        Dim Buffer(1024) As Byte
        Dim StartTime As Long
        Dim bRead As Boolean = False
        Dim strTemp As String = ""

        Try
            TimeOut_S = TimeOut_S * 1000
            StartTime = timeGetTime()
            If (SendCMD(Command + vbCrLf)) Then
                Delay(Delay_mS)
                Dim bytesRead As Integer = GetStream.Read(Buffer, 0, Buffer.Length)
                strTemp = Encoding.ASCII.GetString(Buffer, 0, bytesRead)
                bSuccess = True
            Else
                bSuccess = False
            End If
        Catch ex As Exception
            ErrMessage.Message += ex.Message
            bSuccess = False
            Throw ex
        End Try
        inString = strTemp
        Return bSuccess
    End Function
    Public Function GetIDN() As String
        Dim strResult As String = ""
        If Not Connected Then Throw New System.Exception("Socket Connect Failed")
        Dim bSuccess As Boolean = SendQuery("*IDN?", strResult, 50, vbCr, 1)
        Return strResult
    End Function
    'This struct is used locally in the class to collect error messages.
    Structure ErrorMessage
        'The message that was captured.
        Dim Message As String

        'Clear the message.
        Sub Clear()
            Me.Message = String.Empty
        End Sub
    End Structure
End Class
