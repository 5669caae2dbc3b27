' Validates edits in the flexCPAR step grid and sets which output controls are enabled for the
' mode chosen in cmbMode. When the mode is changed and confirmed, it sends a :MODE command to the
' device over oConn and then calls Reload. The remaining handlers turn checkbox, numeric and radio
' changes into SCPI-style commands, but only while oConn reports a connected device.
' lblOutMode.Tag holds the mode last sent to the device and serves as the value to revert to.
' bInitSetting suppresses mode confirmation and remote-sensing commands while it is set. Most
' sends are followed by a blocking Thread.Sleep on the UI thread.
Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    Private Sub flexCPAR_ValidateEdit(ByVal sender As Object, _
        ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles flexCPAR.ValidateEdit
        Dim sHdr, sVal As String
        Dim lVal As Integer

        ' The editor is checked against rules chosen by the column's Name, so renaming a grid
        ' column silently moves it into Case Else, where every edit is accepted.
        sHdr = flexCPAR.Cols(e.Col).Name
        Select Case sHdr
            ' Step-number, count and branch columns accept only whole numbers from 0 to 999.
            ' IsNumeric lets text such as "12.6" or "1e20" through; CInt rounds the first to 13,
            ' and the second overflows, leaves lVal at -1 and so cancels the edit.
            Case "stp_jump_step_num", "stp_jump_count", "stp_branch1", "stp_branch2"
                lVal = -1
                sVal = flexCPAR.Editor.Text
                If IsNumeric(sVal) Then
                    Try
                        lVal = CInt(sVal)
                    Catch ex As OverflowException
                        lVal = -1
                    End Try
                    ' Setting e.Cancel rejects the edit, so "1000" or "-3" is not committed.
                    If lVal < 0 Or lVal > 999 Then e.Cancel = True
                Else
                    e.Cancel = True
                End If

                Exit Select
            Case "stp_jump_behevior"
                Dim sComboList As String
                Dim sToggle() As String

                Dim sText As String, sTmp As String

                ' The combo list comes from the grid's current column (flexCPAR.Col), looked up
                ' again by its name, rather than from e.Col. The "|"-separated items are then
                ' split into an array.
                sComboList = flexCPAR.Cols(flexCPAR.Cols(flexCPAR.Col).Name).ComboList
                sToggle = Split(sComboList, "|")
                sText = flexCPAR.Editor.Text

                Try
                    sTmp = flexCPAR.Editor.Text
                    ' A typed value counts as valid only if it exactly matches one combo item
                    ' (case-sensitive). A match exits the Select, so the editor text is kept.
                    For Each sElement In sToggle
                        If sElement.Equals(sTmp) Then
                            ' "ON" paints columns 5 to 7 of the edited row white, and any other
                            ' valid item paints them gray, tying those cells' look to this toggle.
                            If sText = "ON" Then
                                SetCellColor(e.Row, 5, Color.White)
                                SetCellColor(e.Row, 6, Color.White)
                                SetCellColor(e.Row, 7, Color.White)
                            Else
                                SetCellColor(e.Row, 5, Color.Gray)
                                SetCellColor(e.Row, 6, Color.Gray)
                                SetCellColor(e.Row, 7, Color.Gray)
                            End If
                            Exit Select
                        End If
                    Next
                Catch ex As Exception
                    ' If the lookup throws, the editor falls back to the second combo item,
                    ' sToggle(1). Fewer than two items would throw again here.
                    flexCPAR.Editor.Text = sToggle(1)
                End Try

                ' Reached only when no item matched, so unmatched text is replaced by the second
                ' combo item instead of the edit being cancelled.
                flexCPAR.Editor.Text = sToggle(1)
                Exit Select
            ' Plain combo columns use the same exact-match check as the jump toggle, without
            ' recolouring. Unmatched text is likewise replaced by sToggle(1).
            Case "stp_on_phase_Behevior", "stp_off_phase_Behvior", "stp_branch1_behavior", "stp_branch2_behavior", "stp_code"
                Dim sComboList As String
                Dim sToggle() As String

                Dim sTmp As String

                sComboList = flexCPAR.Cols(flexCPAR.Cols(flexCPAR.Col).Name).ComboList
                sToggle = Split(sComboList, "|")

                Try
                    sTmp = flexCPAR.Editor.Text
                    For Each sElement In sToggle
                        If sElement.Equals(sTmp) Then
                            Exit Select
                        End If
                    Next
                Catch ex As Exception
                    flexCPAR.Editor.Text = sToggle(1)
                End Try

                flexCPAR.Editor.Text = sToggle(1)
                Exit Select
            ' Phase columns must parse as Double, or the edit is cancelled. Values strictly
            ' between 0 and 359.9 pass unchanged. Values below 0 become 0 and values above 359.9
            ' become 359.9, so 400 is stored as 359.9, while exactly 0 or 359.9 falls through
            ' unchanged.
            Case "stp_on_phase", "stp_off_phase"
                Dim dVal As Double
                If Not Double.TryParse(flexCPAR.Editor.Text.ToString, dVal) Then
                    e.Cancel = True
                    Exit Select
                End If
                Try
                    If dVal > 0 And dVal < 359.9 Then Exit Select
                Catch ex As Exception
                    If dVal < 0 Then
                        flexCPAR.Editor.Text = 0
                    ElseIf dVal > 359.9 Then
                        flexCPAR.Editor.Text = 359.9
                    End If
                End Try
                If dVal < 0 Then
                    flexCPAR.Editor.Text = 0
                ElseIf dVal > 359.9 Then
                    flexCPAR.Editor.Text = 359.9
                End If
            Case Else
                e.Cancel = False
        End Select
    End Sub

    ''' <summary>
    ''' Pauses TimerQuery while the modal About box is open and afterwards restores its earlier
    ''' state, so a timer that was already off stays off.
    ''' </summary>
    Public Sub menuAbount()
        Dim oForm As New AboutBoxAPS
        Dim bTmrQtyEn As Boolean

        bTmrQtyEn = False
        If TimerQuery.Enabled Then
            bTmrQtyEn = True
            TimerQuery.Enabled = False
        End If

        oForm.oParent = Me
        oForm.ShowDialog()
        oForm.Dispose()

        TimerQuery.Enabled = bTmrQtyEn
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        menuAbount()
    End Sub

    Private Sub PanelCVFRange_Paint(sender As Object, e As PaintEventArgs) Handles PanelCVFRange.Paint

    End Sub

    ''' <summary>
    ''' The mode text is tested for substrings, and later blocks override earlier ones, so block
    ''' order matters. For "AC+DC-EXT" the AC block first enables waveform and frequency. The EXT
    ''' checks then disable waveform, phases, voltage, frequency and DCV and enable gain. The DC
    ''' branch re-enables the Vpk fields, and the final EXT/VCA block disables them again, leaving
    ''' gain as the main active input.
    ''' </summary>
    Private Sub OutputModeChage()
        ' Gain and SIG controls start disabled on every call and are enabled further down only for
        ' the modes that use them.
        rangeGain.Enabled = False
        Label42.Enabled = False
        cmbSIG.Enabled = False
        Label43.Enabled = False

        If InStr(cmbMode.Text, "DC") > 0 Then
            rangeOutputSetVoltDCV.Enabled = True
            cmbWaveform.Enabled = False
            btnClipOpen.Enabled = False
            rangeOutputSetFrq.Enabled = False
            rangeOutputSetStartPhs.Enabled = False
            rangeOutputSetStopPhs.Enabled = False
            CheckOnPhase.Enabled = False
            CheckOffPhase.Enabled = False
            rangeVoltVpkLow.Enabled = True
            rangeVoltVpkHigh.Enabled = True
            ACDC_Title_Label.Enabled = True
            ACDC_Label.Enabled = True
            rangeVoltRms.Enabled = False
            AC_Label.Enabled = False
            AC_Title_Label.Enabled = False
            rangeFreqLow.Enabled = False
            rangeFreqHigh.Enabled = False
        Else
            rangeOutputSetVoltDCV.Enabled = False
        End If

        If InStr(cmbMode.Text, "AC") > 0 Then
            ' VCA modes take no voltage setpoint, so rangeOutputSetVolt stays off while the rest
            ' of the AC inputs are enabled.
            If InStr(cmbMode.Text, "VCA") <> 0 Then
                rangeOutputSetVolt.Enabled = False
            Else
                rangeOutputSetVolt.Enabled = True
            End If
            cmbWaveform.Enabled = True
            btnClipOpen.Enabled = True
            rangeOutputSetFrq.Enabled = True
            rangeFreqLow.Enabled = True
            rangeFreqHigh.Enabled = True
            rangeVoltVpkLow.Enabled = True
            rangeVoltVpkHigh.Enabled = True
            ACDC_Title_Label.Enabled = True
            ACDC_Label.Enabled = True
            rangeOutputSetStartPhs.Enabled = True
            rangeOutputSetStopPhs.Enabled = True

            ' In Sync and EXT modes the frequency comes from outside, so frequency and Vpk limits
            ' are switched off. Only Sync turns the SIG selector on.
            If InStr(cmbMode.Text, "Sync") > 0 Or InStr(cmbMode.Text, "EXT") > 0 Then
                rangeOutputSetFrq.Enabled = False
                rangeFreqLow.Enabled = False
                rangeFreqHigh.Enabled = False
                rangeVoltVpkLow.Enabled = False
                rangeVoltVpkHigh.Enabled = False
                ACDC_Title_Label.Enabled = False
                ACDC_Label.Enabled = False
                If InStr(cmbMode.Text, "Sync") > 0 Then
                    cmbSIG.Enabled = True
                    Label43.Enabled = True
                End If
            End If

            ' Any mode containing EXT, ADD or VCA enables gain. A nonzero InStr result is treated
            ' as True in the Or.
            If InStr(cmbMode.Text, "EXT") > 0 Or InStr(cmbMode.Text, "ADD") Or InStr(cmbMode.Text, "VCA") > 0 Then
                rangeGain.Enabled = True
                Label42.Enabled = True
            End If

            If InStr(cmbMode.Text, "EXT") > 0 Then
                cmbWaveform.Enabled = False
                rangeOutputSetStartPhs.Enabled = False
                rangeOutputSetStopPhs.Enabled = False
                rangeOutputSetVolt.Enabled = False
                rangeOutputSetFrq.Enabled = False
                rangeOutputSetVoltDCV.Enabled = False
            End If

            If InStr(cmbMode.Text, "DC") > 0 Then
                rangeVoltVpkLow.Enabled = True
                rangeVoltVpkHigh.Enabled = True
                ACDC_Title_Label.Enabled = True
                ACDC_Label.Enabled = True
                rangeVoltRms.Enabled = False
                AC_Label.Enabled = False
                AC_Title_Label.Enabled = False
                If InStr(cmbMode.Text, "EXT") = 0 Then
                    rangeOutputSetVoltDCV.Enabled = True
                End If
            Else
                rangeVoltVpkLow.Enabled = False
                rangeVoltVpkHigh.Enabled = False
                ACDC_Title_Label.Enabled = False
                ACDC_Label.Enabled = False
                rangeVoltRms.Enabled = True
                AC_Label.Enabled = True
                AC_Title_Label.Enabled = True
            End If
        Else
            rangeOutputSetVolt.Enabled = False
        End If

        If InStr(cmbMode.Text, "EXT") > 0 Or InStr(cmbMode.Text, "VCA") > 0 Then
            btnClipOpen.Enabled = False
            rangeVoltVpkLow.Enabled = False
            rangeVoltVpkHigh.Enabled = False
            rangeVoltRms.Enabled = False
            ACDC_Title_Label.Enabled = False
            ACDC_Label.Enabled = False
            rangeVoltRms.Enabled = False
            AC_Label.Enabled = False
            AC_Title_Label.Enabled = False
        End If

        ' The phase checkboxes copy the enabled state of their phase fields after all overrides
        ' have run. SetInputColor then greys out and clears every disabled input.
        CheckOnPhase.Enabled = rangeOutputSetStartPhs.Enabled
        CheckOffPhase.Enabled = rangeOutputSetStopPhs.Enabled
        SetInputColor()
    End Sub

    ''' <summary>
    ''' Late-bound, so any control passed in must expose Enabled, BackColor and Text. Disabled
    ''' controls also lose their text, which discards whatever value they showed.
    ''' </summary>
    Private Sub SetInputColor(ByVal oVar As Object)
        If oVar.Enabled Then
            oVar.BackColor = Color.White
        Else
            oVar.Backcolor = Color.Gray
            oVar.Text = ""
        End If
    End Sub

    Private Sub SetInputColor()
        SetInputColor(rangeOutputSetVolt)
        SetInputColor(rangeOutputSetFrq)
        SetInputColor(btnClipOpen)
        SetInputColor(cmbWaveform)
        SetInputColor(rangeOutputSetStartPhs)
        SetInputColor(rangeOutputSetStopPhs)
        SetInputColor(rangeOutputSetVoltDCV)
        SetInputColor(rangeVoltVpkHigh)
        SetInputColor(rangeVoltVpkLow)
        SetInputColor(rangeVoltRms)
        SetInputColor(rangeFreqLow)
        SetInputColor(rangeFreqHigh)
        SetInputColor(rangeCurrentApkLow)
        SetInputColor(rangeCurrentApkHigh)
        SetInputColor(rangeCurrentRms)
    End Sub

#Region "Event of Mode"

    Private Sub cmbMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMode.SelectedIndexChanged
        ' ADD and EXT modes are refused while the output range is AUTO. The combo reverts to the
        ' last applied mode in lblOutMode.Tag, and Reload restores the window.
        If (Not bInitSetting) And ( _
            (cmbMode.Text.ToString.Contains("ADD") Or cmbMode.Text.ToString.Contains("EXT")) And (lblOutputRange.Tag = "AUTO")) Then
            cmbMode.Text = lblOutMode.Tag
            MsgBox("Invalid For AC+DC-EXT or AC-EXT or AC+DC-ADD or AC-ADD Mode!", MsgBoxStyle.Critical)
            Reload()
            Exit Sub
        End If

        OutputModeChage()

        ' A short pause when the send buffer already holds a command, which blocks the UI thread
        ' for 100 ms.
        If (txtSendBuffer.Text <> String.Empty) Then
            Threading.Thread.Sleep(100)
        End If


        ' Picking the mode that is already applied only refreshes the enabled states and sends
        ' nothing. This also ends any re-entry caused by reverting the combo text.
        If cmbMode.Text = lblOutMode.Tag Then Exit Sub

        If bInitSetting = False Then
            ' The range radio buttons are re-synced from lblOutputRange.Tag before the prompt.
            ' "100" has no action here.
            Select Case lblOutputRange.Tag
                Case "100"
                Case "200"
                    rdoOutRange200.Checked = True
                Case "AUTO"
                    rdoOutRangeAuto.Checked = True
            End Select
            If MsgBoxResult.Yes = MsgBox("This Operation resets setting on the window. Continue?", MsgBoxStyle.YesNo) Then
                If bTestMode Then
                    MsgBox("Output Mode CMD :=:MODE " & cmbMode.Text)
                End If
                ' On confirmation the mode is sent and recorded as applied. A 3-second wait under
                ' a wait cursor follows before Reload reads the window back.
                oConn.sendCmd(":MODE " & cmbMode.Text)
                lblOutMode.Tag = cmbMode.Text

                lblOutputModeSim.Text = cmbMode.Text
                Cursor = Cursors.WaitCursor
                Threading.Thread.Sleep(3000)
                Cursor = Cursors.Arrow
            Else
                ' Declining reverts the combo, and Reload still runs in both cases.
                cmbMode.Text = lblOutMode.Tag
            End If
            Reload()
        End If
    End Sub
#End Region

#Region "Event of OUTP"
    Private Sub chkRmtSensing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRmtSensing.CheckedChanged
        Dim sTmp As String = "Remote Sensing is vaild only:" & vbCrLf & vbCrLf & _
                              "Mode: AC-INT, AC-Sync, DC-INT" & vbCrLf & _
                              "Range: 100V, 200V (Non-Autorange)" & vbCrLf & _
                              "Slew Rate: Time" & vbCrLf & _
                              "Waveform Shape: Sine (AC Mode)" & vbCrLf & vbCrLf

        ' Commands go out only when connected and outside initial setup. Unchecking always sends
        ' SENS 0.
        If oConn.bDevConnected And Not bInitSetting Then
            If chkRmtSensing.Checked Then
                ' Remote sensing is allowed for AC-INT or AC-Sync with a fixed 100/200 range, Sine
                ' waveform and TIME slew. It is also allowed for DC-INT with a fixed range and
                ' TIME slew, with no waveform check.
                If ((lblOutMode.Tag = "AC-INT" Or lblOutMode.Tag = "AC-Sync") And (rdoOutRange100.Checked Or rdoOutRange200.Checked) _
                    And cmbWaveform.Tag = "SIN" And lblSlew.Tag = "TIME") Then

                    txtSendBuffer.Text = ":MEAS:CONF:SENS " & IIf(chkRmtSensing.Checked, "1", "0")
                    oConn.sendCmd(txtSendBuffer.Text)
                    Threading.Thread.Sleep(1000)

                ElseIf (lblOutMode.Tag = "DC-INT" And (rdoOutRange100.Checked Or rdoOutRange200.Checked) _
                        And lblSlew.Tag = "TIME") Then
                    txtSendBuffer.Text = ":MEAS:CONF:SENS " & IIf(chkRmtSensing.Checked, "1", "0")

                    oConn.sendCmd(txtSendBuffer.Text)
                    Threading.Thread.Sleep(1000)
                Else
                    ' The message lists only the conditions that are not met. The waveform hint
                    ' appears only for AC-INT or AC-Sync modes.
                    If Not (rdoOutRange100.Checked Or rdoOutRange200.Checked) Then
                        sTmp = sTmp & "-> Please click ""100V"" or ""200V"" range <-" & vbCrLf
                    End If
                    If Not (lblSlew.Tag = "TIME") Then
                        sTmp = sTmp & "-> Please click Slew Rate: ""Time"" <-" & vbCrLf
                    End If
                    If (lblOutMode.Tag = "AC-INT" Or lblOutMode.Tag = "AC-Sync") AndAlso Not cmbWaveform.Tag = "SIN" Then
                        sTmp = sTmp & "-> Please set Waveform to Sin and click ""SET"" <-" & vbCrLf
                    End If

                    MsgBox(sTmp, MsgBoxStyle.Critical)
                    ' Unchecking the box raises this handler again through its unchecked branch,
                    ' and the IIf below then also evaluates to "0".
                    chkRmtSensing.Checked = False
                    txtSendBuffer.Text = ":MEAS:CONF:SENS " & IIf(chkRmtSensing.Checked, "1", "0")
                    oConn.sendCmd(txtSendBuffer.Text)
                    Threading.Thread.Sleep(1000)
                End If
            Else

                txtSendBuffer.Text = ":MEAS:CONF:SENS " & IIf(chkRmtSensing.Checked, "1", "0")
                oConn.sendCmd(txtSendBuffer.Text)
                Threading.Thread.Sleep(1000)
            End If

        End If
    End Sub

    Private Sub chkAutocal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutocal.CheckedChanged
        If oConn.bDevConnected = True Then
            ' Auto-calibration sends 1 or 0 from the checkbox state, followed by a 1-second
            ' blocking pause.
            txtSendBuffer.Text = ":OUTP:ACAL " & IIf(chkAutocal.Checked, "1", "0")
            oConn.sendCmd(txtSendBuffer.Text)
            Threading.Thread.Sleep(1000)
        End If
    End Sub

    Private Sub chkAGC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAGC.CheckedChanged
        If oConn.bDevConnected = True Then
            ' AGC uses the same 1/0 pattern and 1-second pause as auto-calibration.
            txtSendBuffer.Text = ":OUTP:AGC " & IIf(chkAGC.Checked, "1", "0")
            oConn.sendCmd(txtSendBuffer.Text)
            Threading.Thread.Sleep(1000)
        End If
    End Sub

#End Region

    Private Sub Label33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label33.Click

    End Sub

    Private Sub NumericEdit1_AfterChangeValue(ByVal sender As System.Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles NumericEdit1.AfterChangeValue
        If oConn.bDevConnected = True Then
            ' The trigger width is sent as the control's Value in its default string form, so
            ' number formatting follows the current culture.
            txtSendBuffer.Text = ":TRIG:WIDT " & NumericEdit1.Value.ToString
            oConn.sendCmd(txtSendBuffer.Text)
            Threading.Thread.Sleep(1000)
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If oConn.bDevConnected = True Then
            ' CheckedChanged fires when the button is checked and when it is unchecked. Checking
            ' sends NEG, and unchecking, for example when another button in the group is picked,
            ' sends POS.
            txtSendBuffer.Text = ":TRIG:POL " & IIf(RadioButton2.Checked, "NEG", "POS")
            oConn.sendCmd(txtSendBuffer.Text)
            Threading.Thread.Sleep(1000)
        End If
    End Sub

End Class
