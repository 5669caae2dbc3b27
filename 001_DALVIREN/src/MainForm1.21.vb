' Event handlers of the main instrument form that turn control changes into text commands for a
' connected device through oConn, and read settings back into the form. The waveform, clip and
' crest-factor handlers send a set command and wait one second; the waveform handler then adjusts
' the unit labels and the voltage slider range from MIN/MAX queries. The slew-rate handlers share
' lblSlew.Tag as a record of the last mode sent, so repeats are skipped. The sequence and
' simulation switches pause the TimerQuery poll while their control routines run. Helpers lock or
' unlock the editing controls and find simulation fields by name inside TabPage3. The waveform
' handler sets bInitSetting to True, and several handlers then skip sending commands.
Imports NationalInstruments.Visa
Imports System.Threading

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

#Region "0. Output Setting Command Function"

    ''' <summary>
    ''' Sends the new waveform, then picks units: SIN and SQU always read in Vrms, and any other
    ''' waveform reads in Vpp unless SwitchInit is on. If the unit label changed, the voltage slider
    ''' range and value are queried again, unless lblOutMode.Tag is one of the four listed modes.
    ''' For example, going from SIN to a waveform outside that pair with SwitchInit off turns RMS
    ''' into Peak and triggers the MIN/MAX query.
    ''' </summary>
    Private Sub cmbWaveform_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbWaveform.SelectedIndexChanged
        Dim oldValue As Double = -999
        ' Handlers that check bInitSetting, such as the crest-factor one, skip sending while this
        ' is set; nothing in this method clears it.
        bInitSetting = True
        Dim MinV, MaxV As Double
        MinV = 0
        MaxV = 0
        Dim newRange As NationalInstruments.UI.Range
        ' The old label is compared after the unit choice, so the range is queried again only when
        ' RMS and Peak swap.
        Dim tOld As String = AC_Label.Text
        If oConn.bDevConnected Then
            txtSendBuffer.Text = [cmdSetWave] & cmbWaveform.Text
            oConn.sendCmd(txtSendBuffer.Text)
            ' The one-second pause lets the device apply the command before any later query
            ' reaches it.
            System.Threading.Thread.Sleep(1000)
        End If

        If cmbWaveform.Text = "SIN" Or cmbWaveform.Text = "SQU" Then
            LabelUnit1.Text = "[Vrms]"
            LabelUnit2.Text = "[Vrms]"
            AC_Label.Text = "RMS"
        Else
            If SwitchInit.Value = False Then
                LabelUnit1.Text = "[Vpp]"
                LabelUnit2.Text = "[Vpp]"
                AC_Label.Text = "Peak"
            Else
                LabelUnit1.Text = "[Vrms]"
                LabelUnit2.Text = "[Vrms]"
                AC_Label.Text = "RMS"
            End If
        End If
        If (tOld <> AC_Label.Text) And oConn.Enabled = True And lblOutMode.Tag <> "ACDC-EXT" And lblOutMode.Tag <> "AC-EXT" And lblOutMode.Tag <> "DC-INT" And lblOutMode.Tag <> "AC-VCA" Then
            MinV = oConn.getCmdv(cmdQryVolImm & " MIN")
            MaxV = oConn.getCmdv(cmdQryVolImm & " MAX")
            ' When the limits are equal, the old range stays and the slider is disabled below.
            ' When the limits are reversed, MinV is negated: MinV 5 and MaxV 2 give the range -5
            ' to 2.
            If MinV < MaxV Then
                newRange = New NationalInstruments.UI.Range(MinV, MaxV)
                rangeOutputSetVolt.Range = newRange
            ElseIf MinV > MaxV Then
                newRange = New NationalInstruments.UI.Range(MinV * -1, MaxV)
                rangeOutputSetVolt.Range = newRange
            End If
            oldValue = oConn.getCmdv(cmdQryVolImm)
            rangeOutputSetVolt.Value = oldValue
            rangeOutputSetVolt.Tag = oldValue.ToString
            If MinV = MaxV Then rangeOutputSetVolt.Enabled = False
        End If

        ' The first call only clears bFirstInit, so the full DoQryInit refresh runs on every later
        ' waveform change.
        If bFirstInit Then
            bFirstInit = False
        Else
            DoQryInit()
        End If
    End Sub

    ''' <summary>
    ''' The clip panel is filled from the device each time it is opened, not only the first time.
    ''' </summary>
    Private Sub btnClip_Click(sender As Object, e As EventArgs) Handles btnClipOpen.Click
        GroupClip.Visible = True
        DoQryClipSetting()
    End Sub

    Private Sub btnClipClose_Click(sender As Object, e As EventArgs) Handles btnClipClose.Click
        GroupClip.Visible = False
    End Sub

    ''' <summary>
    ''' Reads the clip type for the current waveform: "CFAC" selects the crest-factor slider, and
    ''' any other reply selects the clip-rate slider. The chosen slider gets its current value and
    ''' its MIN/MAX range from the device, and its Tag keeps the raw reply. Val turns replies into
    ''' numbers, so a reply with no leading number becomes 0.
    ''' </summary>
    Private Sub DoQryClipSetting()
        Dim sRead As String = ""
        Dim sCmd As String = ""
        Dim oRange As NationalInstruments.UI.Range

        sCmd = "FUNC:CSIN:TYPE? " & cmbWaveform.Text
        sRead = oConn.getCmd(sCmd)
        cmbClipType.Text = sRead
        cmbClipType.Tag = sRead

        If sRead <> "CFAC" Then 'Clip Rate
            rangeClipRate.Enabled = True
            rangeCrestFactor.Enabled = False

            sCmd = "FUNC:CSIN:CLIP? " & cmbWaveform.Text
            sRead = oConn.getCmd(sCmd)
            rangeClipRate.Value = Val(sRead)
            rangeClipRate.Tag = sRead
            ' In test mode the limit queries are shown in a message box instead of being sent, and
            ' the slider range stays as it was.
            If bTestMode Then
                MsgBox("Output CMD :=" & sCmd & " MIN;" & sCmd & " MAX")
            Else
                oRange = New NationalInstruments.UI.Range(Val(oConn.getCmd(sCmd & " MIN")), Val(oConn.getCmd(sCmd & " MAX")))
                rangeClipRate.Range = oRange
            End If
        Else                                'Crest Factor Value
            rangeClipRate.Enabled = False
            rangeCrestFactor.Enabled = True

            sCmd = "FUNC:CSIN:CFAC? " & cmbWaveform.Text
            sRead = oConn.getCmd(sCmd)
            rangeCrestFactor.Value = Val(sRead)
            rangeCrestFactor.Tag = sRead
            If bTestMode Then
                MsgBox("Output CMD :=" & sCmd & " MIN;" & sCmd & " MAX")
            Else
                oRange = New NationalInstruments.UI.Range(Val(oConn.getCmd(sCmd & " MIN")), Val(oConn.getCmd(sCmd & " MAX")))
                rangeCrestFactor.Range = oRange
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sends the new clip type for the current waveform, then enables the same slider that
    ''' DoQryClipSetting would choose for that type.
    ''' </summary>
    Private Sub cmbClipType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbClipType.SelectedIndexChanged
        If oConn.bDevConnected Then
            txtSendBuffer.Text = "FUNC:CSIN:TYPE " & cmbWaveform.Text & "," & cmbClipType.Text
            oConn.sendCmd(txtSendBuffer.Text)
            System.Threading.Thread.Sleep(1000)
        End If

        If cmbClipType.Text <> "CFAC" Then 'Clip Rate
            rangeClipRate.Enabled = True
            rangeCrestFactor.Enabled = False
        Else                                'Crest Factor Value
            rangeClipRate.Enabled = False
            rangeCrestFactor.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sent whenever a device is connected; the command pairs the current waveform with the
    ''' slider's displayed text.
    ''' </summary>
    Private Sub rangeClipRate_AfterChangeValue(sender As Object, e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles rangeClipRate.AfterChangeValue
        If oConn.bDevConnected Then
            txtSendBuffer.Text = "FUNC:CSIN:CLIP " & cmbWaveform.Text & "," & rangeClipRate.Text
            oConn.sendCmd(txtSendBuffer.Text)
            System.Threading.Thread.Sleep(1000)
        End If
    End Sub

    ''' <summary>
    ''' Skipped while bInitSetting is set, so values that are set in code during that time are not
    ''' sent back to the device.
    ''' </summary>
    Private Sub rangeCrestFactor_AfterChangeValue(sender As Object, e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles rangeCrestFactor.AfterChangeValue
        If oConn.bDevConnected = True And Not (bInitSetting) Then
            txtSendBuffer.Text = "FUNC:CSIN:CFAC " & cmbWaveform.Text & "," & rangeCrestFactor.Text
            oConn.sendCmd(txtSendBuffer.Text)
            System.Threading.Thread.Sleep(1000)
        End If
    End Sub

#End Region

#Region "1. Sequence Setting Command Function"
    ''' <summary>
    ''' Hides every mode-dependent column in both grids, then shows them again by substring. "DC"
    ''' shows the DC voltage columns, and "AC" shows the AC voltage, frequency, waveform and on/off
    ''' phase columns. Either one shows the jump and branch columns, and a mode text with both, such
    ''' as "ACDC", gets all of them. Column keys are looked up by exact name, spelling included.
    ''' </summary>
    Private Sub cmbModeSeq_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbModeSeq.SelectedIndexChanged
        flexSPAR.Cols("aps_dcv").Visible = False
        flexSPAR.Cols("aps_dcvbehavior").Visible = False

        flexSPAR.Cols("aps_acv").Visible = False
        flexSPAR.Cols("aps_acvbehavior").Visible = False
        flexSPAR.Cols("aps_freq").Visible = False
        flexSPAR.Cols("aps_freqbehavior").Visible = False
        flexSPAR.Cols("aps_wave").Visible = False

        flexCPAR.Cols("stp_jump_step_num").Visible = False
        flexCPAR.Cols("stp_on_phase").Visible = False
        flexCPAR.Cols("stp_on_phase_Behevior").Visible = False
        flexCPAR.Cols("stp_off_phase").Visible = False
        flexCPAR.Cols("stp_off_phase_Behvior").Visible = False
        flexCPAR.Cols("stp_branch1").Visible = False
        flexCPAR.Cols("stp_branch1_behavior").Visible = False
        flexCPAR.Cols("stp_branch2").Visible = False
        flexCPAR.Cols("stp_branch2_behavior").Visible = False

        If InStr(cmbModeSeq.Text, "DC") > 0 Then
            flexSPAR.Cols("aps_dcv").Visible = True
            flexSPAR.Cols("aps_dcvbehavior").Visible = True

            flexCPAR.Cols("stp_jump_step_num").Visible = True
            flexCPAR.Cols("stp_branch1").Visible = True
            flexCPAR.Cols("stp_branch1_behavior").Visible = True
            flexCPAR.Cols("stp_branch2").Visible = True
            flexCPAR.Cols("stp_branch2_behavior").Visible = True
        End If

        If InStr(cmbModeSeq.Text, "AC") > 0 Then
            flexSPAR.Cols("aps_acv").Visible = True
            flexSPAR.Cols("aps_acvbehavior").Visible = True
            flexSPAR.Cols("aps_freq").Visible = True
            flexSPAR.Cols("aps_freqbehavior").Visible = True
            flexSPAR.Cols("aps_wave").Visible = True

            flexCPAR.Cols("stp_jump_step_num").Visible = True
            flexCPAR.Cols("stp_on_phase").Visible = True
            flexCPAR.Cols("stp_on_phase_Behevior").Visible = True
            flexCPAR.Cols("stp_off_phase").Visible = True
            flexCPAR.Cols("stp_off_phase_Behvior").Visible = True
            flexCPAR.Cols("stp_branch1").Visible = True
            flexCPAR.Cols("stp_branch1_behavior").Visible = True
            flexCPAR.Cols("stp_branch2").Visible = True
            flexCPAR.Cols("stp_branch2_behavior").Visible = True
        End If
    End Sub

#End Region


#Region "2. VISA Connection Command Function"
    ''' <summary>
    ''' Outside initialization, a mode containing "ADD" or "EXT" is refused while the output range
    ''' is AUTO, and the text is set back to lblOutMode.Tag. Setting Text raises this event again,
    ''' so the restored mode then goes through OutputModeChage unless it is refused too.
    ''' </summary>
    Private Sub cmbMode_TextChanged(sender As Object, e As EventArgs) Handles cmbMode.TextChanged
        If ((Not bInitSetting) And ((cmbMode.Text.ToString.Contains("ADD") Or cmbMode.Text.ToString.Contains("EXT")) And lblOutputRange.Tag = "AUTO")) Then
            cmbMode.Text = lblOutMode.Tag
            Return
        Else
            OutputModeChage()
        End If
        If ((Not bInitSetting) And (cmbMode.Text = lblOutMode.Tag)) Then
            Return
        Else
        End If

    End Sub
#End Region

#Region "3. Sequence and Simulation Command Function"
    ''' <summary>
    ''' While bFirstTimeSeqLoad is set, the sequence switch cannot change as long as the output
    ''' switch is on. DoEvents lets pending messages be handled before that check.
    ''' </summary>
    Private Sub swControl_StateChanging(sender As Object, e As NationalInstruments.UI.ActionCancelEventArgs) Handles swControl.StateChanging
        If bFirstTimeSeqLoad = True Then
            Application.DoEvents()
            If swOutput.Value Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Without a connection, the switch is forced back off. Otherwise, while bFirstTimeSeqLoad is
    ''' set, the query timer is stopped so its polling does not run during the work. Turning the
    ''' switch on locks editing and runs SeqControl, and turning it off unlocks editing.
    ''' </summary>
    Private Sub swControl_StateChanged(sender As Object, e As NationalInstruments.UI.ActionEventArgs) Handles swControl.StateChanged
        If bConnected Then
            If bFirstTimeSeqLoad = True Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                TimerQuery.Enabled = False
                ' Both conditions are needed: a switch that is on but disabled unlocks editing,
                ' just as the off state does.
                If swControl.Value And swControl.Enabled Then
                    SetSequenceEdit(False)
                    SeqControl()
                Else
                    SetSequenceEdit(True)
                End If
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                flexSPAR.Focus() ' Set the focus to the flexS and overcome the flexC update delay issue
                TimerQuery.Enabled = True
                Application.DoEvents()
            End If
        Else
            MsgBox("Please connect Device first and try again.", vbInformation)
            swControl.Value = False
        End If
    End Sub
    Private Sub AlertAndChangeSlew(ByVal sAction As String)
        ' Nothing happens unless remote sensing is on and the user answers Yes. A "SLOP"
        ' request with the slope radio checked or a "0" request sends a command, and switching to
        ' slope mode also turns remote sensing off.
        If chkRmtSensing.Checked Then
            ' The modal Yes/No prompt blocks until it is answered; No leaves the slew mode
            ' unchanged.
            If vbYes = MsgBox("DALVIREN Remote Sensing state is ON! Go or Quit? ", MsgBoxStyle.YesNo) Then
                If RadioSelwSlop.Checked And lblSlew.Tag <> "SLOP" And sAction = "SLOP" Then
                    sVar = oConn.sendCmd(":SYSTem:SLEW:MODE SLOP")
                    lblSlew.Tag = "SLOP"
                    If chkRmtSensing.Checked Then chkRmtSensing.Checked = False
                ElseIf sAction = "0" And lblSlew.Tag <> "0" Then
                    sVar = oConn.sendCmd(":SYSTem:SLEW:MODE 0")
                    lblSlew.Tag = "0"
                End If
            End If
        End If
    End Sub


#Region "5. Slew Rate Setting Command Function"

    ''' <summary>
    ''' Acts only when the slope radio becomes checked. With remote sensing on, the change goes
    ''' through the prompt in AlertAndChangeSlew; otherwise SLOP is sent at once. Here and in the
    ''' other slew handlers, lblSlew.Tag records the last mode sent, so a mode already in effect is
    ''' not sent twice.
    ''' </summary>
    Private Sub RadioSelwSlop_CheckedChanged(sender As Object, e As EventArgs) Handles RadioSelwSlop.CheckedChanged
        If oConn.Enabled = True And Not (bInitSetting) Then
            If RadioSelwSlop.Checked Then
                If lblSlew.Tag <> "SLOP" And chkRmtSensing.Checked Then
                    AlertAndChangeSlew("SLOP")
                ElseIf lblSlew.Tag <> "SLOP" Then
                    sVar = oConn.sendCmd(":SYSTem:SLEW:MODE SLOP")
                    lblSlew.Tag = "SLOP"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Time mode is sent directly, with no remote-sensing prompt.
    ''' </summary>
    Private Sub RadioSelwTime_CheckedChanged(sender As Object, e As EventArgs) Handles RadioSelwTime.CheckedChanged
        If oConn.Enabled = True And Not (bInitSetting) Then
            If RadioSelwTime.Checked And lblSlew.Tag <> "TIME" Then
                sVar = oConn.sendCmd(":SYSTem:SLEW:MODE TIME")
                lblSlew.Tag = "TIME"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The radios follow the check box even when no device is connected. With remote sensing on,
    ''' only unchecking acts, sending mode "0" through the prompt, and checking does nothing.
    ''' Without remote sensing, checking sends the mode of whichever radio is checked, and
    ''' unchecking sends "0" directly.
    ''' </summary>
    Private Sub ChkSlew_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSlew.CheckedChanged
        RadioSelwTime.Enabled = ChkSlew.Checked
        RadioSelwSlop.Enabled = ChkSlew.Checked
        If oConn.Enabled = True And Not (bInitSetting) Then
            If chkRmtSensing.Checked Then
                If (Not ChkSlew.Checked And Not bInitSetting) And lblSlew.Tag <> "0" Then
                    AlertAndChangeSlew("0")
                End If
            Else
                If ChkSlew.Checked Then
                    If RadioSelwTime.Checked And lblSlew.Tag <> "TIME" Then
                        sVar = oConn.sendCmd(":SYSTem:SLEW:MODE TIME")
                        lblSlew.Tag = "TIME"
                    ElseIf RadioSelwSlop.Checked And lblSlew.Tag <> "SLOP" Then
                        sVar = oConn.sendCmd(":SYSTem:SLEW:MODE SLOP")
                        lblSlew.Tag = "SLOP"
                        If chkRmtSensing.Checked Then chkRmtSensing.Checked = False
                    End If
                Else
                    sVar = oConn.sendCmd(":SYSTem:SLEW:MODE 0")
                    lblSlew.Tag = "0"
                End If
            End If
        ElseIf Not (bInitSetting) Then
            ' The warning appears only outside initialization, so loading settings with no device
            ' shows nothing.
            MsgBox("Please Check Device is connected! ")
        End If
    End Sub

    Private Sub RadioSigLine_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The change is cancelled in two separate cases: when the output is on while bFirstTimeSimLoad
    ''' is set, and when the simulation mode label is red.
    ''' </summary>
    Private Sub Switch1_StateChanging(sender As Object, e As NationalInstruments.UI.ActionCancelEventArgs) Handles Switch1.StateChanging
        If bFirstTimeSimLoad = True Then
            If swOutput.Value Then e.Cancel = True
        End If
        If lblOutputModeSim.BackColor = [Color].Red Then e.Cancel = True 'Leave this edit function when under limiting mode
    End Sub

    ''' <summary>
    ''' Works like the sequence switch: the timer is paused while SimControl runs, and turning the
    ''' switch off hides the edit mask panel. SetSimulationEdit runs on every path, including the
    ''' unconnected one where the switch was just forced off, so editing is enabled whenever the
    ''' switch ends up off.
    ''' </summary>
    Private Sub Switch1_StateChanged(sender As Object, e As NationalInstruments.UI.ActionEventArgs) Handles Switch1.StateChanged
        If bConnected Then
            If bFirstTimeSimLoad = True Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                TimerQuery.Enabled = False
                If Switch1.Value = True Then
                    SimControl()
                Else
                    Sim_Mask_Panel_Edit.Enabled = False
                    Sim_Mask_Panel_Edit.Visible = False
                End If
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                TimerQuery.Enabled = True
            End If
        Else
            MsgBox("Please connect Device first and try again.", vbInformation)
            Switch1.Value = False
        End If
        SetSimulationEdit(Not Switch1.Value)
    End Sub

    ''' <summary>
    ''' Depth-first search by Name through nested containers. The first match in collection order
    ''' wins, and Nothing comes back when nothing matches, including for an empty collection.
    ''' </summary>
    Function FindControl(oControls As Control.ControlCollection, strControlName As String) As Control
        Dim oControl As Control
        For Each oControl In oControls
            If oControl.Name = strControlName Then
                'return the control
                Return oControl
            ElseIf oControl.Controls.Count > 0 Then
                'loop through all the controls in the container
                Dim oFound As Control = FindControl(oControl.Controls, strControlName)
                ' A search that finds nothing returns Nothing, so only a matching control is
                ' returned from here.
                If oFound IsNot Nothing AndAlso oFound.Name = strControlName Then Return oFound
            End If
        Next
        'control was not found
        Return Nothing
    End Function

    ''' <summary>
    ''' SimData(x, y) gives the control name, and the control is searched for within TabPage3. Names
    ''' containing "Text" are treated as text boxes and all other names as combo boxes. On Error
    ''' Resume Next skips any failure, such as a missing control or a type mismatch, and that
    ''' control is then left unchanged.
    ''' </summary>
    Private Function SetControlData(ByVal x As Integer, ByVal y As Integer, ByVal sVar As String)
        On Error Resume Next
        Dim sCtrl As String = SimData(x, y)
        Dim oControl As Control
        If sCtrl.Contains("Text") Then
            oControl = FindControl(TabPage3.Controls, sCtrl)
            Dim oTextBox As TextBox = oControl
            oTextBox.Text = sVar
        Else
            oControl = FindControl(TabPage3.Controls, sCtrl)
            Dim oComBox As ComboBox = oControl
            oComBox.Text = sVar
        End If

    End Function
    ''' <summary>
    ''' Uses the same lookup as SetControlData. On any failure the error is skipped, and the result
    ''' stays the empty string set first.
    ''' </summary>
    Private Function GetControlData(ByVal x As Integer, ByVal y As Integer) As String
        GetControlData = ""
        Dim sCtrl As String = ""
        On Error Resume Next
        sCtrl = SimData(x, y)
        Dim oControl As Control
        If sCtrl.Contains("Text") Then
            oControl = FindControl(TabPage3.Controls, sCtrl)
            Dim oTextBox As TextBox = oControl
            GetControlData = oTextBox.Text
        Else
            oControl = FindControl(TabPage3.Controls, sCtrl)
            Dim oComBox As ComboBox = oControl
            GetControlData = oComBox.Text
        End If
    End Function

    ''' <summary>
    ''' Locks or unlocks the sequence grids and their edit buttons; the CSV buttons, the run buttons
    ''' and the two switches keep their state.
    ''' </summary>
    Private Sub SetSequenceEdit(ByVal bControl As Boolean)
        ToolStripButton3.Enabled = bControl
        ToolStripButton5.Enabled = bControl
        flexSPAR.Enabled = bControl
        flexCPAR.Enabled = bControl
        btnStepInsert.Enabled = bControl
        btnStepDel.Enabled = bControl
        btnMoveUp.Enabled = bControl
        btnMoveDown.Enabled = bControl
        Init_Volt_sim.Enabled = bControl
        Norm1_Volt_sim.Enabled = bControl
        flexSPAR.AllowEditing = bControl
        flexCPAR.AllowEditing = bControl
    End Sub
    ''' <summary>
    ''' Does everything SetSequenceEdit does, and also sets the four CSV buttons, the run, stop and
    ''' pause buttons, and the swControl and swOutput switches.
    ''' </summary>
    Private Sub SetSequenceEdit_All_Items(ByVal bControl As Boolean)
        ToolStripButton3.Enabled = bControl
        ToolStripButton5.Enabled = bControl
        flexSPAR.Enabled = bControl
        flexCPAR.Enabled = bControl
        btnStepInsert.Enabled = bControl
        btnStepDel.Enabled = bControl
        btnMoveUp.Enabled = bControl
        btnMoveDown.Enabled = bControl
        Button_SPAR_To_CSV.Enabled = bControl
        Button_CSV_To_SPAR.Enabled = bControl
        Button_CPAR_To_CSV.Enabled = bControl
        Button_CSV_To_CPAR.Enabled = bControl
        btnProgRun.Enabled = bControl
        btnProgStopSeq.Enabled = bControl
        btnProgPaused.Enabled = bControl
        Init_Volt_sim.Enabled = bControl
        Norm1_Volt_sim.Enabled = bControl
        flexSPAR.AllowEditing = bControl
        flexCPAR.AllowEditing = bControl

        swControl.Enabled = bControl
        swOutput.Enabled = bControl
    End Sub

#End Region

#End Region

End Class
