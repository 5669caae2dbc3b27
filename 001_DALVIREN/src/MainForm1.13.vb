' Builds a binary sequence file from the step rows in two grids plus the mode, range and switch
' controls. Save_DALVIREN_SeqFile first fills fourteen per-step tables for six channel slots of
' 1000 steps each. Only the slot picked by the mode and range boxes receives grid rows; every
' other slot gets fixed defaults. It then writes a fixed header, the tables slot by slot, and
' trailing channel settings, with each number's BitConverter bytes reversed before writing. Every
' field except the final checksum is first passed to CalCSUM with the shared FileChecksum, which
' is reset before the header and written last.
Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form


#Region " DALVIREN file save functions "

    ''' <summary>
    ''' FileName gives both the destination path and, without its extension, the name stored in the
    ''' header. Returns True once the copy succeeds and False after any exception.
    ''' </summary>
    Private Function Save_DALVIREN_SeqFile(ByVal FileName As String) As Boolean


        ' The data is written to a temporary file, opened inside the Try, and copied over
        ' FileName only when every field has been written. A failure shows the message box and
        ' leaves any existing file as it was.
        Dim TempName As String = Nothing
        Dim FileStream As System.IO.FileStream = Nothing
        Dim FileWriter As System.IO.BinaryWriter = Nothing

        Dim ModeNum As UInt16
        Dim RangeNum As UInt16
        Dim HeaderOffset As Long
        Dim value As UInt16

        Dim allowText As System.Globalization.NumberStyles = System.Globalization.NumberStyles.Any

        Try

            ' GetTempFileName creates an empty file, which FileMode.Create then truncates and
            ' reuses.
            TempName = System.IO.Path.GetTempFileName()
            FileStream = New System.IO.FileStream(TempName, System.IO.FileMode.Create)
            FileWriter = New System.IO.BinaryWriter(FileStream)

            Dim jj As Integer

            Dim arrSPARModeAll() As String = {"ACDC-INT", "AC-INT", "DC-INT"}
            Dim ModeIndex As Integer = Array.IndexOf(arrSPARModeAll, cmbModeSeq.Text)

            Dim arrSPARRangeAll() As String = {"(HI) 200", "(LO) 100"}
            Dim RangeIndex As Integer = Array.IndexOf(arrSPARRangeAll, cmbRangeSeq.Text)

            Dim ChanIdx As Integer = (ModeIndex * 2) + (RangeIndex)

            Dim MaxStepNum As Integer = 1000

            ' Each array is sized (5, MaxStepNum), giving indexes 0 to 5 and 0 to 1000. Every loop
            ' runs n from 1, so step index 0 is never filled or written, which leaves 6 × 1000
            ' steps per table.
            Dim SWRELAY(5, MaxStepNum) As UInteger
            Dim STP_ACV(5, MaxStepNum) As Integer
            Dim STP_DCV(5, MaxStepNum) As Integer
            Dim STP_FREQ(5, MaxStepNum) As Integer
            Dim STP_WAVE(5, MaxStepNum) As Integer
            Dim STP_STEPTIME(5, MaxStepNum) As Integer
            Dim STP_ONPHASE(5, MaxStepNum) As Integer
            Dim STP_OFFPHASE(5, MaxStepNum) As Integer
            Dim STP_JUMPSTP(5, MaxStepNum) As Integer
            Dim STP_JUMPOPCNT(5, MaxStepNum) As Integer
            Dim STP_CODE(5, MaxStepNum) As Integer
            Dim STP_BR1(5, MaxStepNum) As Integer
            Dim STP_BR2(5, MaxStepNum) As Integer
            Dim STP_ACVOPMODE(5, MaxStepNum) As Integer

            Dim arrWave() As String = {"ARB1", "ARB2", "ARB3", "ARB4", "ARB5", "ARB6", "ARB7", "ARB8", "ARB9", "ARB10", _
                                       "ARB11", "ARB12", "ARB13", "ARB14", "ARB15", "ARB16", "SIN", "SQU", "TRI"}
            Dim arrSTPBehavior() As String = {"CONST", "KEEP", "SWEEP"}
            Dim arrOPMode() As String = {"CONTINUE", "END", "HOLD"}
            Dim arrSPARStopPhase() As String = {"LL", "LH", "HL", "HH"}
            Dim arrPhaseOnOff() As String = {"OFF", "ON"}

            ' Text matching no case leaves ModeNum at 0, the same as ACDC-INT.
            Select Case cmbModeSeq.Text

                Case "ACDC-INT"

                    ModeNum = 0

                Case "AC-INT"

                    ModeNum = 1

                Case "DC-INT"

                    ModeNum = 2

            End Select

            ' The slot number is twice the mode plus 1 for LO. For example, "AC-INT" with "(HI)
            ' 200" gives ModeNum 1, RangeNum 1 and ChanIdx 2, while "DC-INT" with "(LO) 100" gives
            ' ChanIdx 5.
            If cmbRangeSeq.Text = "(LO) 100" Then

                RangeNum = 0
                ChanIdx = (ModeNum * 2) + 1

            Else

                RangeNum = 1
                ChanIdx = (ModeNum * 2)

            End If

            For i As Integer = 0 To 5

                For n As Integer = 1 To MaxStepNum

                    ' Populate structures
                    If i = ChanIdx And n <= flexSPAR.Rows.Count - 1 Then

                        Dim tempStr As String
                        Dim WaveStr As String
                        Dim strcpy As String

                        tempStr = flexSPAR.Item(n, "aps_wave")
                        ' Removing the unit suffixes lets a label such as "SIN [Vrms]" match an
                        ' entry in arrWave.
                        strcpy = tempStr.Replace(" [Vpp]", "")
                        WaveStr = strcpy.Replace(" [Vrms]", "")

                        ' Behaviours are packed into one word: ACV in bits 0-2, DCV in 3-5,
                        ' frequency in 6-8, the five ON/OFF flags in bits 9-13, and termination in
                        ' 14-16. For example, KEEP, SWEEP, CONST, on-phase ON and END give 1 + 16
                        ' + 512 + 16384 = 16913. An unmatched value makes IndexOf return -1, which
                        ' sets every bit of its field.
                        Dim Temp32 As Integer = Array.IndexOf(arrSTPBehavior, flexSPAR.Item(n, "aps_acvbehavior")) And &H7
                        Temp32 = Temp32 Or ((Array.IndexOf(arrSTPBehavior, flexSPAR.Item(n, "aps_dcvbehavior")) And &H7) << 3)
                        Temp32 = Temp32 Or ((Array.IndexOf(arrSTPBehavior, flexSPAR.Item(n, "aps_freqbehavior")) And &H7) << 6)
                        Temp32 = Temp32 Or ((Array.IndexOf(arrPhaseOnOff, flexCPAR.Item(n, "stp_on_phase_Behevior")) And &H1) << 9)
                        Temp32 = Temp32 Or ((Array.IndexOf(arrPhaseOnOff, flexCPAR.Item(n, "stp_off_phase_Behvior")) And &H1) << 10)
                        Temp32 = Temp32 Or ((Array.IndexOf(arrPhaseOnOff, flexCPAR.Item(n, "stp_jump_behevior")) And &H1) << 11)
                        Temp32 = Temp32 Or ((Array.IndexOf(arrPhaseOnOff, flexCPAR.Item(n, "stp_branch1_behavior")) And &H1) << 12)
                        Temp32 = Temp32 Or ((Array.IndexOf(arrPhaseOnOff, flexCPAR.Item(n, "stp_branch2_behavior")) And &H1) << 13)
                        Temp32 = Temp32 Or ((Array.IndexOf(arrOPMode, flexSPAR.Item(n, "stp_term_settings")) And &H7) << 14)

                        SWRELAY(i, n) = Temp32
                        ' An unmatched name gives 0. SIN, SQU and TRI become 17, 18 and 19.
                        STP_WAVE(i, n) = Array.IndexOf(arrWave, WaveStr) + 1      ' waveforms are in same sequence
                        ' but file indexes them from 1

                        If STP_WAVE(i, n) = 17 Or STP_WAVE(i, n) = 18 Then
                            ' For SIN and SQU, the scaled amplitude always goes to STP_ACV.
                            STP_ACV(i, n) = flexSPAR.Item(n, "aps_acv") * 10
                            STP_ACVOPMODE(i, n) = 0
                        Else

                            ' For any other wave number, SwitchInit decides the target. Off stores
                            ' the scaled amplitude in STP_ACV, and on stores it in STP_ACVOPMODE;
                            ' the other field is 0 either way.
                            If SwitchInit.Value = False Then

                                STP_ACV(i, n) = flexSPAR.Item(n, "aps_acv") * 10
                                STP_ACVOPMODE(i, n) = 0

                            Else

                                STP_ACVOPMODE(i, n) = flexSPAR.Item(n, "aps_acv") * 10
                                STP_ACV(i, n) = 0

                            End If

                        End If

                        ' Values are scaled to whole units: a DC voltage of 1.5 becomes 15, a
                        ' frequency of 60 becomes 6000, and a step time of 0.25 becomes 2500. Each
                        ' product is converted to Integer when stored, so finer fractions are
                        ' rounded.
                        STP_DCV(i, n) = flexSPAR.Item(n, "aps_dcv") * 10
                        STP_FREQ(i, n) = flexSPAR.Item(n, "aps_freq") * 100
                        STP_STEPTIME(i, n) = flexSPAR.Item(n, "stp_Step_time") * 10000

                        STP_ONPHASE(i, n) = flexCPAR.Item(n, "stp_on_phase") * 10
                        STP_OFFPHASE(i, n) = flexCPAR.Item(n, "stp_off_phase") * 10
                        STP_JUMPSTP(i, n) = flexCPAR.Item(n, "stp_jump_step_num")
                        STP_JUMPOPCNT(i, n) = flexCPAR.Item(n, "stp_jump_count")
                        ' LL, LH, HL and HH map to 0 to 3, and an unmatched code gives -1.
                        STP_CODE(i, n) = Array.IndexOf(arrSPARStopPhase, flexCPAR.Item(n, "stp_code"))
                        STP_BR1(i, n) = flexCPAR.Item(n, "stp_branch1")
                        STP_BR2(i, n) = flexCPAR.Item(n, "stp_branch2")

                    Else

                        ' The filler step is wave 17 (SIN), with frequency 5000 and step time
                        ' 1000. These equal 50 and 0.1 in the scales used above.
                        SWRELAY(i, n) = 0
                        STP_WAVE(i, n) = 17
                        STP_ACV(i, n) = 0
                        STP_ACVOPMODE(i, n) = 0
                        STP_DCV(i, n) = 0
                        STP_FREQ(i, n) = 5000
                        STP_STEPTIME(i, n) = 1000
                        STP_ONPHASE(i, n) = 0
                        STP_OFFPHASE(i, n) = 0
                        STP_JUMPSTP(i, n) = 0
                        STP_JUMPOPCNT(i, n) = 0
                        STP_CODE(i, n) = 0
                        STP_BR1(i, n) = 0
                        STP_BR2(i, n) = 0

                    End If

                Next

            Next

            ' Write File

            CalCSUM_Reset(FileChecksum)

            ' The model name is written as ASCII at offset 0. A name longer than 12 bytes is
            ' neither written nor checksummed. The seek that follows puts the next field at offset
            ' 12 whatever the name's length.
            Dim arrChar() As Byte = System.Text.Encoding.ASCII.GetBytes(oConn.ModelNameComboBox.Text.ToString())
            If arrChar.Length <= 12 Then
                CalCSUM(arrChar, FileChecksum)
                FileWriter.Write(arrChar, 0, arrChar.Length)
            End If

            FileWriter.Seek(12, IO.SeekOrigin.Begin)

            Dim ChecksumOffset As Int32 = 336324
            ' CalCSUM receives BitConverter's byte order, and the file receives the reversed
            ' order. Every field below repeats this order: bytes, checksum, reverse, write. This
            ' Int32 occupies offsets 12-15.
            Dim arrInt32() As Byte = BitConverter.GetBytes(ChecksumOffset)
            CalCSUM(arrInt32, FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            Dim FileType As String = "SEQ"
            arrChar = System.Text.Encoding.ASCII.GetBytes(FileType)
            ' "SEQ" fills offsets 16-18, and the five-byte skip moves the position to 24.
            If arrChar.Length = 3 Then
                CalCSUM(arrChar, FileChecksum)
                FileWriter.Write(arrChar, 0, arrChar.Length)
                FileWriter.Seek(5, IO.SeekOrigin.Current)
            End If

            Dim SFile As String = IO.Path.GetFileNameWithoutExtension(FileName)
            arrChar = System.Text.Encoding.ASCII.GetBytes(SFile)
            ' HeaderOffset is 24 here. A name up to 20 bytes is written there, a longer one is
            ' skipped, and the next seek moves to offset 48.
            HeaderOffset = FileWriter.Seek(0, IO.SeekOrigin.Current)
            If arrChar.Length <= 20 Then
                CalCSUM(arrChar, FileChecksum)
                FileWriter.Write(arrChar, 0, arrChar.Length)
            End If

            FileWriter.Seek(HeaderOffset + 24, IO.SeekOrigin.Begin)

            ' The four Int16 fields that follow are 2 bytes each, at offsets 48, 50, 52 and 54.
            Dim FileHDRsize As Int16 = 1030

            arrInt32 = BitConverter.GetBytes(FileHDRsize)
            CalCSUM(arrInt32, FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            Dim FileVersion As Int16 = 1

            arrInt32 = BitConverter.GetBytes(FileVersion)
            CalCSUM(arrInt32, FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            Dim Reserved As Int16 = 0

            arrInt32 = BitConverter.GetBytes(Reserved)
            CalCSUM(arrInt32, FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            Dim HardWareSQDRate As Int16 = 3

            arrInt32 = BitConverter.GetBytes(HardWareSQDRate)
            CalCSUM(arrInt32, FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            ' These eight bytes end the header at offset 64, where the step tables begin.
            Dim arrReserved() As Byte = New Byte(7) {}          ' 8-Byte 0 Reserved
            FileWriter.Write(arrReserved, 0, arrReserved.Length)

            ' Write Common Channel Information

            Dim WaveCH As UInt32 = 0        ' Waveform Channel as always 0
            Dim FSET As UInt32 = 17         ' Parameter setting of waveform generator's front panel switch

            ' Each step is 14 Int32 fields, or 56 bytes, in this fixed order. Step n of slot i
            ' starts at 64 + (i × 1000 + n - 1) × 56; for example, slot 2, step 1 is at 112064.
            ' The six slots take 336000 bytes and end at offset 336063.
            For i As Integer = 0 To 5

                For n As Integer = 1 To MaxStepNum

                    ' SWRELAY is UInteger, so this gives 4 bytes like the Integer tables. The
                    ' packed value never uses bits above 16.
                    arrInt32 = BitConverter.GetBytes(SWRELAY(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_ACV(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_DCV(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_FREQ(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_WAVE(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_STEPTIME(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_ONPHASE(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_OFFPHASE(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_JUMPSTP(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_JUMPOPCNT(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_CODE(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_BR1(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_BR2(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                    arrInt32 = BitConverter.GetBytes(STP_ACVOPMODE(i, n))
                    CalCSUM(arrInt32, FileChecksum)
                    Array.Reverse(arrInt32)
                    FileWriter.Write(arrInt32, 0, arrInt32.Length)

                Next

            Next

            ' Write Individual Channel Information

            For jj = 0 To 15

                ' Sixteen Int32 zeros fill offsets 336064-336127.
                arrInt32 = BitConverter.GetBytes(0)                                 ' Merge CH Setting OP 
                CalCSUM(arrInt32, FileChecksum)
                Array.Reverse(arrInt32)
                FileWriter.Write(arrInt32, 0, arrInt32.Length)

            Next

            ' RangeNum and ModeNum are UInt16, so each takes 2 bytes. RangeNum is 0 for LO and 1
            ' for anything else.
            arrInt32 = BitConverter.GetBytes(RangeNum)              ' RANGE 
            CalCSUM(arrInt32, FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            arrInt32 = BitConverter.GetBytes(ModeNum)               ' OPMODE
            CalCSUM(arrInt32, FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            ' CHPos is Int16 and is always written as 0.
            Dim CHPos As Int16 = 0          ' CH Position 

            arrInt32 = BitConverter.GetBytes(CHPos)
            CalCSUM(arrInt32, FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            ' The switch state is written as a UInt16: 1 when on, 0 when off.
            If SwitchInit.Value Then
                value = 1
            Else
                value = 0
            End If

            arrInt32 = BitConverter.GetBytes(value)     ' Channel (Open/closed Status)
            CalCSUM(arrInt32, FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            ' With no grid rows, Rows.Count - 1 is -1, and converting it to UInt16 throws
            ' OverflowException, which the Catch handles. The same count is written for all six
            ' slots (12 bytes), and it can exceed the 1000 steps stored.
            Dim NumRows As UInt16 = flexSPAR.Rows.Count - 1         ' Number of Step 

            For jj = 0 To 5

                arrInt32 = BitConverter.GetBytes(NumRows)
                CalCSUM(arrInt32, FileChecksum)
                Array.Reverse(arrInt32)
                FileWriter.Write(arrInt32, 0, arrInt32.Length)

            Next

            ' Forty-three Int32 zeros take 172 bytes, ending at offset 336319.
            Dim StepTimeMS As Int32 = 0                         ' Last Step Time Total

            For jj = 0 To 42

                arrInt32 = BitConverter.GetBytes(StepTimeMS)
                CalCSUM(arrInt32, FileChecksum)
                Array.Reverse(arrInt32)
                FileWriter.Write(arrInt32, 0, arrInt32.Length)

            Next

            ' The checksum itself is not passed to CalCSUM. It fills offsets 336320-336323, so the
            ' file is 336324 bytes long.
            arrInt32 = BitConverter.GetBytes(FileChecksum)
            Array.Reverse(arrInt32)
            FileWriter.Write(arrInt32, 0, arrInt32.Length)

            ' Closing the writer before the copy flushes its buffer into the temporary file.
            ' File.Copy with True overwrites an existing FileName.
            FileWriter.Close()
            FileStream.Close()
            System.IO.File.Copy(TempName, FileName, True)
            Return True

        Catch ex As Exception

            ' The full exception text, including its stack trace, is shown to the user.
            MsgBox(ex.ToString)
            Return False

        Finally

            ' The Finally block runs on success and on failure. The second Close has no effect
            ' after a successful save. The temporary file is deleted in both cases, unless
            ' GetTempFileName itself failed and TempName is still Nothing.
            If FileStream IsNot Nothing Then FileStream.Close()
            If TempName IsNot Nothing Then System.IO.File.Delete(TempName)

        End Try

    End Function

#End Region

End Class
