' Reads sequence and simulation settings from the connected instrument through oConn into the
' form's grids and numeric controls, and guards several UI actions. Each query routine first
' forces the device into CONT configuration, then switches it to SEQ or SIM and accepts only an
' *OPC? reply of exactly "1" before it touches the panel. Replies are parsed with the invariant
' culture and short numeric codes are mapped to display text through local lookup arrays. The
' toolbar handlers check bConnected and disable TimerQuery around each load. The remaining
' handlers block tab changes and output switching in certain states, and keep the Norm2 voltage
' and frequency text mirroring Norm1.
Option Explicit On

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

#Region "Sequnce Query Functions"

    ''' <summary>
    ''' Fills flexSPAR and flexCPAR with one row per device sequence step. It stops after the first
    ''' step whose termination is END, or after 1000 steps.
    ''' </summary>
    Private Sub QuerySeqToPanel()
        Dim CPAR() As String
        Dim SPAR() As String
        Dim sCPAR As String = ""
        Dim sSPAR As String
        ' The positions in this array matter to the unit test below: 0 to 15 are ARB1 to ARB16, 16
        ' is SIN, 17 is SQU and 18 is TRI.
        Dim WaveCMD() As String = {"ARB1", "ARB2", "ARB3", "ARB4", "ARB5", "ARB6", "ARB7", "ARB8", _
                                    "ARB9", "ARB10", "ARB11", "ARB12", "ARB13", "ARB14", "ARB15", "ARB16", "SIN", "SQU", "TRI"}
        Dim Behavior() As String = {"OFF", "ON"}
        ' Behavior1 holds the device reply codes and Behavior2 holds the grid text at the same
        ' position, so CONT is shown as CONTINUE.
        Dim Behavior1() As String = {"CONT", "END", "HOLD"}
        Dim Behavior2() As String = {"CONTINUE", "END", "HOLD"}
        ' The numeric code reply is used as the index: 0 gives LL, 1 LH, 2 HL and 3 HH.
        Dim CodeLst() As String = {"LL", "LH", "HL", "HH"}
        Dim sRet As String
        Dim lRow As Long
        Dim sData As String
        Dim j As Integer
        Dim nwv As Integer
        sCPAR = oConn.getCmd(":SYST:CONF?")
        ' The device is put back into CONT before the mode range query, so the switch to SEQ
        ' always starts from continuous configuration.
        If sCPAR <> "CONT" Then sVar = oConn.sendCmd(":SYST:CONF CONT")
        DoQryModeRange()
        delay(0.3)
        sVar = oConn.sendCmd(":SYST:CONF SEQ")
        ' Any *OPC? reply other than "1", including an empty one, aborts with the grids unchanged,
        ' although the device has already been sent the SEQ command.
        sSPAR = oConn.getCmd("*OPC?")
        If sSPAR <> "1" Then
            MsgBox("Device is not ready to execute Sequence Function!", vbCritical)
            Exit Sub
        Else
            ' The row count includes the header row at index 0, so a count above 1 means steps are
            ' already shown. If the prompt is declined, the method exits and keeps the existing
            ' rows.
            lRow = flexSPAR.Rows.Count
            If lRow > 1 Then
                If vbYes = MsgBox("Will Clear all Sequence Setting?", vbYesNo) Then
                    flexSPAR.Rows.RemoveRange(1, flexSPAR.Rows.Count - 1)
                    flexCPAR.Rows.RemoveRange(1, flexCPAR.Rows.Count - 1)
                Else : Exit Sub
                End If
            End If
        End If

        ' Each pass selects step j with :SEQ:STEP and then queries the SPAR and CPAR lists.
        For j = 0 To 999
            sVar = oConn.sendCmd(":SEQ:STEP " & j.ToString)
            sData = oConn.getCmd(":SEQ:SPAR?")
            ' SPAR is comma-separated. Fields 0, 2 and 4 are numbers parsed with the invariant
            ' culture, so a decimal point reads the same under any regional setting. Fields 1, 3
            ' and 5 are behaviour text copied as they are, and field 6 is the wave name.
            SPAR = Split(sData, ",")
            flexSPAR.Rows.Add()
            flexSPAR(flexSPAR.Rows.Count - 1, "aps_acv") = Double.Parse(SPAR(0), System.Globalization.CultureInfo.InvariantCulture)
            flexSPAR(flexSPAR.Rows.Count - 1, "aps_acvbehavior") = SPAR(1)
            flexSPAR(flexSPAR.Rows.Count - 1, "aps_dcv") = Double.Parse(SPAR(2), System.Globalization.CultureInfo.InvariantCulture)
            flexSPAR(flexSPAR.Rows.Count - 1, "aps_dcvbehavior") = SPAR(3)
            flexSPAR(flexSPAR.Rows.Count - 1, "aps_freq") = Double.Parse(SPAR(4), System.Globalization.CultureInfo.InvariantCulture)
            flexSPAR(flexSPAR.Rows.Count - 1, "aps_freqbehavior") = SPAR(5)
            ' With SwitchInit off, every wave is labelled [Vrms]. When it is on, And binds tighter
            ' than Or, so the test reads (0 to 15) or 18. ARB1 to ARB16 and TRI get [Vpp]; SIN,
            ' SQU and unknown names (index -1) get [Vrms]. For example, "TRI" gives 18 and "TRI
            ' [Vpp]".
            If SwitchInit.Value = False Then
                flexSPAR(flexSPAR.Rows.Count - 1, "aps_wave") = SPAR(6) & " [Vrms]"
            Else
                nwv = Array.IndexOf(WaveCMD, SPAR(6))
                If nwv >= 0 And nwv <= 15 Or nwv = 18 Then
                    flexSPAR(flexSPAR.Rows.Count - 1, "aps_wave") = SPAR(6) & " [Vpp]"
                Else
                    flexSPAR(flexSPAR.Rows.Count - 1, "aps_wave") = SPAR(6) & " [Vrms]"
                End If
            End If

            sRet = oConn.getCmd(":SEQ:CPAR?")
            ' CPAR fields are: 0 step time; 1 and 3 phases; 2, 4, 7, 11 and 13 flags mapped
            ' through Behavior; 5 termination code; 6, 8, 10 and 12 integers; 9 code index.
            ' Indexing Behavior with the reply string relies on implicit string-to-integer
            ' conversion, so "1" gives "ON".
            CPAR = Split(sRet, ",")
            flexCPAR.Rows.Add()
            flexSPAR(flexSPAR.Rows.Count - 1, "stp_Step_time") = Double.Parse(CPAR(0), System.Globalization.CultureInfo.InvariantCulture)
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_on_phase") = Double.Parse(CPAR(1), System.Globalization.CultureInfo.InvariantCulture)
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_on_phase_Behevior") = Behavior(CPAR(2))
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_off_phase") = Double.Parse(CPAR(3), System.Globalization.CultureInfo.InvariantCulture)
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_off_phase_Behvior") = Behavior(CPAR(4))
            ' IndexOf finds the reply's position in Behavior1, and that position selects the text
            ' in Behavior2. For example, "CONT" gives 0 and "CONTINUE", and "HOLD" gives 2 and
            ' "HOLD". Only these three replies have a match.
            flexSPAR(flexCPAR.Rows.Count - 1, "stp_term_settings") = Behavior2(Array.IndexOf(Behavior1, CPAR(5)))
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_jump_step_num") = CInt(CPAR(6))
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_jump_behevior") = Behavior(CPAR(7))
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_jump_count") = CInt(CPAR(8))
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_code") = CodeLst(CPAR(9))
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_branch1") = CInt(CPAR(10))
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_branch1_behavior") = Behavior(CPAR(11))
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_branch2") = CInt(CPAR(12))
            flexCPAR(flexCPAR.Rows.Count - 1, "stp_branch2_behavior") = Behavior(CPAR(13))
            ' Captions number the steps from zero. After the first step is added the count is 2
            ' (header plus one row), which gives "0" and matches j when the grids started empty.
            flexSPAR.Rows(flexSPAR.Rows.Count - 1).Caption = (flexSPAR.Rows.Count - 2).ToString
            flexCPAR.Rows(flexCPAR.Rows.Count - 1).Caption = (flexCPAR.Rows.Count - 2).ToString
            ' Lets the form repaint and handle input between steps of a read that can reach 1000
            ' steps.
            Application.DoEvents()
            ' The END check runs after the row is filled, so the terminating step is itself shown
            ' in the grid.
            If flexSPAR(flexCPAR.Rows.Count - 1, "stp_term_settings") = "END" Then
                Exit For
            End If
        Next j
    End Sub

    ''' <summary>
    ''' Fills the simulation controls from the device. When Query is False, the values are loaded
    ''' without the overwrite prompt.
    ''' </summary>
    Private Sub QuerySimToPanel(Optional Query As Boolean = True)
        Dim CodeLst() As String = {"LL", "LH", "HL", "HH"}
        Dim sRet As String
        Dim sCPAR As String = ""
        sCPAR = oConn.getCmd(":SYST:CONF?")
        If sCPAR <> "CONT" Then sVar = oConn.sendCmd(":SYST:CONF CONT")
        sRet = oConn.getCmd("MODE?")
        ' The output mode must read exactly ACDC-INT. Otherwise Switch1 is turned off and the SIM
        ' configuration command is never sent.
        If sRet <> "ACDC-INT" Then
            MessageBox.Show("Please Goto Basic Control Page to Change Output Mode into ACDC-INT and Try Again")
            Switch1.Value = False
            Exit Sub
        End If
        sVar = oConn.sendCmd(":SYST:CONF SIM")
        sRet = oConn.getCmd("*OPC?")
        ' The same rule as in the sequence load applies: only a reply of exactly "1" continues.
        If sRet <> "1" Then
            MsgBox("Device is not ready to execute Simulation Function!", vbCritical)
            Exit Sub
        End If
        ' OrElse short-circuits, so when Query is False the MsgBox is never shown.
        If Not Query OrElse vbYes = MsgBox("Will Clear all Simulate Setting?", vbYesNo) Then

            sVar = oConn.getCmd(":SIM:INIT:VOLT?")
            Init_Volt_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)
            sVar = oConn.getCmd(":SIM:INIT:FREQ?")
            'v.1.1.5.2B
            Init_Freq_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmd(":SIM:INIT:PHAS:STAR:ENAB?")
            ' Enable flags are integer replies. Only 1 checks the box and any other integer clears
            ' it, while a non-numeric reply makes CInt throw.
            If CInt(sVar) = 1 Then Init_OnPha_EnCheckBox_sim.Checked = True Else Init_OnPha_EnCheckBox_sim.Checked = False
            sVar = oConn.getCmd(":SIM:INIT:PHAS:STAR?")
            'v.1.1.5.2B
            Init_OnPha_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmd(":SIM:INIT:PHAS:STOP:ENAB?")
            If CInt(sVar) = 1 Then Init_OffPha_EnCheckBox_sim.Checked = True Else Init_OffPha_EnCheckBox_sim.Checked = False
            sVar = oConn.getCmd(":SIM:INIT:PHAS:STOP?")
            'v.1.1.5.2B
            Init_OffPha_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmd(":SIM:INIT:CODE?")
            ' Val reads the leading number of the reply, for example "2" gives 2, which selects
            ' "HL".
            Init_Code_sim.Text = CodeLst(Val(sVar))

            sVar = oConn.getCmd(":SIM:NORM1:VOLT?")
            Norm1_Volt_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)
            ' The Norm2 voltage is not queried; it mirrors Norm1 in the same format as the
            ' AfterChangeValue handler, so 220 becomes "220.0".
            Norm2_Volt_sim.Text = Format(Norm1_Volt_sim.Value, "###0.0")

            sVar = oConn.getCmd(":SIM:NORM1:FREQ?")
            'v.1.1.5.2B
            Norm1_Freq_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)
            ' The Norm2 frequency mirrors Norm1 in the same way with two decimals, so 50 becomes
            ' "50.00".
            Norm2_Freq_sim.Text = Format(Norm1_Freq_sim.Value, "###0.00")

            sVar = oConn.getCmd(":SIM:NORM1:TIME?")
            Norm1_Time_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmd(":SIM:NORM1:PHAS:STAR:ENAB?")
            If CInt(sVar) = 1 Then Norm1_OnPha_EnCheckBox_sim.Checked = True Else Norm1_OnPha_EnCheckBox_sim.Checked = False
            sVar = oConn.getCmd(":SIM:NORM1:PHAS:STAR?")
            'v.1.1.5.2B
            Norm1_OnPha_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmdv(":SIM:NORM1:PHAS:STOP:ENAB?")
            If CInt(sVar) = 1 Then Norm1_OffPha_EnCheckBox_sim.Checked = True Else Norm1_OffPha_EnCheckBox_sim.Checked = False
            sVar = oConn.getCmd(":SIM:NORM1:PHAS:STOP?")
            'v.1.1.5.2B
            Norm1_OffPha_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmdv(":SIM:NORM1:CODE?")
            Norm1_Code_sim.Text = CodeLst(Val(sVar))

            sVar = oConn.getCmd(":SIM:TRAN1:TIME?")
            Trans1_Time_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmdv(":SIM:TRAN1:CODE?")
            Trans1_Code_sim.Text = CodeLst(Val(sVar))

            sVar = oConn.getCmd(":SIM:ABN:VOLT?")
            Abnorm_Volt_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmd(":SIM:ABN:FREQ?")
            'v.1.1.5.2B
            Abnorm_Freq_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmd(":SIM:ABN:TIME?")
            Abnorm_Time_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmd(":SIM:ABN:PHAS:STAR?")
            'v.1.1.5.2B
            Abnorm_OnPha_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmdv(":SIM:ABN:PHAS:STAR:ENAB?")
            If CInt(sVar) = 1 Then Abnorm_OnPha_EnCheckBox_sim.Checked = True Else Abnorm_OnPha_EnCheckBox_sim.Checked = False
            sVar = oConn.getCmd(":SIM:ABN:PHAS:STOP?")
            'v.1.1.5.2B
            Abnorm_OffPha_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmdv(":SIM:ABN:PHAS:STOP:ENAB?")
            If CInt(sVar) = 1 Then Abnorm_OffPha_EnCheckBox_sim.Checked = True Else Abnorm_OffPha_EnCheckBox_sim.Checked = False

            sVar = oConn.getCmdv(":SIM:ABN:CODE?")
            Abnorm_Code_sim.Text = CodeLst(Val(sVar))

            sVar = oConn.getCmd(":SIM:TRAN2:TIME?")
            Trans2_Time_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmd(":SIM:TRAN2:CODE?")
            Trans2_Code_sim.Text = CodeLst(Val(sVar))

            sVar = oConn.getCmd(":SIM:NORM2:TIME?")
            Norm2_Time_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmd(":SIM:NORM2:PHAS:STAR?")
            'v.1.1.5.2B
            Norm2_OnPha_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmdv(":SIM:NORM2:PHAS:STAR:ENAB?")
            If CInt(sVar) = 1 Then Norm2_OnPha_EnCheckBox_sim.Checked = True Else Norm2_OnPha_EnCheckBox_sim.Checked = False

            sVar = oConn.getCmd(":SIM:NORM2:PHAS:STOP?")
            'v.1.1.5.2B
            Norm2_OffPha_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmdv(":SIM:NORM2:PHAS:STOP:ENAB?")
            If CInt(sVar) = 1 Then Norm2_OffPha_EnCheckBox_sim.Checked = True Else Norm2_OffPha_EnCheckBox_sim.Checked = False

            sVar = oConn.getCmdv(":SIM:NORM2:CODE?")
            Norm2_Code_sim.Text = CodeLst(Val(sVar))

            sVar = oConn.getCmd(":SIM:REPEAT:COUNT?")
            Repeat_sim.Value = Double.Parse(sVar, System.Globalization.CultureInfo.InvariantCulture)

            sVar = oConn.getCmdv(":SIM:REPEAT:ENAB?")
            ' This flag goes through Val rather than CInt, so a non-numeric reply reads as 0 and
            ' clears the box instead of throwing.
            If Val(sVar) = 1 Then chkRepeat.Checked = True Else chkRepeat.Checked = False
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Loads the simulation panel when connected. Otherwise it turns Switch1 off. In both cases it
    ''' then sets edit mode to the inverse of Switch1.
    ''' </summary>
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        If bConnected Then
            ' TimerQuery is disabled so its Tick handler does not run during the load. It is
            ' re-enabled only if the call returns normally.
            TimerQuery.Enabled = False
            QuerySimToPanel_ViaFile(True)
            TimerQuery.Enabled = True
        Else
            MsgBox("Please connect Device first and try again.", vbInformation)
            Switch1.Value = False
        End If
        SetSimulationEdit(Not Switch1.Value)
    End Sub

    ''' <summary>
    ''' Wraps the sequence load with a wait cursor and a stopped TimerQuery. Both are restored only
    ''' when the load returns normally.
    ''' </summary>
    Private Sub SetSequencePanel()
        TimerQuery.Enabled = False
        Cursor = Cursors.WaitCursor
        QuerySeqToPanel_ViaFile()
        Cursor = Cursors.Default
        TimerQuery.Enabled = True
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        If bConnected Then
            SetSequencePanel()
        Else
            MsgBox("Please connect Device first and try again.", vbInformation)
            Switch1.Value = False
        End If
    End Sub

    ''' <summary>
    ''' Tab changes are cancelled while output is on, auto range is selected, the mode text contains
    ''' VCA, Sync, EXT or ADD, or swControl or Switch1 is on. Contains is case-sensitive, and Or
    ''' evaluates every operand.
    ''' </summary>
    Private Sub TabControl1_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        If swOutput.Value Or rdoOutRangeAuto.Checked Or cmbMode.Text.Contains("VCA") Or cmbMode.Text.Contains("Sync") Or _
           cmbMode.Text.Contains("EXT") Or cmbMode.Text.Contains("ADD") Or swControl.Value = True Or Switch1.Value = True Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Norm1_Volt_sim_AfterChangeValue(ByVal sender As System.Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles Norm1_Volt_sim.AfterChangeValue
        Norm2_Volt_sim.Text = Format(Norm1_Volt_sim.Value, "###0.0")
    End Sub

    Private Sub Norm1_Freq_sim_AfterChangeValue(ByVal sender As System.Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles Norm1_Freq_sim.AfterChangeValue
        Norm2_Freq_sim.Text = Format(Norm1_Freq_sim.Value, "###0.00")
    End Sub

    Private Sub swOutput_StateChanging(ByVal sender As Object, ByVal e As NationalInstruments.UI.ActionCancelEventArgs) Handles swOutput.StateChanging
        'When Control(On/Off) on Panel Clicked, only could be handled When Connected has been Ok
        If bConnected = False Then e.Cancel = True
        If lblOutputModeSim.BackColor = Color.Red Then e.Cancel = True
    End Sub

    Private Sub SwitchInit_StateChanging(ByVal sender As Object, ByVal e As NationalInstruments.UI.ActionCancelEventArgs) Handles SwitchInit.StateChanging
    End Sub

#Region "numberic edit click to select all text"
    ''' <summary>
    ''' One Enter handler serves the simulation numeric edits listed in Handles. It starts the
    ''' selection at 0, with a length one less than the sender's ToString text.
    ''' </summary>
    Private Sub Norm1_Freq_sim_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Repeat_sim.Enter, Abnorm_Freq_sim.Enter, Abnorm_Volt_sim.Enter, Norm2_Time_sim.Enter, Trans2_Time_sim.Enter, _
            Abnorm_Time_sim.Enter, Trans1_Time_sim.Enter, Norm2_OffPha_sim.Enter, Norm2_OnPha_sim.Enter, Abnorm_OffPha_sim.Enter, Abnorm_OnPha_sim.Enter, Norm1_OffPha_sim.Enter, _
            Norm1_OnPha_sim.Enter, Norm1_Time_sim.Enter, Norm1_Freq_sim.Enter, Norm1_Volt_sim.Enter, Init_OffPha_sim.Enter, Init_OnPha_sim.Enter, Init_Freq_sim.Enter, Init_Volt_sim.Enter
        Dim sVolt As String = CType(sender, NationalInstruments.UI.WindowsForms.NumericEdit).ToString
        CType(sender, NationalInstruments.UI.WindowsForms.NumericEdit).Select(0, sVolt.Length - 1)
    End Sub
#End Region

End Class
