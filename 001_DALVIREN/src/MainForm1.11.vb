' Two readers load saved test settings into the form's controls. Read_APS_SqdFile parses an XML
' sequence file into a DataSet, checks the header for a model tag, sets the mode and range combos,
' then adds one grid row per step row and writes scaled values into flexSPAR and flexCPAR.
' Read_DALVIREN_SimFile walks a fixed-layout big-endian binary file, folding every chunk into the
' shared FileChecksum through CalCSUM_Reset and CalCSUM, and rejects the file on a type, format or
' checksum mismatch. It then optionally asks the user to confirm, picks one of two stored range
' blocks and fills the six-segment simulation controls. Both return False on rejection and True
' after loading.
Imports System.Math
Imports System.IO
Imports NationalInstruments
Imports System.Xml

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exceptions from XmlReader, ReadXml or CDbl are not caught here and reach the caller. A file
    ''' without the model tag returns False before anything on the form is touched.
    ''' </summary>
    Private Function Read_APS_SqdFile(ByVal FileName As String) As Boolean
        ' read the parameters from SQD file which generated via DFramework by PXI
        Application.DoEvents()

        Dim simXmlReader = XmlReader.Create(FileName, New XmlReaderSettings())
        Dim simXmlDS As DataSet = New DataSet()
        Dim seqStep As Integer 'sequence step number
        Dim fTemp As Double 'temp parameters

        Try
            ' ReadXml infers tables from the XML shape. The code below expects table 0 to be the
            ' header, table 2 the step rows and table 3 per-step waveform rows at the same row
            ' index. The Finally closes the reader even when parsing throws.
            simXmlDS.ReadXml(simXmlReader)
        Finally
            simXmlReader.Close()
        End Try

        ' The check runs before seqClear, so a rejected file leaves the current sequence intact. A
        ' dataset with no tables or no header row throws here instead of returning False.
        If Not simXmlDS.Tables(0).Rows(0)(0).ToString().Contains("APS-1102") Then
            Return False
        End If

        seqClear() 'clear the sequence

        ' setting the APS mode
        If simXmlDS.Tables(0).Rows(0)(1).ToString().Contains("ACDC") Then
            cmbModeSeq.Text = "ACDC-INT"
        ElseIf simXmlDS.Tables(0).Rows(0)(1).ToString().Contains("DC") Then
            cmbModeSeq.Text = "DC-INT"
        Else
            cmbModeSeq.Text = "AC-INT"
        End If

        'setting APS input range
        If simXmlDS.Tables(0).Rows(0)(2).ToString().Contains("V100") Then
            cmbRangeSeq.Text = "(LO) 100"
            cmbRangeSeq.Tag = "100"
        End If
        If simXmlDS.Tables(0).Rows(0)(2).ToString().Contains("V200") Then
            cmbRangeSeq.Text = "(HI) 200"
            cmbRangeSeq.Tag = "200"
        End If

        ' The step count comes from table 2, but table 3 is indexed with the same seqStep, so it
        ' needs at least as many rows or an index exception is raised.
        For seqStep = 0 To simXmlDS.Tables(2).Rows.Count - 1
            ' SeqStepAdd appends one grid row, and step seqStep is then addressed as row seqStep +
            ' 2 (step 0 is row 2).
            SeqStepAdd()
            ' For ACDC-INT both this block and the AC block run, since the text contains both "DC"
            ' and "AC". DC-INT runs only this one, and AC-INT only the next.
            If (InStr(cmbModeSeq.Text, "DC") > 0) Then 'setting DC mode
                ' The file stores the DC value in tenths, so 1234 becomes 123.4.
                fTemp = CDbl(simXmlDS.Tables(3).Rows(seqStep)(5).ToString())
                flexSPAR.Item(seqStep + 2, "aps_dcv") = fTemp / 10
                flexSPAR.Item(seqStep + 2, "aps_dcvbehavior") = simXmlDS.Tables(3).Rows(seqStep)(6).ToString().ToUpper()
            End If
            If (InStr(cmbModeSeq.Text, "AC") > 0) Then 'setting AC mode
                ' Step time is stored in ten-thousandths, so 25000 becomes 2.5. In DC-INT mode
                ' step time and terminal settings are not written at all.
                fTemp = CDbl(simXmlDS.Tables(2).Rows(seqStep)(0))
                flexSPAR.Item(seqStep + 2, "stp_Step_time") = fTemp / 10000
                flexSPAR.Item(seqStep + 2, "stp_term_settings") = simXmlDS.Tables(2).Rows(seqStep)(3).ToString().ToUpper()
                flexSPAR.Item(seqStep + 2, "aps_acv") = simXmlDS.Tables(3).Rows(seqStep)(2).ToString()
                flexSPAR.Item(seqStep + 2, "aps_acvbehavior") = simXmlDS.Tables(3).Rows(seqStep)(4).ToString().ToUpper()
                fTemp = CDbl(simXmlDS.Tables(3).Rows(seqStep)(0).ToString())
                ' Frequency is stored in tenths, so 500 becomes 50.
                flexSPAR.Item(seqStep + 2, "aps_freq") = fTemp / 10
                flexSPAR.Item(seqStep + 2, "aps_freqbehavior") = simXmlDS.Tables(3).Rows(seqStep)(1).ToString().ToUpper()
                flexSPAR.Item(seqStep + 2, "aps_wave") = simXmlDS.Tables(3).Rows(seqStep)(7).ToString().ToUpper()
                flexCPAR.Item(seqStep + 2, "stp_jump_step_num") = simXmlDS.Tables(2).Rows(seqStep)(4).ToString()
                ' Only "FALSE" or "TRUE" after upper-casing set the field; any other text leaves
                ' the value SeqStepAdd put there.
                Select Case (simXmlDS.Tables(2).Rows(seqStep)(5).ToString().ToUpper())
                    Case "FALSE"
                        flexCPAR.Item(seqStep + 2, "stp_jump_behevior") = "OFF"
                    Case "TRUE"
                        flexCPAR.Item(seqStep + 2, "stp_jump_behevior") = "ON"
                End Select
                flexCPAR.Item(seqStep + 2, "stp_jump_count") = simXmlDS.Tables(2).Rows(seqStep)(6).ToString()
                fTemp = CDbl(simXmlDS.Tables(3).Rows(seqStep)(9).ToString())
                ' On-phase is read from table 3 column 9 in tenths; its behaviour is set to ON
                ' whatever the file says.
                flexCPAR.Item(seqStep + 2, "stp_on_phase") = fTemp / 10
                flexCPAR.Item(seqStep + 2, "stp_on_phase_Behevior") = "ON"
                ' Off-phase comes from table 2 rather than table 3, also in tenths, with its
                ' enable flag in column 2.
                fTemp = CDbl(simXmlDS.Tables(2).Rows(seqStep)(1).ToString())
                flexCPAR.Item(seqStep + 2, "stp_off_phase") = fTemp / 10
                Select Case (simXmlDS.Tables(2).Rows(seqStep)(2).ToString().ToUpper())
                    Case "FALSE"
                        flexCPAR.Item(seqStep + 2, "stp_off_phase_Behvior") = "OFF"
                    Case "TRUE"
                        flexCPAR.Item(seqStep + 2, "stp_off_phase_Behvior") = "ON"
                End Select
                flexCPAR.Item(seqStep + 2, "stp_branch1") = simXmlDS.Tables(2).Rows(seqStep)(7).ToString()
                ' Unlike the Select Case blocks, there is no upper-casing here: only the exact
                ' text "false" gives OFF, and any other text, including "False", gives ON.
                flexCPAR.Item(seqStep + 2, "stp_branch1_behavior") = IIf(simXmlDS.Tables(2).Rows(seqStep)(8).ToString() = "false", "OFF", "ON")
                flexCPAR.Item(seqStep + 2, "stp_branch2") = simXmlDS.Tables(2).Rows(seqStep)(9).ToString()
                flexCPAR.Item(seqStep + 2, "stp_branch2_behavior") = IIf(simXmlDS.Tables(2).Rows(seqStep)(10).ToString() = "false", "OFF", "ON")
                ' Sync0 to Sync3 map to the two-letter codes LL, LH, HL and HH; any other value
                ' leaves stp_code unchanged.
                Select Case (simXmlDS.Tables(3).Rows(seqStep)(11).ToString())
                    Case "Sync0"
                        flexCPAR.Item(seqStep + 2, "stp_code") = "LL"
                    Case "Sync1"
                        flexCPAR.Item(seqStep + 2, "stp_code") = "LH"
                    Case "Sync2"
                        flexCPAR.Item(seqStep + 2, "stp_code") = "HL"
                    Case "Sync3"
                        flexCPAR.Item(seqStep + 2, "stp_code") = "HH"
                End Select
            End If

            ' Runs in every mode after the AC block, so for the first step these fixed jump and
            ' branch values replace anything imported. In DC-INT these are the only flexCPAR
            ' fields written.
            If seqStep = 0 Then 'step 1
                flexCPAR.Item(seqStep + 2, "stp_jump_step_num") = "0"
                flexCPAR.Item(seqStep + 2, "stp_jump_behevior") = "OFF"
                flexCPAR.Item(seqStep + 2, "stp_jump_count") = "1"
                flexCPAR.Item(seqStep + 2, "stp_branch1") = "0"
                flexCPAR.Item(seqStep + 2, "stp_branch1_behavior") = "OFF"
                flexCPAR.Item(seqStep + 2, "stp_branch2") = "0"
                flexCPAR.Item(seqStep + 2, "stp_branch2_behavior") = "OFF"
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Query set to False skips the confirmation dialog. Returns False for a blank or missing name
    ''' without a message; after a message for a format or checksum mismatch or for any exception;
    ''' and with no message when the user declines.
    ''' </summary>
    Private Function Read_DALVIREN_SimFile(ByVal FileName As String, Optional ByVal Query As Boolean = True) As Boolean
        Dim stream As FileStream = Nothing
        ' read the parameters from DALVIREN file
        Dim binaryStream As BinaryReader = Nothing 'Open file for reading
        Dim message As String
        Dim message_style = Globalization.NumberStyles.Any
        ' TempByte and TempValue serve as loop indices; TempValue is later reused to select the
        ' range block.
        Dim TempByte As Integer, TempValue As Integer

        If Trim$(FileName) <> "" And My.Computer.FileSystem.FileExists(FileName) Then
            stream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
            binaryStream = New BinaryReader(stream)
            ' The outer Finally closes the stream on every exit from here, including the early
            ' Returns inside.
            Try
                Dim PortCount As UInt16
                Dim MaskValue As UInt16
                Dim TempByteArray As Byte()
                Dim TempType As Short, WaveChan As Short, TempFormat As Short
                Dim NumberOfSegment As Integer, NumSegment As Integer
                Dim RangeSetting As Short
                Dim TempString1(), TempString2() As String
                Dim defsegAO(,) As Int32, defsegvdc(,) As Int32, defsegT(,) As Int32, defsegDuration(,) As Int32, defsegJumpAddr(,) As Int32
                Dim defsegSyncOut_1(,) As Int32, defsegJumpIndex(,) As Int32, defsegActionB0_1(,) As Int32
                Dim defsegmask(,) As UInt32, defsegBranchAddr(,) As Int32
                Dim FileChecksum1 As UInt32, TempFileString As String, TempLong() As Int32
                Try

                    ' FileChecksum is a shared field, not a local. After the reset, every chunk
                    ' read before the stored checksum is folded in in file order, so adding,
                    ' dropping or reordering a read changes the sum and makes every valid file
                    ' fail the check below.
                    CalCSUM_Reset(FileChecksum)
                    ' Header layout is 12, 4, 8 and 24 bytes, then four 2-byte fields and 8 more
                    ' bytes, 64 bytes in all before the segment table.
                    TempByteArray = binaryStream.ReadBytes(12)
                    TempFileString = System.Text.Encoding.UTF8.GetString(TempByteArray)
                    CalCSUM(TempByteArray, FileChecksum)

                    TempByteArray = binaryStream.ReadBytes(4)
                    CalCSUM(TempByteArray, FileChecksum)
                    ' Numbers are stored big-endian. Reversing the bytes suits BitConverter on a
                    ' little-endian host, so bytes 00 00 00 06 read as 6.
                    Array.Reverse(TempByteArray)
                    NumberOfSegment = BitConverter.ToInt32(TempByteArray, 0)

                    TempByteArray = binaryStream.ReadBytes(8)
                    CalCSUM(TempByteArray, FileChecksum)
                    TempFileString = System.Text.Encoding.UTF8.GetString(TempByteArray)

                    TempByteArray = binaryStream.ReadBytes(24)
                    CalCSUM(TempByteArray, FileChecksum)
                    TempFileString = System.Text.Encoding.UTF8.GetString(TempByteArray)

                    TempByteArray = binaryStream.ReadBytes(2)
                    CalCSUM(TempByteArray, FileChecksum)
                    Array.Reverse(TempByteArray)
                    WaveChan = BitConverter.ToInt16(TempByteArray, 0)

                    TempByteArray = binaryStream.ReadBytes(2)
                    CalCSUM(TempByteArray, FileChecksum)
                    Array.Reverse(TempByteArray)
                    TempType = BitConverter.ToInt16(TempByteArray, 0)

                    TempByteArray = binaryStream.ReadBytes(2)
                    CalCSUM(TempByteArray, FileChecksum)
                    Array.Reverse(TempByteArray)
                    RangeSetting = BitConverter.ToInt16(TempByteArray, 0)

                    TempByteArray = binaryStream.ReadBytes(2)
                    CalCSUM(TempByteArray, FileChecksum)
                    Array.Reverse(TempByteArray)
                    TempFormat = BitConverter.ToInt16(TempByteArray, 0)

                    TempByteArray = binaryStream.ReadBytes(8)
                    CalCSUM(TempByteArray, FileChecksum)

                    ' The table size is fixed at six segments whatever the header count says: 2
                    ' blocks × 6 segments × 10 Int32 fields is 480 bytes.
                    NumSegment = 6
                    ReDim defsegmask(1, NumSegment - 1),
                        defsegAO(1, NumSegment - 1),
                        defsegT(1, NumSegment - 1),
                        defsegSyncOut_1(1, NumSegment - 1),
                        defsegJumpAddr(1, NumSegment - 1),
                        defsegvdc(1, NumSegment - 1),
                        defsegDuration(1, NumSegment - 1),
                        defsegJumpIndex(1, NumSegment - 1),
                        defsegBranchAddr(1, NumSegment - 1),
                        defsegActionB0_1(1, NumSegment - 1)

                    ' Each segment's ten fields are read in a fixed order (mask, AO, T, SyncOut_1,
                    ' JumpAddr, vdc, Duration, JumpIndex, BranchAddr, ActionB0_1), and that order
                    ' must match the file.
                    For TempByte = 0 To 1   'LO 100/HI 200

                        For TempValue = 0 To NumSegment - 1

                            ' At end of file ReadBytes returns fewer than 4 bytes, and
                            ' BitConverter then throws ArgumentException, which the Catch below
                            ' turns into a False return.
                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegmask(TempByte, TempValue) = BitConverter.ToUInt32(TempByteArray, 0)

                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegAO(TempByte, TempValue) = BitConverter.ToInt32(TempByteArray, 0)

                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegT(TempByte, TempValue) = BitConverter.ToInt32(TempByteArray, 0)

                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegSyncOut_1(TempByte, TempValue) = BitConverter.ToInt32(TempByteArray, 0)

                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegJumpAddr(TempByte, TempValue) = BitConverter.ToInt32(TempByteArray, 0)

                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegvdc(TempByte, TempValue) = BitConverter.ToInt32(TempByteArray, 0)

                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegDuration(TempByte, TempValue) = BitConverter.ToInt32(TempByteArray, 0)

                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegJumpIndex(TempByte, TempValue) = BitConverter.ToInt32(TempByteArray, 0)

                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegBranchAddr(TempByte, TempValue) = BitConverter.ToInt32(TempByteArray, 0)

                            TempByteArray = binaryStream.ReadBytes(4)
                            CalCSUM(TempByteArray, FileChecksum)
                            Array.Reverse(TempByteArray)
                            defsegActionB0_1(TempByte, TempValue) = BitConverter.ToInt32(TempByteArray, 0)

                        Next TempValue
                    Next TempByte

                    TempByteArray = binaryStream.ReadBytes(2)   '2B0: Spare for alignment purposes 
                    CalCSUM(TempByteArray, FileChecksum)
                    Array.Reverse(TempByteArray)
                    PortCount = BitConverter.ToUInt16(TempByteArray, 0)

                    TempByteArray = binaryStream.ReadBytes(2)
                    CalCSUM(TempByteArray, FileChecksum)
                    Array.Reverse(TempByteArray)
                    ' MaskValue picks which of the two range blocks is loaded into the controls.
                    MaskValue = BitConverter.ToUInt16(TempByteArray, 0)

                    ReDim TempLong(6)
                    ' These seven trailing words are read so that they enter the checksum before
                    ' the stored value.
                    For TempValue = 0 To 6
                        TempByteArray = binaryStream.ReadBytes(4)
                        CalCSUM(TempByteArray, FileChecksum)
                        Array.Reverse(TempByteArray)
                        TempLong(TempValue) = BitConverter.ToInt32(TempByteArray, 0)
                    Next TempValue

                    ' The stored checksum is read without CalCSUM, so it is not part of its own
                    ' sum.
                    TempByteArray = binaryStream.ReadBytes(4)
                    Array.Reverse(TempByteArray)
                    FileChecksum1 = BitConverter.ToUInt32(TempByteArray, 0)

                    ' Or evaluates all three conditions. The file must have type 2, format 3 and a
                    ' matching checksum.
                    If (TempType <> 2) Or _
                        (FileChecksum1 <> FileChecksum) Or _
                        (TempFormat <> 3) Then
                        ' languageOK selects English or Chinese for the message.
                        If languageOK Then
                            message = "File format error!"
                        Else
                            message = "文件格式错误！"
                        End If
                        MsgBox(message)
                        binaryStream.Close()
                        stream.Close()
                        Return False
                    End If

                    ' Declining returns before any simulation control is changed; the outer
                    ' Finally still closes the stream.
                    If Query Then
                        If MsgBoxResult.Yes = MsgBox("Will Clear all Simulate Setting?", MsgBoxStyle.YesNo) Then
                            lblOutputModeSim.BackColor = Color.White
                            SetSimulationEdit(Not Switch1.Value)
                        Else
                            Return False
                        End If
                    End If

                    lblOutputModeSim.Text = "ACDC-INT"
                    ' 0 selects the HI block (index 1) and 1 selects the LO block (index 0). For
                    ' any other value TempValue is still 7 from the loop above, so defsegAO(7, 0)
                    ' throws, the range combo stays unchanged and the Catch returns False.
                    Select Case MaskValue

                        Case 0
                            cmbRangeSeq.Text = "(HI) 200"
                            cmbRangeSeq.Tag = "200"
                            TempValue = 1

                        Case 1

                            cmbRangeSeq.Text = "(LO) 100"
                            cmbRangeSeq.Tag = "100"
                            TempValue = 0

                    End Select

                    ' BranchAddr values 0 to 3 index LL, LH, HL and HH. A value outside that range
                    ' throws and ends in the Catch.
                    TempString1 = {"LL", "LH", "HL", "HH"}
                    TempString2 = {"OFF", "ON"}

                    '初始段
                    Init_Volt_sim.Value = defsegAO(TempValue, 0) / 10
                    Init_Freq_sim.Value = defsegT(TempValue, 0) / 100
                    ' Bit 0 of a segment's mask enables on-phase and bit 1 (after a right shift of
                    ' 1) enables off-phase. Mask 5, binary 101, checks on-phase but not off-phase.
                    ' vdc holds the on-phase value and Duration the off-phase value, both in
                    ' tenths.
                    If defsegmask(TempValue, 0) And &H1 Then
                        Init_OnPha_EnCheckBox_sim.Checked = True
                    Else
                        Init_OnPha_EnCheckBox_sim.Checked = False
                    End If
                    Init_OnPha_sim.Value = defsegvdc(TempValue, 0) / 10
                    If DataBitShiftRight(defsegmask(TempValue, 0), 1) And &H1 Then
                        Init_OffPha_EnCheckBox_sim.Checked = True
                    Else
                        Init_OffPha_EnCheckBox_sim.Checked = False
                    End If
                    Init_OffPha_sim.Value = defsegDuration(TempValue, 0) / 10
                    Init_Code_sim.Text = TempString1(defsegBranchAddr(TempValue, 0))

                    '稳定态1
                    Norm1_Volt_sim.Value = defsegAO(TempValue, 1) / 10
                    ' The last steady segment has no voltage or frequency of its own here; its
                    ' text boxes copy segment 1, so 230 displays as "230.0" and 50 as "50.00".
                    Norm2_Volt_sim.Text = Format$(Norm1_Volt_sim.Value, "###0.0")
                    Norm1_Freq_sim.Value = defsegT(TempValue, 1) / 100
                    Norm2_Freq_sim.Text = Format$(Norm1_Freq_sim.Value, "###0.00")
                    ' JumpAddr holds the segment time in ten-thousandths, so 25000 becomes 2.5.
                    Norm1_Time_sim.Value = defsegJumpAddr(TempValue, 1) / 10000

                    If defsegmask(TempValue, 1) And &H1 Then
                        Norm1_OnPha_EnCheckBox_sim.Checked = True
                    Else
                        Norm1_OnPha_EnCheckBox_sim.Checked = False
                    End If

                    Norm1_OnPha_sim.Value = defsegvdc(TempValue, 1) / 10

                    If DataBitShiftRight(defsegmask(TempValue, 1), 1) And &H1 Then
                        Norm1_OffPha_EnCheckBox_sim.Checked = True
                    Else
                        Norm1_OffPha_EnCheckBox_sim.Checked = False
                    End If

                    Norm1_OffPha_sim.Value = defsegDuration(TempValue, 1) / 10
                    Norm1_Code_sim.Text = TempString1(defsegBranchAddr(TempValue, 1))

                    '过渡1
                    Trans1_Time_sim.Value = defsegJumpAddr(TempValue, 2) / 10000
                    Trans1_Code_sim.Text = TempString1(defsegBranchAddr(TempValue, 2))

                    '异常
                    Abnorm_Volt_sim.Value = defsegAO(TempValue, 3) / 10
                    Abnorm_Freq_sim.Value = defsegT(TempValue, 3) / 100
                    Abnorm_Time_sim.Value = defsegJumpAddr(TempValue, 3) / 10000

                    If defsegmask(TempValue, 3) And &H1 Then
                        Abnorm_OnPha_EnCheckBox_sim.Checked = True
                    Else
                        Abnorm_OnPha_EnCheckBox_sim.Checked = False
                    End If

                    Abnorm_OnPha_sim.Value = defsegvdc(TempValue, 3) / 10

                    If DataBitShiftRight(defsegmask(TempValue, 3), 1) And &H1 Then
                        Abnorm_OffPha_EnCheckBox_sim.Checked = True
                    Else
                        Abnorm_OffPha_EnCheckBox_sim.Checked = False
                    End If

                    Abnorm_OffPha_sim.Value = defsegDuration(TempValue, 3) / 10
                    Abnorm_Code_sim.Text = TempString1(defsegBranchAddr(TempValue, 3))

                    '过渡2
                    Trans2_Time_sim.Value = defsegJumpAddr(TempValue, 4) / 10000
                    Trans2_Code_sim.Text = TempString1(defsegBranchAddr(TempValue, 4))

                    '稳定态2
                    Norm2_Time_sim.Value = defsegJumpAddr(TempValue, 5) / 10000

                    If defsegmask(TempValue, 5) And &H1 Then
                        Norm2_OnPha_EnCheckBox_sim.Checked = True
                    Else
                        Norm2_OnPha_EnCheckBox_sim.Checked = False
                    End If

                    Norm2_OnPha_sim.Value = defsegvdc(TempValue, 5) / 10

                    If DataBitShiftRight(defsegmask(TempValue, 5), 1) And &H1 Then
                        Norm2_OffPha_EnCheckBox_sim.Checked = True
                    Else
                        Norm2_OffPha_EnCheckBox_sim.Checked = False
                    End If

                    Norm2_OffPha_sim.Value = defsegDuration(TempValue, 5) / 10
                    Norm2_Code_sim.Text = TempString1(defsegBranchAddr(TempValue, 5))

                    ' Bit 2 of the last segment's mask drives the repeat checkbox; with mask 5 it
                    ' is set.
                    If DataBitShiftRight(defsegmask(TempValue, 5), 2) And &H1 Then
                        chkRepeat.Checked = True
                    Else
                        chkRepeat.Checked = False
                    End If

                    ' JumpIndex of the last segment supplies the repeat count.
                    Repeat_sim.Text = defsegJumpIndex(TempValue, 5).ToString
                    ' Closed here on success; the outer Finally closes the stream again, and a
                    ' second Close on a FileStream has no effect.
                    binaryStream.Close() 'Close binary file
                    stream.Close()
                Catch ex As Exception
                    ' Short reads, bad indices and control errors all end here: the full exception
                    ' text is shown and the load reports failure, although controls set before the
                    ' error keep their new values.
                    MsgBox(ex.ToString)
                    Return False
                End Try

            Finally
                If Not stream Is Nothing Then
                    stream.Close()
                End If
            End Try
        Else
            ' A blank or nonexistent file name fails silently, with no message.
            Return False
        End If

        Return True
    End Function

End Class
