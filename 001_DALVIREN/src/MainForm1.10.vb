' Turns the form's current output settings into a fixed-layout binary setup file: a 64-byte
' header, a setup block from offset 64 to 880, and a trailing checksum. Values come from controls
' on this form and from the oMisc form. Combo texts are turned into list indexes, and numbers are
' scaled to integers and stored most-significant byte first. Most fields are stored as several
' identical copies. The order of calls matters: the shared FileChecksum is reset first, each
' checksummed field goes through CalCSUM in write order, and the checksum itself is written last.
Imports NationalInstruments.Visa
Imports NationalInstruments.UI
Imports System.IO

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form


#Region "Readin 75T File"
#Region "Save DALVIREN Setup as *.SET"

    ''' <summary>
    ''' Returns True after the finished temp file has been copied to FileName. Returns False after
    ''' showing the exception text. Explicit Seek calls pin the header fields to offsets 0, 12, 16,
    ''' 24 and 48, so an over-long name that is skipped does not shift anything after it.
    ''' </summary>
    Private Function Save_DALVIREN_SetFile(ByVal FileName As String) As Boolean
        ' The data is written to a temporary file, opened inside the Try, and copied over
        ' FileName only when every field has been written. A failure shows the message box and
        ' leaves any existing file as it was.
        Dim TempName As String = Nothing
        ' Starts as Nothing so the Finally block can tell whether the stream was ever opened.
        Dim fs As System.IO.FileStream = Nothing
        Dim bw As BinaryWriter
        Dim style As System.Globalization.NumberStyles = System.Globalization.NumberStyles.Any
        Dim i As UInt32
        Dim j As Integer    'General FOR LOOP
        Dim tmpOutputRange As Byte

        ' Called before the Try, so an exception here goes to the caller with no message box, and
        ' no temp file exists yet.
        oMisc.frmMisc_Query()
        Try
            ' GetTempFileName creates an empty file. Setting TempName before the stream is opened
            ' lets the Finally block delete it even if opening fails.
            TempName = System.IO.Path.GetTempFileName()
            fs = New System.IO.FileStream(TempName, System.IO.FileMode.Create)
            bw = New BinaryWriter(fs)
            Dim fptr As Long

            '--------------------------DALVIREN NAME & LENGTH---------------------------------
            Dim TmpBuffer() As Byte
            ' FileChecksum is not a local, so without this reset the total from an earlier save
            ' would carry into this one. It must run before the first CalCSUM.
            CalCSUM_Reset(FileChecksum)
            '--------------------------File Header --------------------------------------
            'FileName(12bytes)Length(4bytes)SetupType(8bytes,SET/SEQ)FileName(24bytes)
            '...................FileName (12bytes)......................................
            TmpBuffer = System.Text.Encoding.ASCII.GetBytes(oConn.ModelNameComboBox.Text.ToString)
            ' A model name longer than 12 bytes is left out entirely rather than cut, and it then
            ' does not enter the checksum. Either way, the Seek below puts the length field at
            ' offset 12.
            If TmpBuffer.Length <= 12 Then     'check max filename length
                CalCSUM(TmpBuffer, FileChecksum)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If
            '-------------------------file length 880+4 bytes --- file size ---------------
            bw.Seek(12, SeekOrigin.Begin)
            ' 880 is the offset where the checksum starts once the setup block ends; the 4 is
            ' added on top of it.
            Dim setFileLen As Integer = 880 + 4
            TmpBuffer = BitConverter.GetBytes(setFileLen)
            ' Here and in the other header fields the bytes reach CalCSUM before Array.Reverse. In
            ' the setup block's multi-byte fields they reach it after the reversal, so a
            ' byte-order-sensitive checksum would treat the two groups differently.
            CalCSUM(TmpBuffer, FileChecksum)
            ' On a little-endian host, BitConverter gives the low byte first, and reversing stores
            ' it high byte first: 884 = 0x374 is written as 00 00 03 74.
            Array.Reverse(TmpBuffer)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            '-------------------------SetupType (8 bytes)  SET---------------------------
            Dim SetupTypeStr As String = "SET"
            TmpBuffer = System.Text.Encoding.ASCII.GetBytes(SetupTypeStr)
            If TmpBuffer.Length = 3 Then
                CalCSUM(TmpBuffer, FileChecksum)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                ' The 3 bytes of "SET" plus 5 skipped bytes fill the 8-byte setup-type field, so
                ' the next field starts at offset 24.
                bw.Seek(5, SeekOrigin.Current)
            End If
            '------------------------- Script/Sequence (24 bytes) --------------------------
            Dim TmpStr As String = System.IO.Path.GetFileNameWithoutExtension(FileName)
            TmpBuffer = System.Text.Encoding.ASCII.GetBytes(TmpStr)
            ' Records offset 24, the start of the 24-byte script-name field, so the Seek below can
            ' land on offset 48 whatever was written.
            fptr = bw.Seek(0, SeekOrigin.Current)
            ' Only names of at most 20 bytes are written; a longer name leaves the field unwritten
            ' and out of the checksum.
            If TmpBuffer.Length <= 20 Then
                CalCSUM(TmpBuffer, FileChecksum)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If
            bw.Seek(fptr + 24, SeekOrigin.Begin)
            '--------------------------Total Memory Length 1030 bytes---------------------
            Dim TotalMemLength As Short = 1030
            ' The Short gives two bytes; 1030 = 0x0406 is stored as 04 06 after the reversal.
            TmpBuffer = BitConverter.GetBytes(TotalMemLength)
            CalCSUM(TmpBuffer, FileChecksum)
            Array.Reverse(TmpBuffer)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            'Ending Position Number (2 bytes)
            Dim EndPositionUNumber As Short = 0
            TmpBuffer = BitConverter.GetBytes(EndPositionUNumber)
            CalCSUM(TmpBuffer, FileChecksum)
            Array.Reverse(TmpBuffer)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            'Output Memory Number (2 bytes)
            Dim TmpUMemryNo As Short = 0
            TmpBuffer = BitConverter.GetBytes(TmpUMemryNo)
            CalCSUM(TmpBuffer, FileChecksum)
            Array.Reverse(TmpBuffer)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            'For Reserved/IPK Limit/IRMS Limit Setting (2 bytes)
            Dim IpkRmsLimitVal As Short = 2
            TmpBuffer = BitConverter.GetBytes(IpkRmsLimitVal)
            CalCSUM(TmpBuffer, FileChecksum)
            Array.Reverse(TmpBuffer)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            'for reserved (8bytes)
            ReDim TmpBuffer(7)
            ' The eight reserved bytes go in without CalCSUM and end the header at offset 64,
            ' where setup memory begins.
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            '-----------------Setup Memory---------------------------------
            '........................MODE(1 bytes).......................
            Dim ModeStr As String = "ACDC-INT|AC-INT|DC-INT|ACDC-EXT|AC-EXT|ACDC-ADD|AC-ADD|ACDC-Sync|AC-Sync"
            Dim ModeBuffer() As String = ModeStr.Split(New [Char]() {"|"c})
            ' A mode text not in the list makes IndexOf return -1. Converting that to Byte
            ' overflows under VB's default checking, so the save ends in the Catch and returns
            ' False.
            Dim ModeIdx As Byte = Array.IndexOf(ModeBuffer, cmbMode.Text.ToString)
            ' TmpBuffer still holds the 8 reserved bytes here, and the single-byte fields below
            ' write TmpBuffer.Length bytes, so it must be cut back to one element.
            ReDim TmpBuffer(0)
            TmpBuffer(0) = ModeIdx
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, 1)
            '........................waveform(1 bytes).................
            Dim ForStr As String = "ARB1|ARB2|ARB3|ARB4|ARB5|ARB6|ARB7|ARB8|ARB9|ARB10|ARB11|ARB12|ARB13|ARB14|ARB15|ARB16|SIN|SQU|TRI"
            Dim ForBuf() As String = ForStr.Split(New [Char]() {"|"c})
            ' Positions are ARB1 to ARB16 as 0 to 15, SIN as 16, SQU as 17 and TRI as 18. The
            ' voltage blocks test for 17 and 18, so reordering this list changes which block is
            ' filled.
            Dim ForIdx As Integer = Array.IndexOf(ForBuf, cmbWaveform.Text)
            TmpBuffer(0) = CByte(ForIdx)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            'Irms Enable (1 byte)
            Dim IRMS_Enable As Byte = IIf(chkIRMS_LimitEnable.Checked, 1, 0)
            TmpBuffer(0) = IRMS_Enable
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            'Ipk Enable (1 byte)
            Dim IPK_Enable As Byte = IIf(chkIPK_LimitEnable.Checked, 1, 0)
            TmpBuffer(0) = IPK_Enable
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            'Output Range (9 bytes)
            Dim TmpOutputRangeArray(8) As Byte
            ' If none of the three buttons is checked, tmpOutputRange keeps its default 0, the
            ' same code as the 100 range.
            If rdoOutRange100.Checked = True Then
                tmpOutputRange = 0
            ElseIf rdoOutRange200.Checked = True Then
                tmpOutputRange = 1
            ElseIf rdoOutRangeAuto.Checked = True Then
                tmpOutputRange = 2
            End If
            ' The single range code is repeated into all nine bytes of the field.
            For j = 0 To 8
                TmpOutputRangeArray(j) = tmpOutputRange
            Next
            CalCSUM(TmpOutputRangeArray, FileChecksum)
            bw.Write(TmpOutputRangeArray, 0, TmpOutputRangeArray.Length)

            '........................Control SIG.....................
            If cmbSIG.Enabled = True Then
                Dim SIGStr As String = "LINE|EXT"
                Dim SIGBuf() As String = SIGStr.Split(New [Char]() {"|"c})
                Dim SIGIndx As Byte = Array.IndexOf(SIGBuf, cmbSIG.Text.ToString)
                Dim TmpOSIGByte(3) As Byte
                For j = 0 To 3
                    TmpOSIGByte(j) = SIGIndx
                Next
                CalCSUM(TmpOSIGByte, FileChecksum)
                bw.Write(TmpOSIGByte, 0, TmpOSIGByte.Length)
            Else
                ' This branch leaves TmpBuffer four bytes long, which is why it is cut back to one
                ' element before the ramp-mode byte.
                ReDim TmpBuffer(3)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If
            '........................PHASE ON(6 bytes).................
            Dim PhsOnEnInt As Byte = IIf(CheckOnPhase.Checked = True, 1, 0)
            Dim PhaseOnArray(5) As Byte
            For j = 0 To 5
                PhaseOnArray(j) = PhsOnEnInt
            Next
            CalCSUM(PhaseOnArray, FileChecksum)
            bw.Write(PhaseOnArray, 0, PhaseOnArray.Length)
            '........................PHASE OFF(6 bytes)................
            Dim PhsOffEnInt As Byte = IIf(CheckOffPhase.Checked = True, 1, 0)
            Dim PhaseOffArray(5) As Byte
            For j = 0 To 5
                PhaseOffArray(j) = PhsOffEnInt
            Next
            CalCSUM(PhaseOffArray, FileChecksum)
            bw.Write(PhaseOffArray, 0, PhaseOffArray.Length)
            '........................RAMP MODE(1 bytes)................
            Dim RampMdStr As Byte = IIf(SwitchInit.Value = True, 0, 1)

            ' Needed because the SIG-disabled branch may have left TmpBuffer four bytes long,
            ' which would make each single-byte field below write four bytes.
            ReDim TmpBuffer(0)
            TmpBuffer(0) = CByte(RampMdStr)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            '........................Output Polarity (1 bytes)...........
            Dim ComboBox1Str As String = "OFF|ON|SEQ|SIM"
            Dim ComboBox1Tmp() As String = ComboBox1Str.Split(New [Char]() {"|"c})
            ' As with the mode, text missing from the list gives -1, and the Byte conversion
            ' throws into the Catch.
            Dim ComboBox1Idx As Byte = Array.IndexOf(ComboBox1Tmp, oMisc.ComboBox1.Text.ToString)
            TmpBuffer(0) = CByte(ComboBox1Idx)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            '........................Control Polar(1 bytes)..............
            Dim ComboBox2Idx As Byte = oMisc.ComboBox2.SelectedIndex
            TmpBuffer(0) = CByte(ComboBox2Idx)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            '........................Rmt SENSING(1 bytes)................
            Dim RmtSensingVal As Byte = IIf(chkRmtSensing.Checked = True, 1, 0)
            TmpBuffer(0) = CByte(RmtSensingVal)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            '........................Feedback(1 bytes)..................
            Dim rmsfbkVal As Byte
            ' 0 only when RadioSelwTime is checked and RadioSelwSlop is not. Neither checked, or
            ' both checked, gives 1.
            If RadioSelwTime.Checked And Not RadioSelwSlop.Checked Then
                rmsfbkVal = 0
            Else
                rmsfbkVal = 1
            End If
            TmpBuffer(0) = CByte(rmsfbkVal)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            '........................Output Terminal(1 bytes)............
            Dim ComboBox3Idx As Byte = oMisc.ComboBox3.SelectedIndex
            TmpBuffer(0) = CByte(ComboBox3Idx)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            '........................Output NFB(1 byte)..................
            Dim ComboBox4Idx As Byte = oMisc.ComboBox4.SelectedIndex
            TmpBuffer(0) = CByte(ComboBox4Idx)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            '........................ISO(1 byte)........................
            Dim ComboBox5Idx As Byte = oMisc.ComboBox5.SelectedIndex
            TmpBuffer(0) = CByte(ComboBox5Idx)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)


            'Measurement 
            '........................Measurement 1(1 bytes)..............
            TmpBuffer(0) = CByte(oMisc.Meas1ComboBox.SelectedIndex)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            '........................Measurement 2(1 bytes)..............
            TmpBuffer(0) = CByte(oMisc.Meas2ComboBox.SelectedIndex)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            '........................Measurement 3(1 bytes)..............
            TmpBuffer(0) = CByte(oMisc.Meas3ComboBox.SelectedIndex)
            CalCSUM(TmpBuffer, FileChecksum)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            '........................reserved byte(24 bytes).............
            ReDim TmpBuffer(23)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            'Ending Voltage (48 bytes)
            Dim tmpVoltMemVal As UInt32
            ' For SQU, TRI, or SwitchInit False, the set voltage goes into this ending block and
            ' the starting block at offset 400 is zeroed. Otherwise it is the reverse, so exactly
            ' one of the two holds the voltage.
            If ForIdx = 17 Or ForIdx = 18 Then 'The waveform name Is TRI Or SQU
                For j = 0 To 11
                    ' Voltage is scaled by 10: 115.5 V becomes 1155 = 0x483, stored as 00 00 04
                    ' 83. A negative product cannot fit UInt32, so it throws into the Catch.
                    tmpVoltMemVal = rangeOutputSetVolt.Value * 10
                    TmpBuffer = BitConverter.GetBytes(tmpVoltMemVal)
                    Array.Reverse(TmpBuffer)
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            ElseIf SwitchInit.Value = False Then
                For j = 0 To 11
                    tmpVoltMemVal = rangeOutputSetVolt.Value * 10
                    TmpBuffer = BitConverter.GetBytes(tmpVoltMemVal)
                    Array.Reverse(TmpBuffer)
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ' The zero-filled alternative is not checksummed, unlike the 48 value bytes it
                ' replaces.
                ReDim TmpBuffer(47)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If

            'DCV 
            If rangeOutputSetVoltDCV.Enabled = True Then
                ' Filled whenever the DCV control is enabled, regardless of SwitchInit. The DCV
                ' memory block at offset 448 also requires SwitchInit True.
                Dim tmpVoltDCVMemVal As UInt32 = rangeOutputSetVoltDCV.Value * 10
                TmpBuffer = BitConverter.GetBytes(tmpVoltDCVMemVal)
                Array.Reverse(TmpBuffer)
                For j = 0 To 7
                    ' CalCSUM runs once per copy, so the checksum covers all eight identical
                    ' 4-byte values, as in the other repeated fields.
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(31)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If


            'Vrms Hi Limit (8 bytes)
            If SwitchInit.Value = True Then
                ReDim TmpBuffer(7)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            Else
                ' The UInt32 i is used here only, holding the scaled rangeVoltRms value.
                i = rangeVoltRms.Value * 10
                TmpBuffer = BitConverter.GetBytes(i)
                Array.Reverse(TmpBuffer)
                For j = 0 To 1
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            End If
            'VPK Hi Limit(8 bytes)
            If rangeVoltVpkHigh.Enabled = True Then
                ' Declared Integer rather than UInt32, so a negative limit is stored in two's
                ' complement instead of throwing.
                Dim tmpVPKHiLimit As Integer = rangeVoltVpkHigh.Value * 10
                TmpBuffer = BitConverter.GetBytes(tmpVPKHiLimit)
                Array.Reverse(TmpBuffer)
                For j = 0 To 1
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(7)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If

            'VPK Lo Limit (8 bytes)
            If rangeVoltVpkLow.Enabled = True Then
                ' Example: -5.0 V becomes -50 = 0xFFFFFFCE, written as FF FF FF CE.
                Dim tmpVPKLoLimit As Integer = rangeVoltVpkLow.Value * 10
                TmpBuffer = BitConverter.GetBytes(tmpVPKLoLimit)
                Array.Reverse(TmpBuffer)
                For j = 0 To 1
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(7)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If

            'Output Frequency (16 bytes)
            If rangeOutputSetFrq.Enabled = True Then
                ' Frequency is scaled by 100: 60.00 Hz becomes 6000 = 0x1770, stored as 00 00 17
                ' 70 in each of four copies.
                Dim tmpFrq As UInt32 = rangeOutputSetFrq.Value * 100
                TmpBuffer = BitConverter.GetBytes(tmpFrq)
                Array.Reverse(TmpBuffer)
                For j = 0 To 3
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(15)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If
            'Freq Hi Limit (8 bytes)
            If rangeFreqHigh.Enabled = True Then
                Dim tmpFrqHiLimit As UInt32 = rangeFreqHigh.Value * 100
                TmpBuffer = BitConverter.GetBytes(tmpFrqHiLimit)
                Array.Reverse(TmpBuffer)
                For j = 0 To 1
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(7)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If
            'Freq Lo Limit (8 bytes)
            If rangeFreqLow.Enabled = True Then
                Dim tmpFrqLoLimit As UInt32 = rangeFreqLow.Value * 100
                TmpBuffer = BitConverter.GetBytes(tmpFrqLoLimit)
                Array.Reverse(TmpBuffer)
                For j = 0 To 1
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(7)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If
            'Irms Hi Limit (16 bytes)
            If rangeCurrentRms.Enabled = True Then
                ' Currents are scaled by 100, so two decimal places survive, against one for
                ' voltages.
                Dim tmpCurrRmsHiLimit As UInt32 = rangeCurrentRms.Value * 100
                TmpBuffer = BitConverter.GetBytes(tmpCurrRmsHiLimit)
                Array.Reverse(TmpBuffer)
                For j = 0 To 3
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(15)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If
            'Ipk Hi Limit (16 bytes)
            If rangeCurrentApkHigh.Enabled = True Then
                Dim tmpCurrIpkHiLimit As Integer = rangeCurrentApkHigh.Value * 100
                TmpBuffer = BitConverter.GetBytes(tmpCurrIpkHiLimit)
                Array.Reverse(TmpBuffer)
                For j = 0 To 3
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(15)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If

            'Ipk Lo Limit (16 bytes)
            If rangeCurrentApkLow.Enabled = True Then
                ' Signed like the Ipk high limit: -10.00 A becomes -1000 = 0xFFFFFC18, written as
                ' FF FF FC 18.
                Dim tmpCurrIpkLoLimit As Integer = rangeCurrentApkLow.Value * 100
                TmpBuffer = BitConverter.GetBytes(tmpCurrIpkLoLimit)
                Array.Reverse(TmpBuffer)
                For j = 0 To 3
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(15)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If

            'Start Phase (24 bytes)
            Dim tmpSttPse As UInt32 = rangeOutputSetStartPhs.Value * 10
            TmpBuffer = BitConverter.GetBytes(tmpSttPse)
            Array.Reverse(TmpBuffer)
            For j = 0 To 5
                CalCSUM(TmpBuffer, FileChecksum)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            Next

            'Stop Phase (24 bytes)
            Dim tmpStpPse As UInt32 = rangeOutputSetStopPhs.Value * 10
            TmpBuffer = BitConverter.GetBytes(tmpStpPse)
            Array.Reverse(TmpBuffer)
            For j = 0 To 5
                CalCSUM(TmpBuffer, FileChecksum)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            Next

            'Gain (32bytes)
            If rangeGain.Enabled = True Then
                ' Gain uses the same ×10 scaling, eight copies, and 32 zero bytes when the control
                ' is disabled.
                Dim dGain As UInt32 = rangeGain.Value * 10
                TmpBuffer = BitConverter.GetBytes(dGain)
                Array.Reverse(TmpBuffer)
                For j = 0 To 7
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(31)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If

            'Vrms Lo Limit (8 bytes)
            If SwitchInit.Value = True Then
                Dim tmpVoltRmsLoLimit As UInt32 = rangeVoltRms.Value * 10
                TmpBuffer = BitConverter.GetBytes(tmpVoltRmsLoLimit)
                Array.Reverse(TmpBuffer)
                For j = 0 To 1
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            Else
                ReDim TmpBuffer(7)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If
            'Starting Voltage (48 bytes)
            Dim tmpVolt As UInt32
            ' Offset 400. Zero in both of the first two cases, which are exactly the cases where
            ' the ending block at offset 128 holds the voltage.
            If ForIdx = 17 Or ForIdx = 18 Then
                ReDim TmpBuffer(47)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            ElseIf SwitchInit.Value = False Then
                ReDim TmpBuffer(47)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            Else
                For j = 0 To 11
                    tmpVolt = rangeOutputSetVolt.Value * 10
                    TmpBuffer = BitConverter.GetBytes(tmpVolt)
                    Array.Reverse(TmpBuffer)
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next
            End If

            'DCV Memory (32bytes)
            If SwitchInit.Value = True And rangeOutputSetVoltDCV.Enabled = True Then
                Dim tmpDCVMem As UInt32 = rangeOutputSetVoltDCV.Value * 10
                TmpBuffer = BitConverter.GetBytes(tmpDCVMem)
                Array.Reverse(TmpBuffer)
                For j = 0 To 7
                    CalCSUM(TmpBuffer, FileChecksum)
                    bw.Write(TmpBuffer, 0, TmpBuffer.Length)
                Next

            Else
                ReDim TmpBuffer(31)
                bw.Write(TmpBuffer, 0, TmpBuffer.Length)
            End If

            '----------------------file 1030 remaining byte(400 bytes)
            ReDim TmpBuffer(399)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            '----------   Total Memory Check  ----------------------------
            TmpBuffer = BitConverter.GetBytes(FileChecksum)
            Array.Reverse(TmpBuffer)
            bw.Write(TmpBuffer, 0, TmpBuffer.Length)

            ' Closing the writer flushes its data into the temp file before the copy; copying
            ' first could leave FileName short.
            bw.Close()
            fs.Close()
            ' Overwrite is True, so an existing file of that name is replaced only at this point,
            ' after every field succeeded.
            System.IO.File.Copy(TempName, FileName, True)
            Return True
        Catch ex As Exception
            ' ex.ToString shows the exception type, message and stack trace. The function then
            ' returns False.
            MsgBox(ex.ToString)
            Save_DALVIREN_SetFile = False
        Finally
            ' After success the stream is already closed and closing again does nothing. After a
            ' failure this releases the temp file so it can be deleted.
            If fs IsNot Nothing Then
                fs.Close()
            End If
            ' Runs on both paths, after the copy on success, so no temp file is left behind.
            If TempName IsNot Nothing Then System.IO.File.Delete(TempName)
        End Try
    End Function
#End Region


#End Region


End Class
