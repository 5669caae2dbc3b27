' Runs a dialog that either writes a range of the active editor's waveform points to a function
' generator or reads a range back from it, showing panelSend or panelImport according to
' isSendOut. btnSend_Click and btnImport_Click choose a routine by SelectAFG. Each routine opens a
' connection held in the late-bound AFG field, splits the range into sections, sends or requests
' each one, and drives a progress bar and a remaining-seconds label while Application.DoEvents
' keeps the buttons responsive. The Interrupt, wait-label and import Cancel controls act only
' through the InterruptSend, CountDown and ImCancel flags that those loops poll, and FormClosed
' disconnects whatever AFG still holds.
Option Compare Text
Option Explicit On

Imports System.Text
Imports System.Threading
Imports NationalInstruments.NI4882

Public Class frmSendOutProgress
    ''' <summary>
    ''' Point count of the range being sent, StopPoint - StartPoint + 1, set at the start of each
    ''' send routine. The read routines use a parameter of the same name instead of this field.
    ''' </summary>
    Dim WaveLength As Long
    ''' <summary>
    ''' Points per section on the send paths. 1,048,576 points become 2,097,152 data bytes at two
    ''' bytes per sample, and any longer range is split into sections of this size, with the last
    ''' section taking the remainder. The read routines take their own SectionLength parameter
    ''' instead.
    ''' </summary>
    Dim SectionLength As Long = 1048576
    ''' <summary>
    ''' Remaining passes of the wait loop that follows a send, each pass being AFG.Delay(1000).
    ''' btnSend_Click sets it to 600 before the transfer, and the send routine sets it to
    ''' CountInitVal when the wait begins. lblWait_Click adds CountInitVal to it, and
    ''' btnInterrupt_Click sets it to 0 so the wait ends at the next test.
    ''' </summary>
    Dim CountDown As Long = 1
    ''' <summary>
    ''' Step used for the post-send wait and for lblWait_Click. Every connection branch in this form
    ''' sets it to 1, so the initial 10 applies only until a connection is attempted.
    ''' </summary>
    Dim CountInitVal As Integer = 10
    Public s As String
    ''' <summary>
    ''' Complete binary command for the current section: the header text bytes, the sample bytes,
    ''' then a line-feed, with a carriage return before it on the DAC path. SendCMD_Bin_Asynchronous
    ''' also reads its length for its time estimate, so it must hold the block being written.
    ''' </summary>
    Dim cmdByte() As Byte
    ''' <summary>
    ''' ThisTimePoints is the point count of the current section and ThisTimePointBytes is twice
    ''' that. RemainPoints counts the points from the section's first point to the end of the range.
    ''' All three are recomputed at the top of every section.
    ''' </summary>
    Dim ThisTimePoints As Integer
    Dim ThisTimePointBytes As Integer
    Dim RemainPoints As Integer
    Dim CharArray() As Char
    Dim PByte() As Byte
    Dim cmdHead As String
    Dim cmdHeadLen As Integer
    Dim cmdTail As String = vbCrLf
    ''' <summary>
    ''' Set by OnWriteComplete when the asynchronous GPIB write finishes. SendCMD_Bin_Asynchronous
    ''' clears it before BeginWrite and then polls it.
    ''' </summary>
    Dim WriteCompleted As Boolean
    ''' <summary>
    ''' Handle returned by BeginWrite, kept so an interrupt can pass it to AFG.Terminate.
    ''' </summary>
    Dim asyncHandle As IAsyncResult
    ''' <summary>
    ''' Write cost used to forecast GPIB progress. The GPIB send branch loads it from
    ''' My.Settings.GPIBmsPerKB and writes it back afterwards, and SendCMD_Bin_Asynchronous replaces
    ''' it with the rate it measures after each write.
    ''' </summary>
    Private SpendPerKB As Double
    ''' <summary>
    ''' ImportStart and ImportLength hold the read range taken from nupStartpoint and nupLength in
    ''' btnImport_Click. The read routines compute each section's start address from ImportStart.
    ''' </summary>
    Private ImportStart As Long
    Private ImportLength As Long
    ''' <summary>
    ''' Cleared when an import starts and set by btnIMCancel_Click. Both read routines end their
    ''' section loop and their inner read loop once it is True, and they then leave WaveData as it
    ''' was passed in.
    ''' </summary>
    Private ImCancel As Boolean = False
    ''' <summary>
    ''' Connection object, late-bound because its class depends on the interface: NI4882GPIB,
    ''' VBSOCKET, VISAASRL, VISARAWSOCKET or VBCOM. Every member call on it is resolved at run time,
    ''' so a member the chosen class lacks raises an exception that lands in the calling routine's
    ''' Catch.
    ''' </summary>
    Private AFG As Object

    ''' <summary>
    ''' Closes the dialog with Cancel. btnSend_Click disables this button while a transfer runs.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks a running send to stop. InterruptSend ends the slice loops at their next test, which
    ''' this handler can reach because those loops call DoEvents. CountDown = 0 ends the post-send
    ''' wait, and Abort is recorded as the DialogResult.
    ''' </summary>
    Private Sub btnInterrupt_Click(sender As Object, e As EventArgs) Handles btnInterrupt.Click
        InterruptSend = True
        CountDown = 0
        DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    ''' <summary>
    ''' Releases the connection on every kind of close, so a transfer stopped partway does not leave
    ''' AFG open. AFG is then cleared, so a second close does nothing.
    ''' </summary>
    Private Sub frmSendOutProgress_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Not IsNothing(AFG) Then
            AFG.disconnect()
            AFG = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Sets up the dialog for one operation chosen before it was shown: the channel lists, title,
    ''' visible panel, button states and cleared progress bars. SelectChannel, SelectAFG,
    ''' SelectedInterface and isSendOut are read from outside the form rather than passed in.
    ''' </summary>
    Private Sub frmSendOutProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s1 As String
        Dim s2 As String
        Dim vTime As Integer
        Dim SelectedColon As String = ""

        Cursor = Cursors.Default

        ImportChannelComboBox.Items.Clear()
        SendChannelComboBox.Items.Clear()

        ' An empty SelectChannel hides the channel labels and both combo boxes. The combo handlers
        ' leave SelectChannel empty in that case, so commands are built with no channel prefix.
        If SelectChannel = "" Then
            Label8.Visible = False
            lblWait.Visible = False
            Label5.Visible = False
            Label2.Visible = False
            Label6.Visible = False
            Label4.Visible = False
            Label7.Visible = False
            Label15.Visible = False
            Label3.Visible = False
            Label9.Visible = False
            ImportChannelComboBox.Visible = False
            SendChannelComboBox.Visible = False
        Else
            ImportChannelComboBox.Items.Add("CH1")
            SendChannelComboBox.Items.Add("CH1")
            ' In this branch CH1 is listed for every instrument, CH2 is added only for the
            ' SelectAFG values tested here, and RF only for the two tested next. IndexOf can
            ' therefore return -1, and setting SelectedIndex to -1 leaves the list with no
            ' selection.
            If SelectAFG = "AFG-3022/AFG-3032" Or SelectAFG = "AFG-2225" Or SelectAFG = "MFG-2200_withoutRF" Or SelectAFG = "MFG-2200_withRF" Then
                ImportChannelComboBox.Items.Add("CH2")
                SendChannelComboBox.Items.Add("CH2")
            End If
            If SelectAFG = "MFG-2100_withRF" Or SelectAFG = "MFG-2200_withRF" Then
                ImportChannelComboBox.Items.Add("RF")
                SendChannelComboBox.Items.Add("RF")
            End If

            Label8.Visible = True
            lblWait.Visible = True
            ImportChannelComboBox.Visible = True
            SendChannelComboBox.Visible = True
            ' Preselects the entry that matches SelectChannel in both lists. Setting SelectedIndex
            ' raises SelectedIndexChanged, which writes SelectChannel back from the entry text, so
            ' a matched entry leaves it unchanged. For example, SOUR2: selects CH2 at index 1, and
            ' the handler maps CH2 back to SOUR2:.
            If SelectChannel = "SOUR2:" Then
                vTime = ImportChannelComboBox.Items.IndexOf("CH2")
                ImportChannelComboBox.SelectedIndex = vTime
                vTime = SendChannelComboBox.Items.IndexOf("CH2")
                SendChannelComboBox.SelectedIndex = vTime
            ElseIf SelectChannel = "RF:" Then
                vTime = ImportChannelComboBox.Items.IndexOf("RF")
                ImportChannelComboBox.SelectedIndex = vTime
                vTime = SendChannelComboBox.Items.IndexOf("RF")
                SendChannelComboBox.SelectedIndex = vTime
            Else
                ImportChannelComboBox.SelectedIndex = 0
                SendChannelComboBox.SelectedIndex = 0
            End If
        End If
        ' Only GPIB and LAN get their own title text. Any other interface name, VISA included, is
        ' shown as USB/RS232.
        Select Case UCase(SelectedInterface)
            Case "GPIB"
                SelectedColon = "GPIB"
                Exit Select
            Case "LAN"
                SelectedColon = "LAN"
                Exit Select
            Case Else
                SelectedColon = "USB/RS232"
                Exit Select
        End Select

        ' languageOK selects the English strings, otherwise the localized ones are used. The same
        ' test chooses every message in this form except the final zero-seconds labels.
        If mdiMain.languageOK Then
            s1 = "Send waveform to Instrument (Interface:"
            s2 = "Read waveform data from Instrument (Interface:"
        Else
            s1 = "发送波形到AFG (接口:"
            s2 = "从AFG读取波形参数 (接口:"
        End If

        ' The send and import controls sit on separate panels, so only the button set for the
        ' chosen operation can be reached.
        If isSendOut Then
            panelSend.Visible = True
            panelImport.Visible = False
            Me.Text = s1 & SelectedColon & ")"
        Else
            panelSend.Visible = False
            panelImport.Visible = True
            Me.Text = s2 & SelectedColon & ")"
        End If
        ' These start enabled each time the form loads. btnSend_Click turns Send and Cancel off
        ' while a transfer runs.
        btnCancel.Enabled = True
        btnSend.Enabled = True
        nipSendMemory.Enabled = True

        lblProgressMsg.Text = ""
        lblReadProgress.Text = ""
        ProgressBar1.Value = ProgressBar1.Minimum
        ProgressBar2.Value = ProgressBar2.Minimum
        ' The :DATA:WAV headers use SelectedIndex + 1, so starting on the first entry puts 1 into
        ' the header.
        Selected_Send_ARB.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Turns the start and length boxes into an inclusive point range, checks it for one instrument
    ''' family, then runs the send routine for SelectAFG with ActiveForm1.Pts as data. The routine
    ''' runs on the UI thread, so this handler continues only after the transfer and the wait
    ''' finish. The form then closes with OK, including after a routine has shown an error.
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Dim tm As Long
        Dim s1 As String
        Dim s2 As String

        tm = timeGetTime
        SendOutWaveStartPoint = nupSendStartpoint.Value
        ' The stop point is inclusive. A start of 100 with a length of 1,000 gives 1,099, and each
        ' routine recomputes the count as 1,099 - 100 + 1 = 1,000.
        SendOutWaveStopPoint = nupSendLength.Value + nupSendStartpoint.Value - 1
        SendToMemoryAddress = nipSendMemory.Value
        ' The range checks apply only when afgselectvalue.selectvalue is 1. Any other value goes
        ' straight to sending, limited only by the clamps in the ValueChanged handlers.
        Select Case afgselectvalue.selectvalue
            Case 1
                If SendOutWaveStartPoint > 4094 Or SendOutWaveStartPoint < 0 Then
                    If mdiMain.languageOK Then
                        s1 = "Start point for 0 to 4095!"
                    Else
                        s1 = "起始点范围 0-4095!"
                    End If
                    MsgBox(s1)
                    Exit Sub
                End If
                If SendOutWaveStopPoint > 4096 Then
                    If mdiMain.languageOK Then
                        s2 = "Wave length for 1 to 4096!"
                    Else
                        s2 = "波长范围1-4096!"
                    End If
                    MsgBox(s2)
                    Exit Sub
                End If
        End Select

        ' Send and Cancel are disabled during the transfer. Interrupt and the wait label stay
        ' active and act through the flags the loops poll.
        btnCancel.Enabled = False
        btnSend.Enabled = False
        CountDown = 600
        ' Pairs of SelectAFG values share a routine. Two use the single-call :DATA:WAV path, two
        ' use the decimal-text DAC path, and two use the binary DAC path, while every other value
        ' goes to the sliced :DATA:WAV path.
        Select Case SelectAFG
            Case "AFG-2000/AFG-2100 Series"
                SendWaveTo2000AFG_SingleTime(ActiveForm1.Pts, SendOutWaveStartPoint, SendOutWaveStopPoint, SendToMemoryAddress)
            Case "AFG-2225"
                SendWaveTo2000AFG_SingleTime(ActiveForm1.Pts, SendOutWaveStartPoint, SendOutWaveStopPoint, SendToMemoryAddress)
            Case "MFG-2100_withoutRF"
                SendWaveTo2000MFG_SingleTime(ActiveForm1.Pts, SendOutWaveStartPoint, SendOutWaveStopPoint, SendToMemoryAddress)
            Case "MFG-2100_withRF"
                SendWaveTo2000MFG_RF_SingleTime(ActiveForm1.Pts, SendOutWaveStartPoint, SendOutWaveStopPoint, SendToMemoryAddress)
            Case "MFG-2200_withoutRF"
                SendWaveTo2000MFG_SingleTime(ActiveForm1.Pts, SendOutWaveStartPoint, SendOutWaveStopPoint, SendToMemoryAddress)
            Case "MFG-2200_withRF"
                SendWaveTo2000MFG_RF_SingleTime(ActiveForm1.Pts, SendOutWaveStartPoint, SendOutWaveStopPoint, SendToMemoryAddress)
            Case Else
                SendWaveTo3000AFG_SingleTime(ActiveForm1.Pts, SendOutWaveStartPoint, SendOutWaveStopPoint, SendToMemoryAddress)
        End Select
        btnSend.Enabled = True

        ' Lets the final progress and label updates paint before the form closes.
        Application.DoEvents()
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sends points StartPoint to StopPoint of WaveData as IEEE 488.2 definite-length blocks, one
    ''' per section, over GPIB, LAN or a VISA session. It connects in up to five attempts. For each
    ''' section it builds the header and high-byte-first 16-bit samples in cmdByte, then writes them
    ''' in 4,000-byte slices while updating progress. It finishes with CountDown wait passes and a
    ''' disconnect.
    ''' </summary>
    Sub SendWaveTo3000AFG_SingleTime(ByRef WaveData() As Double, ByVal StartPoint As Long, ByVal StopPoint As Long, Optional StartMemoryAddress As Long = 0)
        Dim i As Long
        Dim j As Long
        Dim k As Long
        Dim aaa As Long
        Dim TmpCmd As New StringBuilder
        Dim s As String = ""
        Dim LenDatahead As Integer
        Dim numString As String = ""
        Dim tmpCh As String
        Dim tmpCmdByte() As Byte
        Dim t1 As Long
        Dim t2 As Double
        Dim HasConnected As Boolean
        Dim UsbDevCount As Integer
        Dim vc As Integer
        Dim tm1 As Long
        Dim tm2 As Long
        Dim t4 As Double
        Dim t5 As Double
        Dim vTime1 As Integer
        Dim LoopCount As Integer
        Dim OutOfCommunication As Integer
        Dim vWarning3 As String
        Dim vWarning4 As String
        Dim MyCommandLineArgs() As String
        Dim MyInterface As String
        Dim MyVISAName As String
        Dim MyCursor As Cursor

        MyCursor = Cursor
        aaa = 0
        HasConnected = False

        ' Number of points in the inclusive range. StartPoint 0 with StopPoint 4,095 gives 4,096.
        WaveLength = StopPoint - StartPoint + 1

        Try
            InterruptSend = False
            MyCursor = Cursor
            Cursor = Cursors.WaitCursor

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = 100
            If mdiMain.languageOK = True Then
                Me.Text = "Sending Progress"
            Else
                Me.Text = "传输进度"
            End If

            lblProgressMsg.Text = ""
            Application.DoEvents()
            k = 0
            ' Up to five attempts. k counts failures only, so the loop ends at the first success.
            ' An exception in an attempt also counts as a failure, after a Delay(100). Once
            ' connected, k is reused as a byte and sample index.
            Do Until ((HasConnected) Or k >= 5)
                Try
                    ' Command-line arguments override the interface chosen in the UI. Element 0 is
                    ' the program path, so three elements mean an interface followed by a VISA
                    ' resource name, and two elements mean a VISA resource name with interface
                    ' VISA.
                    MyCommandLineArgs = System.Environment.GetCommandLineArgs()
                    If MyCommandLineArgs.Length = 3 Then
                        MyInterface = MyCommandLineArgs(1).ToString
                        MyVISAName = MyCommandLineArgs(2).ToString
                        SelectedInterface = MyInterface
                        VISA_Name = MyVISAName
                    ElseIf MyCommandLineArgs.Length = 2 Then
                        MyInterface = "VISA"
                        MyVISAName = MyCommandLineArgs(1).ToString
                        SelectedInterface = MyInterface
                        VISA_Name = MyVISAName
                    End If

                    Select Case SelectedInterface
                        Case "GPIB"
                            AFG = New NI4882GPIB
                            AFG.primaryaddress = NI4882GPIBDescript
                            CountInitVal = 1
                            AFG.connect()
                            ' On success the GPIB device gets a 1,000-second I/O timeout (the
                            ' 4,096-point reader uses 10 seconds), and end-of-string and
                            ' end-on-write signalling are both switched off before any data is
                            ' written.
                            If AFG.connect Then
                                HasConnected = True
                                AFG.GpibDevice.SetEndOnEndOfString(False)
                                AFG.GpibDevice.IOTimeout = NationalInstruments.NI4882.TimeoutValue.T1000s
                                AFG.GpibDevice.SetEndOnWrite(False)
                            Else
                                HasConnected = False
                                k = k + 1
                            End If
                        Case "LAN"
                            AFG = New VBSOCKET
                            AFG.LanIPAddress = VBSOCKETIP
                            CountInitVal = 1
                            ' For LAN the connection is opened only to confirm that the instrument
                            ' answers, and is closed at once. The socket actually used for sending
                            ' is opened again after this loop and again at the top of each
                            ' section.
                            If AFG.connectDevice Then
                                HasConnected = True
                                AFG.Disconnect()
                            Else
                                HasConnected = False
                                k = k + 1
                            End If
                        Case Else
                            ' The VISA resource name selects the class: names containing ASRL get
                            ' the serial class, and TCPIP names containing ::2268::SOCKET get the
                            ' raw-socket class. Any other name returns from the routine at once
                            ' with no message, and btnSend_Click still closes the dialog with OK.
                            If VISA_Name.Contains("ASRL") Then
                                AFG = New VISAASRL
                            ElseIf VISA_Name.Contains("TCPIP") And VISA_Name.Contains("::2268::SOCKET") Then
                                AFG = New VISARAWSOCKET
                            Else
                                Exit Sub
                            End If
                            AFG.PortName = VISA_Name
                            CountInitVal = 1
                            If AFG.connect Then
                                AFG.mbSession.TerminationCharacterEnabled = False
                                HasConnected = True
                            Else
                                HasConnected = False
                                k = k + 1
                            End If
                    End Select

                Catch ex As Exception
                    HasConnected = False
                    AFG.Disconnect()
                    Delay(100)
                    k = k + 1
                End Try
            Loop
            tm2 = timeGetTime

            If HasConnected Then

                ' For LAN the probe socket has already been closed, so a new VBSOCKET is connected
                ' here, and the block that follows closes it again. Each section then opens its
                ' own socket at the top of the section loop and closes it after its slices are
                ' written.
                If String.Compare(SelectedInterface, "LAN") = 0 Then
                    If HasConnected Then
                        AFG = New VBSOCKET
                        AFG.LanIPAddress = VBSOCKETIP
                        If AFG.connectDevice Then
                            HasConnected = True
                        Else
                            HasConnected = False
                        End If
                    End If
                End If

                If String.Compare(SelectedInterface, "LAN") = 0 Then
                    If HasConnected Then
                        AFG.Disconnect()
                    End If
                End If

                j = 0
                ' t5 is the number of sections, a partial last section counting as one, and each
                ' section's share of the bar is scaled by it. Example: 2,097,152 points give t5 = 2.
                ' The first section fills 0 to 50, and the second, starting from t4 = 50, fills 50
                ' to 100.
                t5 = Math.Ceiling(WaveLength / SectionLength)
                t4 = 0
                t2 = 0
                tm1 = timeGetTime
                ' The loop test allows one extra pass when the length divides evenly, and that
                ' pass finds RemainPoints <= 0 and exits. With 2,097,152 points the loop runs j =
                ' 0 and 1 and stops at j = 2. With 4,096 points it runs only j = 0.
                Do Until j > WaveLength / SectionLength
                    ' Each LAN section starts with a fresh socket, because the previous section's
                    ' LAN branch disconnected after its wait.
                    If String.Compare(SelectedInterface, "LAN") = 0 Then
                        If HasConnected Then
                            AFG = New VBSOCKET
                            AFG.LanIPAddress = VBSOCKETIP
                            If AFG.connectDevice Then
                                HasConnected = True
                            Else
                                HasConnected = False
                            End If
                        End If
                    End If

                    ' Full sections take SectionLength points until fewer remain. A
                    ' 1,500,000-point range gives sections of 1,048,576 and 451,424 points.
                    RemainPoints = StopPoint - StartPoint + 1 - j * SectionLength
                    If RemainPoints <= 0 Then Exit Do
                    If RemainPoints > SectionLength Then
                        ThisTimePoints = SectionLength
                    Else
                        ThisTimePoints = RemainPoints
                    End If
                    ThisTimePointBytes = ThisTimePoints * 2

                    TmpCmd = New StringBuilder()
                    ' The header follows the definite-length block form: # and then one digit
                    ' giving how many digits the byte count has, then the byte count itself. For
                    ' 4,096 points with the first Selected_Send_ARB entry it reads :DATA:WAV
                    ' 1,#48192, which is 18 characters.
                    TmpCmd.Append(":DATA:WAV " & 1 + Selected_Send_ARB.SelectedIndex)
                    TmpCmd.Append(",#")
                    TmpCmd.Append(Len(ThisTimePointBytes.ToString))
                    TmpCmd.Append(ThisTimePointBytes)
                    s = TmpCmd.ToString
                    CharArray = s.ToCharArray()
                    cmdHeadLen = s.Length
                    ' ReDim sets the upper bound to header plus data bytes, leaving one spare byte
                    ' at the end for the line-feed. With 18 + 8,192 the array holds 8,211 bytes,
                    ' and the last index is 8,210.
                    ReDim cmdByte(ThisTimePointBytes + cmdHeadLen)

                    ' Header characters are copied one byte each with Asc. The header is plain
                    ' ASCII digits, letters and punctuation, so each character fits in one byte.
                    For k = 0 To CharArray.GetUpperBound(0)
                        cmdByte(k) = Asc(CharArray(k))
                    Next

                    LenDatahead = UBound(WaveData)
                    ' CShort rounds each sample to the nearest integer, with ties going to even,
                    ' and raises OverflowException outside -32,768 to 32,767. The sample is stored
                    ' high byte first, PByte(1) before PByte(0) on little-endian Windows, so 1,000
                    ' becomes 03 E8. The loop stops early if the index passes the end of WaveData
                    ' or StopPoint.
                    For k = 0 To ThisTimePoints - 1
                        aaa = StartPoint + k + j * SectionLength
                        If (aaa > LenDatahead Or aaa > StopPoint) Then
                            Exit For
                        Else
                        End If
                        PByte = BitConverter.GetBytes(CShort(WaveData(aaa)))
                        cmdByte(cmdHeadLen + k * 2) = PByte(1)
                        cmdByte(cmdHeadLen + k * 2 + 1) = PByte(0)
                    Next
                    cmdByte(UBound(cmdByte)) = 10

                    ' k is the sample index at which the fill loop stopped. 0 means no point of
                    ' this section lay inside WaveData and StopPoint, and then nothing is written
                    ' for the section.
                    If k > 0 Then
                        Select Case SelectedInterface
                            ' Writes cmdByte in slices of up to 4,000 bytes, copied into
                            ' tmpCmdByte, with Delay(1) between them, until the block is done or
                            ' InterruptSend is set. An 8,211-byte block goes out as 4,000, 4,000
                            ' and 211 bytes.
                            Case "USB", "VISA"
                                vc = 0
                                vTime1 = 4000
                                LoopCount = 10000 * t5
                                t4 = t2
                                Do Until vc >= cmdByte.Length Or InterruptSend
                                    If vc + vTime1 > cmdByte.Length Then vTime1 = cmdByte.Length - vc
                                    tmpCmdByte = New Byte(vTime1 - 1) {}
                                    Buffer.BlockCopy(cmdByte, vc, tmpCmdByte, 0, vTime1)
                                    AFG.SendCMD_Bin(tmpCmdByte)
                                    Delay(1)
                                    tmpCmdByte = Nothing
                                    vc = vc + vTime1
                                    t2 = (vc * 100) / (cmdByte.Length * t5)
                                    t2 = t2 + t4
                                    If t2 > ProgressBar1.Maximum Then t2 = ProgressBar1.Maximum
                                    ProgressBar1.Value = t2
                                    ' Remaining seconds are extrapolated from the time elapsed
                                    ' since tm1 as elapsed / percent × percent left / 1000 + 1.
                                    ' For example, 5,000 ms at 25 percent gives 5,000 / 25 × 75 /
                                    ' 1,000 + 1 = 16. LoopCount starts at 10,000 × t5 and is only
                                    ' ever lowered, so the label never counts up.
                                    OutOfCommunication = ((timeGetTime - tm1) / t2) * (100 - t2) / 1000 + 1
                                    If LoopCount > OutOfCommunication Then LoopCount = OutOfCommunication
                                    If mdiMain.languageOK Then
                                        s = "Evaluating remaining : "
                                    Else
                                        s = "预计剩余时间为："
                                    End If
                                    lblProgressMsg.Text = s & LoopCount & " Sec."
                                    Application.DoEvents()
                                Loop
                                ' After the last slice the routine waits in proportion to the
                                ' block size, 30,000 × bytes / 2^21 in Delay units, which is about
                                ' 30,000 for a full 2,097,174-byte section. t4 is borrowed for
                                ' this value, but the next section reloads it from t2 before any
                                ' progress is computed.
                                t4 = cmdByte.Length / (2 ^ 21)
                                Delay(30000 * t4)
                            Case "GPIB"
                                ' The GPIB path writes the same 4,000-byte slices with no pause
                                ' between them. SpendPerKB is loaded from My.Settings.GPIBmsPerKB
                                ' before the loop and stored back after it.
                                SpendPerKB = My.Settings.GPIBmsPerKB
                                vc = 0
                                vTime1 = 4000
                                LoopCount = 10000 * t5
                                t4 = t2
                                Do Until vc >= cmdByte.Length Or InterruptSend
                                    If vc + vTime1 > cmdByte.Length Then vTime1 = cmdByte.Length - vc
                                    tmpCmdByte = New Byte(vTime1 - 1) {}
                                    Buffer.BlockCopy(cmdByte, vc, tmpCmdByte, 0, vTime1)
                                    AFG.SendCMD_Bin(tmpCmdByte)
                                    tmpCmdByte = Nothing
                                    vc = vc + vTime1
                                    t2 = (vc * 100) / (cmdByte.Length * t5)
                                    t2 = t2 + t4
                                    If t2 > ProgressBar1.Maximum Then t2 = ProgressBar1.Maximum
                                    ProgressBar1.Value = t2
                                    OutOfCommunication = ((timeGetTime - tm1) / t2) * (100 - t2) / 1000 + 1
                                    If LoopCount > OutOfCommunication Then LoopCount = OutOfCommunication
                                    If mdiMain.languageOK Then
                                        s = "Evaluating remaining : "
                                    Else
                                        s = "预计剩余时间为："
                                    End If
                                    lblProgressMsg.Text = s & LoopCount & " Sec."
                                    Application.DoEvents()
                                Loop
                                My.Settings.GPIBmsPerKB = SpendPerKB
                            Case "LAN"
                                ' Each LAN slice is followed by AFG.Delay(100). After the section
                                ' the socket is closed and the routine waits 60,000 × bytes /
                                ' 2,097,189 in Delay units, about 60,000 for a full section,
                                ' before the next section opens a new socket.
                                vc = 0
                                vTime1 = 4000
                                LoopCount = 10000 * t5
                                t4 = t2
                                Do Until vc >= cmdByte.Length Or InterruptSend
                                    If vc + vTime1 > cmdByte.Length Then vTime1 = cmdByte.Length - vc
                                    tmpCmdByte = New Byte(vTime1 - 1) {}
                                    Buffer.BlockCopy(cmdByte, vc, tmpCmdByte, 0, vTime1)
                                    AFG.SendCMD_Bin(tmpCmdByte)
                                    AFG.Delay(100)
                                    tmpCmdByte = Nothing
                                    vc = vc + vTime1
                                    t2 = (vc * 100) / (cmdByte.Length * t5)
                                    t2 = t2 + t4
                                    If t2 > ProgressBar1.Maximum Then t2 = ProgressBar1.Maximum
                                    ProgressBar1.Value = t2
                                    OutOfCommunication = ((timeGetTime - tm1) / t2) * (100 - t2) / 1000 + 1
                                    If LoopCount > OutOfCommunication Then LoopCount = OutOfCommunication
                                    If mdiMain.languageOK Then
                                        s = "Evaluating remaining : "
                                    Else
                                        s = "预计剩余时间为："
                                    End If
                                    lblProgressMsg.Text = s & LoopCount & " Sec."
                                    Application.DoEvents()
                                Loop
                                AFG.Disconnect()
                                AFG.Delay(60000 * (cmdByte.Length / 2097189))
                            ' An interface name outside these cases shows the message once per
                            ' section and sends nothing.
                            Case Else
                                If mdiMain.languageOK = True Then
                                    tmpCh = "Invalid interface !"
                                Else
                                    tmpCh = "无效的界面！"
                                End If
                                MsgBox(tmpCh)
                        End Select
                    End If
                    aaa = aaa + ThisTimePoints
                    j = j + 1
                Loop

                ' Waits CountDown passes of AFG.Delay(1000) before disconnecting. CountDown starts
                ' at CountInitVal, so the wait is one pass unless the wait label is clicked or
                ' Interrupt zeroes it.
                CountDown = CountInitVal
                Do While CountDown > 0
                    AFG.Delay(1000)
                    CountDown = CountDown - 1
                Loop

                ' For LAN the last section already closed its socket, so a new one is connected
                ' here before the Disconnect that follows.
                If String.Compare(SelectedInterface, "LAN") = 0 Then
                    If HasConnected Then
                        AFG = New VBSOCKET
                        AFG.LanIPAddress = VBSOCKETIP
                        If AFG.connectDevice Then
                            HasConnected = True
                        Else
                            HasConnected = False
                        End If
                    End If
                End If
                AFG.Disconnect()
                ProgressBar1.Value = ProgressBar1.Maximum

                ' This final label is English whatever languageOK is set to.
                lblProgressMsg.Text = "Evaluating remaining : " & 0 & " Sec."
                Application.DoEvents()
            Else
                ' Reached after five failed connection attempts, and nothing has been sent at this
                ' point.
                If mdiMain.languageOK = True Then
                    tmpCh = "Failed to connect to arbitrary function generator."
                Else
                    tmpCh = "连接任意函数发生器失败."
                End If
                MsgBox(tmpCh, MsgBoxStyle.Critical, "Error")
            End If

        Catch ex As Exception
            ' Any exception, such as a sample outside the Short range or a member the AFG class
            ' lacks, shows its full text. Finally restores the saved cursor on every path,
            ' including the early Exit Sub.
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "Error")
        Finally
            Cursor = MyCursor
        End Try
    End Sub

    ''' <summary>
    ''' Sends the range as comma-separated decimal text, one DATA:DAC VOLATILE command per section,
    ''' over a VBCOM connection on VBCOMPortName. The sample rate from ActiveForm1.SampleRate is set
    ''' before the data. After the data and the wait, the output window comes from
    ''' nupOutputStartpoint and nupOutputLength. Each section is written at StartMemoryAddress + j ×
    ''' SectionLength, so a range longer than one section continues at consecutive addresses.
    ''' </summary>
    Sub SendWaveTo2000MFG_SingleTime(ByRef WaveData() As Double, ByVal StartPoint As Long, ByVal StopPoint As Long, Optional StartMemoryAddress As Long = 0)
        Dim i As Long
        Dim j As Long
        Dim aaa As Long
        Dim SpendTime As Double
        Dim s As String = ""
        Dim tmpCh As String
        Dim msStart As Long
        Dim HasConnected As Boolean
        Dim numString As String = ""
        Dim MyCursor As Cursor

        MyCursor = Cursor
        aaa = 0
        HasConnected = False

        WaveLength = StopPoint - StartPoint + 1

        Try
            InterruptSend = False
            MyCursor = Cursor
            Cursor = Cursors.WaitCursor

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = 100
            If mdiMain.languageOK = True Then
                Me.Text = "Sending Progress"
            Else
                Me.Text = "传输进度"
            End If

            lblProgressMsg.Text = ""
            Application.DoEvents()
            j = 0
            ' The VBCOM object is created once and connect is retried on it up to five times. j
            ' counts the failures and is reset to 0 before it becomes the section index.
            AFG = New VBCOM
            AFG.PortName = VBCOMPortName
            Do Until ((HasConnected) Or j >= 5)
                Try
                    CountInitVal = 1
                    If AFG.connect Then
                        HasConnected = True
                    Else
                        HasConnected = False
                        j = j + 1
                    End If
                Catch ex As Exception
                    HasConnected = False
                    AFG.Disconnect()
                    Delay(100)
                    j = j + 1
                End Try
            Loop
            msStart = timeGetTime

            If HasConnected Then
                ' RF: is mapped to source 3 because SelectChannel holds RF: rather than a SOURn:
                ' prefix. CH1 and CH2 use SelectChannel directly, and an empty SelectChannel sends
                ' ARB:RATE with no prefix.
                If SelectChannel = "RF:" Then
                    AFG.sendcmd("SOURce3:ARB:RATE " & ActiveForm1.SampleRate)
                Else
                    AFG.sendcmd(SelectChannel & "ARB:RATE " & ActiveForm1.SampleRate)
                End If
                j = 0
                Do Until j > WaveLength / SectionLength
                    RemainPoints = StopPoint - StartPoint + 1 - j * SectionLength
                    If RemainPoints <= 0 Then Exit Do
                    If RemainPoints > SectionLength Then
                        ThisTimePoints = SectionLength
                    Else
                        ThisTimePoints = RemainPoints
                    End If

                    numString = ""
                    ' Builds the text ,v1,v2,... one point at a time. Fix truncates toward zero,
                    ' and Str puts a leading space before non-negative numbers, so 511.9 and -12.7
                    ' become " 511" and "-12" and the list reads , 511,-12.
                    For i = 0 To ThisTimePoints - 1
                        aaa = StartPoint + i + j * SectionLength
                        numString = numString & "," & Str(Fix(WaveData(aaa)))
                    Next
                    If SelectChannel = "RF:" Then
                        ' With StartMemoryAddress 0, the second section (j = 1) on SOUR1: is sent
                        ' as SOUR1:DATA:DAC VOLATILE,1048576 followed by its value list.
                        AFG.SendCMD("SOUR3:DATA:DAC VOLATILE," & StartMemoryAddress + j * SectionLength & numString, vbCrLf)
                    Else
                        AFG.SendCMD(SelectChannel & "DATA:DAC VOLATILE," & StartMemoryAddress + j * SectionLength & numString, vbCrLf)
                    End If
                    AFG.delay(200)
                    ' Each section adds its share of the range to the bar. A 1,500,000-point range
                    ' reads about 69.9 after the first section and 100 after the second.
                    SpendTime = SpendTime + (ThisTimePoints / WaveLength) * 100
                    If SpendTime > ProgressBar1.Maximum Then SpendTime = ProgressBar1.Maximum
                    ProgressBar1.Value = SpendTime

                    aaa = aaa + ThisTimePoints
                    j = j + 1
                Loop

                CountDown = CountInitVal
                Do While CountDown > 0
                    AFG.Delay(1000)
                    CountDown = CountDown - 1
                Loop

                If SelectChannel = "RF:" Then
                    ' ARB:OUTPUT sends the output start and length boxes only after the data and
                    ' the wait. nupOutputLength is kept at 2 or more by its ValueChanged handler.
                    AFG.sendcmd("SOURce3:ARB:OUTPUT " & CStr(nupOutputStartpoint.Value) & "," & CStr(nupOutputLength.Value))
                Else
                    AFG.sendcmd(SelectChannel & "ARB:OUTPUT " & CStr(nupOutputStartpoint.Value) & "," & CStr(nupOutputLength.Value))
                End If
                AFG.Disconnect()
                ProgressBar1.Value = ProgressBar1.Maximum

                lblProgressMsg.Text = "Evaluating remaining : " & 0 & " Sec."
                Application.DoEvents()
            Else
                If mdiMain.languageOK = True Then
                    tmpCh = "Failed to connect to arbitrary function generator."
                Else
                    tmpCh = "连接任意函数发生器失败."
                End If
                MsgBox(tmpCh, MsgBoxStyle.Critical, "Error")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "Error")
        Finally
            Cursor = MyCursor
        End Try
    End Sub

    ''' <summary>
    ''' Sends the range as binary blocks under the DATA:DAC VOLATILE command with a memory address,
    ''' over a socket for LAN and over VBCOM otherwise. It sets the sample rate first and the output
    ''' window last, like the text path. Samples go low byte first and each block ends with CR LF,
    ''' whereas the :DATA:WAV paths send high byte first and end with LF only.
    ''' </summary>
    Sub SendWaveTo2000MFG_RF_SingleTime(ByRef WaveData() As Double, ByVal StartPoint As Long, ByVal StopPoint As Long, Optional StartMemoryAddress As Long = 0)
        Dim i As Long
        Dim j As Long
        Dim k As Long
        Dim aaa As Long
        Dim TmpCmd As New StringBuilder
        Dim s As String = ""
        Dim LenDatahead As Integer
        Dim numString As String = ""
        Dim tmpCh As String
        Dim tmpCmdByte() As Byte
        Dim t1 As Long
        Dim t2 As Double
        Dim HasConnected As Boolean
        Dim UsbDevCount As Integer
        Dim vc As Integer
        Dim tm1 As Long
        Dim tm2 As Long
        Dim t4 As Double
        Dim t5 As Double
        Dim vTime1 As Integer
        Dim LoopCount As Integer
        Dim OutOfCommunication As Integer
        Dim vWarning3 As String
        Dim vWarning4 As String
        Dim MyCursor As Cursor

        MyCursor = Cursor
        aaa = 0
        HasConnected = False

        WaveLength = StopPoint - StartPoint + 1

        Try
            InterruptSend = False
            MyCursor = Cursor
            Cursor = Cursors.WaitCursor

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = 100
            If mdiMain.languageOK = True Then
                Me.Text = "Sending Progress"
            Else
                Me.Text = "传输进度"
            End If

            lblProgressMsg.Text = ""
            Application.DoEvents()
            k = 0
            Do Until ((HasConnected) Or k >= 5)
                Try
                    ' LAN is probed with a connect-and-close like the sliced :DATA:WAV path, and
                    ' every other interface name connects through VBCOM on VBCOMPortName.
                    Select Case SelectedInterface
                        Case "LAN"
                            AFG = New VBSOCKET
                            AFG.LanIPAddress = VBSOCKETIP
                            CountInitVal = 1
                            If AFG.connectDevice Then
                                HasConnected = True
                                AFG.Disconnect()
                            Else
                                HasConnected = False
                                k = k + 1
                            End If
                        Case Else
                            AFG = New VBCOM
                            AFG.PortName = VBCOMPortName
                            CountInitVal = 1
                            If AFG.connect Then
                                HasConnected = True
                            Else
                                HasConnected = False
                                k = k + 1
                            End If
                    End Select

                Catch ex As Exception
                    HasConnected = False
                    AFG.Disconnect()
                    Delay(100)
                    k = k + 1
                End Try
            Loop
            tm2 = timeGetTime

            If HasConnected Then

                ' One LAN socket is opened here and used for the rate command, every section and
                ' the output command. This path does not reopen it per section.
                If String.Compare(SelectedInterface, "LAN") = 0 Then
                    If HasConnected Then
                        AFG = New VBSOCKET
                        AFG.LanIPAddress = VBSOCKETIP
                        If AFG.connectDevice Then
                            HasConnected = True
                        Else
                            HasConnected = False
                        End If
                    End If
                End If
                If SelectChannel = "RF:" Then
                    AFG.sendcmd("SOURce3:ARB:RATE " & ActiveForm1.SampleRate)
                Else
                    AFG.sendcmd(SelectChannel & "ARB:RATE " & ActiveForm1.SampleRate)
                End If

                j = 0
                t5 = WaveLength / SectionLength
                t4 = 0
                t2 = 0
                tm1 = timeGetTime
                Do Until j > WaveLength / SectionLength
                    RemainPoints = StopPoint - StartPoint + 1 - j * SectionLength
                    If RemainPoints <= 0 Then Exit Do
                    If RemainPoints > SectionLength Then
                        ThisTimePoints = SectionLength
                    Else
                        ThisTimePoints = RemainPoints
                    End If
                    ThisTimePointBytes = ThisTimePoints * 2

                    ' With 4,096 points at address 0 on SOUR1:, the header is SOUR1:DATA:DAC
                    ' VOLATILE,0,#48192. The count after # is in bytes, which is twice the points.
                    TmpCmd = New StringBuilder()
                    If SelectChannel = "RF:" Then
                        TmpCmd.Append("SOUR3:DATA:DAC VOLATILE," & StartMemoryAddress + j * SectionLength)
                    Else
                        TmpCmd.Append(SelectChannel & "DATA:DAC VOLATILE," & StartMemoryAddress + j * SectionLength)
                    End If
                    TmpCmd.Append(",#")
                    TmpCmd.Append(Len(ThisTimePointBytes.ToString))
                    TmpCmd.Append(ThisTimePointBytes)
                    s = TmpCmd.ToString
                    CharArray = s.ToCharArray()
                    cmdHeadLen = s.Length
                    ' The upper bound is header + data + 1, which leaves two spare bytes for the
                    ' CR (13) and LF (10) written after the samples.
                    ReDim cmdByte(ThisTimePointBytes + cmdHeadLen + 1)

                    For k = 0 To CharArray.GetUpperBound(0)
                        cmdByte(k) = Asc(CharArray(k))
                    Next

                    LenDatahead = UBound(WaveData)
                    For k = 0 To ThisTimePoints - 1
                        aaa = StartPoint + k + j * SectionLength
                        If (aaa > LenDatahead Or aaa > StopPoint) Then
                            Exit For
                        Else
                        End If
                        PByte = BitConverter.GetBytes(CShort(WaveData(aaa)))
                        ' The sample is stored low byte first, PByte(0) before PByte(1), so 1,000
                        ' becomes E8 03.
                        cmdByte(cmdHeadLen + k * 2) = PByte(0)
                        cmdByte(cmdHeadLen + k * 2 + 1) = PByte(1)
                    Next
                    cmdByte(UBound(cmdByte) - 1) = 13
                    cmdByte(UBound(cmdByte)) = 10

                    If k > 0 Then
                        Select Case SelectedInterface
                            Case "USB", "VISA"
                                vc = 0
                                vTime1 = 4000
                                ' The slice size depends on the block size. Blocks under 4,000
                                ' bytes go as one 4,000-limit slice, under 200,000 use 10,000, and
                                ' under 2,000,000 use 20,000. A full 1,048,576-point section is
                                ' over 2,000,000 bytes and so falls back to 4,000. AFG.Write takes
                                ' an offset and a count, so no slice copy is made.
                                Select Case cmdByte.Length
                                    Case Is < 4000
                                    Case Is < 200000
                                        vTime1 = 10000
                                    Case Is < 2000000
                                        vTime1 = 20000
                                End Select
                                LoopCount = 10000 * t5
                                t4 = t2
                                Do Until vc >= cmdByte.Length Or InterruptSend
                                    If vc + vTime1 >= cmdByte.Length Then vTime1 = cmdByte.Length - vc
                                    AFG.Write(cmdByte, vc, vTime1)
                                    vc = vc + vTime1
                                    t2 = (vc * 100) / (cmdByte.Length * t5)
                                    t2 = t2 + t4
                                    If t2 > ProgressBar1.Maximum Then t2 = ProgressBar1.Maximum
                                    ProgressBar1.Value = t2
                                    OutOfCommunication = ((timeGetTime - tm1) / t2) * (100 - t2) / 1000 + 1
                                    If LoopCount > OutOfCommunication Then LoopCount = OutOfCommunication
                                    If mdiMain.languageOK Then
                                        s = "Evaluating remaining : "
                                    Else
                                        s = "预计剩余时间为："
                                    End If
                                    lblProgressMsg.Text = s & LoopCount & " Sec."
                                    Application.DoEvents()
                                Loop
                            ' LAN writes go over the single socket opened before the section loop,
                            ' in 4,000-byte copies with AFG.Delay(100) after each. Each section
                            ' ends with a wait proportional to the block length, and the socket
                            ' stays open across sections.
                            Case "LAN"
                                vc = 0
                                vTime1 = 4000
                                LoopCount = 10000 * t5
                                t4 = t2
                                Do Until vc >= cmdByte.Length Or InterruptSend
                                    If vc + vTime1 > cmdByte.Length Then vTime1 = cmdByte.Length - vc
                                    tmpCmdByte = New Byte(vTime1 - 1) {}
                                    Buffer.BlockCopy(cmdByte, vc, tmpCmdByte, 0, vTime1)
                                    AFG.SendCMD_Bin(tmpCmdByte)
                                    AFG.Delay(100)
                                    tmpCmdByte = Nothing
                                    vc = vc + vTime1
                                    t2 = (vc * 100) / (cmdByte.Length * t5)
                                    t2 = t2 + t4
                                    If t2 > ProgressBar1.Maximum Then t2 = ProgressBar1.Maximum
                                    ProgressBar1.Value = t2
                                    OutOfCommunication = ((timeGetTime - tm1) / t2) * (100 - t2) / 1000 + 1
                                    If LoopCount > OutOfCommunication Then LoopCount = OutOfCommunication
                                    If mdiMain.languageOK Then
                                        s = "Evaluating remaining : "
                                    Else
                                        s = "预计剩余时间为："
                                    End If
                                    lblProgressMsg.Text = s & LoopCount & " Sec."
                                    Application.DoEvents()
                                Loop
                                AFG.Delay(60000 * (cmdByte.Length / 2097189))
                            Case Else
                                If mdiMain.languageOK = True Then
                                    tmpCh = "Invalid interface !"
                                Else
                                    tmpCh = "无效的界面！"
                                End If
                                MsgBox(tmpCh)
                        End Select
                    End If
                    aaa = aaa + ThisTimePoints
                    j = j + 1
                Loop

                ' Same single-pass wait as the other send routines, after which the output window
                ' is set.
                CountDown = CountInitVal
                Do While CountDown > 0
                    AFG.Delay(1000)
                    CountDown = CountDown - 1
                Loop

                If SelectChannel = "RF:" Then
                    AFG.sendcmd("SOURce3:ARB:OUTPUT " & CStr(nupOutputStartpoint.Value) & "," & CStr(nupOutputLength.Value))
                Else
                    AFG.sendcmd(SelectChannel & "ARB:OUTPUT " & CStr(nupOutputStartpoint.Value) & "," & CStr(nupOutputLength.Value))
                End If
                AFG.Disconnect()
                ProgressBar1.Value = ProgressBar1.Maximum

                lblProgressMsg.Text = "Evaluating remaining : " & 0 & " Sec."
                Application.DoEvents()
            Else
                If mdiMain.languageOK = True Then
                    tmpCh = "Failed to connect to arbitrary function generator."
                Else
                    tmpCh = "连接任意函数发生器失败."
                End If
                MsgBox(tmpCh, MsgBoxStyle.Critical, "Error")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "Error")
        Finally
            Cursor = MyCursor
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same :DATA:WAV block format as SendWaveTo3000AFG, high byte first and ending in LF,
    ''' but over a VBCOM connection. Each section goes out in one SendCMD_bin call with no slicing,
    ''' so progress moves only between sections and no remaining-time estimate is shown.
    ''' </summary>
    Sub SendWaveTo2000AFG_SingleTime(ByRef WaveData() As Double, ByVal StartPoint As Long, ByVal StopPoint As Long, Optional StartMemoryAddress As Long = 0)
        Dim i As Long
        Dim j As Long
        Dim aaa As Long
        Dim TmpCmd As New StringBuilder
        Dim s As String = ""
        Dim LenDatahead As Integer
        Dim numString As String = ""
        Dim tmpCh As String
        Dim tmpCmdByte() As Byte
        Dim vTimeStart As Integer
        Dim vTimeSpend As Double
        Dim tm1 As Long
        Dim LoopCount As Integer
        Dim HasConnected As Boolean
        Dim MyCursor As Cursor
        'define send
        Dim cmdByteSend() As Byte
        ReDim cmdByteSend(8191)

        MyCursor = Cursor
        aaa = 0
        HasConnected = False

        WaveLength = StopPoint - StartPoint + 1

        Try
            InterruptSend = False
            MyCursor = Cursor
            Cursor = Cursors.WaitCursor

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = 100
            If mdiMain.languageOK = True Then
                Me.Text = "Sending Progress"
            Else
                Me.Text = "传输进度"
            End If

            lblProgressMsg.Text = ""
            Application.DoEvents()
            j = 0
            AFG = New VBCOM
            AFG.PortName = VBCOMPortName
            Do Until ((HasConnected) Or j >= 5)
                Try
                    CountInitVal = 1
                    If AFG.connect Then
                        HasConnected = True
                    Else
                        HasConnected = False
                        j = j + 1
                    End If
                Catch ex As Exception
                    HasConnected = False
                    AFG.Disconnect()
                    Delay(100)
                    j = j + 1
                End Try
            Loop
            tm1 = timeGetTime

            If HasConnected Then
                i = 0
                vTimeSpend = 0
                aaa = 0
                ' Here i is the section index and j the character and sample index inside a
                ' section, the reverse of SendWaveTo3000AFG, which uses j for sections and k
                ' inside them.
                Do Until i > WaveLength / SectionLength
                    RemainPoints = StopPoint - StartPoint + 1 - i * SectionLength
                    If RemainPoints <= 0 Then Exit Do
                    If RemainPoints > SectionLength Then
                        ThisTimePoints = SectionLength
                    Else
                        ThisTimePoints = RemainPoints
                    End If
                    ThisTimePointBytes = ThisTimePoints * 2

                    TmpCmd = New StringBuilder()
                    TmpCmd.Append(":DATA:WAV " & 1 + Selected_Send_ARB.SelectedIndex)
                    TmpCmd.Append(",#")
                    TmpCmd.Append(Len(ThisTimePointBytes.ToString))
                    TmpCmd.Append(ThisTimePointBytes)
                    s = TmpCmd.ToString
                    CharArray = s.ToCharArray()
                    cmdHeadLen = s.Length
                    ReDim cmdByte(ThisTimePointBytes + cmdHeadLen)
                    For j = 0 To CharArray.GetUpperBound(0)
                        cmdByte(j) = Asc(CharArray(j))
                    Next

                    LenDatahead = UBound(WaveData)
                    For j = 0 To ThisTimePoints - 1
                        aaa = StartPoint + j + i * SectionLength
                        If (aaa > LenDatahead Or aaa > StopPoint) Then
                            Exit For
                        Else
                        End If
                        PByte = BitConverter.GetBytes(CShort(WaveData(aaa)))
                        cmdByte(cmdHeadLen + j * 2) = PByte(1)
                        cmdByte(cmdHeadLen + j * 2 + 1) = PByte(0)
                    Next
                    ' A single LF ends the block, and the whole of cmdByte then goes out in one
                    ' call.
                    cmdByte(UBound(cmdByte)) = 10
                    'send cmdByte
                    AFG.SendCMD_bin(cmdByte)
                    ' Same per-section share as the decimal-text path: a 1,500,000-point range
                    ' reads about 69.9 after the first section.
                    vTimeSpend = vTimeSpend + (ThisTimePoints / WaveLength) * 100
                    If vTimeSpend > ProgressBar1.Maximum Then vTimeSpend = ProgressBar1.Maximum
                    ProgressBar1.Value = vTimeSpend

                    aaa = aaa + ThisTimePoints
                    i = i + 1
                Loop

                CountDown = CountInitVal
                Do While CountDown > 0
                    AFG.Delay(1000)
                    CountDown = CountDown - 1
                Loop
                AFG.Disconnect()
                ProgressBar1.Value = ProgressBar1.Maximum

                lblProgressMsg.Text = "Evaluating remaining : " & 0 & " Sec."
                Application.DoEvents()
            Else
                If mdiMain.languageOK = True Then
                    tmpCh = "Failed to connect to arbitrary function generator."
                Else
                    tmpCh = "连接任意函数发生器失败."
                End If
                MsgBox(tmpCh, MsgBoxStyle.Critical, "Error")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "Error")
        Finally
            Cursor = MyCursor
        End Try
    End Sub

    ''' <summary>
    ''' Reads ImportLength points from the instrument over VBCOM in sections, sending DATA:READ
    ''' start,count for each, collects the raw reply bytes, and on success replaces WaveData with
    ''' the decoded samples. Section start addresses come from the ImportStart field, which
    ''' btnImport_Click sets to the value it also passes as StartPoint. Each section is read until
    ''' twice its point count in bytes has arrived.
    ''' </summary>
    Sub ReadWaveFromAFG(ByRef WaveData() As Double, ByVal StartPoint As Long, ByVal WaveLength As Long, Optional SectionLength As Long = 1048576)
        Dim ii As Long
        Dim jj As Long
        Dim kk As Long
        Dim tmp As Integer
        Dim tmpCh As String
        Dim vTimeSpend As Double
        Dim vTimeRemain As Integer
        Dim ReadData() As Byte
        Dim TryCount As Integer
        Dim ReadSuccess As Boolean
        Dim aaa As Long
        Dim SectionCount As Integer
        Dim cmdString As String = ""
        Dim cmdString1 As String
        Dim cmdString2 As String
        Dim cmdString3 As String
        Dim ReadLength As Long
        Dim vLength As Long
        Dim vStart As Long
        Dim tm1 As Long
        Dim tm2 As Long
        Dim vCount As Boolean
        Dim vOutOfCommunication As Boolean
        Dim HasConnected As Boolean
        Dim MyCursor As Cursor
        Dim MyWaveData() As Byte
        Dim ReadOK As Boolean
        Dim zz As Integer
        Dim vWarning1 As String
        Dim vWarning2 As String

        MyCursor = Cursor
        aaa = 0
        ReadSuccess = False
        ReadOK = False
        SectionCount = 0
        Dim v0 As Integer
        Dim v1 As Integer
        Dim v2 As Long
        Dim v3 As Long
        Dim v4 As Long
        v0 = 0
        v1 = 0
        v2 = 0
        v3 = 0
        v4 = 0
        Dim vOutOfCommunication1 As Boolean
        Dim MycBypass As Boolean = False

        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' SectionCount rounds up. 25,000 points with SectionLength 10,000 give 3 sections of
        ' 10,000, 10,000 and 5,000 points, starting at ImportStart, ImportStart + 10,000 and
        ' ImportStart + 20,000.
        If WaveLength Mod SectionLength <> 0 Then
            SectionCount = Int(WaveLength / SectionLength) + 1
        Else
            SectionCount = Int(WaveLength / SectionLength)
        End If

        ProgressBar2.Maximum = 100
        ProgressBar2.Minimum = 0
        'start get wave points
        Try
            InterruptSend = False
            MyCursor = Cursor
            Cursor = Cursors.WaitCursor

            If mdiMain.languageOK = True Then
                Me.Text = "Reading Progress"
            Else
                Me.Text = "读取进度"
            End If

            lblProgressMsg.Text = ""
            Application.DoEvents()
            ii = 0
            ' Up to five attempts, with ii counting the failures. After the loop ii is reused as
            ' the sample index for decoding.
            Do Until ((ReadSuccess) Or ii >= 5)
                CountInitVal = 1
                Try
                    ' Each attempt creates a VBCOM connection, as the 2000-series send routines do.
                    AFG = New VBCOM
                    AFG.PortName = VBCOMPortName
                    If AFG.connect Then
                        ReadSuccess = True
                    Else
                        ReadSuccess = False
                        ii = ii + 1
                    End If
                Catch ex As Exception
                    ReadSuccess = False
                    AFG = Nothing
                    Delay(100)
                    ii = ii + 1
                    Cursor = MyCursor
                End Try
            Loop
            If ReadSuccess Then
                TryCount = 10000
                tm1 = timeGetTime
                vStart = ImportStart
                vCount = False

                ' Sections run in order until all are read, a section stops receiving data, or the
                ' import is cancelled.
                jj = 1
                Do Until jj > SectionCount Or vOutOfCommunication Or ImCancel
                    'new wave address
                    vStart = ImportStart + (jj - 1) * SectionLength
                    ' Every section but the last reads SectionLength points. The last reads the
                    ' remainder, or a full SectionLength when the length divides evenly.
                    If jj < SectionCount Then
                        ReadLength = SectionLength
                    Else
                        If WaveLength Mod SectionLength = 0 Then
                            ReadLength = SectionLength
                        Else
                            ReadLength = WaveLength - SectionLength * (jj - 1)
                        End If
                    End If
                    ' RF: is sent as source 3, and CH1 and CH2 use SelectChannel as the prefix.
                    If SelectChannel = "RF:" Then
                        AFG.SendCMD("SOUR3:DATA:READ " & vStart & "," & ReadLength, vbCrLf)
                    Else
                        AFG.SendCMD(SelectChannel & "DATA:READ " & vStart & "," & ReadLength, vbCrLf)
                    End If
                    AFG.delay(300)

                    tmp = 0
                    vCount = False
                    tm2 = timeGetTime
                    ' Each pass asks ReadbyBytes for whatever has arrived. While it reports
                    ' failure it retries up to five times with AFG.delay(500) between tries, and
                    ' the inner Exit Do fires as soon as a read succeeds or the fifth try has been
                    ' made.
                    Do
                        zz = 0
                        Do
                            ReadOK = AFG.ReadbyBytes(ReadData)
                            zz = zz + 1
                            If Not (Not ReadOK And zz < 5) Then Exit Do
                            AFG.delay(500)
                        Loop
                        aaa = ReadData.Length
                        ' tmp totals the bytes received for this section, and the section is
                        ' complete once it reaches twice ReadLength. A 5,000-point section
                        ' finishes at 10,000 bytes.
                        tmp = tmp + aaa
                        If aaa > 0 Then tm2 = timeGetTime
                        If aaa > 0 And ReadOK Then
                            ' Bytes are appended to MyWaveData across all sections. With 4,000
                            ' bytes held (UBound 3,999) and 192 new ones, ReDim Preserve raises
                            ' the bound to 4,191 and the copy starts at index 4,000.
                            If IsNothing(MyWaveData) Then
                                ReDim MyWaveData(aaa - 1)
                                ReadData.CopyTo(MyWaveData, 0)
                            Else
                                vLength = UBound(MyWaveData)
                                ReDim Preserve MyWaveData(vLength + aaa)
                                ReadData.CopyTo(MyWaveData, vLength + 1)
                            End If

                            ' vTimeSpend is the fraction of all expected bytes received so far.
                            ' 20,000 of 50,000 gives 0.4 and a bar at 40. With 6,000 ms elapsed,
                            ' the remaining time is 6,000 / 40 × 60 / 1,000 = 9 seconds. TryCount
                            ' keeps the smallest non-negative estimate and is shown plus one.
                            vTimeSpend = MyWaveData.Length / (2 * WaveLength)
                            vTimeRemain = (((timeGetTime - tm1) / (vTimeSpend * 100)) * (100 - vTimeSpend * 100) / 1000)
                            ProgressBar2.Value = vTimeSpend * 100
                            If (TryCount > vTimeRemain) And (vTimeRemain >= 0) Then TryCount = vTimeRemain
                            If mdiMain.languageOK Then
                                tmpCh = "Evaluating remaining : "
                            Else
                                tmpCh = "预计剩余时间为："
                            End If
                            lblReadProgress.Text = tmpCh & TryCount + 1 & " Sec."
                            AFG.delay(100)
                            If tmp >= ReadLength * 2 Then vCount = True
                        End If
                        ' tm2 is refreshed whenever bytes arrive. More than 1000 ms without data
                        ' sets vOutOfCommunication, which ends this section and all later ones,
                        ' and the read is reported as failed.
                        If timeGetTime - tm2 > 1000 Then vOutOfCommunication = True
                        If vCount = False Then AFG.delay(100)
                    Loop Until vCount Or vOutOfCommunication Or ImCancel
                    jj = jj + 1
                Loop

                Application.DoEvents()
                'read section finished
                If vOutOfCommunication Then MsgBox("Read Error!", MsgBoxStyle.Critical, "Error")
                If Not IsNothing(MyWaveData) And Not ImCancel And Not vOutOfCommunication Then
                    ' Each pair of bytes becomes an Int16 sample in BitConverter order, low byte
                    ' first on little-endian Windows. Int(Length / 2) drops an odd trailing byte.
                    ' On cancel, a read that stopped for want of data, or with no data, WaveData
                    ' is left as passed in, and btnImport_Click then pastes nothing.
                    ReDim WaveData(Int(MyWaveData.Length / 2) - 1)
                    For ii = 0 To UBound(WaveData)
                        WaveData(ii) = BitConverter.ToInt16(MyWaveData, ii * 2)
                    Next
                End If
                ProgressBar2.Value = ProgressBar2.Maximum

                lblReadProgress.Text = "Evaluating remaining : " & 0 & " Sec."
                Application.DoEvents()

            Else
                If mdiMain.languageOK = True Then
                    tmpCh = "Failed to connect to arbitrary function generator."
                Else
                    tmpCh = "连接任意函数发生器失败."
                End If
                MsgBox(tmpCh, MsgBoxStyle.Critical, "Error")
            End If

        Catch ex As Exception
            Cursor = MyCursor
            MsgBox("Read Error!", MsgBoxStyle.Critical, "Error")
            Exit Sub
        Finally
            Cursor = MyCursor
        End Try
    End Sub

    ''' <summary>
    ''' Reads the range over GPIB, LAN or a VISA session, connecting as SendWaveTo3000AFG does, in
    ''' 4,096-point sections whatever SectionLength is passed. vStart advances by each ReadLength
    ''' rather than being recomputed from the section number. It allows 10,000 ms without data and
    ''' smooths the remaining-time display. Otherwise it collects and decodes the bytes like
    ''' ReadWaveFromAFG.
    ''' </summary>
    Sub ReadWaveFromAFG3000(ByRef WaveData() As Double, ByVal StartPoint As Long, ByVal WaveLength As Long, Optional SectionLength As Long = 1048576)
        Dim ii As Long
        Dim jj As Long
        Dim kk As Long
        Dim tmp As Integer
        Dim tmpCh As String
        Dim vTimeSpend As Double
        Dim vTimeRemain As Integer
        Dim ReadData() As Byte
        Dim TryCount As Integer
        Dim ReadSuccess As Boolean
        Dim aaa As Long
        Dim SectionCount As Integer
        Dim cmdString As String = ""
        Dim cmdString1 As String
        Dim cmdString2 As String
        Dim cmdString3 As String
        Dim ReadLength As Long
        Dim vLength As Long
        Dim vStart As Long
        Dim tm1 As Long
        Dim tm2 As Long
        Dim t2 As Long
        Dim vCount As Boolean
        Dim vOutOfCommunication As Boolean
        Dim HasConnected As Boolean
        Dim MyCursor As Cursor
        Dim MyWaveData() As Byte
        Dim ReadOK As Boolean
        Dim zz As Integer
        Dim MyCommandLineArgs() As String
        Dim MyInterface As String
        Dim MyVISAName As String

        MyCursor = Cursor
        aaa = 0
        ReadSuccess = False
        ReadOK = False
        SectionCount = 0
        Dim v0 As Integer
        Dim v1 As Integer
        Dim v2 As Long
        Dim v3 As Long
        Dim v4 As Long
        v0 = 0
        v1 = 0
        v2 = 0
        v3 = 0
        v4 = 0
        Dim vOutOfCommunication1 As Boolean

        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' The section size is fixed here, so 10,000 points are read as 3 sections of 4,096, 4,096
        ' and 1,808 points.
        SectionLength = 4096
        If WaveLength Mod SectionLength <> 0 Then
            SectionCount = Int(WaveLength / SectionLength) + 1
        Else
            SectionCount = Int(WaveLength / SectionLength)
        End If

        ProgressBar2.Maximum = 100
        ProgressBar2.Minimum = 0
        'start get wave points
        Try
            InterruptSend = False
            MyCursor = Cursor
            Cursor = Cursors.WaitCursor

            If mdiMain.languageOK = True Then
                Me.Text = "Reading Progress"
            Else
                Me.Text = "读取进度"
            End If

            lblProgressMsg.Text = ""
            Application.DoEvents()
            ii = 0
            Do Until ((ReadSuccess) Or ii >= 5)
                Try
                    ' Only the three-element form of the command line is honoured here. A lone
                    ' VISA name leaves SelectedInterface and VISA_Name as they were.
                    MyCommandLineArgs = System.Environment.GetCommandLineArgs()
                    If MyCommandLineArgs.Length = 3 Then
                        MyInterface = MyCommandLineArgs(1).ToString
                        MyVISAName = MyCommandLineArgs(2).ToString
                        SelectedInterface = MyInterface
                        VISA_Name = MyVISAName
                    End If

                    Select Case SelectedInterface
                        Case "GPIB"
                            AFG = New NI4882GPIB
                            AFG.primaryaddress = NI4882GPIBDescript
                            CountInitVal = 1
                            AFG.connect()
                            If AFG.connect Then
                                ReadSuccess = True
                                AFG.GpibDevice.SetEndOnEndOfString(False)
                                ' A 10-second I/O timeout applies to GPIB reads.
                                AFG.GpibDevice.IOTimeout = NationalInstruments.NI4882.TimeoutValue.T10s
                                AFG.GpibDevice.SetEndOnWrite(False)
                            Else
                                ReadSuccess = False
                                ii = ii + 1
                            End If
                        Case "LAN"
                            AFG = New VBSOCKET
                            AFG.LanIPAddress = VBSOCKETIP
                            CountInitVal = 1
                            If AFG.connectDevice Then
                                ReadSuccess = True
                                AFG.Disconnect()
                            Else
                                ReadSuccess = False
                                ii = ii + 1
                            End If
                        Case Else
                            If VISA_Name.Contains("ASRL") Then
                                AFG = New VISAASRL
                            ElseIf VISA_Name.Contains("TCPIP") And VISA_Name.Contains("::2268::SOCKET") Then
                                AFG = New VISARAWSOCKET
                            Else
                                Exit Sub
                            End If
                            AFG.portName = VISA_Name
                            CountInitVal = 1
                            If AFG.connect Then
                                ReadSuccess = True
                                ' With SerialTerminationMethod.None, a read on the serial session
                                ' is not ended by a data byte that matches the termination
                                ' character, which matters because the reply is raw binary.
                                AFG.mbSession.ReadTermination = Ivi.Visa.SerialTerminationMethod.None
                            Else
                                ReadSuccess = False
                                ii = ii + 1
                            End If
                    End Select
                Catch ex As Exception
                    ReadSuccess = False
                    AFG.Disconnect()
                    Delay(100)
                    ii = ii + 1
                End Try
            Loop
            If ReadSuccess Then

                ' As on the send path, the LAN probe socket was closed, so a new one is opened
                ' here and used for every section.
                If String.Compare(SelectedInterface, "LAN") = 0 Then
                    If ReadSuccess Then
                        AFG = New VBSOCKET
                        AFG.LanIPAddress = VBSOCKETIP
                        If AFG.connectDevice Then
                            ReadSuccess = True
                        Else
                            ReadSuccess = False
                        End If
                    End If
                End If

                TryCount = 10000
                tm1 = timeGetTime
                vStart = ImportStart
                vCount = False

                jj = 1
                ' Sections run in order until all are read, one stops receiving data, or the
                ' import is cancelled.
                Do Until jj > SectionCount Or vOutOfCommunication Or ImCancel
                    If jj < SectionCount Then
                        ReadLength = SectionLength
                    Else
                        If WaveLength Mod SectionLength = 0 Then
                            ReadLength = SectionLength
                        Else
                            ReadLength = WaveLength - SectionLength * (jj - 1)
                        End If
                    End If
                    AFG.SendCMD(SelectChannel & "DATA:READ " & vStart & "," & ReadLength, vbCrLf)
                    ' vStart moves past the points just requested, so the next section starts
                    ' where this one ended: ImportStart, then + 4,096, then + 8,192.
                    vStart = vStart + ReadLength

                    vCount = False
                    t2 = 0
                    tm2 = timeGetTime
                    Do
                        zz = 0
                        Do
                            ' USB and GPIB reads pass ReadLength to ReadbyBytes, while other
                            ' interfaces read without a length.
                            If String.Compare(SelectedInterface, "USB") = 0 Or String.Compare(SelectedInterface, "GPIB") = 0 Then
                                ReadOK = AFG.ReadbyBytes(ReadData, ReadLength)
                            Else
                                ReadOK = AFG.ReadbyBytes(ReadData)
                            End If
                            zz = zz + 1
                            If Not (Not ReadOK And zz < 5) Then Exit Do
                            AFG.delay(500)
                        Loop
                        aaa = ReadData.Length
                        t2 = t2 + aaa
                        If aaa > 0 Then tm2 = timeGetTime
                        If aaa > 0 And ReadOK Then
                            If IsNothing(MyWaveData) Then
                                ReDim MyWaveData(aaa - 1)
                                ReadData.CopyTo(MyWaveData, 0)
                            Else
                                vLength = UBound(MyWaveData)
                                ReDim Preserve MyWaveData(vLength + aaa)
                                ReadData.CopyTo(MyWaveData, vLength + 1)
                            End If

                            vTimeSpend = MyWaveData.Length / (2 * WaveLength)
                            vTimeRemain = (((timeGetTime - tm1) / (vTimeSpend * 1000)) * (1000 - vTimeSpend * 1000) / 1000)
                            ProgressBar2.Value = vTimeSpend * 100
                            ' A new estimate replaces TryCount outright when it differs by more
                            ' than 50 seconds, and otherwise only lowers it. Starting from 10,000,
                            ' a first estimate of 30 is taken at once, a later 32 is ignored, and
                            ' a later 20 is taken.
                            If vTimeRemain >= 0 Then
                                If Math.Abs(TryCount - vTimeRemain) > 50 Then
                                    TryCount = vTimeRemain
                                Else
                                    If (TryCount > vTimeRemain) Then TryCount = vTimeRemain
                                End If
                            End If
                            If mdiMain.languageOK Then
                                tmpCh = "Evaluating remaining : "
                            Else
                                tmpCh = "预计剩余时间为："
                            End If
                            lblReadProgress.Text = tmpCh & TryCount + 1 & " Sec."
                            AFG.delay(100)
                            If t2 >= ReadLength * 2 Then vCount = True
                        End If
                        ' This reader allows 10,000 ms without incoming bytes before giving up on
                        ' the section.
                        If timeGetTime - tm2 > 10000 Then vOutOfCommunication = True
                        If vCount = False Then
                            AFG.delay(100)
                        End If
                    Loop Until vCount Or vOutOfCommunication Or ImCancel
                    jj = jj + 1
                Loop

                Application.DoEvents()
                'read section finished
                If vOutOfCommunication Then MsgBox("Read Error!", MsgBoxStyle.Critical, "Error")
                ' Decodes the bytes into WaveData the same way ReadWaveFromAFG does, low byte
                ' first.
                If Not IsNothing(MyWaveData) And Not ImCancel And Not vOutOfCommunication Then
                    ReDim WaveData(Int(MyWaveData.Length / 2) - 1)
                    For ii = 0 To UBound(WaveData)
                        WaveData(ii) = BitConverter.ToInt16(MyWaveData, ii * 2)
                    Next
                End If
                ProgressBar2.Value = ProgressBar2.Maximum

                lblReadProgress.Text = "Evaluating remaining : " & 0 & " Sec."
                Application.DoEvents()

            Else
                If mdiMain.languageOK = True Then
                    tmpCh = "Failed to connect to arbitrary function generator."
                Else
                    tmpCh = "连接任意函数发生器失败."
                End If
                MsgBox(tmpCh, MsgBoxStyle.Critical, "Error")
            End If

        Catch ex As Exception
            Cursor = MyCursor
            MsgBox("Read Error!", MsgBoxStyle.Critical, "Error")
            Exit Sub
        Finally
            Cursor = MyCursor
        End Try
    End Sub

    ''' <summary>
    ''' Adds CountInitVal passes to the post-send wait. Only clicks during the wait itself lengthen
    ''' it, because the send routine sets CountDown to CountInitVal when the wait begins.
    ''' </summary>
    Private Sub lblWait_Click(sender As Object, e As EventArgs) Handles lblWait.Click
        CountDown = CountDown + CountInitVal
    End Sub

    ''' <summary>
    ''' Starts a GPIB write of CommandString with BeginWrite. Until OnWriteComplete sets
    ''' WriteCompleted, it polls on the UI thread, estimating progress from the stored SpendPerKB
    ''' rate and updating ProgressBar1 and the remaining-seconds label. splitCount multiplies the
    ''' expected time. Afterwards it stores the measured rate in SpendPerKB and returns True, and
    ''' any exception returns False.
    ''' </summary>
    Public Function SendCMD_Bin_Asynchronous(ByRef CommandString As Byte(), ByVal splitCount As Double) As Boolean
        Dim timeout As Integer = 10000
        Dim s2 As String
        Dim tm2 As Long
        Dim tm3 As Long
        Dim TipValue As Integer
        Dim SpendTime As Double

        Try
            tm2 = timeGetTime
            s2 = ""
            WriteCompleted = False

            'synchronize callbacks, since the state object is only closed after EndWrite,
            'we need synchronization
            AFG.GpibDevice.SynchronizeCallbacks = True
            ' The state object is Nothing, so OnWriteComplete reads AsyncState as 0, and
            ' WriteCompleted is set only from that callback.
            asyncHandle = AFG.GpibDevice.BeginWrite(CommandString, New AsyncCallback(AddressOf OnWriteComplete), Nothing)

            Do While Not (WriteCompleted)
                ' With no stored rate, 2.4 per thousand bytes is assumed.
                If SpendPerKB <= 0 Then SpendPerKB = 2.4
                ' SpendTime is the expected percent done. At 2.4 per thousand bytes, a
                ' 2,000,000-byte cmdByte and splitCount 1, the expected time is 4,800. After 1,200
                ' elapsed that gives 25, and TipValue = 1,200 / 25 × 75 / 1,000 + 1 = 4.6, stored
                ' as 5. timeout starts at 10,000 and the label changes only when the estimate
                ' drops.
                SpendTime = ((timeGetTime - tm2) * 100) / ((SpendPerKB * (cmdByte.Length / 1000)) * splitCount)
                If SpendTime > 0 Then
                    TipValue = (timeGetTime - tm2) / SpendTime * (100 - SpendTime) / 1000 + 1
                    If timeout > TipValue Then
                        timeout = TipValue

                        'Write Remain Time
                        lblProgressMsg.Text = "Evaluating remaining : " & timeout & " Sec."
                    End If

                    If SpendTime < ProgressBar1.Maximum Then
                        ProgressBar1.Value = SpendTime
                    End If
                    Application.DoEvents()
                End If

                ' An interrupt asks AFG to terminate the pending write, and the loop keeps polling
                ' WriteCompleted afterwards.
                If InterruptSend = True Then
                    AFG.Terminate(asyncHandle)
                End If
            Loop
            SendCMD_Bin_Asynchronous = True
            tm3 = timeGetTime - tm2
            ' The measured rate is (elapsed × 1,000) / cmdByte.Length × splitCount. 4,800 for
            ' 2,000,000 bytes at splitCount 1 gives 2.4 again.
            SpendPerKB = (tm3 * 1000) / cmdByte.Length * splitCount

        Catch exn As Exception
            ' A TimeoutException returns False without a message, and other exceptions show their
            ' message first.
            If exn.GetType().Name <> "TimeoutException" Then
                MsgBox(exn.Message)
            End If
            'Return error
            SendCMD_Bin_Asynchronous = False
        End Try
    End Function

    ''' <summary>
    ''' Callback passed to BeginWrite. EndWrite finishes the write and raises any error from it.
    ''' Only when it returns is WriteCompleted set, releasing the polling loop. An error shows the
    ''' last GPIB status and the exception message instead.
    ''' </summary>
    Private Sub OnWriteComplete(ByVal result As System.IAsyncResult)
        Dim status As String
        Dim instrumentInfo As String

        Try
            'obtain the write buffer
            AFG.GpibDevice.EndWrite(result)
            'obtain write count from result
            status = AFG.GpibDevice.LastStatus.ToString()
            instrumentInfo = CInt(result.AsyncState).ToString()
            WriteCompleted = True
        Catch exn As Exception
            MessageBox.Show(AFG.GpibDevice.LastStatus.ToString())
            MessageBox.Show(exn.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stops a running import. The read loops test ImCancel between reads, and once it is True they
    ''' leave the result empty, so btnImport_Click pastes nothing.
    ''' </summary>
    Private Sub btnIMCancel_Click(sender As Object, e As EventArgs) Handles btnIMCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        ImCancel = True
    End Sub

    ''' <summary>
    ''' Reads the chosen range into a local array and pastes it into ActiveForm1 only if a read
    ''' produced data. For the listed SelectAFG values the section size is DefaultPoints on USB
    ''' interfaces and 10,000 otherwise. Every other value uses the 4,096-point reader, whose fixed
    ''' size replaces the argument.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Dim ReadData() As Double
        Dim LiftTime As Long = timeGetTime

        btnImport.Enabled = False
        ImCancel = False

        ImportStart = CLng(nupStartpoint.Value)
        ImportLength = CLng(nupLength.Value)
        Select Case SelectAFG
            Case "AFG-2000/AFG-2100 Series"
                If SelectedInterface.Contains("USB") Then
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, DefaultPoints)
                Else
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, 10000)
                End If
            Case "AFG-2225"
                If SelectedInterface.Contains("USB") Then
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, DefaultPoints)
                Else
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, 10000)
                End If
            Case "MFG-2100_withoutRF"
                If SelectedInterface.Contains("USB") Then
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, DefaultPoints)
                Else
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, 10000)
                End If
            Case "MFG-2100_withRF"
                If SelectedInterface.Contains("USB") Then
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, DefaultPoints)
                Else
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, 10000)
                End If
            Case "MFG-2200_withoutRF"
                If SelectedInterface.Contains("USB") Then
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, DefaultPoints)
                Else
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, 10000)
                End If
            Case "MFG-2200_withRF"
                If SelectedInterface.Contains("USB") Then
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, DefaultPoints)
                Else
                    ReadWaveFromAFG(ReadData, ImportStart, ImportLength, 10000)
                End If
            Case Else
                ReadWaveFromAFG3000(ReadData, ImportStart, ImportLength, DefaultPoints)
        End Select

        ' ReadData stays Nothing after a cancel, a stalled read, an error or a failed connection,
        ' so nothing is pasted in those cases.
        If Not IsNothing(ReadData) Then ActiveForm1.PasteWaveOver(ReadData, True)
        btnImport.Enabled = True
        ' The form closes after a short delay whether or not data was read.
        Delay(500)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Maps the list text to the channel prefix used in commands: CH2 to SOUR2:, RF to RF:, and
    ''' anything else to SOUR1:. The import and send lists write the same shared SelectChannel.
    ''' Nothing happens while it is empty, which keeps instruments with no channel selection
    ''' unprefixed.
    ''' </summary>
    Private Sub ImportChannelComboBoxIndexChanged(sender As Object, e As EventArgs) Handles ImportChannelComboBox.SelectedIndexChanged
        If SelectChannel <> "" Then
            If ImportChannelComboBox.Text = "CH2" Then
                SelectChannel = "SOUR2:"
            ElseIf ImportChannelComboBox.Text = "RF" Then
                SelectChannel = "RF:"
            Else
                SelectChannel = "SOUR1:"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as the import list, so whichever list changed last decides the channel for both
    ''' operations.
    ''' </summary>
    Private Sub SendChannelComboBoxIndexChanged(sender As Object, e As EventArgs) Handles SendChannelComboBox.SelectedIndexChanged
        If SelectChannel <> "" Then
            If SendChannelComboBox.Text = "CH2" Then
                SelectChannel = "SOUR2:"
            ElseIf SendChannelComboBox.Text = "RF" Then
                SelectChannel = "RF:"
            Else
                SelectChannel = "SOUR1:"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps start + length within DefaultPoints by moving the start back. With DefaultPoints 4,096
    ''' and length 1,000, a start of 3,500 becomes 3,096. Assigning Value raises ValueChanged again,
    ''' but the sum then fits, so the nested call changes nothing.
    ''' </summary>
    Private Sub nupStartpoint_ValueChanged(sender As Object, e As EventArgs) Handles nupStartpoint.ValueChanged
        If nupStartpoint.Value + nupLength.Value > DefaultPoints Then
            nupStartpoint.Value = DefaultPoints - nupLength.Value
        End If
    End Sub
    ''' <summary>
    ''' Shortening the length, and moving the insert point back, keeps both start + length and
    ''' insert + length within DefaultPoints.
    ''' </summary>
    Private Sub nupLength_ValueChanged(sender As Object, e As EventArgs) Handles nupLength.ValueChanged
        If nupStartpoint.Value + nupLength.Value > DefaultPoints Then
            nupLength.Value = DefaultPoints - nupStartpoint.Value
        End If
        If nupInsertpoint.Value + nupLength.Value > DefaultPoints Then
            nupInsertpoint.Value = DefaultPoints - nupLength.Value
        End If
    End Sub
    ''' <summary>
    ''' Moves the insert point back so insert + length stays within DefaultPoints.
    ''' </summary>
    Private Sub nupInsertpoint_ValueChanged(sender As Object, e As EventArgs) Handles nupInsertpoint.ValueChanged
        If nupInsertpoint.Value + nupLength.Value > DefaultPoints Then
            nupInsertpoint.Value = DefaultPoints - nupLength.Value
        End If
    End Sub
    ''' <summary>
    ''' Moves the send start back so the send range ends within DefaultPoints.
    ''' </summary>
    Private Sub nupSendStartpoint_ValueChanged(sender As Object, e As EventArgs) Handles nupSendStartpoint.ValueChanged
        If nupSendStartpoint.Value + nupSendLength.Value > DefaultPoints Then
            nupSendStartpoint.Value = DefaultPoints - nupSendLength.Value
        End If
    End Sub

    ''' <summary>
    ''' The send length limits both the source range and the memory address, so after shortening the
    ''' length the address is moved back until address + length fits within DefaultPoints.
    ''' </summary>
    Private Sub nupSendLength_ValueChanged(sender As Object, e As EventArgs) Handles nupSendLength.ValueChanged
        If nupSendStartpoint.Value + nupSendLength.Value > DefaultPoints Then
            nupSendLength.Value = DefaultPoints - nupSendStartpoint.Value
        End If
        If nipSendMemory.Value + nupSendLength.Value > DefaultPoints Then
            nipSendMemory.Value = DefaultPoints - nupSendLength.Value
        End If
    End Sub

    ''' <summary>
    ''' Moves the output start back so the output window ends within DefaultPoints.
    ''' </summary>
    Private Sub nupOutputStartpoint_ValueChanged(sender As Object, e As EventArgs) Handles nupOutputStartpoint.ValueChanged
        If nupOutputStartpoint.Value + nupOutputLength.Value > DefaultPoints Then
            nupOutputStartpoint.Value = DefaultPoints - nupOutputLength.Value
        End If
    End Sub

    ''' <summary>
    ''' Clamps the output length to the room left after the start, then applies a floor of 2 points.
    ''' </summary>
    Private Sub nupOutputLength_ValueChanged(sender As Object, e As EventArgs) Handles nupOutputLength.ValueChanged
        If nupOutputStartpoint.Value + nupOutputLength.Value > DefaultPoints Then
            nupOutputLength.Value = DefaultPoints - nupOutputStartpoint.Value
        End If
        If nupOutputLength.Value < 2 Then nupOutputLength.Value = 2
    End Sub

    ''' <summary>
    ''' Moves the memory address back so the written block ends within DefaultPoints.
    ''' </summary>
    Private Sub nipSendMemory_ValueChanged(sender As Object, e As EventArgs) Handles nipSendMemory.ValueChanged
        If nipSendMemory.Value + nupSendLength.Value > DefaultPoints Then
            nipSendMemory.Value = DefaultPoints - nupSendLength.Value
        End If
    End Sub
End Class
