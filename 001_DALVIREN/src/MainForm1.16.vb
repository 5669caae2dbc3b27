' Uploads a stepped output sequence from two grids to an instrument over oConn, one step per data
' row. flexSPAR supplies each step's output values and flexCPAR its phase, jump, code and branch
' settings. SendSeqCmds refuses to run while the output is on. If the instrument is not in CONT
' configuration, it switches to CONT and aligns mode and voltage range with cmbModeSeq and
' cmbRangeSeq, then it switches to SEQ. For each row it selects the step with cmdSetStep, fills
' placeholder templates for a :SEQ:SPAR and a :SEQ:CPAR command, and sends them, with the first
' row built separately and the loop stopping after a row whose termination is END.
Imports System.Globalization

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid row 1 becomes instrument step 0 and row n becomes step n-1. Each step is selected
    ''' first, then its SPAR command is sent, then its CPAR command. An early exit leaves the steps
    ''' already sent on the instrument.
    ''' </summary>
    Private Sub SendSeqCmds()
        Dim strValuesGPAR, strSPAR As String
        Dim intStep As Integer
        strSPAR = ""
        strValuesGPAR = "0"
        Dim strTemp As String = ""

        ' Row 0 is never read as a step, so a count of one or less means there are no step rows to
        ' send.
        If flexSPAR.Rows.Count <= 1 Then
            'SPAR grid is empty
            Exit Sub
        End If

        'Check Output stats
        strTemp = oConn.getCmd("OUTP?")
        ' Only the exact reply "+0" lets the upload go on; any other reply shows the message and
        ' nothing is sent.
        If strTemp <> "+0" Then
            MsgBox("Turn off the Output first")
            Exit Sub
        End If

        'Get Function status
        sVar = oConn.getCmd(":SYST:CONF?")

        ' sVar is a form field, so this reply stays available to other code after the method
        ' returns. Mode and range are checked and set only when the configuration is not already
        ' CONT; otherwise they are left as they are.
        If sVar <> "CONT" Then
            oConn.sendCmd(":SYST:CONF CONT")
            ' Waits 500 ms after the configuration change before querying the mode.
            Threading.Thread.Sleep(500)
            strTemp = oConn.getCmd("MODE?")
            If strTemp <> cmbModeSeq.Text Then
                oConn.sendCmd("MODE " & cmbModeSeq.Text)
                Threading.Thread.Sleep(100)
            End If

            'Update Range
            strTemp = oConn.getCmd(":VOLT:RANG?")
            ' Passes when the reply text appears anywhere in the combo's text. The value sent is
            ' the combo's Tag, not its displayed text.
            If Not cmbRangeSeq.Text.Contains(strTemp) Then
                oConn.sendCmd(":VOLT:RANG " + cmbRangeSeq.Tag)
                Threading.Thread.Sleep(100)
            End If
        End If

        'Set transfer mode TRAN or SEQ mode
        oConn.sendCmd(":SYST:CONF SEQ")

        intStep = 0
        Const i As Integer = 1

        ' *OPC? answers "1" once pending operations have completed; any other reply ends the
        ' upload before any step is written.
        strTemp = oConn.getCmd("*OPC?")
        If strTemp <> "1" Then
            MsgBox("Turn off the Output first")
            Exit Sub
        End If

        ' Selects step 0 so that the next SPAR and CPAR commands apply to the first grid row.
        oConn.sendCmd(cmdSetStep & " " & "0")

        ' For the first step the waveform is fixed as SIN in the template, and the last field is
        ' always 0.
        strSPAR = "SEQ:SPAR ?ACVOL?,?ACTYPE?,?DCVAL?,?DCTYPE?,?FREQ?,?FREQTYPE?,SIN,0"

        '?DCVAL? 0.0
        If Not IsNothing(flexSPAR.Item(1, "aps_dcv")) Then
            ' Invariant culture keeps "." as the decimal separator whatever the PC locale, so 1.5
            ' is sent as "1.5" rather than "1,5", which would split into two comma-separated
            ' parameters. An empty DC cell is sent as 0 instead of stopping the upload.
            strSPAR = strSPAR.Replace("?DCVAL?", CDbl(flexSPAR.Item(1, "aps_dcv")).ToString(CultureInfo.InvariantCulture))
        Else
            strSPAR = strSPAR.Replace("?DCVAL?", "0")
        End If

        '?DCTYPE? 0
        Dim arCMDBehavior() As String = {"CONST", "KEEP", "SWEEP"}
        If Not IsNothing(flexSPAR.Item(1, "aps_dcvbehavior")) Then
            strSPAR = strSPAR.Replace("?DCTYPE?", Array.IndexOf(arCMDBehavior, flexSPAR.Item(1, "aps_dcvbehavior").ToString.ToUpper))
        Else
            strSPAR = strSPAR.Replace("?DCTYPE?", "0")
        End If

        '?ACVOL? 0
        If Not IsNothing(flexSPAR.Item(1, "aps_acv")) Then
            strSPAR = strSPAR.Replace("?ACVOL?", CDbl(flexSPAR.Item(1, "aps_acv")).ToString(CultureInfo.InvariantCulture))
        Else
            ' The message does not stop the building; the placeholder left stops the upload before
            ' the command is sent.
            MsgBox("The " & i.ToString & "th " & flexSPAR.Cols("aps_acv").Caption & " value is empty!", MsgBoxStyle.Critical)
        End If

        '?ACTYPE? 0
        If Not IsNothing(flexSPAR.Item(1, "aps_acvbehavior")) Then
            strSPAR = strSPAR.Replace("?ACTYPE?", Array.IndexOf(arCMDBehavior, flexSPAR.Item(1, "aps_acvbehavior").ToString.ToUpper))
        Else
            MsgBox("The " & i.ToString & "th " & flexSPAR.Cols("aps_acvbehavior").Caption & " value is empty!", MsgBoxStyle.Critical)
        End If

        '?FREQ? 0.0
        If Not IsNothing(flexSPAR.Item(1, "aps_freq")) Then

            ' In DC-INT mode the frequency is sent as 50 whatever the cell holds, but the cell
            ' must still be filled.
            If cmbModeSeq.Text = "DC-INT" Then
                strSPAR = strSPAR.Replace("?FREQ?", "50")
            Else
                strSPAR = strSPAR.Replace("?FREQ?", CDbl(flexSPAR.Item(1, "aps_freq")).ToString(CultureInfo.InvariantCulture))
            End If

        Else
            MsgBox("The " & i.ToString & "th " & flexSPAR.Cols("aps_freq").Caption & " value is empth!", MsgBoxStyle.Critical)
        End If

        '?FREQTYPE? 0
        If Not IsNothing(flexSPAR.Item(1, "aps_freqbehavior")) Then

            If cmbModeSeq.Text = "DC-INT" Then
                strSPAR = strSPAR.Replace("?FREQTYPE?", Array.IndexOf(arCMDBehavior, flexSPAR.Item(1, "aps_freqbehavior").ToString.ToUpper))
            Else
                strSPAR = strSPAR.Replace("?FREQTYPE?", Array.IndexOf(arCMDBehavior, flexSPAR.Item(1, "aps_freqbehavior").ToString.ToUpper))
            End If
        Else
            MsgBox("The " & i.ToString & "th " & flexSPAR.Cols("aps_freqbehavior").Caption & " value is empth!", MsgBoxStyle.Critical)
        End If

        '?WFORM? 4
        If Not IsNothing(flexSPAR.Item(1, "aps_wave")) Then
            Dim sWave As String = CStr(flexSPAR.Item(1, "aps_wave"))
            sWave = sWave.Replace(" [Vpp]", "")
            sWave = sWave.Replace(" [Vrms]", "")
            strSPAR = strSPAR.Replace("?WFORM?", sWave)
        Else
            MsgBox("The " & i.ToString & "th " & flexSPAR.Cols("aps_wave").Caption & " value is empth!", MsgBoxStyle.Critical)
        End If
        '?FPHASE ? 0
        If Not IsNothing(flexCPAR.Item(1, "stp_on_phase")) Then
            If cmbModeSeq.Text = "DC-INT" Then
                strSPAR = strSPAR.Replace("?STARTPH?", CInt(0))
            Else
                strSPAR = strSPAR.Replace("?STARTPH?", flexCPAR.Item(1, "stp_on_phase").ToString)
            End If
        Else
            MsgBox("The " & i.ToString & "th " & flexCPAR.Cols("stp_on_phase").Caption & " value is empth!", MsgBoxStyle.Critical)
        End If

        ' A placeholder left by an empty cell stops the upload before a malformed command is sent.
        If strSPAR.Contains("?") Then Exit Sub
        oConn.sendCmd(strSPAR)


        '<STEP_TIME> STEP_PHASE_START <PHASE_CHANGE_TYPE> STEP_PHASE_STOP <PHASE_CHANGE_TYPE2> STEP_TERMINATION  STEP_JUMP_STEP_NUM  
        'STEP_JUMP_BEHAVE <JUMP_COUNT> STEP_CODE  <STEP_BRANCH1> <STEP_BRANCH1_BEHAVE> <STEP_BRANCH2> <STEP_BRANCH2_BEHAVE> OFF
        Dim arOnOff() As String = {"OFF", "ON"}
        ' Step codes map LL 0, LH 1, HL 2, HH 3. On/off flags map OFF 0, ON 1.
        Dim arSCode() As String = {"LL", "LH", "HL", "HH"}

        strSPAR = ":SEQ:CPAR ?stp_Step_time?,?stp_on_phase?,?stp_on_phase_Behevior?,?stp_off_phase?,?stp_off_phase_Behvior?,?stp_term_settings?,?stp_jump_step_num?,?stp_jump_behevior?,?stp_jump_count?,?stp_code?,?stp_branch1?,?stp_branch1_behavior?,?stp_branch2?,?stp_branch2_behavior?,OFF"

        ' Step time comes from flexSPAR while the phases come from flexCPAR. CDbl turns an empty
        ' cell into 0, but the Array.IndexOf reads call ToString with no emptiness check, so an
        ' empty cell there raises an exception.
        strSPAR = strSPAR.Replace("?stp_Step_time?", (CDbl(flexSPAR.Item(1, "stp_Step_time"))).ToString(CultureInfo.InvariantCulture))
        strSPAR = strSPAR.Replace("?stp_on_phase?", (CDbl(flexCPAR.Item(1, "stp_on_phase"))).ToString(CultureInfo.InvariantCulture))
        strSPAR = strSPAR.Replace("?stp_on_phase_Behevior?", Array.IndexOf(arOnOff, flexCPAR.Item(1, "stp_on_phase_Behevior").ToString.ToUpper))
        strSPAR = strSPAR.Replace("?stp_off_phase_Behvior?", Array.IndexOf(arOnOff, flexCPAR.Item(1, "stp_off_phase_Behvior").ToString.ToUpper))
        strSPAR = strSPAR.Replace("?stp_off_phase?", (CDbl(flexCPAR.Item(1, "stp_off_phase"))).ToString(CultureInfo.InvariantCulture))

        ' The first step always terminates with END and has jump and both branches off, whatever
        ' row 1 of the grid holds for those columns.
        strSPAR = strSPAR.Replace("?stp_term_settings?", "END")
        strSPAR = strSPAR.Replace("?stp_jump_step_num?", "0")
        strSPAR = strSPAR.Replace("?stp_jump_behevior?", "OFF")
        strSPAR = strSPAR.Replace("?stp_jump_count?", "0")
        strSPAR = strSPAR.Replace("?stp_code?", Array.IndexOf(arSCode, flexCPAR.Item(1, "stp_code").ToString.ToUpper))

        strSPAR = strSPAR.Replace("?stp_branch1?", "0")
        strSPAR = strSPAR.Replace("?stp_branch1_behavior?", "OFF")
        strSPAR = strSPAR.Replace("?stp_branch2?", "0")
        strSPAR = strSPAR.Replace("?stp_branch2_behavior?", "OFF")

        oConn.sendCmd(strSPAR)

        ' With a header and three step rows, Rows.Count is 4, so rows 2 and 3 are sent as steps 1
        ' and 2.
        For intStep = 2 To flexSPAR.Rows.Count - 1
            oConn.sendCmd(cmdSetStep & " " & (intStep - 1).ToString)

            ' This template, unlike the first step's, carries the waveform placeholder and starts
            ' with a colon.
            strSPAR = ":SEQ:SPAR ?ACVOL?,?ACTYPE?,?DCVAL?,?DCTYPE?,?FREQ?,?FREQTYPE?,?WFORM?,0"

            If Not IsNothing(flexSPAR.Item(intStep, "aps_acv")) Then
                ' As for the first step, an empty AC value or behavior leaves its placeholder in
                ' place, and the check before sending ends the upload.
                strSPAR = strSPAR.Replace("?ACVOL?", (CDbl(flexSPAR.Item(intStep, "aps_acv"))).ToString(CultureInfo.InvariantCulture))
            Else
                MsgBox("The " & intStep.ToString & "th " & flexSPAR.Cols("aps_acv").Caption & " value is empth!", MsgBoxStyle.Critical)
            End If

            If Not IsNothing(flexSPAR.Item(intStep, "aps_acvbehavior")) Then
                strSPAR = strSPAR.Replace("?ACTYPE?", Array.IndexOf(arCMDBehavior, flexSPAR.Item(intStep, "aps_acvbehavior").ToString.ToUpper))
            Else
                MsgBox("The " & intStep.ToString & "th " & flexSPAR.Cols("aps_acvbehavior").Caption & " value is empth!", MsgBoxStyle.Critical)
            End If

            ' An empty DC value or DC behavior is sent as 0 rather than stopping the upload.
            If Not IsNothing(flexSPAR.Item(intStep, "aps_dcv")) Then
                strSPAR = strSPAR.Replace("?DCVAL?", (CDbl(flexSPAR.Item(intStep, "aps_dcv"))).ToString(CultureInfo.InvariantCulture))
            Else
                strSPAR = strSPAR.Replace("?DCVAL?", "0")
            End If

            If Not IsNothing(flexSPAR.Item(intStep, "aps_dcvbehavior")) Then
                strSPAR = strSPAR.Replace("?DCTYPE?", Array.IndexOf(arCMDBehavior, flexSPAR.Item(intStep, "aps_dcvbehavior").ToString.ToUpper))
            Else
                strSPAR = strSPAR.Replace("?DCTYPE?", "0")
            End If

            If Not IsNothing(flexSPAR.Item(intStep, "aps_freq")) Then

                ' DC-INT forces 50 here too, so any filled frequency cell is accepted in that
                ' mode.
                If cmbModeSeq.Text = "DC-INT" Then
                    strSPAR = strSPAR.Replace("?FREQ?", "50")
                Else
                    strSPAR = strSPAR.Replace("?FREQ?", CDbl(flexSPAR.Item(intStep, "aps_freq")).ToString(CultureInfo.InvariantCulture))
                End If

            Else
                MsgBox("The " & intStep.ToString & "th " & flexSPAR.Cols("aps_freq").Caption & " value is empth!", MsgBoxStyle.Critical)
            End If

            If Not IsNothing(flexSPAR.Item(intStep, "aps_freqbehavior")) Then
                strSPAR = strSPAR.Replace("?FREQTYPE?", Array.IndexOf(arCMDBehavior, flexSPAR.Item(intStep, "aps_freqbehavior").ToString.ToUpper))
            Else
                MsgBox("The " & intStep.ToString & "th " & flexSPAR.Cols("aps_freqbehavior").Caption & " value is empth!", MsgBoxStyle.Critical)
            End If

            If Not IsNothing(flexSPAR.Item(intStep, "aps_wave")) Then
                Dim sWave As String = flexSPAR.Item(intStep, "aps_wave").ToString
                ' Unit suffixes are stripped, so a cell reading "SIN [Vrms]" is sent as "SIN".
                sWave = sWave.Replace(" [Vpp]", "")
                sWave = sWave.Replace(" [Vrms]", "")
                strSPAR = strSPAR.Replace("?WFORM?", sWave)
            Else
                MsgBox("The " & intStep.ToString & "th " & flexSPAR.Cols("aps_wave").Caption & " value is empth!", MsgBoxStyle.Critical)
            End If

            ' The current step's CPAR command is not sent when this exits, and the steps already
            ' uploaded stay on the instrument.
            If strSPAR.Contains("?") Then Exit Sub
            oConn.sendCmd(strSPAR)

            strSPAR = ":SEQ:CPAR ?stp_Step_time?,?stp_on_phase?,?stp_on_phase_Behevior?,?stp_off_phase?,?stp_off_phase_Behvior?,?stp_term_settings?,?stp_jump_step_num?,?stp_jump_behevior?,?stp_jump_count?,?stp_code?,?stp_branch1?,?stp_branch1_behavior?,?stp_branch2?,?stp_branch2_behavior?,OFF"

            ' An empty step time cell becomes 0 through CDbl, so it never blocks the send.
            strSPAR = strSPAR.Replace("?stp_Step_time?", (CDbl(flexSPAR.Item(intStep, "stp_Step_time"))).ToString(CultureInfo.InvariantCulture))

            If Not IsNothing(flexCPAR.Item(intStep, "stp_on_phase")) Then
                ' In DC-INT mode the start phase is sent as 0; otherwise the cell value is sent
                ' with invariant formatting.
                If cmbModeSeq.Text = "DC-INT" Then
                    strSPAR = strSPAR.Replace("?stp_on_phase?", CInt(0))
                Else
                    strSPAR = strSPAR.Replace("?stp_on_phase?", (CDbl(flexCPAR.Item(intStep, "stp_on_phase"))).ToString(CultureInfo.InvariantCulture))
                End If
            Else
                MsgBox("The " & intStep.ToString & "th " & flexCPAR.Cols("stp_on_phase").Caption & " value is empth!", MsgBoxStyle.Critical)
            End If

            strSPAR = strSPAR.Replace("?stp_on_phase_Behevior?", Array.IndexOf(arOnOff, flexCPAR.Item(intStep, "stp_on_phase_Behevior").ToString.ToUpper))
            strSPAR = strSPAR.Replace("?stp_off_phase_Behvior?", Array.IndexOf(arOnOff, flexCPAR.Item(intStep, "stp_off_phase_Behvior").ToString.ToUpper))

            strSPAR = strSPAR.Replace("?stp_off_phase?", (CDbl(flexCPAR.Item(intStep, "stp_off_phase"))).ToString(CultureInfo.InvariantCulture))

            ' Termination is sent as an index: CONTINUE 0, END 1, HOLD 2. It is read from
            ' flexSPAR, not flexCPAR.
            Dim arTerm() As String = {"CONTINUE", "END", "HOLD"}
            strSPAR = strSPAR.Replace("?stp_term_settings?", Array.IndexOf(arTerm, flexSPAR.Item(intStep, "stp_term_settings").ToString.ToUpper))

            ' The jump step number, jump count and both branch targets are passed as the cell text
            ' unchanged, with no number conversion.
            strSPAR = strSPAR.Replace("?stp_jump_step_num?", flexCPAR.Item(intStep, "stp_jump_step_num").ToString)
            strSPAR = strSPAR.Replace("?stp_jump_behevior?", Array.IndexOf(arOnOff, flexCPAR.Item(intStep, "stp_jump_behevior").ToString.ToUpper))
            strSPAR = strSPAR.Replace("?stp_jump_count?", flexCPAR.Item(intStep, "stp_jump_count").ToString)

            strSPAR = strSPAR.Replace("?stp_code?", Array.IndexOf(arSCode, flexCPAR.Item(intStep, "stp_code").ToString.ToUpper))
            strSPAR = strSPAR.Replace("?stp_branch1?", flexCPAR.Item(intStep, "stp_branch1").ToString)
            strSPAR = strSPAR.Replace("?stp_branch1_behavior?", Array.IndexOf(arOnOff, flexCPAR.Item(intStep, "stp_branch1_behavior").ToString.ToUpper))
            strSPAR = strSPAR.Replace("?stp_branch2?", flexCPAR.Item(intStep, "stp_branch2").ToString)
            strSPAR = strSPAR.Replace("?stp_branch2_behavior?", Array.IndexOf(arOnOff, flexCPAR.Item(intStep, "stp_branch2_behavior").ToString.ToUpper))

            ' Every template placeholder is wrapped in "?", so a single unfilled field leaves one
            ' and ends the upload before the malformed command is sent.
            If strSPAR.Contains("?") Then Exit Sub
            oConn.sendCmd(strSPAR)

            ' Only the exact text "END" ends the loop, and rows after it are not uploaded. Without
            ' such a row, every remaining row is sent.
            If flexSPAR.Item(intStep, "stp_term_settings").ToString = "END" Then
                Exit For
            End If
        Next

    End Sub

End Class
