' Reads the instrument's whole configuration back into the form's controls. DoQryInit first calls
' DoQryModeRange, puts the instrument in continuous mode and checks that *OPC? answers "1". It
' then runs a fixed sequence of query blocks, each giving one control its Range, number format,
' coercion step, Value and Tag. Each Tag records the value just read back. The blocks share state,
' so their order matters: rangeTp and iMin/iMax are reused from block to block, and the precision
' fields iVolDigi, iFreqDigi and iCurrDigi set in one block are used by the blocks after it.
Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the instrument in continuous mode, reads back every setting, and loads each control's
    ''' allowed range, precision and current value. bInitSetting stays True while the controls are
    ''' filled, and it is cleared at the normal end of the method or when the instrument is not ready.
    ''' </summary>
    Private Sub DoQryInit()
        Dim dCurrInUp As Double, dLimPeakCur As Double, dLimRmsCur As Double
        Dim dOutVolSet As Double
        ' iMin and iMax are Doubles despite their prefix, and every range block below overwrites
        ' them with that setting's MIN and MAX replies.
        Dim dGain As Double, iMin As Double, iMax As Double
        ' rangeTp is shared by all blocks and is only reassigned when MIN and MAX differ, so a
        ' block whose limits are equal leaves it holding the previous block's Range.
        Dim rangeTp As NationalInstruments.UI.Range, sTmp As String, sRange As String

        Dim OutHigh As Double

        bInitSetting = True

        ' Both limits start at zero, so iMin = iMax holds until a block queries real limits.
        iMin = 0
        iMax = 0
        Me.Cursor = Cursors.WaitCursor
        ' Polling is paused for the whole read-back and is turned back on at the end, or when the
        ' instrument is not ready, so no timer query runs between these queries.
        TimerQuery.Enabled = False
        If oConn.bDevConnected Then
            ' Called before the continuous-mode command and before any control here is filled.
            Call DoQryModeRange()

            oConn.sendCmd(":SYST:CONF CONT")
            ' *OPC? is the standard SCPI operation-complete query, so this waits for the mode
            ' change to finish. The reply is compared as an exact string, so any reply other than
            ' "1" is treated as not ready.
            sTmp = oConn.getCmd("*OPC?")
            If sTmp <> "1" Then
                MsgBox("Device is not ready to execute CONTINUE Function!", MsgBoxStyle.Critical)
                Me.Cursor = Cursors.Default
                TimerQuery.Enabled = True
                bInitSetting = False
                Exit Sub
            End If
        Else
            ' With no device connected nothing is queried, and the method returns after setting
            ' bTabchangeDisconnect and restoring the cursor.
            bTabchangeDisconnect = True
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'Setup->Instrument
        'Sensing
        sTmp = oConn.getCmd(":MEAS:CONF:SENS?")
        ' Val turns the reply into a number, and a non-numeric reply gives 0, so only a reply
        ' worth 1 checks the box.
        chkRmtSensing.Checked = IIf(Val(sTmp) = 1, True, False)

        'Output->Output Setting
        'Waveform
        sTmp = oConn.getCmd(cmdQryWave)
        cmbWaveform.Text = sTmp
        ' Text and Tag both receive the raw waveform reply.
        cmbWaveform.Tag = sTmp

        sTmp = oConn.getCmd(":SYST:ACV:UNIT?")
        SwitchInit.Tag = sTmp
        ' Only the exact reply "+0" turns the switch on. Its value later chooses between RMS and
        ' Vpp limits for waveforms other than SIN and SQU.
        If sTmp = "+0" Then
            SwitchInit.Value = True
        Else
            SwitchInit.Value = False
        End If

        'CurrentLimit - current limit mode for peak
        If oConn.Enabled Then
            ' The string reply is converted implicitly to Double, so "1" or "+1" both give 1 and
            ' check the box.
            dLimPeakCur = oConn.getCmd(":CURRent:LIMit:PEAK:MODE?")
            chkIPK_LimitEnable.Checked = IIf(dLimPeakCur = 1, True, False)

            'CurrentLimit - current limit mode for rms
            dLimRmsCur = oConn.getCmd(":CURRent:LIMit:RMS:MODE?")
            chkIRMS_LimitEnable.Checked = IIf(dLimRmsCur = 1, True, False)
        End If

        'Phase Setting
        If oConn.Enabled And CheckOnPhase.Enabled Then
            sVar = oConn.getCmd(cmdQryPhaseStarEnable)
            CheckOnPhase.Checked = IIf(sVar = "FIXED", True, False)
            rangeOutputSetStartPhs.Enabled = IIf(sVar = "FIXED", True, False)

            sVar = oConn.getCmd(cmdQryPhaseStopEnable)
            CheckOffPhase.Checked = IIf(sVar = "FIXED", True, False)
            rangeOutputSetStopPhs.Enabled = IIf(sVar = "FIXED", True, False)
        End If

        'Voltage Set
        '記錄目前電壓設定
        If oConn.Enabled And lblOutMode.Tag <> "ACDC-EXT" And lblOutMode.Tag <> "AC-EXT" And lblOutMode.Tag <> "DC-INT" And lblOutMode.Tag <> "AC-VCA" Then
            iMin = oConn.getCmdv(cmdQryVolImm & " MIN")
            iMax = oConn.getCmdv(cmdQryVolImm & " MAX")
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
                rangeOutputSetVolt.Range = rangeTp
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
                rangeOutputSetVolt.Range = rangeTp
            End If

            dOutVolSet = oConn.getCmdv(cmdQryVolImm)
            rangeOutputSetVolt.Value = dOutVolSet
            rangeOutputSetVolt.Tag = dOutVolSet.ToString

            ' Equal MIN and MAX lock the control. In that case this block assigns no new Range of
            ' its own.
            If iMin = iMax Then
                rangeOutputSetVolt.Enabled = False
            End If
        Else
            ' If the peak-voltage control is disabled, the fallback is ±1000. Otherwise, for a
            ' mode whose text contains "AC", the range is made symmetric around the queried MAX: a
            ' MAX of 300 gives -300..300, and a MAX of 0 falls back to ±1000.
            If rangeVoltVpkHigh.Enabled = False And oConn.Enabled = True Then
                rangeTp = New NationalInstruments.UI.Range(-1000, 1000)
            ElseIf cmbMode.Text.Contains("AC") Then
                OutHigh = oConn.getCmdv(cmdQryVolImm & " MAX")
                If OutHigh <> 0 Then
                    rangeTp = New NationalInstruments.UI.Range(OutHigh * -1, OutHigh)
                Else
                    rangeTp = New NationalInstruments.UI.Range(-1000, 1000)
                End If
            End If

        End If


        ' The block's range is applied again here, and iVolDigi is set. The voltage, current and
        ' peak blocks below reuse iVolDigi. For example, 2 digits gives a coercion interval of
        ' 1/10^2 = 0.01.
        If rangeOutputSetVolt.Enabled = True And oConn.Enabled Then
            rangeOutputSetVolt.Range = rangeTp
            iVolDigi = GetPrecision(sTmp)
            rangeOutputSetVolt.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iVolDigi)
            rangeOutputSetVolt.CoercionInterval = 1 / (10 ^ iVolDigi)
        End If


        'Voltage DCV
        'Voltage DCV--record voltage setting
        Dim rangeTpPrev As NationalInstruments.UI.Range = rangeTp
        ' The DCV block follows the same MIN/MAX rules and fallbacks as the voltage block above,
        ' but with the DC voltage queries.
        If rangeOutputSetVoltDCV.Enabled = True And oConn.Enabled Then
            iMin = oConn.getCmdv(cmdQryDcVolImm & " MIN")
            iMax = oConn.getCmdv(cmdQryDcVolImm & " MAX")
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If

            dOutVolSet = oConn.getCmdv(cmdQryDcVolImm)
            rangeOutputSetVoltDCV.Value = dOutVolSet
            rangeOutputSetVoltDCV.Tag = dOutVolSet.ToString

            If iMin = iMax Then
                rangeOutputSetVoltDCV.Enabled = False
            End If

        Else
            If rangeVoltVpkHigh.Enabled = False And oConn.Enabled = True Then
                rangeTp = New NationalInstruments.UI.Range(-1000, 1000)
            ElseIf cmbMode.Text.Contains("AC") Then
                OutHigh = oConn.getCmdv(cmdQryDcVolImm & " MAX")
                If OutHigh <> 0 Then
                    rangeTp = New NationalInstruments.UI.Range(OutHigh * -1, OutHigh)
                Else
                    rangeTp = New NationalInstruments.UI.Range(-1000, 1000)
                End If
            End If
        End If

        ' IsNot compares references, so the DCV control gets a new Range only when a branch above
        ' built a new Range object. If none did, rangeTp still points to the voltage block's
        ' Range, and the DCV control keeps its own.
        If rangeTp IsNot Nothing AndAlso rangeTp IsNot rangeTpPrev Then rangeOutputSetVoltDCV.Range = rangeTp
        ' The precision, format and coercion step are applied to the DCV control whether or not it
        ' is enabled.
        iVolDigi = GetPrecision(sTmp)
        rangeOutputSetVoltDCV.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iVolDigi)
        rangeOutputSetVoltDCV.CoercionInterval = 1 / (10 ^ iVolDigi)

        'Current
        'current limit value -- high peak
        'Current limit value-low peak
        'Current limit value-rms
        If rangeCurrentApkHigh.Enabled = True And oConn.Enabled Then
            ' The format and coercion step are set first from iVolDigi. Lines further down
            ' overwrite them with two decimals (iCurrDigi = 2), which gives a 0.01 step.
            iMin = oConn.getCmdv(cmdQryCurrLimPeakHigh & " MIN")
            iMax = oConn.getCmdv(cmdQryCurrLimPeakHigh & " MAX")
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If

            rangeCurrentApkHigh.Range = rangeTp
            rangeCurrentApkHigh.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iVolDigi)
            rangeCurrentApkHigh.CoercionInterval = 1 / (10 ^ iVolDigi)


            ' The numeric reply is stored as a string, and an empty reply becomes "0" before it is
            ' written to Value and Tag.
            sTmp = oConn.getCmdv(cmdQryCurrLimPeakHigh)
            iCurrDigi = 2
            If sTmp = "" Then sTmp = "0"

            rangeCurrentApkHigh.Value = sTmp
            rangeCurrentApkHigh.Tag = sTmp
            rangeCurrentApkHigh.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iCurrDigi)
            rangeCurrentApkHigh.CoercionInterval = 1 / (10 ^ iCurrDigi)

            If iMin = iMax Then
                rangeCurrentApkHigh.Enabled = False
            End If

        End If

        If rangeCurrentApkLow.Enabled = True And oConn.Enabled Then
            iMin = oConn.getCmdv(cmdQryCurrLimPeakLow & " MIN")
            iMax = oConn.getCmdv(cmdQryCurrLimPeakLow & " MAX")
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If

            rangeCurrentApkLow.Range = rangeTp
            rangeCurrentApkLow.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iVolDigi)
            rangeCurrentApkLow.CoercionInterval = 1 / (10 ^ iVolDigi)

            ' The low peak limit is kept as a Double, and its Tag is made from that Double rather
            ' than from the reply text.
            dCurrInUp = oConn.getCmdv(cmdQryCurrLimPeakLow)
            iCurrDigi = 2
            If sTmp = "" Then sTmp = "0"

            rangeCurrentApkLow.Value = dCurrInUp
            rangeCurrentApkLow.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iCurrDigi)
            rangeCurrentApkLow.CoercionInterval = 1 / (10 ^ iCurrDigi)

            rangeCurrentApkLow.Tag = dCurrInUp.ToString
            If iMin = iMax Then
                rangeCurrentApkLow.Enabled = False
            End If

        End If

        If rangeCurrentRms.Enabled = True And oConn.Enabled Then
            ' The RMS limit is read and written once before and once after its Range is replaced.
            ' The later write is the value the control keeps.
            sTmp = oConn.getCmdv(cmdQryCurrLimRms)
            If sTmp = "" Then sTmp = "0"
            iCurrDigi = 2
            rangeCurrentRms.Value = sTmp
            rangeCurrentRms.Tag = sTmp

            ' Val converts each reply to a number, so a reply that cannot be parsed counts as 0.
            iMin = Val(oConn.getCmdv(cmdQryCurrLimRms & " MIN"))
            iMax = Val(oConn.getCmdv(cmdQryCurrLimRms & " MAX"))
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If
            rangeCurrentRms.Range = rangeTp

            rangeCurrentRms.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iCurrDigi)
            rangeCurrentRms.CoercionInterval = 1 / (10 ^ iCurrDigi)

            sTmp = oConn.getCmdv(cmdQryCurrLimRms)
            If sTmp = "" Then sTmp = "0"
            rangeCurrentRms.Value = sTmp
            rangeCurrentRms.Tag = sTmp

            If iMin = iMax Then
                rangeCurrentRms.Enabled = False
            End If
        End If

        'Voltage --High rms, low rms
        If rangeVoltRms.Enabled = True And oConn.Enabled Then
            Dim bFlg As Boolean
            ' SIN and SQU always use RMS limits. Any other waveform follows SwitchInit. For
            ' example, SIN with unit reply "+1" still gives RMS, while any other waveform with
            ' "+1" gives Vpp labels and Vpp limits.
            If cmbWaveform.Text = "SIN" Or cmbWaveform.Text = "SQU" Then bFlg = True Else bFlg = SwitchInit.Value

            If bFlg = True Then
                LabelUnit1.Text = "[Vrms]"
                LabelUnit2.Text = "[Vrms]"
                AC_Label.Text = "RMS"
                iMin = Val(oConn.getCmdv(cmdQryVolLimRms & " MIN"))
                iMax = Val(oConn.getCmdv(cmdQryVolLimRms & " MAX"))
            Else
                LabelUnit1.Text = "[Vpp]"
                LabelUnit2.Text = "[Vpp]"
                AC_Label.Text = "Peak"
                iMin = Val(oConn.getCmdv(cmdQryVolLimVpp & " MIN"))
                iMax = Val(oConn.getCmdv(cmdQryVolLimVpp & " MAX"))
            End If

            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If
            rangeVoltRms.Range = rangeTp

            rangeVoltRms.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iVolDigi)
            rangeVoltRms.CoercionInterval = 1 / (10 ^ iVolDigi)

            If bFlg = True Then
                rangeVoltRms.Value = Val(oConn.getCmd(cmdQryVolLimRms))
            Else
                rangeVoltRms.Value = Val(oConn.getCmd(cmdQryVolLimVpp))
            End If

            ' The Tag is taken from the control's Value after assignment, not from the raw reply.
            rangeVoltRms.Tag = rangeVoltRms.Value.ToString

            If iMin = iMax Then
                rangeVoltRms.Enabled = False
            End If

        End If

        'Frequency--high, low
        If rangeFreqHigh.Enabled = True And oConn.Enabled Then
            ' The reply sets iFreqDigi. The coercion step of this control and of the low-frequency
            ' control that follows comes from it, for example 1 digit giving 0.1. No FormatMode is
            ' set here.
            sTmp = oConn.getCmdv(cmdQryFreqLimHigh)
            If sTmp = "" Then sTmp = "0"
            rangeFreqHigh.Value = sTmp
            rangeFreqHigh.Tag = sTmp
            iFreqDigi = GetFreqPrecision(sTmp)

            iMin = Val(oConn.getCmdv(cmdQryFreqLimHigh & " MIN"))
            iMax = Val(oConn.getCmdv(cmdQryFreqLimHigh & " MAX"))
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If
            rangeFreqHigh.Range = rangeTp
            rangeFreqHigh.CoercionInterval = 1 / (10 ^ iFreqDigi)

            ' The high limit is read a second time after its Range is in place. This second reply
            ' is the one kept in Value and Tag.
            sTmp = oConn.getCmdv(cmdQryFreqLimHigh)
            If sTmp = "" Then sTmp = "0"
            rangeFreqHigh.Value = sTmp
            rangeFreqHigh.Tag = sTmp

            If iMin = iMax Then
                rangeFreqHigh.Enabled = False
            End If

        End If

        ' This block uses the iFreqDigi left by the high-frequency block rather than computing its
        ' own.
        If rangeFreqLow.Enabled = True And oConn.Enabled Then
            iMin = Val(oConn.getCmdv(cmdQryFreqLimLow & " MIN"))
            iMax = Val(oConn.getCmdv(cmdQryFreqLimLow & " MAX"))
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If
            rangeFreqLow.Range = rangeTp

            rangeFreqLow.CoercionInterval = 1 / (10 ^ iFreqDigi)

            sTmp = oConn.getCmdv(cmdQryFreqLimLow)
            If sTmp = "" Then sTmp = "0"
            rangeFreqLow.Value = sTmp
            rangeFreqLow.Tag = sTmp

            If iMin = iMax Then
                rangeFreqLow.Enabled = False
            End If

        End If

        ' The peak-voltage high control gets its coercion step from iVolDigi but no FormatMode.
        If rangeVoltVpkHigh.Enabled = True And oConn.Enabled Then
            iMin = Val(oConn.getCmdv(cmdQryVolLimPeakHigh & " MIN"))
            iMax = Val(oConn.getCmdv(cmdQryVolLimPeakHigh & " MAX"))
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If

            rangeVoltVpkHigh.Range = rangeTp
            rangeVoltVpkHigh.CoercionInterval = 1 / (10 ^ iVolDigi)

            sTmp = oConn.getCmdv(cmdQryVolLimPeakHigh)
            If sTmp = "" Then sTmp = "0"
            rangeVoltVpkHigh.Value = sTmp
            rangeVoltVpkHigh.Tag = sTmp

            If iMin = iMax Then
                rangeVoltVpkHigh.Enabled = False
            End If

        End If

        If rangeVoltVpkLow.Enabled = True And oConn.Enabled Then
            iMin = Val(oConn.getCmdv(cmdQryVolLimPeakLow & " MIN"))
            iMax = Val(oConn.getCmdv(cmdQryVolLimPeakLow & " MAX"))
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If
            rangeVoltVpkLow.Range = rangeTp
            rangeVoltVpkLow.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iVolDigi)
            rangeVoltVpkLow.CoercionInterval = 1 / (10 ^ iVolDigi)


            sTmp = oConn.getCmdv(cmdQryVolLimPeakLow)
            If sTmp = "" Then sTmp = "0"
            rangeVoltVpkLow.Value = sTmp
            rangeVoltVpkLow.Tag = sTmp

            If iMin = iMax Then
                rangeVoltVpkLow.Enabled = False
            End If

        End If

        If rangeOutputSetFrq.Enabled = True And oConn.Enabled Then
            ' The output frequency computes iFreqDigi again from its own reply before its format
            ' and step are set.
            sTmp = oConn.getCmdv(cmdQryFreqImm)
            If sTmp = "" Then sTmp = "0"
            rangeOutputSetFrq.Value = sTmp
            rangeOutputSetFrq.Tag = sTmp

            iFreqDigi = GetFreqPrecision(sTmp)

            iMin = Val(oConn.getCmdv(cmdQryFreqImm & " MIN"))
            iMax = Val(oConn.getCmdv(cmdQryFreqImm & " MAX"))
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If
            rangeOutputSetFrq.Range = rangeTp
            rangeOutputSetFrq.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(iFreqDigi)
            rangeOutputSetFrq.CoercionInterval = 1 / (10 ^ iFreqDigi)

            If iMin = iMax Then
                rangeOutputSetFrq.Enabled = False
            End If
        End If

        '取得Scan model的 WAVE,  在scan model呼叫WAVE才會幫你變成CONT model
        txtOutputWave.Text = oConn.getCmd(cmdQryWave)
        ' The Tag copies what the text box now shows, which is the same waveform query that filled
        ' cmbWaveform at the top.
        txtOutputWave.Tag = txtOutputWave.Text

        'Phase
        If rangeOutputSetStartPhs.Enabled = True And oConn.Enabled Then

            ' The start phase is shown with one decimal, but its coercion interval is a whole 1.
            ' The value is written before its Range is replaced.
            sTmp = oConn.getCmdv(cmdQryPhaseStarImm)
            If sTmp = "" Then sTmp = "0"
            rangeOutputSetStartPhs.Value = sTmp
            rangeOutputSetStartPhs.Tag = sTmp

            iMin = Val(oConn.getCmdv(cmdQryPhaseStarImm & " MIN"))
            iMax = Val(oConn.getCmdv(cmdQryPhaseStarImm & " MAX"))
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If
            rangeOutputSetStartPhs.Range = rangeTp
            rangeOutputSetStartPhs.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(1)
            rangeOutputSetStartPhs.CoercionInterval = 1

            If iMin = iMax Then
                rangeOutputSetStartPhs.Enabled = False
            End If

        End If

        If rangeOutputSetStopPhs.Enabled = True And oConn.Enabled Then
            ' The stop phase follows the same steps as the start phase, using its own queries.
            sTmp = oConn.getCmdv(cmdQryPhaseStopImm)
            If sTmp = "" Then sTmp = "0"
            rangeOutputSetStopPhs.Value = sTmp
            rangeOutputSetStopPhs.Tag = sTmp

            iMin = Val(oConn.getCmdv(cmdQryPhaseStopImm & " MIN"))
            iMax = Val(oConn.getCmdv(cmdQryPhaseStopImm & " MAX"))
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If
            rangeOutputSetStopPhs.Range = rangeTp
            rangeOutputSetStopPhs.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(1)
            rangeOutputSetStopPhs.CoercionInterval = 1

            If iMin = iMax Then
                rangeOutputSetStopPhs.Enabled = False
            End If
        End If

        'Input Gain
        If rangeGain.Enabled = True And oConn.Enabled Then
            ' The gain is shown with one decimal and has a 0.1 coercion step.
            iMin = Val(oConn.getCmdv(":INPut:GAIN? MIN"))
            iMax = Val(oConn.getCmdv(":INPut:GAIN? MAX"))
            If iMin < iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin, iMax)
            ElseIf iMin > iMax Then
                rangeTp = New NationalInstruments.UI.Range(iMin * -1, iMax)
            End If
            rangeGain.Range = rangeTp
            rangeGain.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(1)
            rangeGain.CoercionInterval = 0.1

            dGain = Val(oConn.getCmdv(":INPut:GAIN?"))
            rangeGain.Value = dGain
            rangeGain.Tag = rangeGain.Value.ToString

            ' Here the lock depends on MIN equalling MAX.
            ' The gain control and its label are disabled together.
            If iMin = iMax Then
                Label42.Enabled = False
                rangeGain.Enabled = False
            End If
        Else
            ' When the gain control is disabled or the connection is not enabled, it only gets a
            ' fixed ±1000 range, and no value is read.
            rangeTp = New NationalInstruments.UI.Range(-1000, 1000)
            rangeGain.Range = rangeTp
        End If

        'AC-INT
        If oConn.Enabled And cmbSIG.Enabled Then
            ' Only "LINE" and "EXT" are recognised. Any other reply leaves the combo box's text
            ' and Tag unchanged.
            sVar = oConn.getCmd(":INPut:SYNC:SOURce?")

            If sVar = "LINE" Then
                cmbSIG.Text = "LINE"
                cmbSIG.Tag = "LINE"
            ElseIf sVar = "EXT" Then
                cmbSIG.Text = "EXT"
                cmbSIG.Tag = "EXT"
            End If
        End If

        'Output Range
        sVar = oConn.getCmd(cmdQryVolRange)
        ' A reply other than "100", "200" or "AUTO" leaves every range radio button unchanged and
        ' sRange at its reset value.
        sRange = ""
        If sVar = "100" Then
            rdoOutRange100.Checked = True
            sRange = "100"
        ElseIf sVar = "200" Then
            rdoOutRange200.Checked = True
            sRange = "200"
        ElseIf sVar = "AUTO" Then
            rdoOutRangeAuto.Checked = True
            sRange = rdoOutRangeAuto.Text
        End If
        ' The Tag holds the range as the range buttons' handlers keep it: "100", "200" or "AUTO".
        lblOutputRange.Tag = sRange


        'Slew
        If oConn.Enabled Then
            sVar = oConn.getCmd(":SYSTem:SLEW:MODE?")

            ' "+0" selects TIME and "+1" selects SLOP. Any other reply leaves ChkSlew, lblSlew.Tag
            ' and the radio buttons unchanged rather than unchecking them.
            If sVar = "+0" Then
                ChkSlew.Checked = True
                lblSlew.Tag = "TIME"
                RadioSelwTime.Checked = True
            ElseIf sVar = "+1" Then
                ChkSlew.Checked = True
                lblSlew.Tag = "SLOP"
                RadioSelwSlop.Checked = True
            End If
        End If

        'Output Enable
        sVar = oConn.getCmd(cmdQryOutp)
        ' The string "1" is converted to a number for the comparison, so any reply whose numeric
        ' value is 1, such as "+1", turns the output switch on.
        If Val(sVar) = "1" Then
            swOutput.Value = True
        Else
            swOutput.Value = False
        End If
        ' The Tag stores the Boolean as "True" or "False".
        swOutput.Tag = swOutput.Value.ToString

        ' Polling restarts only here, after the last query, so no timer query runs between the
        ' read-back queries.
        TimerQuery.Enabled = True
        ' On the normal path, the initialising flag is cleared after every control has been loaded
        ' and polling has restarted.
        bInitSetting = False
        Me.Cursor = Cursors.Arrow
    End Sub

End Class
