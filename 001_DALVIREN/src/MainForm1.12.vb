' Loads a binary sequence file into the two step grids, flexSPAR and flexCPAR, on this form. Every
' multi-byte number in the file is stored most significant byte first, and every byte before the
' 4-byte trailer is fed to CalCSUM. Loading has four stages: read a header, six step tables and a
' settings block; check the trailer against FileChecksum; clear the grids, with confirmation; then
' write one row per step from the table chosen by ModeSelect and RangeSelect. TimerQuery is
' switched off while the grids are filled and switched back on afterwards, also after an
' exception.
Option Explicit On

Imports System
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Text
Imports NationalInstruments.UI.WindowsForms
Imports NationalInstruments.UI
Imports System.IO


Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after the grids are filled. It returns False for a blank or missing file
    ''' name, a failed format check, a refused clear, or any exception, and in those cases it
    ''' enables no grid changes beyond a clear that already happened.
    ''' </summary>
    Private Function Read_DALVIREN_SeqFile(ByVal FileName As String) As Boolean

        Dim StatusText1 As String
        StatusText1 = ""

        Dim m_stream As FileStream = Nothing
        Dim m_reader As BinaryReader = Nothing

        Dim styles As System.Globalization.NumberStyles
        styles = System.Globalization.NumberStyles.Any

        Dim I, J As Integer

        If Not Trim(FileName) = "" And My.Computer.FileSystem.FileExists(FileName) Then

            Try
                ' FileShare.ReadWrite lets the file open even while another process holds it open
                ' for writing.
                m_stream = New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                m_reader = New BinaryReader(m_stream)

                'Reset CheckSum
                Call CalCSUM_Reset(FileChecksum)

                ' Each field is passed to CalCSUM before its bytes are reversed, so the checksum
                ' covers the raw file bytes in file order; only the final 4-byte trailer is left
                ' out.
                Dim Temp2B() As Byte

                Dim PCName1 As String
                Temp2B = m_reader.ReadBytes(12)
                PCName1 = System.Text.Encoding.UTF8.GetString(Temp2B)
                Call CalCSUM(Temp2B, FileChecksum)

                Temp2B = m_reader.ReadBytes(4)
                Call CalCSUM(Temp2B, FileChecksum)
                ' Array.Reverse turns the stored big-endian bytes into the little-endian order
                ' that BitConverter expects on a little-endian machine; the same pattern repeats
                ' for every numeric field.
                Array.Reverse(Temp2B)
                Dim DALVIRENVersion As Integer = BitConverter.ToInt32(Temp2B, 0)

                Temp2B = m_reader.ReadBytes(8)
                Call CalCSUM(Temp2B, FileChecksum)
                Dim PCName As String
                PCName = System.Text.Encoding.UTF8.GetString(Temp2B)

                Temp2B = m_reader.ReadBytes(24)
                Call CalCSUM(Temp2B, FileChecksum)
                Dim SequenceName As String
                SequenceName = System.Text.Encoding.UTF8.GetString(Temp2B)

                Temp2B = m_reader.ReadBytes(2)
                Call CalCSUM(Temp2B, FileChecksum)
                Array.Reverse(Temp2B)
                Dim DALVIRENMode As Short = BitConverter.ToInt16(Temp2B, 0)

                Temp2B = m_reader.ReadBytes(2)
                Call CalCSUM(Temp2B, FileChecksum)
                Array.Reverse(Temp2B)
                Dim SequenceVersion As Short = BitConverter.ToInt16(Temp2B, 0)

                Temp2B = m_reader.ReadBytes(2)
                Call CalCSUM(Temp2B, FileChecksum)
                Array.Reverse(Temp2B)
                Dim ARBVoltageLO As Short = BitConverter.ToInt16(Temp2B, 0)

                Temp2B = m_reader.ReadBytes(2)
                Call CalCSUM(Temp2B, FileChecksum)
                Array.Reverse(Temp2B)
                ' ARBVoltageHI must equal 3 and SequenceVersion must equal 1, or the file is
                ' rejected at the trailer check.
                Dim ARBVoltageHI As Short = BitConverter.ToInt16(Temp2B, 0)

                'Page 5 table reserve for future use
                Temp2B = m_reader.ReadBytes(8)
                Call CalCSUM(Temp2B, FileChecksum)

                ' Six tables follow, each holding 1000 steps of 14 Int32 fields, which is 56 bytes
                ' per step and 336000 bytes in all. The arrays are sized (5, SMaxStep), so step
                ' index 0 exists but is never filled.
                Dim SMaxStep As Integer = 1000
                Dim STimeLB_Temp1(5, SMaxStep) As UInt32
                Dim SACV_Temp1(5, SMaxStep) As Integer
                Dim SDCV_Temp1(5, SMaxStep) As Integer
                Dim SFrequency_Temp1(5, SMaxStep) As Integer
                Dim SDVDT_Temp1(5, SMaxStep) As Integer
                Dim SStartPH_Temp1(5, SMaxStep) As Integer
                Dim SONPH_Temp1(5, SMaxStep) As Integer
                Dim SOFFPH_Temp1(5, SMaxStep) As Integer
                Dim SJMPST_Temp1(5, SMaxStep) As Integer
                Dim SJMPCNT_Temp1(5, SMaxStep) As Integer
                Dim SBranch1_Temp1(5, SMaxStep) As Integer
                Dim SBranch2_Temp1(5, SMaxStep) As Integer
                Dim STerm_Temp1(5, SMaxStep) As Integer
                Dim SSweepTime_Temp1(5, SMaxStep) As Integer

                ' J runs over whole tables, and all 14 fields of one step sit together, so the
                ' read order must stay table, then step, then field.
                For J = 0 To 5

                    For I = 1 To SMaxStep
                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        ' STimeLB is not a time. It packs the per-step behaviour codes and ON/OFF
                        ' flags as bit fields, which are unpacked when the rows are built.
                        STimeLB_Temp1(J, I) = BitConverter.ToUInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SACV_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SDCV_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SFrequency_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SDVDT_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SStartPH_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SONPH_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SOFFPH_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SJMPST_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SJMPCNT_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SBranch1_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SBranch2_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        STerm_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)

                        Temp2B = m_reader.ReadBytes(4)
                        Call CalCSUM(Temp2B, FileChecksum)
                        Array.Reverse(Temp2B)
                        SSweepTime_Temp1(J, I) = BitConverter.ToInt32(Temp2B, 0)
                    Next
                Next

                Dim ARBV_ON_Temp(15) As Integer
                For I = 0 To 15
                    Temp2B = m_reader.ReadBytes(4)
                    Call CalCSUM(Temp2B, FileChecksum)
                    Array.Reverse(Temp2B)
                    ARBV_ON_Temp(I) = BitConverter.ToInt32(Temp2B, 0)
                    ' fCFWaveform is filled from index 1; each stored value is divided by 1000, so
                    ' 2500 becomes 2.5.
                    fCFWaveform(I + 1) = ARBV_ON_Temp(I) / 1000.0#
                Next

                Temp2B = m_reader.ReadBytes(2)
                Call CalCSUM(Temp2B, FileChecksum)
                Array.Reverse(Temp2B)
                ' Four UInt16 settings follow the waveform values: range, mode, end-step setting
                ' and amplitude unit.
                Dim RangeSelect As System.UInt16 = BitConverter.ToUInt16(Temp2B, 0)

                Temp2B = m_reader.ReadBytes(2)
                Call CalCSUM(Temp2B, FileChecksum)
                Array.Reverse(Temp2B)
                Dim ModeSelect As System.UInt16 = BitConverter.ToUInt16(Temp2B, 0)

                Temp2B = m_reader.ReadBytes(2)
                Call CalCSUM(Temp2B, FileChecksum)
                Array.Reverse(Temp2B)
                Dim SEQENDStepSetting As System.UInt16 = BitConverter.ToUInt16(Temp2B, 0)

                Temp2B = m_reader.ReadBytes(2)
                Call CalCSUM(Temp2B, FileChecksum)
                Array.Reverse(Temp2B)
                Dim WaveUnitSelect As System.UInt16 = BitConverter.ToUInt16(Temp2B, 0)

                'New settings in DALVIREN revision after Version 1.40
                If WaveUnitSelect = 0 Then
                    'Waveform amplitudes in Vrms
                    flexSPAR.Cols(8).ComboList = "|ARB1 [Vrms]|ARB2 [Vrms]|ARB3 [Vrms]|ARB4 [Vrms]|ARB5 [Vrms]|ARB6 [Vrms]|ARB7 [Vrms]|ARB8 [Vrms]|ARB9 [Vrms]|ARB10 [Vrms]|ARB11 [Vrms]|ARB12 [Vrms]|ARB13 [Vrms]|ARB14 [Vrms]|ARB15 [Vrms]|ARB16 [Vrms]|SIN [Vrms]|SQU [Vrms]|TRI [Vrms]"
                Else
                    'Waveform amplitudes in Vpp
                    flexSPAR.Cols(8).ComboList = "|ARB1 [Vpp]|ARB2 [Vpp]|ARB3 [Vpp]|ARB4 [Vpp]|ARB5 [Vpp]|ARB6 [Vpp]|ARB7 [Vpp]|ARB8 [Vpp]|ARB9 [Vpp]|ARB10 [Vpp]|ARB11 [Vpp]|ARB12 [Vpp]|ARB13 [Vpp]|ARB14 [Vpp]|ARB15 [Vpp]|ARB16 [Vpp]|SIN [Vrms]|SQU [Vrms]|TRI [Vpp]"
                End If

                ' Only slots 0 to 5 are read. They hold one step count per table and are indexed
                ' by JJ further down, where 0 means 1000 steps. Slot 6 stays 0.
                Dim SpareUInt16(6) As UInt16
                For I = 0 To 5
                    Temp2B = m_reader.ReadBytes(2)
                    Call CalCSUM(Temp2B, FileChecksum)
                    Array.Reverse(Temp2B)
                    SpareUInt16(I) = BitConverter.ToUInt16(Temp2B, 0)
                Next

                ' These 43 values only keep the stream position and the checksum aligned before
                ' the trailer.
                Dim SpareInt32(42) As Integer
                For I = 0 To 42
                    Temp2B = m_reader.ReadBytes(4)
                    Call CalCSUM(Temp2B, FileChecksum)
                    Array.Reverse(Temp2B)
                    SpareInt32(I) = BitConverter.ToInt32(Temp2B, 0)
                Next

                'Checksum validate
                Temp2B = m_reader.ReadBytes(4)
                ' The trailer sits at byte offset 336320 and is not fed to CalCSUM, because it is
                ' the value being compared.
                Array.Reverse(Temp2B)
                Dim FileChecksum1 As UInt32 = BitConverter.ToUInt32(Temp2B, 0)
                ' VB's Or evaluates all three tests; any one mismatch rejects the file before the
                ' grids are touched.
                If SequenceVersion <> 1 Or FileChecksum1 <> FileChecksum Or ARBVoltageHI <> 3 Then
                    If languageOK = True Then
                        StatusText1 = "File format error!"
                    Else
                        StatusText1 = "文件格式错误！"
                    End If
                    MsgBox(StatusText1)
                    m_reader.Close()
                    m_stream.Close()
                    Read_DALVIREN_SeqFile = False
                    Exit Function
                End If

                '   call to clear the grid
                Dim RowCountFlex As Long
                ' Row 0 is the grid header, so a count above 1 means steps are already loaded.
                RowCountFlex = flexSPAR.Rows.Count
                If RowCountFlex > 1 Then
                    ' When vunitchange is set, both grids are cleared without asking and the flag
                    ' is reset, so the next load asks again.
                    If vunitchange = True Then
                        MsgBox("Normal mode changing volt the unit.Sequence need to download.", MsgBoxStyle.Information)
                        flexSPAR.Rows.RemoveRange(1, flexSPAR.Rows.Count - 1)
                        flexCPAR.Rows.RemoveRange(1, flexCPAR.Rows.Count - 1)
                        vunitchange = False
                    Else
                        If MsgBox("Will Clear all Sequence Setting?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            'YES Action
                            flexSPAR.Rows.RemoveRange(1, flexSPAR.Rows.Count - 1)
                            flexCPAR.Rows.RemoveRange(1, flexCPAR.Rows.Count - 1)
                        Else
                            ' A No answer leaves both grids unchanged; the Finally block still
                            ' closes the stream.
                            Read_DALVIREN_SeqFile = False
                            Exit Function
                        End If
                    End If

                End If

                Dim kk As Long
                ' Waveform codes in the file are 1-based, so code 1 selects ARB1, 17 selects SIN,
                ' 18 selects SQU and 19 selects TRI.
                Dim ARBVon() As String = _
                    {"ARB1", "ARB2", "ARB3", "ARB4", "ARB5", "ARB6", "ARB7", "ARB8", _
                    "ARB9", "ARB10", "ARB11", "ARB12", "ARB13", "ARB14", "ARB15", _
                    "ARB16", "SIN", "SQU", "TRI"}

                Dim flexSPFreq_Behevior() As String = {"CONST", "KEEP", "SWEEP"}

                Dim flexSPStep_Term_Behevior() As String = {"CONTINUE", "END", "HOLD"}

                Dim flexSPStop_Behevior() As String = {"LL", "LH", "HL", "HH"}

                Dim flexCPJump_Behevior() As String = {"OFF", "ON"}

                Dim JJ As Integer
                Dim NumberStep As Integer
                JJ = 0
                ' JJ picks one of the six tables as ModeSelect × 2, plus 1 for the LO range. For
                ' example, ModeSelect 1 with RangeSelect 0 gives JJ = 3, and ModeSelect 2 with
                ' RangeSelect 1 gives JJ = 4.
                JJ = ModeSelect * 2

                Select Case ModeSelect
                    Case 0
                        cmbModeSeq.Text = "ACDC-INT"
                    Case 1
                        cmbModeSeq.Text = "AC-INT"
                    Case 2
                        cmbModeSeq.Text = "DC-INT"
                End Select

                Select Case RangeSelect
                    Case 0
                        cmbRangeSeq.Text = "(LO) 100"
                        cmbRangeSeq.Tag = "100"
                        JJ = JJ + 1
                    Case 1
                        cmbRangeSeq.Text = "(HI) 200"
                        cmbRangeSeq.Tag = "200"
                        JJ = JJ + 0
                End Select

                ' The step count for the chosen table comes from the matching spare slot. A stored
                ' 0 means all 1000 steps, so 0 and 1000 load the same rows.
                NumberStep = SpareUInt16(JJ)
                If NumberStep = 0 Then NumberStep = 1000

                ' The query timer stays off while rows are added, so it does not run against a
                ' half-built grid.
                TimerQuery.Enabled = False

                Dim Temp2Int32 As Integer
                Dim Tmp1 As Integer

                For kk = 1 To NumberStep
                    flexSPAR.Rows.Add()
                    ' The step time is taken from the SStartPH field scaled by 10000, so 25000
                    ' becomes 2.5.
                    flexSPAR.Item(flexSPAR.Rows.Count - 1, "stp_Step_time") = CDbl(SStartPH_Temp1(JJ, kk)) / 10000
                    ' SIN (17) and SQU (18) are always shown in Vrms with the amplitude from SACV,
                    ' whatever WaveUnitSelect says.
                    If SDVDT_Temp1(JJ, kk) = 17 Or SDVDT_Temp1(JJ, kk) = 18 Then
                        flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_wave") = ARBVon(SDVDT_Temp1(JJ, kk) - 1) & " [Vrms]"
                        flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_acv") = CDbl(SACV_Temp1(JJ, kk)) / 10
                    Else
                        ' In Vpp mode the amplitude is read from the SSweepTime field instead of
                        ' SACV. Both are scaled by 10, so 1234 shows as 123.4.
                        If WaveUnitSelect = 1 Then
                            flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_wave") = ARBVon(SDVDT_Temp1(JJ, kk) - 1) & " [Vpp]"
                            flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_acv") = CDbl(SSweepTime_Temp1(JJ, kk)) / 10
                        Else
                            flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_wave") = ARBVon(SDVDT_Temp1(JJ, kk) - 1) & " [Vrms]"
                            flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_acv") = CDbl(SACV_Temp1(JJ, kk)) / 10
                        End If
                    End If
                    ' The low bits of STimeLB hold 3-bit behaviour codes: bits 0–2 for AC voltage,
                    ' bits 3–5 for DC voltage and bits 6–8 for frequency. Each code indexes CONST,
                    ' KEEP or SWEEP. For example, STimeLB = 0x50 gives 0 (CONST) for AC voltage, 2
                    ' (SWEEP) for DC voltage and 1 (KEEP) for frequency.
                    Temp2Int32 = (DataBitShiftRight(STimeLB_Temp1(JJ, kk), 0) And 7)
                    flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_acvbehavior") = flexSPFreq_Behevior(Temp2Int32)
                    flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_dcv") = CDbl(SDCV_Temp1(JJ, kk)) / 10
                    Temp2Int32 = (DataBitShiftRight(STimeLB_Temp1(JJ, kk), 3) And 7)
                    flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_dcvbehavior") = flexSPFreq_Behevior(Temp2Int32)
                    ' Frequency is stored in hundredths, so 5000 shows as 50.00.
                    flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_freq") = CDbl(SFrequency_Temp1(JJ, kk)) / 100

                    Temp2Int32 = (DataBitShiftRight(STimeLB_Temp1(JJ, kk), 6) And 7)
                    flexSPAR.Item(flexSPAR.Rows.Count - 1, "aps_freqbehavior") = flexSPFreq_Behevior(Temp2Int32)

                    'Setting flexSP_Dwell_Hold
                    Tmp1 = (DataBitShiftRight(STimeLB_Temp1(JJ, kk), 14) And 7)
                    ' Bits 14–16 select CONTINUE, END or HOLD for the step's termination.
                    flexSPAR.Item(flexSPAR.Rows.Count - 1, "stp_term_settings") = flexSPStep_Term_Behevior(Tmp1)

                    flexCPAR.Rows.Add()
                    flexCPAR.Item(flexCPAR.Rows.Count - 1, "stp_on_phase") = CDbl(SONPH_Temp1(JJ, kk)) / 10
                    ' Single-bit flags follow: bit 9 turns on-phase control on, bit 10 off-phase,
                    ' bit 11 jump, bit 12 branch 1 and bit 13 branch 2.
                    If (DataBitShiftRight(STimeLB_Temp1(JJ, kk), 9) And 1) Then
                        flexCPAR.Item(flexCPAR.Rows.Count - 1, "stp_on_phase_Behevior") = "ON"
                    Else
                        flexCPAR.Item(flexCPAR.Rows.Count - 1, "stp_on_phase_Behevior") = "OFF"
                    End If
                    flexCPAR.Item(flexCPAR.Rows.Count - 1, "stp_off_phase") = CDbl(SOFFPH_Temp1(JJ, kk)) / 10
                    If (DataBitShiftRight(STimeLB_Temp1(JJ, kk), 10) And 1) Then
                        flexCPAR.Item(flexCPAR.Rows.Count - 1, "stp_off_phase_Behvior") = "ON"
                    Else
                        flexCPAR.Item(flexCPAR.Rows.Count - 1, "stp_off_phase_Behvior") = "OFF"
                    End If

                    ' The jump and branch cells of flexCPAR are addressed with flexSPAR's row
                    ' count. This lands on the new row only while both grids hold the same number
                    ' of rows, which the paired Rows.Add calls keep.
                    flexCPAR.Item(flexSPAR.Rows.Count - 1, "stp_jump_step_num") = SJMPST_Temp1(JJ, kk)
                    Tmp1 = (DataBitShiftRight(STimeLB_Temp1(JJ, kk), 11) And 1)
                    flexCPAR.Item(flexSPAR.Rows.Count - 1, "stp_jump_behevior") = flexCPJump_Behevior(Tmp1)

                    flexCPAR.Item(flexSPAR.Rows.Count - 1, "stp_jump_count") = SJMPCNT_Temp1(JJ, kk)

                    ' The stp_branch1 column takes the SBranch2 field and stp_branch2 takes the
                    ' STerm field, so this field-to-column mapping must match the file layout.
                    flexCPAR.Item(flexSPAR.Rows.Count - 1, "stp_branch1") = SBranch2_Temp1(JJ, kk)
                    Tmp1 = (DataBitShiftRight(STimeLB_Temp1(JJ, kk), 12) And 1)
                    flexCPAR.Item(flexSPAR.Rows.Count - 1, "stp_branch1_behavior") = flexCPJump_Behevior(Tmp1)

                    flexCPAR.Item(flexSPAR.Rows.Count - 1, "stp_branch2") = STerm_Temp1(JJ, kk)
                    Tmp1 = (DataBitShiftRight(STimeLB_Temp1(JJ, kk), 13) And 1)
                    flexCPAR.Item(flexSPAR.Rows.Count - 1, "stp_branch2_behavior") = flexCPJump_Behevior(Tmp1)

                    ' The SBranch1 field is a 0-based index into the four stop codes LL, LH, HL
                    ' and HH.
                    flexCPAR.Item(flexCPAR.Rows.Count - 1, "stp_code") = flexSPStop_Behevior(SBranch1_Temp1(JJ, kk))

                    ' Captions start at 0: the first data row, grid row 1, is labelled "0" and the
                    ' next "1".
                    flexSPAR.Rows(flexSPAR.Rows.Count - 1).Caption = CStr(flexSPAR.Rows.Count - 2)

                    flexCPAR.Rows(flexCPAR.Rows.Count - 1).Caption = CStr(flexCPAR.Rows.Count - 2)

                    ' The message queue is pumped once, at step 8, so the form can repaint after
                    ' the first few rows.
                    If kk = 8 Then Application.DoEvents()

                Next kk
                ' Row 1 is forced to CONTINUE and has its jump and branch cells blanked, whatever
                ' the file held for that step.
                flexSPAR.Item(1, "stp_term_settings") = "CONTINUE"
                SetCellColorSPAR(1, 9, Color.Gray)

                flexCPAR.Item(1, "stp_jump_step_num") = ""
                flexCPAR.Item(1, "stp_jump_count") = ""
                flexCPAR.Item(1, "stp_jump_behevior") = ""

                flexCPAR.Item(1, "stp_branch1_behavior") = ""
                flexCPAR.Item(1, "stp_branch1") = ""

                flexCPAR.Item(1, "stp_branch2") = ""
                flexCPAR.Item(1, "stp_branch2_behavior") = ""

                ' Columns 5 to 11 of row 1 are greyed to go with the blanked jump and branch
                ' cells.
                SetCellColor(1, 5, Color.Gray)
                SetCellColor(1, 6, Color.Gray)
                SetCellColor(1, 7, Color.Gray)
                SetCellColor(1, 8, Color.Gray)
                SetCellColor(1, 9, Color.Gray)
                SetCellColor(1, 10, Color.Gray)
                SetCellColor(1, 11, Color.Gray)

                m_reader.Close()
                m_stream.Close()

                ' The timer is only re-enabled after the reader and stream are closed.
                TimerQuery.Enabled = True
            Catch ex As Exception
                ' Any failure ends here, including a truncated file, where BitConverter throws
                ' once ReadBytes returns too few bytes. Whatever rows were already added stay in
                ' the grids.
                MsgBox(ex.ToString)
                TimerQuery.Enabled = True
                Read_DALVIREN_SeqFile = False
                Exit Function
            Finally
                ' Finally also runs on each Exit Function inside the Try, so the stream is closed
                ' on every path that opened it.
                If m_stream IsNot Nothing Then
                    m_stream.Close()
                End If
            End Try

        Else
            ' A blank or nonexistent path returns False without showing a message or touching the
            ' grids.
            Read_DALVIREN_SeqFile = False
            Exit Function
        End If

        Return True

    End Function

End Class
