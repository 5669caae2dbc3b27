Option Compare Text

Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' Wraps a SerialPort for talking to an oscilloscope with text commands. Connect opens the port and
''' classifies the instrument from its *IDN? reply. The query helpers send one line and poll for the
''' answer. ReadWave downloads one channel's memory block and decodes it into 16-bit samples.
''' </summary>
Public Class GDSSerialPort
    Inherits System.Windows.Forms.Control

    Public WithEvents SerialPort1 As New System.IO.Ports.SerialPort
    ''' <summary>
    ''' Bytes from the start of the waveform reply up to and including the first '#'. This is the
    ''' semicolon-separated info section that ReadWave shows in the list box.
    ''' </summary>
    Private PreHeader As Byte()
    ''' <summary>
    ''' The whole raw waveform reply, header plus sample bytes. It is sized by ReadWave from the
    ''' length field in the block header.
    ''' </summary>
    Private RdByte As Byte()
    ''' <summary>
    ''' Decoded samples of the most recent ReadWave. It starts with 500 entries, is reallocated to
    ''' TPointCount on each download, and GetDisplayPoints copies from it.
    ''' </summary>
    Private RawData() As Int16 = New Int16(500 - 1) {}
    Private VScale As Double
    Private TimeScale As Double
    Private VOffset As Double
    ''' <summary>
    ''' Byte count of the latest BytesToRead poll in ReadWave. A poll that returns 0 ends the
    ''' receive loop.
    ''' </summary>
    Private inBytes As Integer

    Private PerformFreq As Long

    ''' <summary>
    ''' Exception messages caught by the send and read helpers are appended here rather than
    ''' replacing earlier text.
    ''' </summary>
    Private ErrMessage As ErrorMessage
    ''' <summary>
    ''' Number of 16-bit samples announced by the block header, computed as AckSize / 2.
    ''' </summary>
    Private TPointCount As Integer

    ''' <summary>
    ''' Stays GDS1000 until Connect identifies the model or a caller sets ProductSeries. ReadWave
    ''' picks its acquire length command from this value.
    ''' </summary>
    Private IProductSeries As Integer = SeriesName.GDS1000
    ''' <summary>
    ''' Fixed at +100 and -100 in this class. These values are only exposed through the two
    ''' ScaleValue properties.
    ''' </summary>
    Private IADFullScale As Integer = 100
    Private IADBaseScale As Integer = -100
    Private IModel As String = ""
    Private IConnected As Boolean = False
    Private ISerialNumber As String = ""

    Public Structure DisplayPoint
        Dim AD_Val As Integer
        Dim Paint_Val As Single
    End Structure

    Public Structure ErrorMessage
        Dim Message As String
        Sub Clear()
            Message = ""
        End Sub
    End Structure

    Public Enum SeriesName As Integer
        GDS800
        GDS2000
        GDS1000
        GDS1000A
        GDS3000
    End Enum

    Public ReadOnly Property Connected() As Boolean
        Get
            Return IConnected
        End Get
    End Property

    Public Property ProductSeries() As Integer
        Get
            Return IProductSeries
        End Get
        Set(ByVal value As Integer)
            IProductSeries = value
        End Set
    End Property

    Public ReadOnly Property ModelName() As String
        Get
            Return IModel
        End Get
    End Property

    Public ReadOnly Property SerialNumber() As String
        Get
            Return ISerialNumber
        End Get
    End Property

    Public ReadOnly Property ADFullScaleValue() As Integer
        Get
            Return IADFullScale
        End Get
    End Property

    Public ReadOnly Property ADBaseScaleValue() As Integer
        Get
            Return IADBaseScale
        End Get
    End Property

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return SerialPort1.IsOpen
        End Get
    End Property

    Public Property PortName() As String
        Get
            Return SerialPort1.PortName
        End Get

        Set(ByVal Value As String)
            SerialPort1.PortName = Value
        End Set

    End Property

    ''' <summary>
    ''' Opens the port with even parity and reads *IDN?, then maps the model to a SeriesName. Does
    ''' nothing when the port is already open. An UnauthorizedAccessException is retried while the
    ''' failure count i is at most 3, which allows four attempts in all. An IOException ends Connect
    ''' without raising. Any other exception is rethrown.
    ''' </summary>
    Public Sub Connect()
        Dim CmdString As String
        Dim tmpStr As String
        Dim i As Integer
        CmdString = ""
        tmpStr = ""
        i = 0
        Dim RetryFlag As Boolean = False
        Do
            RetryFlag = False
            Try
                If SerialPort1.IsOpen = False Then

                    ' These settings override the constructor's parity of None just before
                    ' opening. The baud rate stays at 19200 unless a caller changed it.
                    SerialPort1.StopBits = System.IO.Ports.StopBits.One
                    SerialPort1.Parity = System.IO.Ports.Parity.Even
                    SerialPort1.Handshake = System.IO.Ports.Handshake.None

                    ' The pauses around Open give the device time before and after the line comes
                    ' up. During them, Delay keeps pumping the UI.
                    Delay(200)
                    SerialPort1.Open()
                    Delay(200)

                    ' GetDUTID writes the manufacturer into CmdString and the firmware field into
                    ' tmpStr. Only the model and serial number are kept.
                    GetDUTID(CmdString, IModel, ISerialNumber, tmpStr)

                    IModel = Trim(IModel)
                    ISerialNumber = Trim(ISerialNumber)

                    ' Any non-empty model counts as connected at this point. The Case Else branch
                    ' below may still revoke that.
                    If IModel <> "" Then
                        IConnected = True
                    Else
                        IConnected = False
                    End If
                    ' The model is uppercased and its spaces removed first, so "gds 1102a" and
                    ' "GDS-1102A" both map to GDS1000A. An unlisted model that contains "DS" is
                    ' treated as GDS1000.
                    Select Case Replace(UCase(IModel), " ", "")
                        Case "GDS-3354", "GDS-3254", "GDS-1354"
                            IProductSeries = SeriesName.GDS3000
                        Case "GDS-1022", "GDS-1042", "GDS-1062", "GDS-1102"
                            IProductSeries = SeriesName.GDS1000
                        Case "GDS-1062A", "GDS-1102A", "GDS-1152A"
                            IProductSeries = SeriesName.GDS1000A
                        Case "GDS-2062", "GDS-2102", "GDS-2202", "GDS-2064", "GDS-2104", "GDS-2204"
                            IProductSeries = SeriesName.GDS2000
                        Case "GDS-806C", "GDS-810C", "GDS-820C", "GDS-840C",
                             "GDS-806S", "GDS-810S", "GDS-820S", "GDS-840S",
                             "GDS-806", "GDS-810", "GDS-820", "GDS-840"
                            IProductSeries = SeriesName.GDS800
                        Case Else
                            If InStr(IModel, "DS", vbTextCompare) > 0 Then
                                IProductSeries = SeriesName.GDS1000
                            Else
                                ' -1 matches no SeriesName, so ReadWave's Select then sends no
                                ' acquire length command.
                                IProductSeries = -1
                                IConnected = False
                            End If
                    End Select

                    Delay(10)

                End If
            Catch ex As Exception
                i += 1
                If ex.GetType().Name = "UnauthorizedAccessException" And i <= 3 Then
                    RetryFlag = True
                ElseIf ex.GetType().Name = "IOException" Then

                Else
                    Throw ex
                End If
            End Try
        Loop While RetryFlag
    End Sub

    Public Sub Disconnect()
        Try
            If SerialPort1.IsOpen = True Then
                SerialPort1.Close()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Open()
        SerialPort1.Open()
    End Sub

    Public Sub Close()
        SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' Waits Delay_mS milliseconds, measured with the performance counter. It sleeps 1 ms and calls
    ''' DoEvents each pass, so the form stays responsive. Other handlers can therefore run during
    ''' any wait in this class.
    ''' </summary>
    Public Sub Delay(ByVal Delay_mS As Long)
        Dim TimeToEnd As Long
        Dim TimeNow As Long
        Dim TimeSpand_mS As Long
        Try
            QueryPerformanceFrequency(PerformFreq)
            QueryPerformanceCounter(TimeToEnd)

            Do While TimeSpand_mS < Delay_mS
                System.Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()

                QueryPerformanceCounter(TimeNow)
                ' Ticks are converted to milliseconds. Example: with a frequency of 10,000,000 and
                ' 2,000,000 elapsed ticks, 1000 × 2,000,000 / 10,000,000 = 200 ms, which ends a
                ' Delay(200).
                TimeSpand_mS = 1000 * (TimeNow - TimeToEnd) / PerformFreq
            Loop
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes the command plus the suffix, a CR LF pair by default. When the port is closed, no
    ''' branch returns, so the function yields the Boolean default False. A timeout returns False
    ''' without adding to ErrMessage.
    ''' </summary>
    Public Function SendCMD(ByVal CommandString As String, Optional ByVal Suffix As String = vbCrLf) As Boolean
        Try
            If SerialPort1.IsOpen = True Then
                SerialPort1.Write(CommandString & Suffix)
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
    ''' Reads exactly what is buffered now, without waiting. InByte is resized only when bytes
    ''' exist, so on False the caller's array is left as it was.
    ''' </summary>
    Public Function ReadIncomBytes(ByRef InByte As Byte()) As Boolean
        Dim tmpBytes As Integer
        Try
            tmpBytes = SerialPort1.BytesToRead
            If tmpBytes > 0 Then
                ReDim InByte(tmpBytes - 1)
                SerialPort1.Read(InByte, 0, tmpBytes)
                Return True
            Else
                Return False
            End If
        Catch ex As TimeoutException
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Text counterpart of the byte reader. ReadExisting decodes with the port's Encoding and takes
    ''' everything currently buffered.
    ''' </summary>
    Public Function ReadIncomBytes(ByRef inString As String) As Boolean
        Dim tmpBytes As Integer
        Try
            tmpBytes = SerialPort1.BytesToRead
            If tmpBytes > 0 Then

                inString = SerialPort1.ReadExisting
                Return True
            Else
                Return False
            End If
        Catch ex As TimeoutException
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends Command, then polls every Delay_mS until at least BytesMustRecieve bytes are buffered
    ''' or TimeOut_S seconds pass. It then takes whatever arrived.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, ByRef inbyte As Byte(), Optional ByVal Delay_mS As Long = 10, Optional ByVal BytesMustRecieve As Integer = 0, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim tmpBytes As Integer
        Dim qret As Boolean = False
        Dim StartTime As Long
        Dim IsTimeOut As Boolean = False
        ' The parameter is reused to hold milliseconds, to match timeGetTime.
        TimeOut_S = TimeOut_S * 1000
        StartTime = timeGetTime()
        If SendCMD(Command) = True Then
            Delay(Delay_mS)
            tmpBytes = SerialPort1.BytesToRead
            ' With the default BytesMustRecieve of 0, the loop body never runs, so only the first
            ' Delay is waited.
            Do Until tmpBytes >= BytesMustRecieve Or IsTimeOut = True
                If (timeGetTime() - StartTime) >= TimeOut_S Then
                    IsTimeOut = True
                Else
                    IsTimeOut = False
                End If
                Delay(Delay_mS)
                tmpBytes = SerialPort1.BytesToRead
            Loop
            ' Returns True even after a timeout. The caller must check inbyte, which is unchanged
            ' if nothing arrived.
            ReadIncomBytes(inbyte)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Collects text until EOFChar appears or the timeout passes. A final ReadExisting then picks
    ''' up anything that trails the terminator. Errors are recorded in ErrMessage and rethrown.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 10, Optional ByVal EOFChar As Char = vbLf, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim StartTime As Long
        Dim qret As Boolean = False
        Dim IsTimeOut As Boolean = False
        Dim retStr As String = ""
        Try
            TimeOut_S = TimeOut_S * 1000
            StartTime = timeGetTime()
            If SendCMD(Command) = True Then
                Delay(Delay_mS)
                retStr = SerialPort1.ReadExisting
                ' The timeout flag is set inside the body, so after expiry one more Delay and read
                ' happen before the loop stops.
                Do Until InStr(retStr, EOFChar, vbTextCompare) > 0 Or IsTimeOut = True
                    If (timeGetTime() - StartTime) >= TimeOut_S Then
                        IsTimeOut = True
                    Else
                        IsTimeOut = False
                    End If
                    Delay(Delay_mS)
                    retStr = retStr & SerialPort1.ReadExisting
                Loop
                retStr = retStr & SerialPort1.ReadExisting
                qret = True
            Else
                qret = False
            End If
        Catch ex As Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            qret = False
            Throw ex
        End Try
        inString = retStr
        Return qret
    End Function

    ''' <summary>
    ''' Raw *IDN? reply, including its terminator. A missing or late reply yields whatever partial
    ''' text arrived.
    ''' </summary>
    Public Function GetIDN() As String
        Dim IDNCmdStatus As Boolean

        Dim IDNText As String = ""

        If SerialPort1.IsOpen = False Then Throw New Exception("Serialport Closed")

        IDNCmdStatus = SendQuery("*IDN?", IDNText, Delay_mS:=10, EOFChar:=vbLf, TimeOut_S:=1)
        Return IDNText
    End Function

    ''' <summary>
    ''' Splits the *IDN? reply on commas. Example: "M,GDS-1102A,S,F" gives four trimmed fields. A
    ''' reply with fewer than four fields blanks all outputs, which makes Connect report not
    ''' connected.
    ''' </summary>
    Public Sub GetDUTID(ByRef Manufacturer As String, ByRef ModelName As String, ByRef SerialNumber As String, ByRef FirmwareVer As String)
        Dim IDNCmdStatus As Boolean

        Dim IDNText As String = ""

        If SerialPort1.IsOpen = False Then Throw New Exception("Serialport Closed")

        ' The 200 ms first wait is longer than GetIDN's 10 ms, giving the instrument time right
        ' after the port opens.
        IDNCmdStatus = SendQuery("*IDN?", IDNText, Delay_mS:=200, EOFChar:=vbLf, TimeOut_S:=1)
        Dim strArray() As String = Split(IDNText, ",")
        If (strArray IsNot Nothing) AndAlso UBound(strArray) >= 3 Then
            Manufacturer = Trim(strArray(0))
            ModelName = Trim(strArray(1))
            SerialNumber = Trim(strArray(2))
            FirmwareVer = Trim(strArray(3))
        Else
            Manufacturer = ""
            ModelName = ""
            SerialNumber = ""
            FirmwareVer = ""
        End If

    End Sub

    ''' <summary>
    ''' Scale, offset, timebase and Vpp queries share one pattern: discard stale input, write the
    ''' query, and block in ReadLine. A missing answer surfaces as a TimeoutException after
    ''' ReadTimeout, 4000 ms by default.
    ''' </summary>
    Public Function GetVoltScale(Optional ByVal CH As Integer = 1) As Double
        If SerialPort1.IsOpen = False Then Throw New Exception("Serialport Closed")

        Dim tmpVal As Double
        Try
            ' Draining first keeps an earlier unread reply from being taken as this query's
            ' answer.
            Dim tmpByte As String = SerialPort1.ReadExisting
            SerialPort1.Write("Channel" & CH.ToString & ":Scale?" & vbCrLf)
            System.Windows.Forms.Application.DoEvents()
            tmpByte = SerialPort1.ReadLine
            ' Val parses the leading number, including exponent notation, and gives 0 for
            ' non-numeric text.
            tmpVal = Val(tmpByte)

        Catch ex As Exception
            Throw ex
        End Try

        Return tmpVal
    End Function

    ''' <summary>
    ''' Same pattern as GetVoltScale, with the channel offset query.
    ''' </summary>
    Public Function GetVoltOffset(Optional ByVal CH As Integer = 1) As Double
        If SerialPort1.IsOpen = False Then Throw New Exception("Serialport Closed")

        Dim tmpVal As Double
        Try
            Dim tmpByte As String = SerialPort1.ReadExisting
            SerialPort1.Write("Channel" & CH.ToString & ":offset?" & vbCrLf)
            System.Windows.Forms.Application.DoEvents()
            tmpByte = SerialPort1.ReadLine
            tmpVal = Val(tmpByte)

        Catch ex As Exception
            Throw ex
        End Try

        Return tmpVal
    End Function

    ''' <summary>
    ''' Same pattern as GetVoltScale, with the timebase scale query.
    ''' </summary>
    Public Function GetTimebase() As Double
        If SerialPort1.IsOpen = False Then Throw New Exception("Serialport Closed")

        Dim tmpVal As Double
        Try
            Dim tmpByte As String = SerialPort1.ReadExisting
            SerialPort1.Write("Timebase:Scale?" & vbCrLf)
            System.Windows.Forms.Application.DoEvents()
            tmpByte = SerialPort1.ReadLine
            tmpVal = Val(tmpByte)
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpVal
    End Function

    ''' <summary>
    ''' Same pattern as GetVoltScale, with the peak-to-peak measurement query. It reports on
    ''' whatever source SetMeasChannel last selected.
    ''' </summary>
    Public Function GetMeasVpp() As Double
        If SerialPort1.IsOpen = False Then Throw New Exception("Serialport Closed")

        Dim tmpVal As Double
        Try
            Dim tmpByte As String = SerialPort1.ReadExisting
            SerialPort1.Write("MEASure:VPP?" & vbCrLf)
            System.Windows.Forms.Application.DoEvents()
            tmpByte = SerialPort1.ReadLine
            tmpVal = Val(tmpByte)
            Debug.Print("CH1 Vpp= " & tmpVal.ToString)

        Catch ex As Exception
            Throw ex
        End Try

        Return tmpVal
    End Function

    ''' <summary>
    ''' Only writes the source command. No reply is read, so any response is left for the next
    ''' query's drain.
    ''' </summary>
    Public Sub SetMeasChannel(Optional ByVal CH As Integer = 1)
        If SerialPort1.IsOpen = False Then Throw New Exception("Serialport Closed")

        Try
            Dim tmpByte As String = SerialPort1.ReadExisting
            SerialPort1.Write("MEASure:SOURce " & CH.ToString & vbCrLf)
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Sets the acquire length for the series, requests the channel's memory, and collects the
    ''' reply. It parses the "#&lt;n&gt;&lt;n digits&gt;" block header and decodes big-endian 16-bit
    ''' samples. It fills WaveData with a centred window and SampleRate from info field 14. Every
    ''' exception is caught here and may be shown in a message box, so callers are not told of
    ''' failure.
    ''' </summary>
    Public Sub ReadWave(ByRef WaveData As Integer(), ByRef SampleRate As Double, Optional ByVal CH As Integer = 1)
        Dim TimeOut As Long

        Dim B() As Byte = New Byte(2 - 1) {}
        Dim PacketBuffer As Byte() = New Byte(4 - 1) {}
        Dim TimeCount As Long
        Dim dataStartIndex As Integer = 0
        Dim HeaderLength As Integer
        Dim XIncrement As Integer
        Dim AckSize As Integer
        Dim inByte() As Byte
        Dim ValSplit() As String
        Dim packetStartTime As Long
        Dim SampleRateSplit() As String
        Dim LStr As String = ""
        Dim IsTimeOut As Boolean = False

        Dim i As Integer = 0
        Dim tottalBytesSent As Integer = 0
        Dim reportNumberOfBytesSent As Integer = 0
        Dim dataStringHeader As String = ""
        Dim count As Integer
        Dim UBoundofAckSize As Integer
        Dim splitString() As String
        Dim inByte2() As Byte
        Dim ExitFlag As Boolean = False
        Try
            ' GDS3000, and a series of -1, send no length command.
            Select Case ProductSeries
                Case SeriesName.GDS3000
                Case SeriesName.GDS1000
                    SerialPort1.Write(":ACQuire:LENGth 0" & vbLf)
                Case SeriesName.GDS1000A
                    SerialPort1.Write(":ACQuire:LENGth 0" & vbLf)
                Case SeriesName.GDS2000
                    SerialPort1.Write(":ACQuire:LENGth 1" & vbLf)
                Case SeriesName.GDS800
                    SerialPort1.Write(":ACQuire:LENGth 3" & vbLf)
            End Select
            ' Whatever the length command produced after 100 ms is read and discarded, so it does
            ' not precede the memory reply.
            Delay(100)
            inBytes = SerialPort1.BytesToRead
            ReDim inByte(inBytes - 1)
            SerialPort1.Read(inByte, 0, inBytes)

            SerialPort1.Write(":ACQuire" + CH.ToString + ":MEMory?" & vbLf)
            System.Windows.Forms.Application.DoEvents()
            Delay(50)
            Dim SlotSize As Integer = 0
            Dim SlotIndex As Integer = 0
            ' Holds the start time in milliseconds. Both 30 s limits are measured from it.
            Dim TotalByteCount As Long = timeGetTime()
            i = 0
            Dim LenOfHead As Integer = 0
            ' Polls every 50 ms. The loop ends on the first empty poll, after 30 s, or once the
            ' buffer up to its last index is filled.
            Do
                Delay(50)
                inBytes = SerialPort1.BytesToRead
                If inBytes > 0 Then
                    SlotSize += inBytes
                    ReDim inByte(inBytes - 1)
                    SerialPort1.Read(inByte, 0, inBytes)
                    If i = 0 Then
                        '----- First bytes contain waveform info & header -----
                        ' At a low baud rate they can end before "#<n><n digits>"; the rest is
                        ' appended until the header has arrived or the 30 s limit passes.
                        Dim hash As Integer = Array.IndexOf(inByte, Convert.ToByte("#"c))
                        ' Waits while '#' is absent, the digit-count byte is absent, or the length
                        ' digits are incomplete. Example: '#' at index 300 with count digit '4'
                        ' needs the buffer to reach index 305.
                        Do While (hash < 0 OrElse hash + 1 >= inByte.Length OrElse hash + 1 + Val(Chr(inByte(hash + 1))) >= inByte.Length) And Math.Abs(timeGetTime() - TotalByteCount) <= 30000
                            Delay(50)
                            Dim more As Integer = SerialPort1.BytesToRead
                            ReDim Preserve inByte(inByte.Length + more - 1)
                            SerialPort1.Read(inByte, inByte.Length - more, more)
                            hash = Array.IndexOf(inByte, Convert.ToByte("#"c))
                        Loop
                        ' The search for '#' starts at index 1. LenOfHead ends as the index of
                        ' '#'.
                        Do
                            LenOfHead += 1
                        Loop While inByte(LenOfHead) <> Convert.ToByte("#"c)
                        ReDim PreHeader(LenOfHead)
                        For count = 0 To PreHeader.Length - 1
                            PreHeader(count) = inByte(count)
                        Next
                        ' Example: '#' at 300 followed by "42000" gives HeaderLength 4 and AckSize
                        ' 2000, with samples starting at XIncrement = 300 + 2 + 4 = 306.
                        HeaderLength = Val(Chr(inByte(LenOfHead + 1)))
                        XIncrement = LenOfHead + 1 + 1 + HeaderLength
                        For k As Integer = 2 To (HeaderLength + 2 - 1)
                            dataStringHeader = dataStringHeader + Chr(inByte(LenOfHead + k))
                        Next
                        AckSize = Val(dataStringHeader)
                        If AckSize < 0 Then Throw New Exception("Invalid waveform length")
                        ' Integer assignment rounds to even, so an odd AckSize of 2001 gives 1000
                        ' samples.
                        TPointCount = AckSize / 2

                        ' The upper bound is XIncrement + AckSize, one past the last sample byte.
                        ' The SlotIndex >= UBound test below therefore means all data has arrived.
                        ReDim RdByte(XIncrement + AckSize)
                    End If

                    '-----Collect the received bytes -----

                    For Each bytesd As Byte In inByte
                        ' Bytes beyond the announced length are dropped.
                        If SlotIndex > UBound(RdByte) Then Exit For
                        RdByte(SlotIndex) = bytesd
                        SlotIndex += 1
                    Next
                End If
                TimeCount = timeGetTime()
                If Math.Abs(TimeCount - TotalByteCount) > 30000 Then
                    IsTimeOut = True
                End If
                If SlotIndex >= UBound(RdByte) Then
                    Exit Do
                End If
                i += 1
            Loop Until inBytes = 0 Or IsTimeOut
            ' The info section is split on ';'. The first 19 fields go to the list box, and field
            ' 14's second comma part is parsed as the sample rate. A shorter header throws and
            ' ends in the catch below.
            Dim PhraseString = System.Text.Encoding.ASCII.GetString(PreHeader)
            Dim values() As String = PhraseString.Split(";")
            Dim values2() As String
            Dim count2 As Integer
            Dim inputTimebase As String
            frmGDS.WaveformParamaterListbox.Items.Clear()

            For count = 0 To 18
                frmGDS.WaveformParamaterListbox.Items.Add(values(count))
            Next count

            values2 = values(14).Split(",")
            Double.TryParse(values2(1), SampleRate)

            ' Keeps at least one sample so the arrays below have a valid size.
            If TPointCount < 1 Then TPointCount = 1
            ReDim RawData(TPointCount - 1)
            SlotIndex = 0
            For g As Integer = XIncrement To (XIncrement + AckSize - 1) Step 2

                If CInt((g - XIncrement) / 2) > UBound(RawData) Then
                    Exit For
                End If
                ' Bytes are swapped before BitConverter, so the stream is read as big-endian on
                ' little-endian hardware. Example: 0x01 then 0x02 gives 258.
                B(0) = RdByte(g + 1)
                B(1) = RdByte(g)
                RawData(SlotIndex) = BitConverter.ToInt16(B, 0)
                SlotIndex = SlotIndex + 1
            Next

            ' WaveData always gets TPointCount entries, so the display window equals the full
            ' record.
            ReDim WaveData(TPointCount - 1)

            If WaveData Is Nothing = False Then
                GetDisplayPoints(WaveData)
            End If
        Catch ex As Exception
            ' Exceptions whose message contains this text are not shown. All others are shown in a
            ' message box.
            If InStr(ex.Message, "作業逾時", vbTextCompare) = 0 Then
                MessageBox.Show(ex.Message)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Copies a window of RawData centred on TPointCount / 2, as wide as DisplayPoints, clipped to
    ''' RawData's bounds. Example: with 1000 samples and 1000 slots, the centre is 500 and the
    ''' window is 0 to 1000, clipped to 999, so every sample is copied.
    ''' </summary>
    Private Sub GetDisplayPoints(ByRef DisplayPoints As Integer())
        Dim centerPoint As Integer = 250
        Dim i As Integer
        centerPoint = TPointCount / 2
        Dim pointLimitedDown As Integer = centerPoint - Int((UBound(DisplayPoints) + 1) / 2)
        Dim pointLimitedUp As Integer = centerPoint + Int((UBound(DisplayPoints) + 1) / 2)
        If pointLimitedDown < 0 Then pointLimitedDown = 0
        If pointLimitedUp > UBound(RawData) Then pointLimitedUp = UBound(RawData)
        For i = pointLimitedDown To pointLimitedUp
            DisplayPoints(i - pointLimitedDown) = RawData(i)

        Next
    End Sub

    ''' <summary>
    ''' Sets the defaults of 19200 baud, 8 data bits, no parity and one stop bit. Read and write
    ''' buffers are 32000 and 8192 bytes. ReadLine waits up to 4000 ms and writes up to 1000 ms.
    ''' </summary>
    Public Sub New()
        SerialPort1.BaudRate = 19200
        SerialPort1.DataBits = 8
        SerialPort1.StopBits = System.IO.Ports.StopBits.One
        SerialPort1.Parity = System.IO.Ports.Parity.None
        SerialPort1.Handshake = System.IO.Ports.Handshake.None
        SerialPort1.ReadBufferSize = 32000
        SerialPort1.WriteBufferSize = 8192
        SerialPort1.ReadTimeout = 4000
        SerialPort1.WriteTimeout = 1000
    End Sub

    Private Sub GDSSerialPort_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub
End Class
