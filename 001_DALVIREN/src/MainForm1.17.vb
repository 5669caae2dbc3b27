' Drives an instrument through oConn from the main form. It loads a six-stage simulation profile
' into the device, checks and locks the two sequence grids, and runs, holds, stops and branches
' the loaded sequence. It also uploads an arbitrary waveform and opens a separate waveform editor
' and a data-log window. The sequence actions return early when bConnected is false; otherwise
' they send SCPI-style text through oConn.sendCmd and read faults through Check_Err or
' oConn.sErrorMessage. Entering sequence mode goes through SeqControl: it sets the sequence
' condition, checks for errors, calls chkSeqDataInput and uploads with SendSeqViaFile, and only
' then enables the run, hold, stop and branch buttons.
Imports System.Threading
Imports System.Threading.Thread
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Resources
Imports Microsoft.VisualBasic
Imports NationalInstruments.UI
Imports NationalInstruments.UI.WindowsForms
Imports C1.Win.C1FlexGrid

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    Dim sENAC2100Name As String






#Region "Sequence Mode's GRID"

    ''' <summary>
    ''' Programs the simulation profile one stage at a time. The device is put in CONT configuration
    ''' so DoQryModeRange runs there, then switched to SIM. Stage values are sent only after *OPC?
    ''' answers exactly "1"; any other reply shows an error and sends nothing more.
    ''' </summary>
    Private Sub SendSimCmds()
        Dim bRet As Boolean
        Dim iCount As Integer = 6
        Dim tCode As String = ""
        Dim iValue As Integer = 0

        Dim sModeR As String = ""
        ' The current configuration is read first, so the switch to CONT is sent only when the
        ' device is not already in it.
        sModeR = oConn.getCmd(":SYST:CONF?")
        If (sModeR <> "CONT") Then
            sVar = oConn.sendCmd(":SYST:CONF CONT")

        End If

        DoQryModeRange()
        sVar = oConn.sendCmd(":SYST:CONF SIM")

        Dim sTemp As String = oConn.getCmd("*OPC?")

        If (sTemp <> "1") Then
            MsgBox("Device is not ready to execute Simulation Function!", MsgBoxStyle.Critical)
            Exit Sub

        End If


        ' Initial stage: voltage and frequency are always sent. Each phase angle is sent only when
        ' its checkbox is ticked; otherwise only the matching ENAB OFF command goes out.
        sVar = oConn.sendCmd(":SIM:INIT:VOLT ", Me.Init_Volt_sim.Value)
        sVar = oConn.sendCmd(":SIM:INIT:FREQ ", Me.Init_Freq_sim.Value)


        If (Me.Init_OnPha_EnCheckBox_sim.Checked) Then

            sVar = oConn.sendCmd(":SIM:INIT:PHAS:STAR ", Me.Init_OnPha_sim.Value)
            sVar = oConn.sendCmd(":SIM:INIT:PHAS:STAR:ENAB ON")
        Else
            sVar = oConn.sendCmd(":SIM:INIT:PHAS:STAR:ENAB OFF")
        End If

        If (Me.Init_OffPha_EnCheckBox_sim.Checked) Then

            sVar = oConn.sendCmd(":SIM:INIT:PHAS:STOP ", Me.Init_OffPha_sim.Value)
            sVar = oConn.sendCmd(":SIM:INIT:PHAS:STOP:ENAB ON")
        Else
            sVar = oConn.sendCmd(":SIM:INIT:PHAS:STOP:ENAB OFF")
        End If

        Dim Code, ivalue_str As String
        ivalue_str = ""
        Code = Init_Code_sim.Text

        ' Codes map to integers LL=0, LH=1, HL=2, HH=3, so "HL" sends ":SIM:INIT:CODE 2". Any
        ' other text leaves ivalue_str unchanged, so the command carries whatever it held before.
        Select Case Code
            Case "LL"
                ivalue_str = 0
            Case "LH"
                ivalue_str = 1
            Case "HL"
                ivalue_str = 2
            Case "HH"
                ivalue_str = 3
            Case Else
        End Select
        sVar = oConn.sendCmd(":SIM:INIT:CODE " & ivalue_str)


        ' The first normal stage adds a duration (TIME) to voltage and frequency. Its phase and
        ' code handling match the initial stage.
        sVar = oConn.sendCmd(":SIM:NORM1:VOLT ", Me.Norm1_Volt_sim.Value)
        sVar = oConn.sendCmd(":SIM:NORM1:FREQ ", Me.Norm1_Freq_sim.Value)
        sVar = oConn.sendCmd(":SIM:NORM1:TIME ", Me.Norm1_Time_sim.Value)

        If (Me.Norm1_OnPha_EnCheckBox_sim.Checked) Then

            sVar = oConn.sendCmd(":SIM:NORM1:PHAS:STAR ", Me.Norm1_OnPha_sim.Value)
            sVar = oConn.sendCmd(":SIM:NORM1:PHAS:STAR:ENAB ON")
        Else
            sVar = oConn.sendCmd(":SIM:NORM1:PHAS:STAR:ENAB OFF")

        End If

        If (Me.Norm1_OffPha_EnCheckBox_sim.Checked) Then

            sVar = oConn.sendCmd(":SIM:NORM1:PHAS:STOP ", Me.Norm1_OffPha_sim.Value)
            sVar = oConn.sendCmd(":SIM:NORM1:PHAS:STOP:ENAB ON")
        Else
            sVar = oConn.sendCmd(":SIM:NORM1:PHAS:STOP:ENAB OFF")

        End If

        Dim Norm1Code As String = Me.Norm1_Code_sim.Text

        Select Case Norm1Code
            Case "LL"
                ivalue_str = 0
            Case "LH"
                ivalue_str = 1
            Case "HL"
                ivalue_str = 2
            Case "HH"
                ivalue_str = 3
            Case Else
        End Select
        sVar = oConn.sendCmd(":SIM:NORM1:CODE " & ivalue_str)


        ' Transition stages carry only a time and a code, with no voltage, frequency or phase.
        sVar = oConn.sendCmd(":SIM:TRAN1:TIME ", Me.Trans1_Time_sim.Value)


        Dim Trans1Code As String = Me.Trans1_Code_sim.Text

        Select Case Trans1Code
            Case "LL"
                ivalue_str = 0
            Case "LH"
                ivalue_str = 1
            Case "HL"
                ivalue_str = 2
            Case "HH"
                ivalue_str = 3
            Case Else
        End Select
        sVar = oConn.sendCmd(":SIM:TRAN1:CODE " & ivalue_str)

        iCount = 6


        ' The abnormal stage takes the same set of values as the first normal stage: voltage,
        ' frequency, time, optional phases and code.
        sVar = oConn.sendCmd(":SIM:ABN:VOLT ", Me.Abnorm_Volt_sim.Value)
        sVar = oConn.sendCmd(":SIM:ABN:FREQ ", Me.Abnorm_Freq_sim.Value)
        sVar = oConn.sendCmd(":SIM:ABN:TIME ", Me.Abnorm_Time_sim.Value)

        If (Me.Abnorm_OnPha_EnCheckBox_sim.Checked) Then

            sVar = oConn.sendCmd(":SIM:ABN:PHAS:STAR ", Me.Abnorm_OnPha_sim.Value)
            sVar = oConn.sendCmd(":SIM:ABN:PHAS:STAR:ENAB ON")
        Else
            sVar = oConn.sendCmd(":SIM:ABN:PHAS:STAR:ENAB OFF")

        End If

        If (Me.Abnorm_OffPha_EnCheckBox_sim.Checked) Then

            sVar = oConn.sendCmd(":SIM:ABN:PHAS:STOP ", Me.Abnorm_OffPha_sim.Value)
            sVar = oConn.sendCmd(":SIM:ABN:PHAS:STOP:ENAB ON")
        Else
            sVar = oConn.sendCmd(":SIM:ABN:PHAS:STOP:ENAB OFF")

        End If

        Dim AbnormCode As String = Me.Abnorm_Code_sim.Text

        Select Case AbnormCode

            Case "LL"
                ivalue_str = 0
            Case "LH"
                ivalue_str = 1
            Case "HL"
                ivalue_str = 2
            Case "HH"
                ivalue_str = 3
            Case Else
        End Select
        sVar = oConn.sendCmd(":SIM:ABN:CODE " & ivalue_str)


        sVar = oConn.sendCmd(":SIM:TRAN2:TIME ", Me.Trans2_Time_sim.Value)

        Dim Trans2Code As String = Me.Trans2_Code_sim.Text

        Select Case Trans2Code
            Case "LL"
                ivalue_str = 0
            Case "LH"
                ivalue_str = 1
            Case "HL"
                ivalue_str = 2
            Case "HH"
                ivalue_str = 3
            Case Else
        End Select
        sVar = oConn.sendCmd(":SIM:TRAN2:CODE " & ivalue_str)

        ' The second normal stage sends time, phases and code but no voltage or frequency.
        sVar = oConn.sendCmd(":SIM:NORM2:TIME ", Me.Norm2_Time_sim.Value)

        If (Me.Norm2_OnPha_EnCheckBox_sim.Checked) Then

            sVar = oConn.sendCmd(":SIM:NORM2:PHAS:STAR ", Me.Norm2_OnPha_sim.Value)
            sVar = oConn.sendCmd(":SIM:NORM2:PHAS:STAR:ENAB ON")
        Else
            sVar = oConn.sendCmd(":SIM:NORM2:PHAS:STAR:ENAB OFF")

        End If

        If (Me.Norm2_OffPha_EnCheckBox_sim.Checked) Then

            sVar = oConn.sendCmd(":SIM:NORM2:PHAS:STOP ", Me.Norm2_OffPha_sim.Value)
            sVar = oConn.sendCmd(":SIM:NORM2:PHAS:STOP:ENAB ON")

        Else
            sVar = oConn.sendCmd(":SIM:NORM2:PHAS:STOP:ENAB OFF")

        End If

        Dim Norm2Code As String = Me.Norm2_Code_sim.Text

        Select Case Norm2Code
            Case "LL"
                ivalue_str = 0
            Case "LH"
                ivalue_str = 1
            Case "HL"
                ivalue_str = 2
            Case "HH"
                ivalue_str = 3
            Case Else
        End Select
        sVar = oConn.sendCmd(":SIM:NORM2:CODE " & ivalue_str)

        ' The repeat count is sent only when repetition is enabled; otherwise only REPEAT:ENAB OFF
        ' goes out.
        If (chkRepeat.Checked) Then
            sVar = oConn.sendCmd(":SIM:REPEAT:ENAB ON")
            sVar = oConn.sendCmd(":SIM:REPEAT:COUNT ", Me.Repeat_sim.Value)
        Else
            sVar = oConn.sendCmd(":SIM:REPEAT:ENAB OFF")

        End If


    End Sub

    ''' <summary>
    ''' Returns False when no output mode is chosen, with a message, or when any visible cell of
    ''' either grid is Nothing; the message for empty cells is left to the caller. Row 0 and column
    ''' 0 are not checked.
    ''' </summary>
    Private Function chkSeqDataInput() As Boolean
        Dim rValue As Boolean = True
        If cmbModeSeq.Text = "" Then
            MsgBox("Please Choose one of [OUTPUT MODE]", 64)
            Return False
        End If

        For j = 1 To Me.flexSPAR.Rows.Count - 1
            For i = 1 To Me.flexSPAR.Cols.Count - 1

                If IsNothing(Me.flexSPAR(j, i)) And Me.flexSPAR.Cols(i).Visible Then
                    Return False
                End If

            Next

            ' flexCPAR is walked with flexSPAR's row index j, so its rows are checked only as far
            ' as flexSPAR's row count reaches.
            For i = 1 To Me.flexCPAR.Cols.Count - 1


                ' In row 1 only visible columns 1 to 4 of flexCPAR must be filled; in every later
                ' row, each visible column must be.
                If j = 1 Then
                    If (i > 0 And i < 5 And Me.flexCPAR.Cols(i).Visible) Then
                        If IsNothing(Me.flexCPAR(j, i)) Then
                            Return False
                        End If

                    End If
                Else

                    If IsNothing(Me.flexCPAR(j, i)) And Me.flexCPAR.Cols(i).Visible Then
                        Return False
                    End If


                End If
            Next

        Next
        Return rValue
    End Function

    ''' <summary>
    ''' Acts on swControl. When it reads off, the user is asked to confirm; Yes disables the
    ''' sequence buttons and gives the mode radios, NumericEdit1 and grid editing back. When it
    ''' reads on, the sequence is checked and uploaded.
    ''' </summary>
    Private Sub SeqControl()

        If (Not bConnected) Then Return

        ' When the switch reads off, the method exits here whether or not the user confirms.
        If Me.swControl.Value = False Then

            If MsgBoxResult.Yes = MsgBox("Sequence action will be stopped!", MsgBoxStyle.YesNo) Then

                Me.btnProgRun.Enabled = False
                Me.btnProgStopSeq.Enabled = False
                Me.btnProgPaused.Enabled = False
                Me.btnProgJump0.Enabled = False
                Me.btnProgJump1.Enabled = False

                Me.RadioButton1.Enabled = True
                Me.RadioButton2.Enabled = True

                Me.NumericEdit1.Enabled = True

                Me.flexSPAR.AllowEditing = True
                Me.flexCPAR.AllowEditing = True

            End If

            Exit Sub

        End If


        ' The sequence condition is sent first and Check_Err must report "No error"; otherwise
        ' swControl is turned back off and nothing is uploaded.
        Dim Err_msg As String = ""
        oConn.sendCmd(modCommand.cmdSetSeqCond)
        Err_msg = Check_Err()

        If Not Err_msg.Contains("No error") Then
            MsgBox("!!Setting Conflict!!" & vbCrLf & "Cannot enter Sequence Mode.", MsgBoxStyle.Information)
            Me.swControl.Value = False
            Exit Sub
        End If

        If chkSeqDataInput() = False Then
            MsgBox("All cells must have values, after input all and try again!", 64)
            Me.swControl.Value = False
            Exit Sub

        End If
        ' Output is switched off before the upload. DoEvents lets the wait cursor show before
        ' SendSeqViaFile occupies the UI thread.
        Me.swOutput.Value = False
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        SendSeqViaFile()
        ' A second error check covers the upload; on failure every sequence button stays disabled
        ' and the switch returns to off.
        Err_msg = Check_Err()

        If Not Err_msg.Contains("No error") Then
            MsgBox("Sequence: " & Err_msg, MsgBoxStyle.Information)
            Me.swControl.Value = False
            Me.btnProgRun.Enabled = False
            Me.btnProgStopSeq.Enabled = False
            Me.btnProgPaused.Enabled = False
            Me.btnProgJump0.Enabled = False
            Me.btnProgJump1.Enabled = False
            Exit Sub
        End If

        ' On success the run controls open, and the mode radios, NumericEdit1 and both grids are
        ' locked until the switch is turned off.
        Me.btnProgRun.Enabled = True
        Me.btnProgStopSeq.Enabled = True
        Me.btnProgPaused.Enabled = True
        Me.btnProgJump0.Enabled = True
        Me.btnProgJump1.Enabled = True

        Me.RadioButton1.Enabled = False
        Me.RadioButton2.Enabled = False

        Me.NumericEdit1.Enabled = False

        Me.flexSPAR.AllowEditing = False
        Me.flexCPAR.AllowEditing = False
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Toggles on the enabled state of the run and hold buttons. When either is enabled, it checks
    ''' the grids and asks for confirmation, then disables the buttons, resends the sequence
    ''' condition, waits 500 ms, turns output off and calls SendSeqCmds. When both are disabled, it
    ''' enables the buttons and flexSPAR editing.
    ''' </summary>
    Private Sub SeqControlX()

        If (Not bConnected) Then Return

        If (Me.btnProgRun.Enabled Or Me.btnProgPaused.Enabled) Then
            If chkSeqDataInput() Then

                If MsgBoxResult.Yes = MsgBox("Sequence action will be stopped!", MsgBoxStyle.YesNo) Then

                    Me.btnProgRun.Enabled = False
                    Me.btnProgStopSeq.Enabled = False
                    Me.btnProgPaused.Enabled = False
                    Me.btnProgJump0.Enabled = False
                    Me.btnProgJump1.Enabled = False
                    Me.flexSPAR.AllowEditing = False

                    oConn.sendCmd(modCommand.cmdSetSeqCond)
                    Sleep(500)

                    Me.swOutput.Value = False
                    SendSeqCmds()

                End If
            Else
                MsgBox("All cells must have values, after input all and try again!", 64)
            End If

        Else

            Me.btnProgRun.Enabled = True
            Me.btnProgStopSeq.Enabled = True
            Me.btnProgPaused.Enabled = True
            Me.btnProgJump0.Enabled = True
            Me.btnProgJump1.Enabled = True
            Me.flexSPAR.AllowEditing = True


        End If

    End Sub


    ''' <summary>
    ''' Sends the start trigger, then reads oConn.sErrorMessage. The reply is split on commas and
    ''' Val reads the leading number, so "-200,..." gives -200 and a prompt to turn output on.
    ''' bSeqRunning is set only when a message exists, its code is not -200 and swOutput is on.
    ''' </summary>
    Private Sub SeqRun()


        If (Not bConnected) Then Return

        oConn.sendCmd(":TRIG:SEQ:SEL:EXEC STAR")

        If oConn.sErrorMessage <> "" Then

            Dim sTemp As String = oConn.sErrorMessage
            Dim sErrPart() As String = Split(sTemp, ",")

            If Val(sErrPart(0)) = (-200) Then
                MsgBox("Please turn the Output On, before execut RUN!", MsgBoxStyle.Information)
                Exit Sub

            ElseIf swOutput.Value Then
                bSeqRunning = True
            End If

        End If


    End Sub

    ''' <summary>
    ''' Each sequence button calls its action and then returns focus to flexSPAR.
    ''' </summary>
    Public Sub btnProgRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgRun.Click
        SeqRun()
        flexSPAR.Focus()
    End Sub

    Private Sub SeqStop()
        If (Not bConnected) Then Return

        oConn.sendCmd(":TRIG:SEQ:SEL:EXEC STOP")


    End Sub


    Public Sub btnProgStopSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgStopSeq.Click

        SeqStop()
        flexSPAR.Focus()
    End Sub


    Private Sub SeqPaused()

        If (Not bConnected) Then Return

        oConn.sendCmd(":TRIG:SEQ:SEL:EXEC HOLD")

    End Sub

    Public Sub btnProgPaused_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgPaused.Click

        SeqPaused()
        flexSPAR.Focus()

    End Sub

    ''' <summary>
    ''' Jump0 sends branch BRAN1 and Jump1 sends BRAN2.
    ''' </summary>
    Private Sub SeqJump0()
        If (Not bConnected) Then Return

        oConn.sendCmd(":TRIG:SEQ:SEL:EXEC BRAN1")

    End Sub


    Private Sub btnProgJump0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgJump0.Click

        SeqJump0()
        flexSPAR.Focus()

    End Sub

    Private Sub SeqJump1()
        If (Not bConnected) Then Return


        oConn.sendCmd(":TRIG:SEQ:SEL:EXEC BRAN2")


    End Sub

    Private Sub btnProgJump1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgJump1.Click

        SeqJump1()
        flexSPAR.Focus()


    End Sub

    Private Sub dgvSeq_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub dgvSeq_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)

    End Sub

    Private Sub dgvSeq_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)


    End Sub

    ''' <summary>
    ''' Lets the user pick a settings file. Returns True only if the file's first field contains
    ''' DeviceName, and then stores the whole file text in sSettingValues. Cancel returns False; a
    ''' mismatch returns False with a message.
    ''' </summary>
    Private Function ImportAPSFile() As Boolean

        ImportAPSFile = False

        '匯入File資料

        Dim fDialog As OpenFileDialog = New OpenFileDialog()
        fDialog.InitialDirectory = ""

        fDialog.Filter = "ASR設定檔 (*.dalviren)|*.dalviren"

        If fDialog.ShowDialog() = DialogResult.OK Then


            Dim sFName As String = fDialog.FileName
            sFName = Path.GetFullPath(sFName)
            Dim stmp As String
            Dim sDevice() As String

            Using oFileRead As New StreamReader(sFName)


                stmp = oFileRead.ReadToEnd

                sDevice = stmp.Split("|"c)

                ' sDevice(0) is the text before the first '|', or the whole file when it has no
                ' '|'.
                If sDevice(0).Contains(DeviceName) Then
                    sSettingValues = stmp
                    ImportAPSFile = True

                    Exit Function

                Else

                    MsgBox("This is not DALVIREN Setting File Format!", 64)


                End If

            End Using

        End If

    End Function

    ''' <summary>
    ''' SetAPS runs first, and txtMemoryNo is then cleared.
    ''' </summary>
    Private Sub btnSet_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click

        SetAPS()

        Me.txtMemoryNo.Text = ""

    End Sub

    Private Sub tsbFileImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbFileImp.Click

        SavePresetFile()
    End Sub

    Private Sub txtMemoryNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMemoryNo.TextChanged

    End Sub


    Private Sub EditWaveformToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditWaveformToolStripMenuItem.Click
        CallWaveEditProc()

    End Sub

    ''' <summary>
    ''' Reads 4096 points and lets FrmWaveform choose a slot number. The points are uploaded only
    ''' when the chosen number differs from txtWaveform and is numeric. Otherwise nothing is sent,
    ''' and a non-numeric choice resets the box to "1".
    ''' </summary>
    Private Sub SetWaveformToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetWaveformToolStripMenuItem.Click

        Dim i As Integer
        Dim ibyte1, ibyte2 As Byte
        Dim bTemp() As Byte
        Dim Index, iTemp As Integer


        ' The points are the 4096 that the waveform editor saved in an .ARB file: a 64-byte header,
        ' then each point as a big-endian 16-bit value.
        Dim fArb As New OpenFileDialog With {.Filter = "Arbitrary Waveform File(*.ARB)|*.ARB"}
        If fArb.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The last point reads bytes 8254 and 8255, so the file needs at least 8256 bytes; a
        ' shorter one throws IndexOutOfRangeException.
        bTemp = File.ReadAllBytes(fArb.FileName)
        ReDim PtsArray(4095)
        For i = 0 To 4095
            ' BitConverter reads the pair little-endian on x86 and x64, so passing the bytes
            ' swapped yields the big-endian value: file bytes 01 2C give 300.
            PtsArray(i) = BitConverter.ToInt16(New Byte() {bTemp(65 + 2 * i), bTemp(64 + 2 * i)}, 0)
        Next

        Dim fWFSetting As New FrmWaveform("Save Arbitrary Waveform")
        fWFSetting.WaveformNo = Me.txtWaveform.Text
        fWFSetting.ShowDialog()

        ' The dialog is modal, so WaveformNo is read only after it closes; keeping the same number
        ' skips the upload.
        If fWFSetting.WaveformNo.ToString <> Me.txtWaveform.Text Then
            Me.txtWaveform.Text = fWFSetting.WaveformNo.ToString

            ' If txtSendBuffer already holds a command, there is a 100 ms pause before it is
            ' overwritten.
            If Me.txtSendBuffer.Text <> String.Empty Then Thread.Sleep(100)

            If IsNumeric(Me.txtWaveform.Text) Then
                ' The header is an IEEE 488.2 definite-length block. "#4" says four length digits
                ' follow, and 8192 is the byte count, 4096 points times 2 bytes. For slot 5 the
                ' text is ":TRAC:WAV ARB5,#48192".
                Me.txtSendBuffer.Text = ":TRAC:WAV ARB" & Me.txtWaveform.Text.Trim & ",#48192"


                ' Indices run from 0 to Length + 8192: the header text, 8192 point bytes and one
                ' final byte.
                ReDim bTemp(Me.txtSendBuffer.Text.Length + 8192)
                Index = 0
                ibyte2 = 0
                ibyte1 = 0
                iTemp = 0
                ' After this loop Index equals the header length, so the point bytes start right
                ' after the text. Asc gives one byte per character, which fits this ASCII header.
                For Index = 0 To Me.txtSendBuffer.Text.Length - 1
                    bTemp(Index) = Asc(Mid(Me.txtSendBuffer.Text, Index + 1, 1))
                Next

                For i = 0 To PtsArray.Length - 1

                    If PtsArray(i) >= 0 Then
                        iTemp = PtsArray(i)
                    Else
                        iTemp = PtsArray(i) * -1 - 1
                    End If

                    ' Splits the value into a low and a high byte, high byte first: 300 gives
                    ' ibyte1 = 44 and ibyte2 = 1, written as 01 2C.
                    ibyte1 = iTemp Mod 256
                    ibyte2 = ((iTemp - ibyte1) \ 256) Mod 256

                    bTemp(Index) = ibyte2
                    bTemp(Index + 1) = ibyte1
                    If PtsArray(i) < 0 Then
                        bTemp(Index) = ibyte2 Xor &HFF
                        ' Negative points are stored as the bitwise complement of the magnitude
                        ' minus one. For -2 the bytes 00 01 become FF FE, and for -256 the bytes
                        ' 00 FF become FF 00, the 16-bit two's-complement patterns.
                        bTemp(Index + 1) = ibyte1 Xor &HFF
                    End If
                    Index = Index + 2

                Next
                ' A line feed (10) follows the last point, and the whole buffer goes out in one
                ' sendCmd call.
                bTemp(Index) = 10
                oConn.sendCmd(bTemp)

            Else
                Me.txtWaveform.Text = "1"
            End If

        End If
        fWFSetting.Close()

    End Sub


    Public Sub DataLogDisable(ByVal bFlag As Boolean)

    End Sub

    ''' <summary>
    ''' Closes the instrument connection, then looks for a running editor by process name. If none
    ''' is found, it starts the editor with "VISA " plus sConnStr (no arguments in test mode), waits
    ''' for it to exit, reopens the connection and refreshes control state. If one is already
    ''' running, nothing is started and no reconnect happens here.
    ''' </summary>
    Public Sub CallWaveEditProc()
        Dim bFile_exist As Boolean
        Dim kmsg As Integer = 0
        bFile_exist = False
        Try
            oConn.DevClose()
            kmsg = 1

            Dim pProcess() As Process
            pProcess = Process.GetProcessesByName("DALVIREN Arbitrary Waveform")
            kmsg = 2
            Dim p As Process
            ' Any match sets bFile_exist, which skips the launch below.
            For Each p In pProcess
                bFile_exist = True
                p.StartInfo.WindowStyle = ProcessWindowStyle.Normal

            Next
            kmsg = 4
            If bFile_exist = False Then
                Dim oPro As New Process
                ' The path is joined with the system's separator, so Mono finds the editor's .config
                ' beside it; started directly, not through the shell, WaitForExit waits for the editor.
                oPro.StartInfo.FileName = Path.Combine(Application.StartupPath, "DALVIREN Arbitrary Waveform.exe")
                oPro.StartInfo.UseShellExecute = False
                If bTestMode Then
                    oPro.StartInfo.Arguments = ""

                Else

                    oPro.StartInfo.Arguments = "VISA " & sConnStr

                End If

                ' kmsg records how far the Try got. The Catch shows a message and reconnects only
                ' at stage 3, when Start fails, for example because the executable is absent;
                ' failures at other stages are swallowed.
                kmsg = 3
                oPro.Start()
                kmsg = 5
                oPro.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                oPro.WaitForExit()

                ' The connection is reopened only when sConnStr holds a value; otherwise the
                ' device stays closed.
                If sConnStr <> "" Then oConn.DoCheckConnection(sConnStr)


                ' Control state is refreshed when the device reconnected, and always in test mode.
                If oConn.bDevConnected Or bTestMode Then SetupControlState(oConn.bDevConnected)
            End If

        Catch ex As Exception
            Select Case kmsg
                Case 1

                Case 3
                    MessageBox.Show("Cannot find ArbitraryWaveform Editor!" & vbCrLf & ex.Message)
                    If sConnStr <> "" Then oConn.DoCheckConnection(sConnStr)

                Case 4

                Case 5

            End Select


        End Try
    End Sub

    ''' <summary>
    ''' Creates the frmDatalogAPS window on the first call only; later calls make the same instance
    ''' visible again.
    ''' </summary>
    Public Sub CallLogProc()
        Dim bFileExist As Boolean = False
        DataLogDisable(False)


        If oDataLog Is Nothing Then
            oDataLog = New frmDatalogAPS(Me, oConn)
            oDataLog.Show()
        Else
            oDataLog.Visible = True
        End If



    End Sub

    Private Sub tsbLogging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLogging.Click
        CallLogProc()

    End Sub

    Private Sub LoggingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoggingToolStripMenuItem.Click
        CallLogProc()

    End Sub

    Private Sub tsbEditWaveform_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditWaveform.Click
        CallWaveEditProc()

    End Sub

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Keeps flexCPAR's current row in step with flexSPAR. A move to a data row other than lRowSPAR
    ''' is recorded, and flexCPAR follows only if it has that row: row 3 is copied when flexCPAR has
    ''' 5 rows, but not when it has 3 (rows 0 to 2). lRowCPAR prevents setting the same row again.
    ''' </summary>
    Private Sub flexSPAR_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexSPAR.RowColChange

        Dim lrow As Long = flexSPAR.Row

        If lrow > 0 And lrow <> lRowSPAR Then
            lRowSPAR = lrow
            If flexCPAR.Rows.Count > lrow And lRowCPAR <> lRowSPAR Then
                flexCPAR.Row = lrow
                lRowCPAR = lrow
            End If
        End If

    End Sub


End Class
