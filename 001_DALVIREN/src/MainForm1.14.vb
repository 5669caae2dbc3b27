' Turns the six-step simulation entered on the form into a fixed-layout binary file, and adds or
' deletes rows in the two step grids. Save_DALVIREN_SimFile first gathers control values into
' two-row (channel × step) arrays. It then writes a header, the step records and the trailer
' fields with multi-byte values byte-reversed, passing every field to CalCSUM with the shared
' FileChecksum, and writes that checksum last. SeqStepAdd and FlexGridCopy change flexSPAR and
' flexCPAR together, so row N of one grid stays paired with row N of the other, and both treat
' grid row 1 as step 0.
Imports System.IO.Ports
Imports System.Globalization
Imports C1.Win.C1FlexGrid
Imports NationalInstruments.UI
Imports NationalInstruments.UI.WindowsForms


Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

#Region "SAVE FILES"
    ''' <summary>
    ''' Returns True after the copy to FileName succeeds and False after any exception has been
    ''' shown in a message box.
    ''' </summary>
    Private Function Save_DALVIREN_SimFile(ByVal FileName As String) As Boolean
        Dim position As Long                     '// Exact position of File
        Dim VBArray_Byte() As Byte
        ' Stays 0 unless cmbRangeSeq shows "(LO) 100". It is written after InitOnOff near the end
        ' of the file.
        Dim JudgeVoltRange As UShort

        Dim TempName As String = Nothing
        Dim fileStream As IO.FileStream = Nothing
        Dim fileWriter As IO.BinaryWriter

        ' The data is written to a temporary file, opened inside the Try, and copied over
        ' FileName only when every field has been written. A failure shows the message box and
        ' leaves any existing file as it was.

        Dim Num_Style As NumberStyles
        Num_Style = NumberStyles.Any

        Try
            ' GetTempFileName creates an empty file with a unique name, and FileMode.Create
            ' reopens it from length zero.
            TempName = IO.Path.GetTempFileName()
            fileStream = New IO.FileStream(TempName, IO.FileMode.Create)
            fileWriter = New IO.BinaryWriter(fileStream)

            'STEP_NUM (6)
            'SPAR_RECORD SingleParaRecord[MAX_STEP_NUM];
            'CPAR_RECORD ComplexParaRecord[MAX_STEP_NUM];
            Dim MAX_STEP_NUM_SIM As Integer = 6

            ' Selects which row (0 or 1) of the step arrays receives the per-channel values. It is
            ' reused later as the outer loop counter when the records are written.
            Dim DUTNum As Integer      '(0)
            Dim DUTNum_LL As Integer      '(0)
            Dim DUTNum_LH As Integer      '(1)
            Dim DUTNum_HL As Integer      '(2)
            Dim DUTNum_HH As Integer      '(3)

            ' Serves only as the inner loop counter when the records are written.
            Dim STEP_NUM As Integer        '(0--0x05) Till Now
            Dim StepId As Integer          ' (LL, LH, HL, HH) // Forced

            ' Arrays are indexed (channel 0..1, step 0..5). Cells not assigned below stay 0 but
            ' are still written, so JumpCnt is written as zeros everywhere.
            Dim ENABLE(1, MAX_STEP_NUM_SIM - 1) As UInteger              'ENABLE_x
            Dim AC_VOLT(1, MAX_STEP_NUM_SIM - 1) As Integer             'AC_Voltage     #13.2639
            Dim AC_FREQ(1, MAX_STEP_NUM_SIM - 1) As Integer              'AC_Frequency   #60
            Dim WAVE(1, MAX_STEP_NUM_SIM - 1) As Integer
            Dim STEP_TIME(1, MAX_STEP_NUM_SIM - 1) As Integer            'Step Time      #0.1
            Dim ON_PHASE(1, MAX_STEP_NUM_SIM - 1) As Integer             'ON Phase       #0
            Dim OFF_PHASE(1, MAX_STEP_NUM_SIM - 1) As Integer            'OFF Phase      #90
            Dim JumpStep(1, MAX_STEP_NUM_SIM - 1) As Integer
            Dim STEP_CODE(1, MAX_STEP_NUM_SIM - 1) As Integer             '(LL, LH, HL, HH)
            Dim JumpCnt(1, MAX_STEP_NUM_SIM - 1) As Integer

            Dim ENA_On_phase As Integer
            Dim ENA_Off_phase As Integer
            Dim ENA_Repeat As Integer

            Dim StepCode() As String = {"LL", "LH", "HL", "HH"}
            Dim OnOffText() As String = {"OFF", "ON"}

            ' Text that matches neither case leaves DUTNum and JudgeVoltRange at 0, so the values
            ' go to channel 0 with range code 0.
            Select Case Me.cmbRangeSeq.Text
                Case "(HI) 200"
                    DUTNum = 1
                    JudgeVoltRange = 0
                Case "(LO) 100"
                    DUTNum = 0
                    JudgeVoltRange = 1
            End Select

            'SPATE_RECORD,SingleParaRecord

            'Init Step
            AC_VOLT(DUTNum, 0) = Int32.Parse(Init_Volt_sim.Value * 10)           '250
            ' Values are stored as scaled integers: volts ×10, hertz ×100, degrees ×10 and seconds
            ' ×10000, so 60 Hz becomes 6000 and 0.5 s becomes 5000. The product is turned into
            ' text and parsed by Int32.Parse, so it must be a whole number. For example, 13.25 V
            ' gives 132.5, which raises an exception and ends the save in the Catch.
            AC_FREQ(0, 0) = Int32.Parse(Init_Freq_sim.Value * 100)              '60
            AC_FREQ(1, 0) = Int32.Parse(Init_Freq_sim.Value * 100)               'This Value keeps unused when single phase mode
            ' The init step time is the constant 1 and is not read from any control.
            STEP_TIME(0, 0) = Int32.Parse(1000 / 1000)    ' (mSecs)           '0.1
            STEP_TIME(1, 0) = Int32.Parse(1000 / 1000)
            ON_PHASE(DUTNum, 0) = Int32.Parse(Init_OnPha_sim.Value * 10)            '0       #0
            OFF_PHASE(DUTNum, 0) = Int32.Parse(Init_OffPha_sim.Value * 10)           '180     #180
            ' IndexOf maps LL, LH, HL and HH to 0..3. Text not found in StepCode gives -1, which
            ' is written as it is.
            STEP_CODE(DUTNum, 0) = Array.IndexOf(StepCode, Init_Code_sim.Text)    '0x00, LL
            ' Every step of both channels gets wave code 17.
            WAVE(0, 0) = 17            '(SIN60HZ)
            WAVE(1, 0) = 17      '(SIN60HZ)
            'Init Step

            'Normal Set1 Step
            AC_VOLT(DUTNum, 1) = Int32.Parse(Norm1_Volt_sim.Value * 10)           '130
            AC_FREQ(0, 1) = Int32.Parse(Norm1_Freq_sim.Value * 100)
            AC_FREQ(1, 1) = Int32.Parse(Norm1_Freq_sim.Value * 100)             'This Value keeps unused when single phase mode
            STEP_TIME(0, 1) = Int32.Parse(Norm1_Time_sim.Value * 10000)    ' (Secs)
            STEP_TIME(1, 1) = Int32.Parse(Norm1_Time_sim.Value * 10000)
            ON_PHASE(DUTNum, 1) = Int32.Parse(Norm1_OnPha_sim.Value * 10)            '0           #0
            OFF_PHASE(DUTNum, 1) = Int32.Parse(Norm1_OffPha_sim.Value * 10)           '180     #180
            STEP_CODE(DUTNum, 1) = Array.IndexOf(StepCode, Norm1_Code_sim.Text)     '0x03, HH
            WAVE(0, 1) = 17
            WAVE(1, 1) = 17
            'Normal Set1 Step

            'Transition1
            STEP_TIME(DUTNum, 2) = Int32.Parse(Trans1_Time_sim.Value * 10000)  '0      #0
            ' Steps 2 and 4 carry only a time and a code, so their voltage, frequency and phase
            ' stay 0. Step 2's time goes to the selected channel alone.
            STEP_CODE(DUTNum, 2) = Array.IndexOf(StepCode, Trans1_Code_sim.Text)       '0x03, HH
            WAVE(0, 2) = 17
            WAVE(1, 2) = 17
            'Transition1

            'AbNormal Step
            AC_VOLT(DUTNum, 3) = Int32.Parse(Abnorm_Volt_sim.Value * 10)         '90    #9,0
            AC_FREQ(0, 3) = Int32.Parse(Abnorm_Freq_sim.Value * 100)            '100   #100
            AC_FREQ(1, 3) = Int32.Parse(Abnorm_Freq_sim.Value * 100)             'This Value keeps unused when single phase mode
            STEP_TIME(0, 3) = Int32.Parse(Abnorm_Time_sim.Value * 10000)   ' (Secs)
            STEP_TIME(1, 3) = Int32.Parse(Abnorm_Time_sim.Value * 10000)
            ON_PHASE(DUTNum, 3) = Int32.Parse(Abnorm_OnPha_sim.Value * 10)          '0           #0
            OFF_PHASE(DUTNum, 3) = Int32.Parse(Abnorm_OffPha_sim.Value * 10)         '180     #180
            STEP_CODE(DUTNum, 3) = Array.IndexOf(StepCode, Abnorm_Code_sim.Text)         '0x02, LH
            WAVE(0, 3) = 17
            WAVE(1, 3) = 17
            'AbNormal Step

            'Transition2 Setting
            STEP_TIME(0, 4) = Int32.Parse(Trans2_Time_sim.Value * 10000)       '0 
            STEP_TIME(1, 4) = Int32.Parse(Trans2_Time_sim.Value * 10000)       '0 
            STEP_CODE(DUTNum, 4) = Array.IndexOf(StepCode, Trans2_Code_sim.Text)    '  0x03, HH
            WAVE(0, 4) = 17
            WAVE(1, 4) = 17
            'Transition2 Setting

            'Normal2 Setting 
            AC_VOLT(DUTNum, 5) = AC_VOLT(DUTNum, 1)        ' #13.2639
            ' Step 5 reuses step 1's scaled voltage and frequency instead of reading its own
            ' controls.
            AC_FREQ(0, 5) = AC_FREQ(0, 1)
            AC_FREQ(1, 5) = AC_FREQ(0, 1)             'This Value keeps unused when single phase mode
            STEP_TIME(0, 5) = Int32.Parse(Norm2_Time_sim.Value * 10000)   ' (Secs)
            STEP_TIME(1, 5) = Int32.Parse(Norm2_Time_sim.Value * 10000)   ' (Secs)
            ON_PHASE(DUTNum, 5) = Int32.Parse(Norm2_OnPha_sim.Value * 10)             '0           #0
            OFF_PHASE(DUTNum, 5) = Int32.Parse(Norm2_OffPha_sim.Value * 10)         '180     #180
            STEP_CODE(DUTNum, 5) = Array.IndexOf(StepCode, Norm2_Code_sim.Text)         '0x03, HH
            WAVE(0, 5) = 17
            WAVE(1, 5) = 17
            ' Repeat_sim becomes step 5's JumpStep on both channels. Val returns a Double, which
            ' is narrowed into the Integer cell.
            JumpStep(0, 5) = Val(Repeat_sim.Value)
            JumpStep(1, 5) = Val(Repeat_sim.Value)
            'Normal2 Setting

            'CPAR_RECORD,ComplexParaRecord

            ENA_On_phase = IIf(Init_OnPha_EnCheckBox_sim.Checked, 1, 0)
            ' ENABLE packs the flags of each step: bit 0 is on-phase enable, bit 1 is off-phase
            ' enable, and for step 5 bit 2 comes from chkRepeat. For example, on checked, off
            ' clear and repeat checked give 1 Or 0 Or 4 = 5. Steps 2 and 4 keep 0.
            ENA_On_phase = ENA_On_phase Or ((IIf(Init_OffPha_EnCheckBox_sim.Checked, 1, 0) And &H1) << 1)
            ENABLE(DUTNum, 0) = ENA_On_phase
            ENA_On_phase = IIf(Norm1_OnPha_EnCheckBox_sim.Checked, 1, 0)
            ENA_On_phase = ENA_On_phase Or ((IIf(Norm1_OffPha_EnCheckBox_sim.Checked, 1, 0) And &H1) << 1)
            ENABLE(DUTNum, 1) = ENA_On_phase
            ENA_On_phase = IIf(Abnorm_OnPha_EnCheckBox_sim.Checked, 1, 0)
            ENA_On_phase = ENA_On_phase Or ((IIf(Abnorm_OffPha_EnCheckBox_sim.Checked, 1, 0) And &H1) << 1)
            ENABLE(DUTNum, 3) = ENA_On_phase
            ENA_On_phase = IIf(Norm2_OnPha_EnCheckBox_sim.Checked, 1, 0)
            ENA_On_phase = ENA_On_phase Or ((IIf(Norm2_OffPha_EnCheckBox_sim.Checked, 1, 0) And &H1) << 1)
            ENA_On_phase = ENA_On_phase Or ((IIf(chkRepeat.Checked, 1, 0) And &H1) << 2)
            ENABLE(DUTNum, 5) = ENA_On_phase

            ' FileChecksum is a member field, so it is reset here before the first CalCSUM. Every
            ' field up to the reserve block passes through CalCSUM, and the checksum itself does
            ' not.
            CalCSUM_Reset(FileChecksum)
            VBArray_Byte = System.Text.Encoding.ASCII.GetBytes(oConn.ModelNameComboBox.Text.ToString)
            ' Bytes 0–11 hold the model name. A name longer than 12 bytes is not written at all,
            ' and the Seek places the next field at offset 12 whatever was written.
            If VBArray_Byte.Length <= 12 Then
                CalCSUM(VBArray_Byte, FileChecksum)
                fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)
            End If
            fileWriter.Seek(12, IO.SeekOrigin.Begin)

            'File ID Setting

            Dim SoftID As Integer = 580
            ' SoftID fills bytes 12–15. Header fields reach CalCSUM before Array.Reverse, while
            ' the step records further down are reversed first. The bytes written are reversed in
            ' both cases, which puts the most significant byte first on a little-endian machine.
            VBArray_Byte = BitConverter.GetBytes(SoftID)
            CalCSUM(VBArray_Byte, FileChecksum)
            Array.Reverse(VBArray_Byte)
            fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

            Dim FileID As String
            FileID = "SIM"
            VBArray_Byte = System.Text.Encoding.ASCII.GetBytes(FileID)
            If VBArray_Byte.Length = 3 Then
                CalCSUM(VBArray_Byte, FileChecksum)
                fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)
                ' After the 4-byte ID and 3-byte "SIM" the writer is at 19. Skipping 12 − 4 − 3 =
                ' 5 bytes makes bytes 12–23 one 12-byte field and moves to 24.
                fileWriter.Seek(12 - 4 - 3, IO.SeekOrigin.Current)
            End If

            Dim FileName_Tmp As String
            FileName_Tmp = IO.Path.GetFileNameWithoutExtension(FileName)
            VBArray_Byte = System.Text.Encoding.ASCII.GetBytes(FileName_Tmp)
            ' position is 24 here. The name may take up to 20 bytes, and the Seek always moves to
            ' 24 + 24 = 48, so a longer name leaves the field unwritten.
            position = fileWriter.Seek(0, IO.SeekOrigin.Current)
            If VBArray_Byte.Length <= 20 Then
                CalCSUM(VBArray_Byte, FileChecksum)
                fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)
            End If
            fileWriter.Seek(position + 24, IO.SeekOrigin.Begin)

            ' Four Shorts fill bytes 48–55 (1030, 2, 0, 3), and then 8 zero bytes end the header
            ' at 64.
            Dim MMI_RevStartAddress As Short
            MMI_RevStartAddress = 1030
            VBArray_Byte = BitConverter.GetBytes(MMI_RevStartAddress)
            CalCSUM(VBArray_Byte, FileChecksum)
            Array.Reverse(VBArray_Byte)
            fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

            Dim RR_NUM As Short
            RR_NUM = 2
            VBArray_Byte = BitConverter.GetBytes(RR_NUM)
            CalCSUM(VBArray_Byte, FileChecksum)
            Array.Reverse(VBArray_Byte)
            fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

            Dim Fall_Scan As Short
            Fall_Scan = 0
            VBArray_Byte = BitConverter.GetBytes(Fall_Scan)
            CalCSUM(VBArray_Byte, FileChecksum)
            Array.Reverse(VBArray_Byte)
            fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

            Dim Num_Rec As Short
            Num_Rec = 3
            VBArray_Byte = BitConverter.GetBytes(Num_Rec)
            CalCSUM(VBArray_Byte, FileChecksum)
            Array.Reverse(VBArray_Byte)
            fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

            VBArray_Byte = New Byte(7) {}
            fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

            ' Records hold channel 0's six steps and then channel 1's. Each step is ten 4-byte
            ' fields in the order below, so 2 × 6 × 40 = 480 bytes run from 64 to 544. The
            ' unselected channel receives only the values assigned to both rows above, such as
            ' frequency, time, wave and JumpStep.
            For DUTNum = 0 To 1
                For STEP_NUM = 0 To MAX_STEP_NUM_SIM - 1
                    'SPATE_RECORD
                    '#4.2464
                    VBArray_Byte = BitConverter.GetBytes(ENABLE(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

                    VBArray_Byte = BitConverter.GetBytes(AC_VOLT(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)
                    '#4.2534

                    VBArray_Byte = BitConverter.GetBytes(AC_FREQ(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)
                    '0x3C               

                    VBArray_Byte = BitConverter.GetBytes(WAVE(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

                    VBArray_Byte = BitConverter.GetBytes(STEP_TIME(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)
                    '0.1S

                    VBArray_Byte = BitConverter.GetBytes(ON_PHASE(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)
                    '0

                    VBArray_Byte = BitConverter.GetBytes(OFF_PHASE(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

                    VBArray_Byte = BitConverter.GetBytes(JumpStep(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

                    '#6.3003
                    VBArray_Byte = BitConverter.GetBytes(STEP_CODE(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)
                    '#6.3003

                    VBArray_Byte = BitConverter.GetBytes(JumpCnt(DUTNum, STEP_NUM))
                    Array.Reverse(VBArray_Byte)
                    CalCSUM(VBArray_Byte, FileChecksum)
                    fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

                Next
            Next

            '--RRAM_WRITE--6131-----RAM_WRITE-------6188--
            Dim InitOnOff As UShort
            ' InitOnOff and JudgeVoltRange are UShorts, taking 2 bytes each at 544–547.
            InitOnOff = IIf(SwitchInit.Value = True, 1, 0)

            VBArray_Byte = BitConverter.GetBytes(InitOnOff)
            Array.Reverse(VBArray_Byte)
            CalCSUM(VBArray_Byte, FileChecksum)
            fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

            VBArray_Byte = BitConverter.GetBytes(JudgeVoltRange)
            Array.Reverse(VBArray_Byte)
            CalCSUM(VBArray_Byte, FileChecksum)
            fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

            'flag
            Dim RESERVE(6) As Integer

            ' Seven zero Integers fill bytes 548–575 and still pass through CalCSUM.
            For ReserveLoop As Integer = 0 To 6
                VBArray_Byte = BitConverter.GetBytes(RESERVE(ReserveLoop))
                Array.Reverse(VBArray_Byte)
                CalCSUM(VBArray_Byte, FileChecksum)
                fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)
            Next


            'Command File
            VBArray_Byte = BitConverter.GetBytes(FileChecksum)
            ' The checksum is reversed like the other fields but is not fed to CalCSUM. Its width
            ' follows the type of FileChecksum.
            Array.Reverse(VBArray_Byte)
            fileWriter.Write(VBArray_Byte, 0, VBArray_Byte.Length)

            ' Both are closed before the copy so the temp file is complete. The Finally block
            ' closes the stream again and deletes the temp file whether the save succeeded or
            ' failed.
            fileWriter.Close()
            fileStream.Close()
            ' Passing True lets the copy replace an existing FileName.
            IO.File.Copy(TempName, FileName, True)

            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        Finally
            If Not fileStream Is Nothing Then
                fileStream.Close()
            End If
            If TempName IsNot Nothing Then IO.File.Delete(TempName)
        End Try
    End Function

#End Region

    Private Sub btnLoadSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        
    End Sub

    Private Sub ReIdxSeqForm()


    End Sub

    ''' <summary>
    ''' Appends one step row to flexSPAR and one matching row to flexCPAR. Because of the rowCount
    ''' &lt; 1001 check, the grid reaches at most 1001 rows, and the last row's caption is 999.
    ''' </summary>
    Private Sub SeqStepAdd()

        Dim rowCount As Long

        rowCount = Me.flexSPAR.Rows.Count

        If rowCount < 1001 Then

            Me.flexSPAR.Rows.Add()

            Dim i As Integer

            ' The wave column's choices follow SwitchInit. When it is on, the ARB and TRI entries
            ' are labelled Vpp instead of Vrms.
            If SwitchInit.Value = False Then
                Me.flexSPAR.Cols(8).ComboList = "|ARB1 [Vrms]|ARB2 [Vrms]|ARB3 [Vrms]|ARB4 [Vrms]|ARB5 [Vrms]|ARB6 [Vrms]|ARB7 [Vrms]|ARB8 [Vrms]|ARB9 [Vrms]|ARB10 [Vrms]|ARB11 [Vrms]|ARB12 [Vrms]|ARB13 [Vrms]|ARB14 [Vrms]|ARB15 [Vrms]|ARB16 [Vrms]|SIN [Vrms]|SQU [Vrms]|TRI [Vrms]"
            Else
                Me.flexSPAR.Cols(8).ComboList = "|ARB1 [Vpp]|ARB2 [Vpp]|ARB3 [Vpp]|ARB4 [Vpp]|ARB5 [Vpp]|ARB6 [Vpp]|ARB7 [Vpp]|ARB8 [Vpp]|ARB9 [Vpp]|ARB10 [Vpp]|ARB11 [Vpp]|ARB12 [Vpp]|ARB13 [Vpp]|ARB14 [Vpp]|ARB15 [Vpp]|ARB16 [Vpp]|SIN [Vrms]|SQU [Vrms]|TRI [Vpp]"
            End If
            ' These two defaults survive only for the first step. For later rows the copy loop
            ' below overwrites them with the previous row's values.
            Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "aps_wave") = "SIN [Vrms]"
            Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "stp_term_settings") = "CONTINUE"
            'sure flexCPAR will add exact one row
            Me.flexCPAR.Rows.Add()

            ' True when the new row has index 2 or higher, that is, when an earlier step exists to
            ' copy from.
            If Me.flexSPAR.Rows.Count - 2 > 0 Then
                'if Me.flexSPAR.Rows.Count <> 2 
                ' the first row which will be set as default value come from last row 

                For i = 0 To Me.flexSPAR.Cols.Count - 1
                    Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, i) = Me.flexSPAR(Me.flexSPAR.Rows.Count - 2, i)
                Next

                ' flexCPAR is indexed with flexSPAR's row count. This depends on both grids having
                ' equal row counts, and each add and delete here changes both grids together.
                For i = 0 To Me.flexCPAR.Cols.Count - 1
                    Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, i) = Me.flexCPAR(Me.flexSPAR.Rows.Count - 2, i)
                Next

                ' When the previous step ends with CONTINUE, the copied jump and branch fields are
                ' reset to 0 or OFF, and cells 5–7 of the new row are colored gray through
                ' SetCellColor.
                If Me.flexSPAR(Me.flexSPAR.Rows.Count - 2, "stp_term_settings") = "CONTINUE" Then
                    Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_jump_step_num") = "0"
                    Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_jump_count") = "0"
                    Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_jump_behevior") = "OFF"
                    SetCellColor(Me.flexSPAR.Rows.Count - 1, 5, System.Drawing.Color.Gray)
                    SetCellColor(Me.flexSPAR.Rows.Count - 1, 6, System.Drawing.Color.Gray)
                    SetCellColor(Me.flexSPAR.Rows.Count - 1, 7, System.Drawing.Color.Gray)
                    Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_branch1_behavior") = "OFF"
                    Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_branch1") = "0"
                    Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_branch2") = "0"
                    Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_branch2_behavior") = "OFF"
                End If
            Else


                'The first Step only allow Sine Wave
                Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "stp_Step_time") = "0.1"
                ' The first step defaults to 0.1 s, 0 AC and DC volts, 60 Hz, CONST behaviors,
                ' phases OFF and code LL. Behavior columns 3, 5 and 7 are limited to CONST or
                ' SWEEP.
                Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "aps_acv") = "0"
                Me.flexSPAR.Cols(3).ComboList = "|CONST|SWEEP"

                Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "aps_acvbehavior") = "CONST"


                Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "aps_dcv") = "0"
                Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "aps_dcvbehavior") = "CONST"

                Me.flexSPAR.Cols(5).ComboList = "|CONST|SWEEP"
                Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "aps_freq") = "60"
                Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "aps_freqbehavior") = "CONST"

                Me.flexSPAR.Cols(7).ComboList = "|CONST|SWEEP"

                Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "aps_wave") = "SIN [Vrms]"

                Me.flexSPAR(Me.flexSPAR.Rows.Count - 1, "stp_term_settings") = "CONTINUE"
                Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_on_phase") = "0"
                Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_on_phase_Behevior") = "OFF"
                Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_off_phase") = "0"
                Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_off_phase_Behvior") = "OFF"
                Me.flexCPAR(Me.flexSPAR.Rows.Count - 1, "stp_code") = "LL"
            End If

            ' The caption is the row index minus 1, so grid row 1 shows as step 0.
            Me.flexSPAR.Rows(Me.flexSPAR.Rows.Count - 1).Caption = Me.flexSPAR.Rows.Count - 2
            Me.flexCPAR.Rows(Me.flexCPAR.Rows.Count - 1).Caption = Me.flexCPAR.Rows.Count - 2


        Else

            MsgBox("Sequence Setting Records has arrived Max Number 999!", MsgBoxStyle.Information)

        End If
    End Sub


    Private Sub dgvSeq_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)

        ReIdxSeqForm()

    End Sub

    ''' <summary>
    ''' Deletes the selected block of rows, from Row to RowSel in either direction, from both grids.
    ''' For example, Row 5 and RowSel 3 give minSelRow 3 and offset 2. Three removals at index 3
    ''' then delete rows 3, 4 and 5, because each removal shifts the next row up.
    ''' </summary>
    Private Sub FlexGridCopy()
        Dim selRow, minSelRow, selRowsOffset As Long
        Dim idx As Long
        selRow = Me.flexSPAR.Row
        Dim selRowSel As Long = Me.flexSPAR.RowSel
        selRowsOffset = Math.Abs(selRow - selRowSel)
        If selRowSel >= selRow Then
            minSelRow = selRow
        Else
            minSelRow = selRowSel
        End If

        ' Row 1 is step 0 and is always kept. The remaining offset rows are removed at index 2, so
        ' selecting rows 1–4 removes 2, 3 and 4, and the selection then returns to row 1.
        If minSelRow = 1 Then
            If selRowsOffset <> 0 Then

                For idx = 0 To selRowsOffset - 1
                    Me.flexSPAR.Rows.Remove(minSelRow + 1)
                    Me.flexCPAR.Rows.Remove(minSelRow + 1)
                Next
            End If
            ReIdxFlex()
            Me.flexSPAR.Row = 1
            Me.flexCPAR.Row = 1
            MsgBox("The row #0 cannot be deleted!", MsgBoxStyle.Information)

        Else
            For idx = 0 To selRowsOffset
                Me.flexSPAR.Rows.Remove(minSelRow)
                Me.flexCPAR.Rows.Remove(minSelRow)
            Next
            ReIdxFlex()
        End If
        Me.flexSPAR.Focus()
    End Sub

End Class
