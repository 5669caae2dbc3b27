' Loads a binary settings file into the main form's controls. Read_DALVIREN_SetFile reads a fixed
' layout field by field, stored most significant byte first, and feeds each raw chunk into the
' form-level FileChecksum through CalCSUM. It then checks the running sum against the four bytes
' at the end, along with the model, version and substate fields. Only after those checks pass does
' it copy values to this form and to oMisc's combo boxes. It chooses which array element to show
' by looking up the mode byte's name in smaller mode tables. Any exception is shown in a message
' box and the function returns False.
Imports System.Globalization
Imports System.IO

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

#Region "1. File Parase"

    ''' <summary>
    ''' Returns True only when the whole layout was read, the checks passed and every control
    ''' assignment succeeded. A blank name or a file that does not exist returns False at once with
    ''' no message. Nothing is written back to the file.
    ''' </summary>
    Private Function Read_DALVIREN_SetFile(ByVal FileName As String) As Boolean

        Dim fs As FileStream = Nothing
        Dim br As BinaryReader
        Dim strings As String


        Dim style As NumberStyles = NumberStyles.Any
        ' The And evaluates both sides, so the existence check runs even for a blank name. It only
        ' matters that both are true before the stream is opened.
        If Not (Trim(FileName) = "") And My.Computer.FileSystem.FileExists(FileName) Then
            Try
                fs = New System.IO.FileStream(FileName, FileMode.Open, FileAccess.Read)
                br = New BinaryReader(fs)
                Dim Is_Version As Integer
                Dim Is_ModelNo As Short
                Dim Is_MfgrNo As Short
                Dim is_SubstateNo As Int16
                Dim is_unit As Int16

                Dim Max_LogNo As Int32
                Dim is_ModelName As String
                Dim is_SerialNo As String
                Dim ACDCINT_Volt_DefaultArray As UInt32()
                Dim ACDCINT_Amp_DefaultArray As UInt32()

                Dim DC_Volt_DefaultArray As UInt32()
                Dim DC_Amp_DefaultArray As UInt32()
                Dim Freq_DefaultArray As UInt32()
                Dim StartPhase_Time As UInt32
                Dim Drop_Time As UInt32

                Dim ACDCINT_Volt_LimitArray As UInt32()
                Dim ACDCINT_Amp_LimitArray As UInt32()

                Dim DC_Volt_LimitArray As UInt32()
                Dim DC_Amp_LimitArray As UInt32()

                Dim Freq_High As UInt32
                Dim Freq_Low As UInt32
                Dim Aph_High As UInt32
                Dim Aph_Low As UInt32

                Dim ACDCADD_Volt_LimitArray As UInt32()

                Dim ACDCADD_Amp_LimitArray As UInt32()

                Dim ACDCADD_Freq_High As UInt32
                Dim ACDCADD_Freq_Low As UInt32
                Dim ACDCADD_Aph_High As UInt32
                Dim ACDCADD_Aph_Low As UInt32

                Dim rdback_SPHS_Array_Strt As UInt32()
                Dim rdback_SPHS_Array_Stop As UInt32()

                Dim rdback_Amp_HighArray As UInt32()
                Dim rdback_Amp_LowArray As Int32()
                Dim Curren_VARQ_Array As UInt32()

                Dim sys_Checksum As UInt32

                Dim OutRange_Volt1 As UInt32
                Dim OutRange_Amp1 As UInt32
                Dim is_OutRange As Short
                Dim is_Waveform As Byte
                Dim is_OP_Phase_Ctrl() As Short
                Dim is_OP_Phase() As Short
                Dim is_OP_VsetPoint_Ctrl As Short
                Dim is_OP_VmeasFrom_Ctrl As Byte
                Dim is_OP_AmeasFrom_Ctrl As Byte
                Dim srt_High As String
                Dim srt_Low As String
                Dim srt_Vmeas As String
                Dim srt_Ameas As String
                Dim is_TestMode As Byte
                Dim Is_IPK_Limit As Boolean
                Dim Is_IRMS_Limit As Boolean

                Dim BT_TEMP As Byte()
                Dim is_MiscSel(6) As Byte

                Dim RangeStr As String
                Dim ComboStr As String
                Dim strData As String

                ' FileChecksum is not declared here. It is reset before the first chunk and handed
                ' to CalCSUM with every chunk up to the 400-byte block. The stored sum at the end
                ' is the only part left out.
                CalCSUM_Reset(FileChecksum)
                BT_TEMP = br.ReadBytes(12) 'Read DALVIREN file header
                strings = System.Text.Encoding.UTF8.GetString(BT_TEMP)
                CalCSUM(BT_TEMP, FileChecksum)
                ' Every multi-byte number is passed to CalCSUM before Array.Reverse, so the sum
                ' covers the bytes in file order. The reversal turns the most-significant-first
                ' field into the order BitConverter expects on a little-endian machine. For
                ' example, file bytes 00 00 03 74 read as 884.
                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)

                Array.Reverse(BT_TEMP)
                Is_Version = BitConverter.ToInt32(BT_TEMP, 0)

                BT_TEMP = br.ReadBytes(8)
                CalCSUM(BT_TEMP, FileChecksum)
                is_ModelName = System.Text.Encoding.UTF8.GetString(BT_TEMP)

                BT_TEMP = br.ReadBytes(24)
                CalCSUM(BT_TEMP, FileChecksum)
                is_SerialNo = System.Text.Encoding.UTF8.GetString(BT_TEMP)

                ' Four 16-bit fields follow in this order: unit, model number, maker number,
                ' substate. Only the model number and substate take part in the validity test
                ' further down.
                BT_TEMP = br.ReadBytes(2)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                is_unit = BitConverter.ToInt16(BT_TEMP, 0)
                BT_TEMP = br.ReadBytes(2)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                Is_ModelNo = BitConverter.ToInt16(BT_TEMP, 0)
                BT_TEMP = br.ReadBytes(2)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                Is_MfgrNo = BitConverter.ToInt16(BT_TEMP, 0)
                BT_TEMP = br.ReadBytes(2)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                is_SubstateNo = BitConverter.ToInt16(BT_TEMP, 0)
                ' These eight bytes count toward the checksum, but no value is kept from them.
                ' Skipping them keeps every later offset aligned.
                BT_TEMP = br.ReadBytes(8)
                CalCSUM(BT_TEMP, FileChecksum)
                ' The mode byte indexes the nine-name list below. A value above 8 passes the reads
                ' but throws when cmbMode is set, which ends in the Catch.
                BT_TEMP = br.ReadBytes(1)
                is_OutRange = BT_TEMP(0)
                CalCSUM(BT_TEMP, FileChecksum)
                ComboStr = "ACDC-INT|AC-INT|DC-INT|ACDC-EXT|AC-EXT|ACDC-ADD|AC-ADD|ACDC-Sync|AC-Sync"
                Dim StrModelDefault() As String = ComboStr.Split("|")
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)

                ' Waveform bytes 0 to 15 name ARB1 to ARB16, 16 is SIN, 17 is SQU and 18 is TRI.
                ' The 17 and 18 checks further down refer to SQU and TRI.
                RangeStr = "ARB1|ARB2|ARB3|ARB4|ARB5|ARB6|ARB7|ARB8|ARB9|ARB10|ARB11|ARB12|ARB13|ARB14|ARB15|ARB16|SIN|SQU|TRI" 'ArbNo.1-No.16;SIN,SQU,TRI
                Dim StrWaveFormDefault() As String = RangeStr.Split("|")


                is_Waveform = BT_TEMP(0)
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                ' BitConverter.ToBoolean treats any nonzero byte as True, so only 0 clears the
                ' limit check boxes.
                Is_IRMS_Limit = BitConverter.ToBoolean(BT_TEMP, 0)
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                Is_IPK_Limit = BitConverter.ToBoolean(BT_TEMP, 0)
                ' There is one range code per entry of StrModelDefault; the entry chosen later is
                ' the one at the mode byte. A code other than 0, 1 or 2 leaves that slot unset. No
                ' range branch then matches, and the range radios and values stay as they were.
                Dim strCurrRange(8) As String
                Dim I As Integer
                For I = 0 To 8
                    BT_TEMP = br.ReadBytes(1)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Select Case BT_TEMP(0)
                        Case 0
                            strCurrRange(I) = "100"
                        Case 1
                            strCurrRange(I) = "200"
                        Case 2
                            strCurrRange(I) = "AUTO"
                    End Select
                Next


                ' There are four source bytes, each with 0 for LINE and 1 for EXT. Any other value
                ' leaves the string unset, but the byte is still summed.
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                Select Case BT_TEMP(0)
                    Case 0
                        srt_Vmeas = "LINE"
                    Case 1
                        srt_Vmeas = "EXT"
                End Select
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                Select Case BT_TEMP(0)
                    Case 0
                        srt_Ameas = "LINE"
                    Case 1
                        srt_Ameas = "EXT"
                End Select
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                Select Case BT_TEMP(0)
                    Case 0
                        srt_High = "LINE"
                    Case 1
                        srt_High = "EXT"
                End Select
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                Select Case BT_TEMP(0)
                    Case 0
                        srt_Low = "LINE"
                    Case 1
                        srt_Low = "EXT"
                End Select
                ' The six phase control bytes and the six phase bytes after them line up with the
                ' six names in StrModel. They are read back with the index found there.
                ReDim is_OP_Phase_Ctrl(5)
                For I = 0 To 5
                    BT_TEMP = br.ReadBytes(1)
                    CalCSUM(BT_TEMP, FileChecksum)
                    is_OP_Phase_Ctrl(I) = BT_TEMP(0)
                Next I

                ReDim is_OP_Phase(5)
                For I = 0 To 5
                    BT_TEMP = br.ReadBytes(1)
                    CalCSUM(BT_TEMP, FileChecksum)
                    is_OP_Phase(I) = BT_TEMP(0)
                Next I

                ' A zero here turns SwitchInit on, which inverts the stored sense. SwitchInit is
                ' assigned before the range branches because they read SwitchInit.Value back to
                ' choose between default and limit values.
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_OP_VsetPoint_Ctrl = BT_TEMP(0)
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                ' These selections are held here and copied to the controls only after the
                ' checks below pass.
                is_MiscSel(0) = BT_TEMP(0)
                ' For slots 2 to 6 any nonzero value counts as the second choice. Slots 0 and 1
                ' are used directly as combo box indexes.
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_MiscSel(1) = BT_TEMP(0)

                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_MiscSel(2) = BT_TEMP(0)
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_MiscSel(3) = BT_TEMP(0)
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_MiscSel(4) = BT_TEMP(0)
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_MiscSel(5) = BT_TEMP(0)
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_MiscSel(6) = BT_TEMP(0)

                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_OP_VmeasFrom_Ctrl = BT_TEMP(0)

                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_OP_AmeasFrom_Ctrl = BT_TEMP(0)
                BT_TEMP = br.ReadBytes(1)
                CalCSUM(BT_TEMP, FileChecksum)
                is_TestMode = BT_TEMP(0)
                ' This 24-byte block is summed but not kept.
                BT_TEMP = br.ReadBytes(24)
                CalCSUM(BT_TEMP, FileChecksum)
                ' These six names order the per-mode arrays read next. A mode name is turned into
                ' an index here with Array.IndexOf, so the mode byte and the array index differ.
                ' For example, mode byte 5 is ACDC-ADD, which is index 2 here.
                ComboStr = "ACDC-INT|AC-INT|ACDC-ADD|AC-ADD|ACDC-Sync|AC-Sync"
                Dim StrModel() As String = ComboStr.Split("|")
                ReDim ACDCINT_Volt_DefaultArray(5)
                ReDim ACDCINT_Amp_DefaultArray(5)

                ' Volt and amp values are interleaved per mode, eight bytes per pass, so a pair
                ' must be read together in this order.
                For I = 0 To 5
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    ACDCINT_Volt_DefaultArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    ACDCINT_Amp_DefaultArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next I

                ' This table gives the DC arrays their order. For example, mode byte 2, DC-INT,
                ' maps to index 1 here, while the AC-only modes map to -1.
                ComboStr = "ACDC-INT|DC-INT|ACDC-ADD|ACDC-Sync"
                Dim StrModel1() As String = ComboStr.Split("|")
                ReDim DC_Volt_DefaultArray(3)
                ReDim DC_Amp_DefaultArray(3)

                For I = 0 To 3
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    DC_Volt_DefaultArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    DC_Amp_DefaultArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next
                ' These phase and timing words are read in place to keep the offsets of the later
                ' arrays right and to add them to the checksum. No control takes their values in
                ' this method.
                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                Aph_High = BitConverter.ToUInt32(BT_TEMP, 0)
                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                Aph_Low = BitConverter.ToUInt32(BT_TEMP, 0)

                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                ACDCADD_Aph_High = BitConverter.ToUInt32(BT_TEMP, 0)
                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                ACDCADD_Aph_Low = BitConverter.ToUInt32(BT_TEMP, 0)

                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                StartPhase_Time = BitConverter.ToUInt32(BT_TEMP, 0)

                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                Drop_Time = BitConverter.ToUInt32(BT_TEMP, 0)
                ' This table gives the frequency defaults their order. Sync, EXT and DC modes are
                ' not in it and leave the frequency control alone.
                ComboStr = "ACDC-INT|AC-INT|ACDC-ADD|AC-ADD"
                Dim StrModel00() As String = ComboStr.Split("|")
                ReDim Freq_DefaultArray(3)
                For I = 0 To 3
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    Freq_DefaultArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next
                ' The order on disk is low-range high, ADD high, low-range low, ADD low. It
                ' differs from the order the fields were declared in.
                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                Freq_High = BitConverter.ToUInt32(BT_TEMP, 0)

                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                ACDCADD_Freq_High = BitConverter.ToUInt32(BT_TEMP, 0)

                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                Freq_Low = BitConverter.ToUInt32(BT_TEMP, 0)

                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                ACDCADD_Freq_Low = BitConverter.ToUInt32(BT_TEMP, 0)

                ' Each of these four-entry arrays is indexed by range branch: element 0 for "100",
                ' 1 for "200" and 2 for "AUTO".
                ReDim Curren_VARQ_Array(3)
                For I = 0 To 3
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    Curren_VARQ_Array(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next
                ReDim rdback_Amp_HighArray(3)
                For I = 0 To 3
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    rdback_Amp_HighArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next

                ' The low peak values are signed. For example, bytes FF FF FF 9C give -100, which
                ' is shown as -1.00 after the division by 100.
                ReDim rdback_Amp_LowArray(3)
                For I = 0 To 3
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    rdback_Amp_LowArray(I) = BitConverter.ToInt32(BT_TEMP, 0)
                Next
                ReDim rdback_SPHS_Array_Strt(5)
                For I = 0 To 5
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    rdback_SPHS_Array_Strt(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next
                ReDim rdback_SPHS_Array_Stop(5)
                For I = 0 To 5
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    rdback_SPHS_Array_Stop(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next

                ' The ADD limits and then the INT limits are interleaved in volt/amp pairs like
                ' the defaults. Their position in the stream comes after the phase arrays, not
                ' next to the defaults.
                ReDim ACDCADD_Volt_LimitArray(3)
                ReDim ACDCADD_Amp_LimitArray(3)
                For I = 0 To 3
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    ACDCADD_Volt_LimitArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    ACDCADD_Amp_LimitArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next

                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                OutRange_Volt1 = BitConverter.ToUInt32(BT_TEMP, 0)
                BT_TEMP = br.ReadBytes(4)
                CalCSUM(BT_TEMP, FileChecksum)
                Array.Reverse(BT_TEMP)
                OutRange_Amp1 = BitConverter.ToUInt32(BT_TEMP, 0)

                ReDim ACDCINT_Volt_LimitArray(5)
                ReDim ACDCINT_Amp_LimitArray(5)
                For I = 0 To 5
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    ACDCINT_Volt_LimitArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    ACDCINT_Amp_LimitArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next

                ReDim DC_Volt_LimitArray(3)
                ReDim DC_Amp_LimitArray(3)
                For I = 0 To 3
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    DC_Volt_LimitArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                    BT_TEMP = br.ReadBytes(4)
                    CalCSUM(BT_TEMP, FileChecksum)
                    Array.Reverse(BT_TEMP)
                    DC_Amp_LimitArray(I) = BitConverter.ToUInt32(BT_TEMP, 0)
                Next

                ' This 400-byte block is summed but not kept. It ends the summed part of the file
                ' at offset 880.
                BT_TEMP = br.ReadBytes(400)
                CalCSUM(BT_TEMP, FileChecksum)

                ' The stored sum at offsets 880 to 883 is not passed to CalCSUM, so it is compared
                ' to, never included in, the running sum.
                BT_TEMP = br.ReadBytes(4)
                Array.Reverse(BT_TEMP)
                sys_Checksum = System.BitConverter.ToUInt32(BT_TEMP, 0)
                ' Or evaluates every operand. The file is rejected if the model number is not
                ' zero, the sum differs, the version is not 884 or the substate is below 1. On
                ' rejection nothing on the form has been changed yet.
                If Is_ModelNo <> 0 Or sys_Checksum <> FileChecksum Or Is_Version <> 884 Or is_SubstateNo < 1 Then
                    ' languageOK picks the message language. The same text is shown for any of the
                    ' four failures, so the cause is not reported.
                    If languageOK = True Then strings = "File format error!" Else strings = "文件格式错误！"
                    MsgBox(strings)
                    br.Close()
                    fs.Close()
                    Return False
                End If
                ' Setting SelectedIndex past the item count throws, which ends the read through
                ' the Catch.
                oMisc.ComboBox1.SelectedIndex = is_MiscSel(0)
                oMisc.ComboBox2.SelectedIndex = is_MiscSel(1)
                If is_MiscSel(2) = 0 Then
                    chkRmtSensing.Checked = False
                Else
                    chkRmtSensing.Checked = True
                End If
                If is_MiscSel(3) = 0 Then
                    RadioSelwTime.Checked = True
                    RadioSelwSlop.Checked = False
                Else
                    RadioSelwTime.Checked = False
                    RadioSelwSlop.Checked = True
                End If
                If is_MiscSel(4) = 0 Then
                    oMisc.ComboBox3.SelectedIndex = 0
                Else
                    oMisc.ComboBox3.SelectedIndex = 1
                End If
                If is_MiscSel(5) = 0 Then
                    oMisc.ComboBox4.SelectedIndex = 0
                Else
                    oMisc.ComboBox4.SelectedIndex = 1
                End If
                If is_MiscSel(6) = 0 Then
                    oMisc.ComboBox5.SelectedIndex = 0
                Else
                    oMisc.ComboBox5.SelectedIndex = 1
                End If
                ' SwitchInit must be set before the Select Case below, because the voltage choice
                ' reads SwitchInit.Value back rather than the raw byte.
                If is_OP_VsetPoint_Ctrl = 0 Then

                    SwitchInit.Value = True
                Else
                    SwitchInit.Value = False
                End If
                '''''updata file to screen
                cmbMode.Text = StrModelDefault(is_OutRange)
                ' The raw source and test mode bytes go to oMisc unchanged. Only the shown call
                ' depends on them here.
                oMisc.frmMisc_UpdateMeasItems(is_OP_VmeasFrom_Ctrl, is_OP_AmeasFrom_Ctrl, is_TestMode)

                chkIRMS_LimitEnable.Checked = Is_IRMS_Limit
                chkIPK_LimitEnable.Checked = Is_IPK_Limit

                ' The range code for the current mode picks the branch. For example, mode byte 3
                ' with slot 3 holding 1 takes the "200" branch.
                strData = strCurrRange(is_OutRange)

                Select Case strData
                    Case "100"
                        rdoOutRange100.Checked = True
                        rdoOutRange200.Checked = False
                        rdoOutRangeAuto.Checked = False


                        ' The mode name is looked up in the six-name table to find the array slot.
                        ' A mode missing from it returns -1, and the output voltage and phase
                        ' controls keep their old values.
                        Max_LogNo = System.Array.IndexOf(StrModel, StrModelDefault(is_OutRange))
                        If Max_LogNo <> -1 Then
                            ' For SQU and TRI the default value is used whatever SwitchInit says.
                            ' Otherwise SwitchInit off gives the default and SwitchInit on gives
                            ' the limit. Values are in tenths; for example, 2200 becomes 220.0.
                            If is_Waveform = 17 Or is_Waveform = 18 Then
                                rangeOutputSetVolt.Value = ACDCINT_Volt_DefaultArray(Max_LogNo) / 10.0
                            Else
                                If SwitchInit.Value = False Then
                                    rangeOutputSetVolt.Value = ACDCINT_Volt_DefaultArray(Max_LogNo) / 10.0
                                Else
                                    rangeOutputSetVolt.Value = ACDCINT_Volt_LimitArray(Max_LogNo) / 10.0
                                End If
                            End If
                            ' The Short converts to Boolean, so any nonzero phase byte ticks the
                            ' box.
                            CheckOnPhase.Checked = is_OP_Phase_Ctrl(Max_LogNo)

                            ' Phase angles are stored in tenths. For example, 900 becomes 90.0 and
                            ' 1800 becomes 180.0.
                            rangeOutputSetStartPhs.Value = rdback_SPHS_Array_Strt(Max_LogNo) / 10.0

                            CheckOffPhase.Checked = is_OP_Phase(Max_LogNo)

                            rangeOutputSetStopPhs.Value = rdback_SPHS_Array_Stop(Max_LogNo) / 10.0
                        End If
                        ' The DC volt control is filled only for the four modes in StrModel1. For
                        ' example, DC-INT reads DC_Volt_DefaultArray(1).
                        Max_LogNo = System.Array.IndexOf(StrModel1, StrModelDefault(is_OutRange))
                        If Max_LogNo <> -1 Then
                            rangeOutputSetVoltDCV.Value = DC_Volt_DefaultArray(Max_LogNo) / 10.0
                        End If

                        ' Currents and frequencies are stored in hundredths. For example, 1250
                        ' becomes 12.50 and 6000 becomes 60.00.
                        rangeCurrentRms.Value = Curren_VARQ_Array(0) / 100.0
                        rangeCurrentApkHigh.Value = rdback_Amp_HighArray(0) / 100.0
                        rangeCurrentApkLow.Value = rdback_Amp_LowArray(0) / 100.0

                        rangeFreqLow.Value = Freq_Low / 100.0
                        rangeFreqHigh.Value = Freq_High / 100.0
                    ' This branch takes the output value from the Amp arrays and
                    ' DC_Amp_DefaultArray instead of the Volt arrays. It uses current column 1 and
                    ' the ADD frequency limits.
                    Case "200"
                        rdoOutRange100.Checked = False
                        rdoOutRange200.Checked = True
                        rdoOutRangeAuto.Checked = False

                        Max_LogNo = System.Array.IndexOf(StrModel, StrModelDefault(is_OutRange))
                        If Max_LogNo <> -1 Then
                            If is_Waveform = 17 Or is_Waveform = 18 Then
                                rangeOutputSetVolt.Value = ACDCINT_Amp_DefaultArray(Max_LogNo) / 10.0
                            Else
                                If SwitchInit.Value = False Then
                                    rangeOutputSetVolt.Value = ACDCINT_Amp_DefaultArray(Max_LogNo) / 10.0
                                Else
                                    rangeOutputSetVolt.Value = ACDCINT_Amp_LimitArray(Max_LogNo) / 10.0
                                End If
                            End If


                            CheckOnPhase.Checked = is_OP_Phase_Ctrl(Max_LogNo)

                            rangeOutputSetStartPhs.Value = rdback_SPHS_Array_Strt(Max_LogNo) / 10.0

                            CheckOffPhase.Checked = is_OP_Phase(Max_LogNo)

                            rangeOutputSetStopPhs.Value = rdback_SPHS_Array_Stop(Max_LogNo) / 10.0

                        End If
                        Max_LogNo = System.Array.IndexOf(StrModel1, StrModelDefault(is_OutRange))
                        If Max_LogNo <> -1 Then
                            rangeOutputSetVoltDCV.Value = DC_Amp_DefaultArray(Max_LogNo) / 10.0
                        End If

                        rangeCurrentRms.Value = Curren_VARQ_Array(1) / 100.0
                        rangeCurrentApkHigh.Value = rdback_Amp_HighArray(1) / 100.0
                        rangeCurrentApkLow.Value = rdback_Amp_LowArray(1) / 100.0

                        rangeFreqLow.Value = ACDCADD_Freq_Low / 100.0
                        rangeFreqHigh.Value = ACDCADD_Freq_High / 100.0
                    ' This branch fills the same controls from the same arrays as "200". The only
                    ' difference is current column 2.
                    Case "AUTO"
                        rdoOutRange100.Checked = False
                        rdoOutRange200.Checked = False
                        rdoOutRangeAuto.Checked = True

                        Max_LogNo = System.Array.IndexOf(StrModel, StrModelDefault(is_OutRange))
                        If Max_LogNo <> -1 Then

                            If is_Waveform = 17 Or is_Waveform = 18 Then
                                rangeOutputSetVolt.Value = ACDCINT_Amp_DefaultArray(Max_LogNo) / 10.0
                            Else
                                If SwitchInit.Value = False Then
                                    rangeOutputSetVolt.Value = ACDCINT_Amp_DefaultArray(Max_LogNo) / 10.0
                                Else
                                    rangeOutputSetVolt.Value = ACDCINT_Amp_LimitArray(Max_LogNo) / 10.0
                                End If
                            End If

                            CheckOnPhase.Checked = is_OP_Phase_Ctrl(Max_LogNo)

                            rangeOutputSetStartPhs.Value = rdback_SPHS_Array_Strt(Max_LogNo) / 10.0

                            CheckOffPhase.Checked = is_OP_Phase(Max_LogNo)

                            rangeOutputSetStopPhs.Value = rdback_SPHS_Array_Stop(Max_LogNo) / 10.0
                        End If
                        Max_LogNo = System.Array.IndexOf(StrModel1, StrModelDefault(is_OutRange))
                        If Max_LogNo <> -1 Then
                            rangeOutputSetVoltDCV.Value = DC_Amp_DefaultArray(Max_LogNo) / 10.0
                        End If

                        rangeCurrentRms.Value = Curren_VARQ_Array(2) / 100.0
                        rangeCurrentApkHigh.Value = rdback_Amp_HighArray(2) / 100.0
                        rangeCurrentApkLow.Value = rdback_Amp_LowArray(2) / 100.0

                        rangeFreqLow.Value = ACDCADD_Freq_Low / 100.0
                        rangeFreqHigh.Value = ACDCADD_Freq_High / 100.0


                End Select

                ' This lookup runs whatever the range branch was. For example, AC-ADD (mode byte
                ' 6) maps to index 3, so 5000 gives 50.00.
                Max_LogNo = System.Array.IndexOf(StrModel00, StrModelDefault(is_OutRange))
                If Max_LogNo <> -1 Then
                    rangeOutputSetFrq.Value = Freq_DefaultArray(Max_LogNo) / 100.0
                End If
                ' A waveform byte above 18 throws here, after the other controls have already been
                ' updated, and ends in the Catch.
                cmbWaveform.Text = StrWaveFormDefault(is_Waveform)
                br.Close()
                fs.Close()

            Catch e As Exception
                ' Short reads at end of file fail in BitConverter or on BT_TEMP(0) and end up
                ' here. So do bad indexes and control assignments. The full exception text is
                ' shown and no control change is undone.
                MsgBox(e.ToString)
                Return False
            Finally
                ' Finally runs on every exit, including the Return False paths. Closing a
                ' FileStream that is already closed is allowed, so the earlier Close calls do no
                ' harm.
                If (Not fs Is Nothing) Then
                    fs.Close()
                End If
            End Try
            ' This line is reached only when the Try finished without an exception or an early
            ' return.
            Return True
        Else
            ' A blank name or missing file gives False without a message, unlike a bad file.
            Return False
        End If
    End Function
#End Region

End Class
