' Code for one part of a form that drives a connected instrument: an Enter-key handler that stages
' a frequency command, connection-dependent enabling of controls, decimal-precision helpers, and
' routines that load the misc settings dialog and sync the output mode and range displays.
' DoQryModeRange and SetMiscFORM read their values from oConn.getCmd replies, while
' SetModeRangeViaSeq copies them from the sequence-page controls. Both mode/range routines set
' oConn.sMode and the mode labels, then call OutputModeChage, and only after that match the shared
' sVar field against the range. They also switch TimerQuery off while they run and then restore
' its earlier state, so a timer that was already off stays off.
Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    Private Sub txtOutputSetFrq_KeyPress(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOutputSetFrq.KeyPress
        ' Only Enter reacts here. Asc of the key character is compared with Keys.Enter, which is
        ' 13.
        If Asc(e.KeyChar) = Keys.Enter Then
            ' If the buffer still holds text, there is one fixed 100 ms pause. The assignment
            ' below replaces the buffer whether or not it has emptied.
            If txtSendBuffer.Text <> String.Empty Then
                Threading.Thread.Sleep(100)
            End If

            ' The typed text is appended to the command prefix as is, without validation. Typing
            ' "60" gives cmdSetOutputFreq & "60".
            txtSendBuffer.Text = cmdSetOutputFreq & txtOutputSetFrq.Text

        End If
    End Sub

    Private Sub SetupControlState(ByVal bConnected As Boolean)
        ' Test mode makes the form lay out as if connected.
        bConnected = bConnected Or Me.bTestMode

        Me.btnConnCfg.Enabled = Not bConnected
        ' With the bDemo2 setting on, the connection button stays enabled even while connected.
        Me.btnConnCfg.Enabled = IIf(My.Settings.bDemo2, True, Me.btnConnCfg.Enabled)

        Dim bEnabledState As Boolean = True

        Me.FileToolStripMenuItem.Enabled = bConnected
        Me.MemoryToolStripMenuItem.Enabled = bConnected
        Me.StatusToolStripMenuItem.Enabled = bConnected
        Me.ToolToolStripMenuItem.Enabled = bConnected

        Me.PanelOutputRange.Enabled = bConnected
        Me.PanelRmtSensing.Enabled = bConnected
        Me.PanelAuto.Enabled = bConnected
        Me.PanelOutputSetting.Enabled = bConnected
        Me.PanelCVFRange.Enabled = bConnected

        ' Every call resets all status indicators to gray, whether connected or not.
        Me.LabelOV.BackColor = Color.Gray
        Me.LabelSenWar.BackColor = Color.Gray
        Me.LabelCal.BackColor = Color.Gray
        Me.LabelOCPK.BackColor = Color.Gray
        Me.LabelFAN.BackColor = Color.Gray
        Me.LabelOH.BackColor = Color.Gray
        Me.LabelFreq.BackColor = Color.Gray
        Me.LabelOP.BackColor = Color.Gray
        Me.LabelShort.BackColor = Color.Gray
        Me.LabelIStartup.BackColor = Color.Gray
        Me.LabelSenErr.BackColor = Color.Gray

        Me.LabelIrms2.BackColor = Color.Gray
        Me.LabelIpk2.BackColor = Color.Gray
        Me.LabelWatt.BackColor = Color.Gray
        Me.LabelLine.BackColor = Color.Gray
        Me.LabelOCRMS.BackColor = Color.Gray

        Me.btnReload.Enabled = bConnected
        Me.btnSet.Enabled = bConnected

    End Sub

    ''' <summary>
    ''' The argument is ignored and the result is always 1.
    ''' </summary>
    Private Function GetPrecision(ByVal s As String) As Integer
        Dim i As Integer

        i = 1
        Return i
    End Function

    ''' <summary>
    ''' Double.Parse throws on empty or non-numeric text. For example, "60" gives 2 decimals, while
    ''' both "100" and "400" give 1.
    ''' </summary>
    Private Function GetFreqPrecision(ByVal s As String) As Integer
        Dim f As Double
        Dim i As Integer

        f = Double.Parse(s)
        If f < 100 Then
            i = 2
        Else
            i = 1
        End If

        Return i
    End Function

    Public Sub SetMiscFORM()
        Dim s As String
        Dim sR, s1R, sW, s1W, sRW, s1RW As String()
        ' The short DC lists are the leading items of the full lists, so the first indices mean
        ' the same item in both modes.
        Dim sVa() As String = {"Vrms", "Vavg", "Vmax", "Vmin", "P", "S", "Q", "THDv"}
        Dim sV1() As String = {"Vrms", "Vavg", "Vmax", "Vmin", "P"}
        Dim sIa() As String = {"Irms", "Iavg", "Imax", "Imin", "IpkH", "PF", "CF", "THDi"}
        Dim sI1() As String = {"Irms", "Iavg", "Imax", "Imin", "IpkH"}
        Dim sWa() As String = {"P", "S", "Q", "IpkH", "PF", "CF", "Freq"}
        Dim sW1() As String = {"P", "IpkH"}

        sR = sVa
        s1R = sV1
        sW = sIa
        s1W = sI1
        sRW = sWa
        s1RW = sW1

        Me.oMisc.Meas1ComboBox.Items.Clear()
        Me.oMisc.Meas2ComboBox.Items.Clear()
        Me.oMisc.Meas3ComboBox.Items.Clear()

        ' This is a substring test, so any mode text containing "DC" selects the short lists.
        If cmbMode.Text.Contains("DC") Then
            Me.oMisc.Meas1ComboBox.Items.AddRange(s1R)
            Me.oMisc.Meas2ComboBox.Items.AddRange(s1W)
            Me.oMisc.Meas3ComboBox.Items.AddRange(s1RW)
        Else
            Me.oMisc.Meas1ComboBox.Items.AddRange(sR)
            Me.oMisc.Meas2ComboBox.Items.AddRange(sW)
            Me.oMisc.Meas3ComboBox.Items.AddRange(sRW)
        End If

        ' Val turns the reply into the item index. A reply of "+3" gives 3, which is "Vmin". Text
        ' with no leading number gives 0, and an index beyond the list throws.
        s = Me.oConn.getCmd(":DISP:MEAS:SOUR1?")
        Me.oMisc.Meas1ComboBox.SelectedIndex = Val(s)
        s = Me.oConn.getCmd(":DISP:MEAS:SOUR2?")
        Me.oMisc.Meas2ComboBox.SelectedIndex = Val(s)
        s = Me.oConn.getCmd(":DISP:MEAS:SOUR3?")
        Me.oMisc.Meas3ComboBox.SelectedIndex = Val(s)


        ' The other five settings work the same way: each reply's number is used directly as the
        ' selected index.
        s = Me.oConn.getCmd(":OUTP:PON?")
        Me.oMisc.ComboBox1.SelectedIndex = Val(s)
        s = Me.oConn.getCmd(":SYST:BEEP:STAT?")
        Me.oMisc.ComboBox2.SelectedIndex = Val(s)
        s = Me.oConn.getCmd(":OUTP:REL?")
        Me.oMisc.ComboBox3.SelectedIndex = Val(s)
        s = Me.oConn.getCmd(":FUNC:THD:FORM?")
        Me.oMisc.ComboBox4.SelectedIndex = Val(s)
        s = Me.oConn.getCmd(":SYST:CONF:EXT?")
        Me.oMisc.ComboBox5.SelectedIndex = Val(s)
    End Sub

    ''' <summary>
    ''' The mode comes from cmbModeSeq.Text and the range from cmbRangeSeq.Tag, not its text. The
    ''' instrument is not queried, and the graph ranges are left unchanged.
    ''' </summary>
    Private Sub SetModeRangeViaSeq()
        Dim s As String = String.Empty
        Dim bTimer As Boolean

        bTimer = Me.TimerQuery.Enabled
        Me.TimerQuery.Enabled = False

        If oConn.bDevConnected Then
            s = cmbModeSeq.Text
            oConn.sMode = s
            Me.cmbMode.Text = s
            Me.lblOutMode.Tag = s
            Me.lblOutputModeSim.Text = s
            Call OutputModeChage()

            sVar = cmbRangeSeq.Tag
            Dim sTmp As String = String.Empty
            ' A range value that matches no branch leaves sTmp empty, which clears
            ' lblOutputRange.Tag. The AUTO branch leaves the range texts as they are.
            If sVar = "100" Then
                rdoOutRange100.Checked = True

                sTmp = rdoOutRange100.Text
                Me.cmbRangeSeq.Text = "(LO) 100"
                Me.lblOutputRangeSim.Text = "(LO) 100"
            ElseIf sVar = "200" Then
                rdoOutRange200.Checked = True

                sTmp = rdoOutRange200.Text
                Me.cmbRangeSeq.Text = "(HI) 200"
                Me.lblOutputRangeSim.Text = "(HI) 200"
            ElseIf sVar = "AUTO" Then
                rdoOutRangeAuto.Checked = True

                sTmp = rdoOutRangeAuto.Text
            End If

            Me.lblOutputRange.Tag = sTmp

        End If
        Me.TimerQuery.Enabled = bTimer

    End Sub

    ''' <summary>
    ''' This routine reads the mode and range back from the instrument and mirrors them into the
    ''' main, sequence and simulation controls.
    ''' </summary>
    Private Sub DoQryModeRange()
        Dim s As String = String.Empty
        Dim bTimer As Boolean

        bTimer = Me.TimerQuery.Enabled
        Me.TimerQuery.Enabled = False

        If oConn.bDevConnected Then
            s = oConn.getCmd(cmdQryMode)
            oConn.sMode = s
            Me.cmbMode.Text = s
            Me.lblOutMode.Tag = s
            Me.cmbModeSeq.Text = s
            Me.lblOutputModeSim.Text = s
            Call OutputModeChage()

            sVar = oConn.getCmd(cmdQryVolRange)
            Dim sTmp As String = String.Empty
            If sVar = "100" Then
                rdoOutRange100.Checked = True

                sTmp = "100"
                Me.cmbRangeSeq.Text = "(LO) 100"
                Me.lblOutputRangeSim.Text = "(LO) 100"
                ' The three voltage graphs get an axis of 0–175 for the 100 range and 0–350 for
                ' the 200 range.
                Init_Volt_sim.Range = New NationalInstruments.UI.Range(0, 175)
                Norm1_Volt_sim.Range = New NationalInstruments.UI.Range(0, 175)
                Abnorm_Volt_sim.Range = New NationalInstruments.UI.Range(0, 175)
            ElseIf sVar = "200" Then
                rdoOutRange200.Checked = True

                sTmp = "200"
                Me.cmbRangeSeq.Text = "(HI) 200"
                Me.lblOutputRangeSim.Text = "(HI) 200"
                Init_Volt_sim.Range = New NationalInstruments.UI.Range(0, 350)
                Norm1_Volt_sim.Range = New NationalInstruments.UI.Range(0, 350)
                Abnorm_Volt_sim.Range = New NationalInstruments.UI.Range(0, 350)
            ElseIf sVar = "AUTO" Then
                rdoOutRangeAuto.Checked = True

                sTmp = rdoOutRangeAuto.Text
            End If

            Me.lblOutputRange.Tag = sTmp

            ' The raw reply is kept in the switch's Tag. Only an exact "+0" turns the switch off,
            ' and any other reply, including error text, turns it on.
            s = oConn.getCmd(":SYST:ACV:UNIT?")
            Me.SwitchInit.Tag = s
            If s = "+0" Then
                SwitchInit.Value = False
            Else
                SwitchInit.Value = True
            End If

        End If
        Me.TimerQuery.Enabled = bTimer

    End Sub

End Class
