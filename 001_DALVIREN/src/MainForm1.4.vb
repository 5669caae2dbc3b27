' Pushes the form's output settings to the instrument in one fixed-order pass: mode, waveform,
' frequency, phases, limit modes, voltage and offset, then current, frequency and voltage limits,
' output range, output switch, gain, sync source and slew mode. Most steps share one pattern: a
' control's Tag holds the last value the device confirmed, oConn sends a command only when the
' control differs from that Tag, and UnitTestSetAPS compares the device's readback with the
' expected string. A mismatch turns the control red, focuses it and ends the pass, leaving later
' settings unsent; a match turns it white and updates its Tag.
Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form


#Region "Method"
    ''' <summary>
    ''' Each call is incremental: a setting whose control already equals its Tag is skipped. Calling
    ''' this twice with no edits still repeats the unconditional steps, which are the phase enables,
    ''' the current limit modes and the sync and slew queries.
    ''' </summary>
    Private Sub SetAPS()
        ' TimerQuery stays off for the whole pass. Only the last line switches it back on, so each
        ' early Exit Sub below returns with the timer still off.
        TimerQuery.Enabled = False

        ' Mode is handled first. lblOutMode.Tag holds the last mode the device confirmed, and
        ' lblOutputModeSim is updated only after that confirmation.
        If lblOutMode.Tag <> lblOutMode.Text Then               '::21
            ' In test mode each command is shown in a modal box before it is sent, so the pass
            ' pauses at every step until the box is closed.
            If bTestMode Then MsgBox("Output Mode CMD :=" & cmdSetMode & cmbMode.Text)
            oConn.sendCmd(cmdSetMode & cmbMode.Text)
            '
            If Not UnitTestSetAPS(cmdQryMode, cmbMode.Text) Then
                cmbMode.Focus()
                cmbMode.BackColor = Color.Red
                Exit Sub
            Else
                ' White clears any red left on the control by an earlier failed pass.
                cmbMode.BackColor = Color.White
                'aftersuccess..send into the device or chart 
                lblOutMode.Tag = cmbMode.Text
                lblOutputModeSim.Text = cmbMode.Text
            End If
        End If

        ' A disabled waveform combo is skipped even when it differs from its Tag. The Tag keeps
        ' the old value, so the change goes out on the first call after the combo is enabled
        ' again.
        If cmbWaveform.Tag <> cmbWaveform.Text And cmbWaveform.Enabled Then      '.12
            If bTestMode Then MsgBox("Output Waveform CMD :=" & cmdSetWave & cmbWaveform.Text)
            oConn.sendCmd(cmdSetWave & cmbWaveform.Text)
            '
            If Not UnitTestSetAPS(cmdQryWave, cmbWaveform.Text) Then
                cmbWaveform.Focus()
                cmbWaveform.BackColor = Color.Red
                Exit Sub
            Else
                cmbWaveform.BackColor = Color.White
                'aftersuccess..send into the device or chart 
                cmbWaveform.Tag = cmbWaveform.Text
            End If
        End If

        ' The comparison and the Tag update both use the current-culture Value.ToString, so they
        ' stay consistent with each other. Only the test-mode text uses the invariant culture.
        If rangeOutputSetFrq.Tag <> rangeOutputSetFrq.Value.ToString And rangeOutputSetFrq.Enabled Then
            If bTestMode Then MsgBox("rangeOutputSetFrq CMD :=" & cmdSetFreqImm & rangeOutputSetFrq.Value.ToString(System.Globalization.CultureInfo.InvariantCulture))
            oConn.sendCmd(cmdSetFreqImm, rangeOutputSetFrq.Value)
            '
            If Not UnitTestSetAPS(cmdSetFreqImm.Trim & "?", Format(rangeOutputSetFrq.Value, "###0.0000")) Then
                rangeOutputSetFrq.Focus()
                rangeOutputSetFrq.BackColor = Color.Red
                Exit Sub
            Else
                rangeOutputSetFrq.BackColor = Color.White
                'aftersuccess..send into the device or chart 
                rangeOutputSetFrq.Tag = rangeOutputSetFrq.Value.ToString
            End If
        End If

        If rangeOutputSetStartPhs.Tag <> rangeOutputSetStartPhs.Value.ToString And rangeOutputSetStartPhs.Enabled Then
            If bTestMode Then MsgBox("rangeOutputSetStartPhs CMD :=" & cmdSetPhaseStarImm & rangeOutputSetStartPhs.Value.ToString(System.Globalization.CultureInfo.InvariantCulture))
            oConn.sendCmd(cmdSetPhaseStarImm, rangeOutputSetStartPhs.Value)
            '
            If Not UnitTestSetAPS(cmdSetPhaseStarImm.Trim & "?", rangeOutputSetStartPhs.Value) Then
                rangeOutputSetStartPhs.Focus()
                rangeOutputSetStartPhs.BackColor = Color.Red
                Exit Sub
            Else
                rangeOutputSetStartPhs.BackColor = Color.White
                'aftersuccess..send into the device or chart 
                rangeOutputSetStartPhs.Tag = rangeOutputSetStartPhs.Value.ToString
            End If
        End If

        ' Start and stop phase enables have no Tag check. The matching command is sent and
        ' verified on every call.
        If CheckOnPhase.Checked = True Then         '0
            If bTestMode Then MsgBox("SetStartPhsEnable CMD :=" & cmdSetPhaseStarEnableOn)
            oConn.sendCmd(cmdSetPhaseStarEnableOn)
        Else                                         '1
            If bTestMode Then MsgBox("SetStartPhsEnable CMD :=" & cmdSetPhaseStarEnableOff)
            oConn.sendCmd(cmdSetPhaseStarEnableOff)
        End If

        ' A checked box expects the device to report FIXED, and an unchecked box expects FREE.
        If Not UnitTestSetAPS(cmdQryPhaseStarEnable, IIf(CheckOnPhase.Checked = True, "FIXED", "FREE")) Then
            CheckOnPhase.Focus()
            CheckOnPhase.BackColor = Color.Red
            Exit Sub
        Else
            CheckOnPhase.BackColor = Color.White
            'aftersuccess..send into the device or chart 
        End If

        If CheckOffPhase.Checked = True Then        '0
            If bTestMode Then MsgBox("SetStopPhsEnable CMD :=" & cmdSetPhaseStopEnableOn)
            oConn.sendCmd(cmdSetPhaseStopEnableOn)
        Else                                    '1
            If bTestMode Then MsgBox("SetStopPhsEnable CMD :=" & cmdSetPhaseStopEnableOff)
            oConn.sendCmd(cmdSetPhaseStopEnableOff)
        End If

        If Not UnitTestSetAPS(cmdQryPhaseStopEnable, IIf(CheckOffPhase.Checked = True, "FIXED", "FREE")) Then
            CheckOffPhase.Focus()
            CheckOffPhase.BackColor = Color.Red
            Exit Sub
        Else
            CheckOffPhase.BackColor = Color.White
            'aftersuccess..send into the device or chart 
        End If

        'IPK Limit
        If chkIPK_LimitEnable.Checked = True Then           '0
            ' Peak current limit mode is also sent on every call, as "1" when checked and "0" when
            ' not. The readback must match that digit.
            If bTestMode Then MsgBox("IPKTurnOff CMD :=:CURRent:LIMit:PEAK:MODE 1")
            oConn.sendCmd(":CURRent:LIMit:PEAK:MODE ", "1")
        Else                                        '1
            If bTestMode Then MsgBox("IPKTurnOff CMD :=:CURRent:LIMit:PEAK:MODE 0")
            oConn.sendCmd(":CURRent:LIMit:PEAK:MODE ", "0")
        End If

        If Not UnitTestSetAPS(":CURRent:LIMit:PEAK:MODE?", IIf(chkIPK_LimitEnable.Checked = True, "1", "0")) Then
            chkIPK_LimitEnable.Focus()
            chkIPK_LimitEnable.BackColor = Color.Red
            Exit Sub
        Else
            chkIPK_LimitEnable.BackColor = Color.White
            'aftersuccess..send into the device or chart 
        End If

        'IRMS Limit
        If chkIRMS_LimitEnable.Checked = True Then          '0
            ' RMS current limit mode uses the same unconditional send-and-verify as the peak mode
            ' above.
            If bTestMode Then MsgBox("IRMSTurnOn CMD :=:CURRent:LIMit:RMS:MODE 1")
            oConn.sendCmd(":CURRent:LIMit:RMS:MODE ", "1")
        Else                                        '1
            If bTestMode Then MsgBox("IRMSTurnOn CMD :=:CURRent:LIMit:RMS:MODE 0")
            oConn.sendCmd(":CURRent:LIMit:RMS:MODE ", "0")
        End If

        If Not UnitTestSetAPS(":CURRent:LIMit:RMS:MODE?", IIf(chkIRMS_LimitEnable.Checked = True, "1", "0")) Then
            chkIRMS_LimitEnable.Focus()
            chkIRMS_LimitEnable.BackColor = Color.Red
            Exit Sub
        Else
            chkIRMS_LimitEnable.BackColor = Color.White
            'aftersuccess..send into the device or chart 
        End If

        ' Stop phase comes after the limit modes, so a failed limit-mode readback leaves a changed
        ' stop phase unsent.
        If rangeOutputSetStopPhs.Tag <> rangeOutputSetStopPhs.Value.ToString And rangeOutputSetStopPhs.Enabled Then
            If bTestMode Then MsgBox("rangeOutputSetStopPhs CMD :=" & cmdSetPhaseStopImm & rangeOutputSetStopPhs.Value.ToString(System.Globalization.CultureInfo.InvariantCulture))
            oConn.sendCmd(cmdSetPhaseStopImm, rangeOutputSetStopPhs.Value)
            '
            If Not UnitTestSetAPS(cmdSetPhaseStopImm.Trim & "?", rangeOutputSetStopPhs.Value.ToString) Then
                rangeOutputSetStopPhs.Focus()
                rangeOutputSetStopPhs.BackColor = Color.Red
                Exit Sub
            Else
                rangeOutputSetStopPhs.BackColor = Color.White
                'aftersuccess..send into the device or chart 
                rangeOutputSetStopPhs.Tag = rangeOutputSetStopPhs.Value.ToString
            End If
        End If

        ' This is the default span used when the device's voltage limits give no usable range.
        Dim RangeVoltProg As New NationalInstruments.UI.Range(-1000, 1000)
        Dim maxVal As Double
        Dim minVal As Double

        If rangeVoltRms.Enabled Then
            ' Val takes the leading number of each reply and gives 0 when there is none. An
            ' unreadable pair therefore yields minVal = maxVal = 0.
            maxVal = Val(oConn.getCmdv(cmdQryVolImm & " MAX"))
            minVal = Val(oConn.getCmdv(cmdQryVolImm & " MIN"))
            ' Equal limits mean there is no usable span, so the default range stays and
            ' rangeOutputSetVolt is disabled. The block is gated on rangeVoltRms.Enabled but acts
            ' on rangeOutputSetVolt.
            If minVal <> maxVal Then
                RangeVoltProg = New NationalInstruments.UI.Range(minVal, maxVal)
            Else
                rangeOutputSetVolt.Enabled = False
            End If
        End If

        ' The range is applied before the value is compared and sent below.
        rangeOutputSetVolt.Range = RangeVoltProg

        ' When the limits matched above, the control is already disabled, so no voltage is sent on
        ' this call.
        If rangeOutputSetVolt.Tag <> rangeOutputSetVolt.Value.ToString And rangeOutputSetVolt.Enabled Then
            If bTestMode Then MsgBox("rangeOutputSetVolt CMD :=" & cmdSetVolImm & Math.Round(rangeOutputSetVolt.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture))
            ' The value is rounded to one decimal and written with a period, so 120.46 becomes
            ' "120.5". The same string is the expected readback, while the Tag keeps the unrounded
            ' Value.ToString.
            oConn.sendCmd(cmdSetVolImm, Math.Round(rangeOutputSetVolt.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture))
            '
            If Not UnitTestSetAPS(cmdSetVolImm.Trim & "?", Math.Round(rangeOutputSetVolt.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture)) Then
                rangeOutputSetVolt.Focus()
                rangeOutputSetVolt.BackColor = Color.Red
                Exit Sub
            Else
                rangeOutputSetVolt.BackColor = Color.White
                'aftersuccess..send into the device or chart 
                rangeOutputSetVolt.Tag = rangeOutputSetVolt.Value.ToString
            End If
        End If

        ' DC offset is sent before its limits are queried. The range read below is therefore
        ' applied only after this call's value has gone out.
        If rangeOutputSetVoltDCV.Tag <> rangeOutputSetVoltDCV.Value.ToString And rangeOutputSetVoltDCV.Enabled Then
            If bTestMode Then MsgBox("rangeOutputSetVoltDCV CMD := VOLTage:OFFSet" & rangeOutputSetVoltDCV.Value.ToString)
            ' The offset is rounded to one decimal in the invariant culture. It is verified with
            ' cmdQryDcVolImm, which is also the base of the MIN and MAX queries below.
            oConn.sendCmd(cmdSetDcVolImm, Math.Round(rangeOutputSetVoltDCV.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture))
            '
            If Not UnitTestSetAPS(cmdQryDcVolImm, Math.Round(rangeOutputSetVoltDCV.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture)) Then
                rangeOutputSetVoltDCV.Focus()
                rangeOutputSetVoltDCV.BackColor = Color.Red
                Exit Sub
            Else
                rangeOutputSetVoltDCV.BackColor = Color.White
                'aftersuccess..send into the device or chart 
                rangeOutputSetVoltDCV.Tag = rangeOutputSetVoltDCV.Value.ToString
            End If
        End If

        ' DCVOLTAGE of range voltage of both dc/rms chart
        If rangeOutputSetVoltDCV.Enabled Then
            ' When the DC control is disabled, this block is skipped. RangeVoltProg then still
            ' holds what the AC branch left in it, and that range is applied to the DC control.
            minVal = Val(oConn.getCmdv(cmdQryDcVolImm & " MIN"))
            maxVal = Val(oConn.getCmdv(cmdQryDcVolImm & " MAX"))
            ' Equal limits reset the span to -1000 to 1000 and disable the DC control for later
            ' calls.
            If minVal <> maxVal Then
                RangeVoltProg = New NationalInstruments.UI.Range(minVal, maxVal)
            Else
                RangeVoltProg = New NationalInstruments.UI.Range(-1000, 1000)
                rangeOutputSetVoltDCV.Enabled = False
            End If
        End If

        rangeOutputSetVoltDCV.Range = RangeVoltProg

        ' Peak current, RMS current, frequency and peak voltage limits all compare the Tag with
        ' Value.ToString and send the raw Value. Their expected readback is Value.ToString with no
        ' rounding or fixed decimals.
        If rangeCurrentApkHigh.Tag <> rangeCurrentApkHigh.Value.ToString And rangeCurrentApkHigh.Enabled Then
            If bTestMode Then MsgBox("rangeCurrentApkHigh CMD :=" & cmdSetCurrLimPeakHigh & rangeCurrentApkHigh.Value.ToString)
            oConn.sendCmd(cmdSetCurrLimPeakHigh, rangeCurrentApkHigh.Value)
            '
            If Not UnitTestSetAPS(cmdSetCurrLimPeakHigh.Trim & "?", rangeCurrentApkHigh.Value.ToString) Then
                rangeCurrentApkHigh.Focus()
                rangeCurrentApkHigh.BackColor = Color.Red
                Exit Sub
            Else
                rangeCurrentApkHigh.BackColor = Color.White
                'aftersuccess..send into the device or chart   ::LV
                rangeCurrentApkHigh.Tag = rangeCurrentApkHigh.Value.ToString
            End If
        End If

        If rangeCurrentApkLow.Tag <> rangeCurrentApkLow.Value.ToString And rangeCurrentApkLow.Enabled Then
            If bTestMode Then MsgBox("rangeCurrentApkLow CMD :=" & cmdSetCurrLimPeakLow & rangeCurrentApkLow.Value.ToString)
            oConn.sendCmd(cmdSetCurrLimPeakLow, rangeCurrentApkLow.Value)
            '
            If Not UnitTestSetAPS(cmdSetCurrLimPeakLow.Trim & "?", rangeCurrentApkLow.Value.ToString) Then
                rangeCurrentApkLow.Focus()
                rangeCurrentApkLow.BackColor = Color.Red
                Exit Sub
            Else
                rangeCurrentApkLow.BackColor = Color.White
                'aftersuccess..send into the device or chart    '::22
                rangeCurrentApkLow.Tag = rangeCurrentApkLow.Value.ToString
            End If
        End If

        'Sept 7: change value tag as string
        If rangeCurrentRms.Tag <> rangeCurrentRms.Value.ToString And rangeCurrentRms.Enabled Then
            If bTestMode Then MsgBox("rangeCurrentRms CMD :=" & cmdSetCurrLimRms & rangeCurrentRms.Value.ToString)
            oConn.sendCmd(cmdSetCurrLimRms, rangeCurrentRms.Value)
            '
            If Not UnitTestSetAPS(cmdSetCurrLimRms.Trim & "?", rangeCurrentRms.Value.ToString) Then
                rangeCurrentRms.Focus()
                rangeCurrentRms.BackColor = Color.Red
                Exit Sub
            Else
                rangeCurrentRms.BackColor = Color.White
                'aftersuccess..send into the device or chart 
                rangeCurrentRms.Tag = rangeCurrentRms.Value.ToString
            End If
        End If

        ' Frequency limits follow the current limits. A failure at either frequency limit stops
        ' the pass before the voltage limits are reached.
        If rangeFreqHigh.Tag <> rangeFreqHigh.Value.ToString And rangeFreqHigh.Enabled Then
            If bTestMode Then MsgBox("rangeFreqHigh CMD :=" & cmdSetFreqLimHigh & rangeFreqHigh.Value.ToString)
            oConn.sendCmd(cmdSetFreqLimHigh, rangeFreqHigh.Value)
            '
            If Not UnitTestSetAPS(cmdSetFreqLimHigh.Trim & "?", rangeFreqHigh.Value.ToString) Then
                rangeFreqHigh.Focus()
                rangeFreqHigh.BackColor = Color.Red
                Exit Sub
            Else
                rangeFreqHigh.BackColor = Color.White
                'aftersuccess..send into the device or chart    '::24
                rangeFreqHigh.Tag = rangeFreqHigh.Value.ToString
            End If
        End If

        If rangeFreqLow.Tag <> rangeFreqLow.Value.ToString And rangeFreqLow.Enabled Then
            If bTestMode Then MsgBox("rangeFreqLow CMD :=" & cmdSetFreqLimLow & rangeFreqLow.Value.ToString)
            oConn.sendCmd(cmdSetFreqLimLow, rangeFreqLow.Value)
            '
            If Not UnitTestSetAPS(cmdSetFreqLimLow.Trim & "?", rangeFreqLow.Value.ToString) Then
                rangeFreqLow.Focus()
                rangeFreqLow.BackColor = Color.Red
                Exit Sub
            Else
                rangeFreqLow.BackColor = Color.White
                'aftersuccess..send into the device or chart    '::25
                rangeFreqLow.Tag = rangeFreqLow.Value.ToString
            End If
        End If

        If rangeVoltVpkHigh.Tag <> rangeVoltVpkHigh.Value.ToString And rangeVoltVpkHigh.Enabled Then
            If bTestMode Then MsgBox("rangeVoltVpkHigh CMD :=" & cmdSetVolLimPeakHigh & rangeVoltVpkHigh.Value.ToString)
            oConn.sendCmd(cmdSetVolLimPeakHigh, rangeVoltVpkHigh.Value)
            '
            If Not UnitTestSetAPS(cmdSetVolLimPeakHigh.Trim & "?", rangeVoltVpkHigh.Value.ToString) Then
                rangeVoltVpkHigh.Focus()
                rangeVoltVpkHigh.BackColor = Color.Red
                Exit Sub
            Else
                rangeVoltVpkHigh.BackColor = Color.White
                'aftersuccess..send into the device or chart    '::23
                rangeVoltVpkHigh.Tag = rangeVoltVpkHigh.Value.ToString
            End If
        End If

        If rangeVoltVpkLow.Tag <> rangeVoltVpkLow.Value.ToString And rangeVoltVpkLow.Enabled Then
            If bTestMode Then MsgBox("rangeVoltVpkLow CMD :=" & cmdSetVolLimPeakLow & rangeVoltVpkLow.Value.ToString)
            oConn.sendCmd(cmdSetVolLimPeakLow, rangeVoltVpkLow.Value)
            '
            If Not UnitTestSetAPS(cmdSetVolLimPeakLow.Trim & "?", rangeVoltVpkLow.Value.ToString) Then
                rangeVoltVpkLow.Focus()
                rangeVoltVpkLow.BackColor = Color.Red
                Exit Sub
            Else
                rangeVoltVpkLow.BackColor = Color.White
                'aftersuccess..send into the device or chart   '::24
                rangeVoltVpkLow.Tag = rangeVoltVpkLow.Value.ToString
            End If
        End If

        'VOLT LIMIT RMS
        If rangeVoltRms.Tag <> rangeVoltRms.Value.ToString And rangeVoltRms.Enabled Then
            ' Test mode always names cmdSetVolLimRms here, even when the command sent below is the
            ' Vpp one.
            If bTestMode Then MsgBox("rangeVoltVrms CMD :=" & cmdSetVolLimRms & rangeVoltRms.Value.ToString)
            ' The Vpp limit command is used only when SwitchInit is off and the waveform is
            ' neither SIN nor SQU. In every other case the RMS command is used; for example,
            ' SwitchInit off with SIN sends cmdSetVolLimRms.
            sVar = IIf(SwitchInit.Value = False And (cmbWaveform.Text = "SIN" Or cmbWaveform.Text = "SQU") = False, cmdSetVolLimVpp, cmdSetVolLimRms)
            oConn.sendCmd(sVar, rangeVoltRms.Value)

            ' The readback query is built from whichever command was chosen, so each path is
            ' verified against its own setting.
            If Not UnitTestSetAPS(sVar.Trim & "?", rangeVoltRms.Value.ToString) Then
                rangeVoltRms.Focus()
                rangeVoltRms.BackColor = Color.Red
                Exit Sub
            Else
                rangeVoltRms.BackColor = Color.White
                'aftersuccess..send into the device or chart    '::17
                rangeVoltRms.Tag = rangeVoltRms.Value.ToString
            End If
        End If

        ' 100 and 200 are literal strings. For 600 and Auto, the text is taken from the radio
        ' buttons' own Text.
        Dim txtSend As String = ""
        If rdoOutRange100.Checked Then
            txtSend = "100"
        ElseIf rdoOutRange200.Checked Then
            txtSend = "200"
        ElseIf rdoOutRange600.Checked Then
            txtSend = rdoOutRange600.Text
        ElseIf rdoOutRangeAuto.Checked Then
            txtSend = rdoOutRangeAuto.Text
        End If

        If lblOutputRange.Tag <> txtSend Then
            ' A range change needs the user's confirmation. Answering No sends nothing and leaves
            ' the Tag unchanged, so the same prompt appears again on the next call.
            If MsgBoxResult.Yes = MsgBox("This Operation resets setting on the window. Continue?", MsgBoxStyle.YesNo) Then

                ' Auto is sent as "Auto", but the readback is expected in upper case as "AUTO".
                If rdoOutRangeAuto.Checked Then
                    txtSendBuffer.Text = cmdSetVolRange & " " & "Auto"
                    sVar = "AUTO"
                Else
                    ' txtSend holds the range number, so "200"
                    ' sends "R200" and expects "200" back.
                    txtSendBuffer.Text = cmdSetVolRange & " " & "R" & CInt(Val(txtSend)).ToString
                    sVar = CInt(Val(txtSend)).ToString
                End If

                oConn.sendCmd(txtSendBuffer.Text)
                '
                If Not UnitTestSetAPS(cmdSetVolRange.Trim & "?", sVar) Then
                    lblOutputRange.Focus()
                    lblOutputRange.BackColor = Color.Red
                    Exit Sub
                Else
                    lblOutputRange.BackColor = Color.White
                    'aftersuccess..send into the device or chart
                    If bTestMode Then MsgBox("OutputRange CMD :=" & cmdSetVolRange & sVar)
                    ' The Tag stores txtSend, which is the form used in the comparison above, not
                    ' the sent or verified string.
                    lblOutputRange.Tag = txtSend
                End If
            End If
        End If

        'OUTPUT ON/OFF
        If (oConn.Enabled And swOutput.Tag <> swOutput.Value.ToString) Then
            ' The output switch, gain, sync source and slew mode are handled only when oConn is
            ' enabled. The switch value becomes "1" or "0" for both the command and the expected
            ' readback.
            If bTestMode Then MsgBox("Output CMD :=" & cmdSetOutp & IIf(swOutput.Value, "1", "0"))

            ' The reply from sendCmd lands in sVar, but only the readback check below decides
            ' success.
            sVar = oConn.sendCmd(cmdSetOutp & IIf(swOutput.Value, "1", "0"))

            If Not UnitTestSetAPS(cmdSetOutp.Trim & "?", IIf(swOutput.Value, "1", "0")) Then
                swOutput.Focus()
                swOutput.BackColor = Color.Red
                Exit Sub
            Else
                swOutput.BackColor = Color.White
                'aftersuccess..send into the device or chart ::27
                swOutput.Tag = swOutput.Value.ToString
            End If

        End If

        If (oConn.Enabled And rangeGain.Tag <> rangeGain.Value.ToString And rangeGain.Enabled) Then
            ' The gain is formatted as "###0.0000" for the send and the expected readback, e.g.
            ' 1.5 gives "1.5000". Tag keeps the raw Value.ToString.
            If bTestMode Then MsgBox("rangeGain CMD :=:INPut:GAIN " & Format(rangeGain.Value, "###0.0000"))
            '
            oConn.sendCmd(":INPut:GAIN ", Format(rangeGain.Value, "###0.0000"))

            If Not UnitTestSetAPS(":INPut:GAIN?", Format(rangeGain.Value, "###0.0000")) Then
                rangeGain.Focus()
                rangeGain.BackColor = Color.Red
                Exit Sub
            Else
                rangeGain.BackColor = Color.White
                'aftersuccess..send into the device or chart         '::28
                rangeGain.Tag = rangeGain.Value.ToString
            End If
        End If

        'GET SYNC SOURCE
        If (oConn.Enabled And cmbSIG.Enabled) Then
            ' The current sync source is read into sVar, which the branches below overwrite. The
            ' decision depends only on cmbSIG.Text and its Tag.
            sVar = oConn.getCmd(":INPut:SYNC:SOURce?")

            ' Only LINE and EXT trigger a send; any other combo text sends nothing. No readback
            ' check follows, and the Tag is updated right after sending.
            If cmbSIG.Text = "LINE" And cmbSIG.Tag <> "LINE" Then
                sVar = oConn.sendCmd(":INPut:SYNC:SOURce LINE")
                cmbSIG.Tag = "LINE"
            ElseIf cmbSIG.Text = "EXT" And cmbSIG.Tag <> "EXT" Then
                sVar = oConn.sendCmd(":INPut:SYNC:SOURce EXT")
                cmbSIG.Tag = "EXT"
            End If

        End If

        If oConn.Enabled Then
            ' Slew mode follows the sync-source pattern. After the query, TIME or SLOP is sent
            ' only when the checked radio differs from lblSlew.Tag, and the result is not
            ' verified.
            sVar = oConn.getCmd(":SYSTem:SLEW:MODE?")

            If RadioSelwTime.Checked = True And lblSlew.Tag <> "TIME" Then
                sVar = oConn.sendCmd(":SYSTem:SLEW:MODE TIME")
                lblSlew.Tag = "TIME"
            ElseIf (RadioSelwSlop.Checked = True And lblSlew.Tag <> "SLOP") Then
                sVar = oConn.sendCmd(":SYSTem:SLEW:MODE SLOP")
                lblSlew.Tag = "SLOP"
            End If
        End If

        ' This line is reached only when no readback check failed, so polling resumes only after a
        ' complete pass.
        TimerQuery.Enabled = True
    End Sub

#End Region

End Class
