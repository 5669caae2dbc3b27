Imports System.Reflection
Imports DALVIREN
Imports NationalInstruments.UI.WindowsForms

''' <summary>
''' DALVIREN Basic tab, memories, setup files, misc settings, About box and the DALVIREN-002 window
''' (jobs J8-J24, J28, J45-J48), each connected to the instrument stand-in through the connection
''' dialog as the program does: the saved resource ASRL3::INSTR is routed to the stand-in, the
''' dialog's Load opens it (DoCheckConnection), and OK opens the main window.
''' </summary>
Public Class DalvirenBasicTests
    Inherits WindowTest
    ' An AC-INT instrument in the 100 V range, SIN waveform, RMS unit, output off.
    Const Ac As String =
        ":SYST:CONF?=CONT" & vbLf & "*OPC?=1" & vbLf & ":MODE?=AC-INT" & vbLf & ":VOLT:RANG?=100" & vbLf &
        ":SYST:ACV:UNIT?=+0" & vbLf & ":MEAS:CONF:SENS?=0" & vbLf & "FUNC?=SIN" & vbLf &
        ":CURRent:LIMit:PEAK:MODE?=1" & vbLf & ":CURRent:LIMit:RMS:MODE?=0" & vbLf &
        ":PHAS:START:STAT?=FIXED" & vbLf & ":PHAS:STOP:STAT?=FREE" & vbLf &
        ":VOLT? MIN?=0" & vbLf & ":VOLT? MAX?=300" & vbLf & ":VOLT?=115.5" & vbLf &
        ":CURR:LIM:PEAK:HIGH? MIN?=0" & vbLf & ":CURR:LIM:PEAK:HIGH? MAX?=40" & vbLf & ":CURR:LIM:PEAK:HIGH?=35" & vbLf &
        ":CURR:LIM:PEAK:LOW? MIN?=-40" & vbLf & ":CURR:LIM:PEAK:LOW? MAX?=0" & vbLf & ":CURR:LIM:PEAK:LOW?=-35" & vbLf &
        ":CURR:LIM:RMS? MIN?=0" & vbLf & ":CURR:LIM:RMS? MAX?=10" & vbLf & ":CURR:LIM:RMS?=8.5" & vbLf &
        ":VOLT:LIM:RMS? MIN?=0" & vbLf & ":VOLT:LIM:RMS? MAX?=310" & vbLf & ":VOLT:LIM:RMS?=250" & vbLf &
        ":FREQ:LIM:HIGH? MIN?=40" & vbLf & ":FREQ:LIM:HIGH? MAX?=500" & vbLf & ":FREQ:LIM:HIGH?=450" & vbLf &
        ":FREQ:LIM:LOW? MIN?=40" & vbLf & ":FREQ:LIM:LOW? MAX?=500" & vbLf & ":FREQ:LIM:LOW?=45" & vbLf &
        ":FREQ:IMM? MIN?=40" & vbLf & ":FREQ:IMM? MAX?=500" & vbLf & ":FREQ:IMM?=60" & vbLf &
        ":PHAS:START? MIN?=0" & vbLf & ":PHAS:START? MAX?=359" & vbLf & ":PHAS:START?=90" & vbLf &
        ":SYSTem:SLEW:MODE?=+0" & vbLf & ":OUTP:STAT?=0" & vbLf &
        ":OUTP:PON?=2" & vbLf & ":SYST:BEEP:STAT?=1" & vbLf & ":OUTP:REL?=1" & vbLf & ":FUNC:THD:FORM?=CSA" & vbLf &
        ":SYST:CONF:EXT?=1" & vbLf & ":DISP:MEAS:SOUR1?=VMAX" & vbLf & ":DISP:MEAS:SOUR2?=IRMS" & vbLf & ":DISP:MEAS:SOUR3?=PFAC" & vbLf

    ''' <summary>Opens the connection dialog on the routed resource and presses OK.</summary>
    Private Shared Function Connect(Of T As Form)(inst As Instrument) As T
        ' The routed resource and the saved setting must match, because the dialog's Load opens
        ' the saved resource and the assertion below expects it to be connected already.
        inst.Route("ASRL3::INSTR")
        DALVIREN.My.MySettings.Default.sLastVISAresource = "ASRL3::INSTR"
        Dim conn = Open(Function() New frmVISAConn())
        Dim main = Run(conn, Function()
                                 Assert.True(conn.bDevConnected)
                                 Ctl(Of Button)(conn, "btnOK").PerformClick()
                                 ' oParent is cast to whatever window type the caller asks for.
                                 ' Both MainForm1 tests and MainFormGSC tests come through here,
                                 ' the latter with their own identity string.
                                 Return CType(conn.oParent, T)
                             End Function)
        ' The first activation of the window reads the Basic tab from the instrument.
        Activate(main)
        Return main
    End Function

    ''' <summary>The Basic tab read from the instrument (the first activation runs SetPageIdx(0)).</summary>
    Private Shared Function Basic(inst As Instrument) As MainForm1
        Dim main = Connect(Of MainForm1)(inst)
        ' The helper waits first for the output-state query and then for the query timer. The
        ' window is returned only after the initial read has reached output state and polling is
        ' running.
        inst.WaitFor(":OUTP:STAT?")
        WaitUntil(main, Function() main.TimerQuery.Enabled)
        Return main
    End Function

    ''' <summary>Clicks a control that has no PerformClick (a label, a switch) as a mouse click does.</summary>
    Private Shared Sub Click(c As Control)
        ' The method is looked up on Control itself, but Invoke still runs any override in the
        ' control's own class, because OnClick is virtual.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>The first command after the last one given that is not the error-queue query.</summary>
    Private Shared Function After(inst As Instrument, command As String) As String
        Dim r = inst.Received
        ' LastIndexOf takes the latest send of the command, so an identical command sent earlier
        ' in the test does not match.
        Dim i = Array.LastIndexOf(r, command)
        Assert.True(i >= 0, command & " was not sent:" & vbLf & String.Join(vbLf, r))
        ' Error-queue queries are skipped. With ":VOLT 120.1", "SYST:ERR?", ":VOLT?" received, the
        ' result is ":VOLT?". Nothing comes back when no other command follows.
        Return r.Skip(i + 1).FirstOrDefault(Function(c) c <> "SYST:ERR?")
    End Function

    <Fact>
    Public Sub J8_ReloadReadsEveryBasicSettingWithItsRange()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            Run(main, Sub()
                          ' 10 is not the instrument's 115.5, so the value seen after Reload
                          ' proves it was read back.
                          main.rangeOutputSetVolt.Value = 10
                          main.btnReload.PerformClick()
                          Assert.Equal("AC-INT", main.cmbMode.Text)
                          Assert.True(main.rdoOutRange100.Checked)
                          Assert.Equal("SIN", main.cmbWaveform.Text)
                          ' SwitchInit on goes with the unit answer +0 and the [Vrms] label
                          ' checked at the end.
                          Assert.True(main.SwitchInit.Value)
                          ' Each triple is value, minimum and maximum, taken from the plain query
                          ' and its MIN? and MAX? forms.
                          Assert.Equal({115.5, 0, 300}, {main.rangeOutputSetVolt.Value, main.rangeOutputSetVolt.Range.Minimum, main.rangeOutputSetVolt.Range.Maximum})
                          Assert.Equal({35.0, 0, 40}, {main.rangeCurrentApkHigh.Value, main.rangeCurrentApkHigh.Range.Minimum, main.rangeCurrentApkHigh.Range.Maximum})
                          Assert.Equal({-35.0, -40, 0}, {main.rangeCurrentApkLow.Value, main.rangeCurrentApkLow.Range.Minimum, main.rangeCurrentApkLow.Range.Maximum})
                          Assert.Equal({8.5, 0, 10}, {main.rangeCurrentRms.Value, main.rangeCurrentRms.Range.Minimum, main.rangeCurrentRms.Range.Maximum})
                          Assert.Equal({250.0, 0, 310}, {main.rangeVoltRms.Value, main.rangeVoltRms.Range.Minimum, main.rangeVoltRms.Range.Maximum})
                          Assert.Equal({450.0, 40, 500}, {main.rangeFreqHigh.Value, main.rangeFreqHigh.Range.Minimum, main.rangeFreqHigh.Range.Maximum})
                          Assert.Equal({45.0, 40, 500}, {main.rangeFreqLow.Value, main.rangeFreqLow.Range.Minimum, main.rangeFreqLow.Range.Maximum})
                          Assert.Equal({60.0, 40, 500}, {main.rangeOutputSetFrq.Value, main.rangeOutputSetFrq.Range.Minimum, main.rangeOutputSetFrq.Range.Maximum})
                          Assert.Equal({90.0, 0, 359}, {main.rangeOutputSetStartPhs.Value, main.rangeOutputSetStartPhs.Range.Minimum, main.rangeOutputSetStartPhs.Range.Maximum})
                          ' The start-phase state FIXED checks the start-phase box, and the
                          ' stop-phase state FREE leaves the stop box clear.
                          Assert.True(main.CheckOnPhase.Checked)
                          Assert.False(main.CheckOffPhase.Checked)
                          ' The peak-limit mode was answered 1 and the RMS-limit mode 0.
                          Assert.True(main.chkIPK_LimitEnable.Checked)
                          Assert.False(main.chkIRMS_LimitEnable.Checked)
                          ' The slew-mode answer +0 selects the time option.
                          Assert.True(main.RadioSelwTime.Checked)
                          Assert.False(main.swOutput.Value)
                          Assert.Equal("[Vrms]", main.LabelUnit1.Text)
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub J9_SetSendsChangedFieldsAndReadsEachBack()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            Run(main, Sub()
                          ' 120.06 is sent as ":VOLT 120.1", rounded to one decimal.
                          main.rangeOutputSetVolt.Value = 120.06
                          main.rangeOutputSetFrq.Value = 50
                          main.rangeCurrentRms.Value = 6.5
                          main.chkIRMS_LimitEnable.Checked = True
                          main.btnSet.PerformClick()
                          ' After Set, the edited field's background is white again.
                          Assert.Equal(Color.White, main.rangeOutputSetVolt.BackColor)
                          Assert.Equal("6.5", main.rangeCurrentRms.Tag)
                          Assert.True(main.TimerQuery.Enabled)
                      End Sub)
            ' Each changed field is sent and queried at once, so its read-back query is the next
            ' command.
            Assert.Equal(":VOLT?", After(inst, ":VOLT 120.1"))
            Assert.Equal(":FREQ:IMM?", After(inst, ":FREQ:IMM 50"))
            Assert.Equal(":CURR:LIM:RMS?", After(inst, ":CURR:LIM:RMS 6.5"))
            Assert.Equal(":CURRent:LIMit:RMS:MODE?", After(inst, ":CURRent:LIMit:RMS:MODE 1"))
            ' Fields left as they were read, such as the frequency and peak-current high limits,
            ' are not sent.
            Assert.DoesNotContain(inst.Received, Function(c) c.StartsWith(":FREQ:LIM:HIGH ") OrElse c.StartsWith(":CURR:LIM:PEAK:HIGH "))
        End Using
    End Sub

    <Fact>
    Public Sub J10_OutputSwitchSendsOnAndOff()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            Run(main, Sub()
                          Click(main.swOutput)
                          ' The first click sends ON. The second sends OFF and leaves "False" in
                          ' the switch's Tag.
                          Assert.Equal(":OUTP:STAT ON", inst.Received.Last(Function(c) c.StartsWith(":OUTP:STAT ")))
                          Assert.True(main.bOutputMode)
                          Click(main.swOutput)
                          Assert.Equal(":OUTP:STAT OFF", inst.Received.Last(Function(c) c.StartsWith(":OUTP:STAT ")))
                          Assert.Equal("False", main.swOutput.Tag)
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub J11_DeferredEditIsSentByTheQueryTimerOnlyWhileOutputIsOn()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            ' Only the value changes, with no Set and no click, so the edit is held rather than
            ' sent.
            Run(main, Sub() main.rangeOutputSetVolt.Value = 130)
            ' During 3.5 seconds of polling with output off, the held command is still not sent.
            Threading.Thread.Sleep(3500)
            Assert.DoesNotContain(":VOLT 130", inst.Received)
            Run(main, Sub()
                          ' The held command waits as text in txtSendBuffer. Switching output on
                          ' lets the query timer send it and empty the buffer.
                          Assert.Equal(":VOLT 130", main.txtSendBuffer.Text)
                          Click(main.swOutput)
                      End Sub)
            inst.WaitFor(":VOLT 130")
            WaitUntil(main, Function() main.txtSendBuffer.Text = "")
        End Using
    End Sub

    <Fact>
    Public Sub J12_ModeChangeAsksThenSendsAndRereads()
        ' Offset and voltage-limit answers are added for the DC read that follows the mode change.
        Dim dc = Ac & ":VOLT:OFFS? MIN?=-200" & vbLf & ":VOLT:OFFS? MAX?=200" & vbLf & ":VOLT:OFFS?=12.5" & vbLf &
            ":VOLT:LIM:HIGH? MIN?=-300" & vbLf & ":VOLT:LIM:HIGH? MAX?=300" & vbLf & ":VOLT:LIM:HIGH?=280" & vbLf
        Using inst As New Instrument(answers:=dc)
            Dim main = Basic(inst)
            ' Answers holds the reply for the confirmation box. With No, the combo goes back to
            ' AC-INT and no mode command is sent.
            Answers.Enqueue(DialogResult.No)
            Run(main, Sub()
                          main.cmbMode.SelectedItem = "DC-INT"
                          Assert.Equal("AC-INT", main.cmbMode.Text)
                      End Sub)
            Assert.DoesNotContain(":MODE DC-INT", inst.Received)
            Answers.Enqueue(DialogResult.Yes)
            Run(main, Sub()
                          main.cmbMode.SelectedItem = "DC-INT"
                          ' With Yes, the mode is sent and then queried straight away.
                          Assert.Equal(":MODE?", After(inst, ":MODE DC-INT"))
                          Assert.Equal("DC-INT", main.lblOutMode.Tag)
                          ' In DC-INT the AC voltage field and the waveform choice are disabled.
                          ' The DC offset field takes its range from the added answers.
                          Assert.False(main.rangeOutputSetVolt.Enabled)
                          Assert.False(main.cmbWaveform.Enabled)
                          Assert.Equal({12.5, -200, 200}, {main.rangeOutputSetVoltDCV.Value, main.rangeOutputSetVoltDCV.Range.Minimum, main.rangeOutputSetVoltDCV.Range.Maximum})
                          Assert.Equal(280.0, main.rangeVoltVpkHigh.Value)
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub J13_RangeButtonsAskThenSendTheRangeOrGoBack()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            ' Declining the change to Auto leaves the 100 V button checked and sends no range
            ' command.
            Answers.Enqueue(DialogResult.No)
            Run(main, Sub()
                          main.rdoOutRangeAuto.PerformClick()
                          Assert.True(main.rdoOutRange100.Checked)
                      End Sub)
            Assert.DoesNotContain(inst.Received, Function(c) c.StartsWith(":VOLT:RANG "))
            Answers.Enqueue(DialogResult.Yes)
            Run(main, Sub()
                          main.rdoOutRange200.PerformClick()
                          ' Accepting 200 sends R200, rereads the mode and leaves the 200 button
                          ' checked.
                          Assert.Equal(":MODE?", After(inst, ":VOLT:RANG R200"))
                          Assert.True(main.rdoOutRange200.Checked)
                      End Sub)
        End Using
    End Sub

    ''' <summary>The designer hides the clip button (btnClipOpen.Visible = False), so its click is raised directly.</summary>
    <Fact>
    Public Sub J14_WaveformAndClipSettingsAreSent()
        ' These answers describe a crest-factor clip for SQU with factor 1.3 within 1.1 to 1.41.
        Dim clip = Ac & "FUNC:CSIN:TYPE? SQU?=CFAC" & vbLf & "FUNC:CSIN:CFAC? SQU?=1.3" & vbLf &
            "FUNC:CSIN:CFAC? SQU MIN?=1.1" & vbLf & "FUNC:CSIN:CFAC? SQU MAX?=1.41" & vbLf
        Using inst As New Instrument(answers:=clip)
            Dim main = Basic(inst)
            Run(main, Sub()
                          main.cmbWaveform.SelectedItem = "SQU"
                          Assert.Contains("FUNC SQU", inst.Received)
                          Assert.Equal("SQU", main.cmbWaveform.Tag)
                          ' Because OnClick is raised directly, the click works although the
                          ' button is hidden.
                          Click(main.btnClipOpen)
                          Assert.Equal("CFAC", main.cmbClipType.Text)
                          Assert.Equal({1.3, 1.1, 1.41}, {main.rangeCrestFactor.Value, main.rangeCrestFactor.Range.Minimum, main.rangeCrestFactor.Range.Maximum})
                          ' With the crest-factor type the clip-rate field is disabled. Switching
                          ' to Clip sends the type together with the waveform and enables the
                          ' field.
                          Assert.False(main.rangeClipRate.Enabled)
                          main.cmbClipType.SelectedItem = "Clip"
                          Assert.Contains("FUNC:CSIN:TYPE SQU,Clip", inst.Received)
                          Assert.True(main.rangeClipRate.Enabled)
                          main.rangeClipRate.Value = 60
                          ' The rate command is matched by its prefix only.
                          Assert.Contains(inst.Received, Function(c) c.StartsWith("FUNC:CSIN:CLIP SQU,60"))
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub J15_RemoteSensingAutoCalAndAgcAreSentAndSensingIsRefusedOutsideItsRules()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            Run(main, Sub()
                          main.chkRmtSensing.Checked = True
                          main.chkAutocal.Checked = True
                          main.chkAGC.Checked = True
                          ' The three options are sent as 1, in the order they were checked.
                          Assert.Equal({":MEAS:CONF:SENS 1", ":OUTP:ACAL 1", ":OUTP:AGC 1"},
                                       inst.Received.Where(Function(c) c.StartsWith(":MEAS:CONF:SENS ") OrElse c.StartsWith(":OUTP:ACAL") OrElse c.StartsWith(":OUTP:AGC")).ToArray())
                          ' Sensing is first turned off, which sends 0, so choosing slope slew
                          ' mode asks nothing. Turning sensing on again under slope mode is
                          ' refused, and the box unchecks itself.
                          main.chkRmtSensing.Checked = False
                          main.RadioSelwSlop.Checked = True
                          main.chkRmtSensing.Checked = True
                          Assert.False(main.chkRmtSensing.Checked)
                      End Sub)
            ' The refusal is reported in a message telling the user to choose the slew-rate
            ' option.
            Assert.Contains(Messages, Function(m) m.Contains("Please click Slew Rate"))
            Assert.Equal(":MEAS:CONF:SENS 0", inst.Received.Last(Function(c) c.StartsWith(":MEAS:CONF:SENS ")))
            ' After slope mode was sent, no command turned sensing back on.
            Assert.DoesNotContain(":MEAS:CONF:SENS 1", inst.Received.SkipWhile(Function(c) c <> ":SYSTem:SLEW:MODE SLOP"))
        End Using
    End Sub

    <Fact>
    Public Sub J16_SlewModeAsksWhileRemoteSensingIsOn()
        ' The added answer follows Ac's ":MEAS:CONF:SENS?=0". The checked box below shows that the
        ' later answer is the one used.
        Using inst As New Instrument(answers:=Ac & ":MEAS:CONF:SENS?=1" & vbLf)
            Dim main = Basic(inst)
            Answers.Enqueue(DialogResult.No)
            Run(main, Sub()
                          Assert.True(main.chkRmtSensing.Checked)
                          ' While sensing is on, slope mode asks first. With No, the slew stays
                          ' TIME, and choosing time again sends nothing.
                          main.RadioSelwSlop.Checked = True
                          Assert.Equal("TIME", main.lblSlew.Tag)
                          main.RadioSelwTime.Checked = True
                      End Sub)
            Assert.DoesNotContain(inst.Received, Function(c) c.StartsWith(":SYSTem:SLEW:MODE "))
            Answers.Enqueue(DialogResult.Yes)
            Run(main, Sub()
                          ' With Yes, slope mode is sent, sensing is switched off, and the return
                          ' to time is sent as well, in the order checked below.
                          main.RadioSelwSlop.Checked = True
                          Assert.False(main.chkRmtSensing.Checked)
                          main.RadioSelwTime.Checked = True
                      End Sub)
            Assert.Equal({":SYSTem:SLEW:MODE SLOP", ":MEAS:CONF:SENS 0", ":SYSTem:SLEW:MODE TIME"},
                         inst.Received.Where(Function(c) c.StartsWith(":SYSTem:SLEW:MODE ") OrElse c.StartsWith(":MEAS:CONF:SENS ")).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub J17_AcUnitSwitchSendsTheUnitAndRereadsInIt()
        ' TRI overrides Ac's SIN. The peak voltage-limit answers give the range shown after the
        ' unit switch.
        Dim tri = Ac & "FUNC?=TRI" & vbLf & ":VOLT:LIM:PEAK? MIN?=0" & vbLf & ":VOLT:LIM:PEAK? MAX?=880" & vbLf & ":VOLT:LIM:PEAK?=700" & vbLf
        Using inst As New Instrument(answers:=tri)
            Dim main = Basic(inst)
            Run(main, Sub()
                          Assert.Equal("[Vrms]", main.LabelUnit1.Text)
                          Click(main.SwitchInit)
                          ' The unit switch sends unit 1 and then rereads everything, starting
                          ' with the mode.
                          Assert.Equal(":MODE?", After(inst, ":SYST:ACV:UNIT 1"))
                          Assert.False(main.SwitchInit.Value)
                          ' In peak units the labels read [Vpp] and Peak, and rangeVoltRms shows
                          ' the peak limit 700 within 0 to 880.
                          Assert.Equal({"[Vpp]", "Peak"}, {main.LabelUnit1.Text, main.AC_Label.Text})
                          Assert.Equal({700.0, 0, 880}, {main.rangeVoltRms.Value, main.rangeVoltRms.Range.Minimum, main.rangeVoltRms.Range.Maximum})
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub J18_StartAndStopPhaseAreEnabledAndSetWithSet()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            Run(main, Sub()
                          ' Stop phase starts disabled because its state was read as FREE.
                          Assert.False(main.rangeOutputSetStopPhs.Enabled)
                          main.CheckOffPhase.Checked = True
                          Assert.True(main.rangeOutputSetStopPhs.Enabled)
                          main.rangeOutputSetStopPhs.Value = 180
                          main.rangeOutputSetStartPhs.Value = 45
                          main.btnSet.PerformClick()
                      End Sub)
            ' Set sends each phase value and the stop-phase state, each followed by its query.
            Assert.Equal(":PHAS:START?", After(inst, ":PHAS:START 45"))
            Assert.Equal(":PHAS:STOP?", After(inst, ":PHAS:STOP 180"))
            Assert.Equal(":PHAS:STOP:STAT?", After(inst, ":PHAS:STOP:STAT FIXED"))
            Run(main, Sub()
                          ' Clearing the start-phase box disables the field, so Set sends the
                          ' state FREE but not the new start value.
                          main.CheckOnPhase.Checked = False
                          Assert.False(main.rangeOutputSetStartPhs.Enabled)
                          main.rangeOutputSetStartPhs.Value = 50
                          main.btnSet.PerformClick()
                      End Sub)
            Assert.Equal(":PHAS:START:STAT?", After(inst, ":PHAS:START:STAT FREE"))
            Assert.DoesNotContain(":PHAS:START 50", inst.Received)
        End Using
    End Sub

    <Fact>
    Public Sub J19_StatusPollingLightsTheLampsOfSetBits()
        ' Each answer is a bit field with several bits set, for example 339 = 256 + 64 + 16 + 2 +
        ' 1. The lamp assertions follow which bits are set.
        Dim st = Ac & "STAT:QUES:COND?=339" & vbLf & "STAT:LOCK:COND?=257" & vbLf & "STAT:WARN:COND?=10880" & vbLf
        Using inst As New Instrument(answers:=st)
            Dim main = Basic(inst)
            ' Output is switched on first, as the status polling this test waits for runs with
            ' output on.
            Run(main, Sub() Click(main.swOutput))
            inst.WaitFor("STAT:WARN:COND?")
            ' The sensing-warning lamp turning orange shows that the warning answer has been
            ' applied.
            WaitUntil(main, Function() main.LabelSenWar.BackColor = Color.Orange)
            Run(main, Sub()
                          ' lit turns each label into a flag, true when its background is orange,
                          ' in the order given.
                          Dim lit = Function(l As Label()) l.Select(Function(x) x.BackColor = Color.Orange).ToArray()
                          Assert.Equal({True, True, True, False, True, False, True, False}, lit({main.LabelOV, main.LabelOCRMS, main.LabelOH, main.LabelShort, main.LabelOCPK, main.LabelFAN, main.LabelCal, main.LabelOP}))
                          Assert.Equal({True, True}, lit({main.LabelLine, main.LabelIStartup}))
                          Assert.Equal({True, True, False, True, False, True}, lit({main.LabelFreq, main.LabelSenErr, main.LabelWatt, main.LabelIrms2, main.LabelIpk2, main.LabelSenWar}))
                          ' A new condition value is written through the program's own connection.
                          ' After output is switched off, the OV lamp is expected to be gray
                          ' again.
                          main.oConn.sendCmd("STAT:QUES:COND 0")
                          Click(main.swOutput)
                      End Sub)
            WaitUntil(main, Function() main.LabelOV.BackColor = Color.Gray)
        End Using
    End Sub

    <Fact>
    Public Sub J20_StatusClearSendsClsAndRereadsTheStatus()
        Using inst As New Instrument(answers:=Ac & "STAT:QUES:COND?=1" & vbLf)
            Dim main = Basic(inst)
            Run(main, Sub()
                          main.ClearToolStripMenuItem.PerformClick()
                          ' Clear sends *CLS and queries the status straight after. Because the
                          ' answer is still 1, the OV lamp stays orange.
                          Assert.Equal("STAT:QUES:COND?", After(inst, "*CLS"))
                          Assert.Equal(Color.Orange, main.LabelOV.BackColor)
                      End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub J21_MemorySaveRecallAndDefault()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            ' choose posts the menu click, sets the slot in the memory dialog, presses OK or
            ' Cancel, then waits until the dialog is hidden.
            Dim choose = Sub(item As ToolStripMenuItem, slot As Integer, ok As Boolean)
                             Post(main, Sub() item.PerformClick())
                             Dim mem = Find(Of FrmMemory)()
                             Run(mem, Sub()
                                          mem.rangeMemory.Value = slot
                                          If ok Then mem.BtnOK.PerformClick() Else mem.BtnCancel.PerformClick()
                                      End Sub)
                             WaitUntil(main, Function() Not mem.Visible)
                         End Sub
            choose(main.ExportToolStripMenuItem1, 3, True)
            inst.WaitFor("*SAV 3")
            ' Saving to the same slot again sends *SAV 3 a second time rather than skipping it.
            choose(main.ExportToolStripMenuItem1, 3, True)
            WaitUntil(main, Function() inst.Received.Count(Function(c) c = "*SAV 3") = 2)
            ' The voltage is changed so that a recall shows up as the value returning to 115.5.
            Run(main, Sub() main.rangeOutputSetVolt.Value = 10)
            choose(main.ImportToolStripMenuItem1, 5, False)
            choose(main.ImportToolStripMenuItem1, 3, True)
            ' Neither the cancelled recall of slot 5 nor the recall of slot 3 sent any *RCL.
            Assert.DoesNotContain(inst.Received, Function(c) c.StartsWith("*RCL"))
            choose(main.ImportToolStripMenuItem1, 5, True)
            inst.WaitFor("*RCL 5")
            ' The recall of slot 5 is followed by a full reread, mode query first, which restores
            ' 115.5.
            WaitUntil(main, Function() main.rangeOutputSetVolt.Value = 115.5)
            Assert.Equal(":MODE?", After(inst, "*RCL 5"))
            Run(main, Sub()
                          main.rangeOutputSetVolt.Value = 10
                          ' Reset sends *RST and rereads, so the voltage is back at 115.5 when the
                          ' click returns.
                          main.ResetToolStripMenuItem.PerformClick()
                          Assert.Equal(115.5, main.rangeOutputSetVolt.Value)
                      End Sub)
            Assert.Equal(":MODE?", After(inst, "*RST"))
        End Using
    End Sub

    <Fact>
    Public Sub J22_J23_SetFileSavesAndOpensBackAndBadFilesAreRefused()
        Dim dir = IO.Path.Combine(IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.Personal)), "Documents", "DALVIREN")
        ' The name uses the clock's ticks modulo 1,000,000,000, so repeated runs do not reuse a
        ' file.
        Dim file = IO.Path.Combine(dir, "t" & (Date.Now.Ticks Mod 1000000000) & ".SET")
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            Files.Enqueue(file)
            ' ImportToolStripMenuItem writes the current setup to the queued path. The save counts
            ' as complete once the file reaches 884 bytes.
            Post(main, Sub() main.ImportToolStripMenuItem.PerformClick())
            WaitUntil(main, Function() IO.File.Exists(file) AndAlso New IO.FileInfo(file).Length = 884)
            ' open changes seven fields and the RMS-limit box, queues the path, then posts
            ' ExportToolStripMenuItem, which loads the file.
            Dim open = Sub(name As String)
                           Run(main, Sub()
                                         main.rangeOutputSetVolt.Value = 10
                                         main.rangeOutputSetFrq.Value = 55
                                         main.rangeCurrentRms.Value = 2
                                         main.rangeCurrentApkLow.Value = -1
                                         main.rangeFreqHigh.Value = 300
                                         main.rangeOutputSetStartPhs.Value = 10
                                         main.chkIRMS_LimitEnable.Checked = True
                                     End Sub)
                           Files.Enqueue(name)
                           Post(main, Sub() main.ExportToolStripMenuItem.PerformClick())
                       End Sub
            open(file)
            ' The wait ends once the loaded file has overwritten the 10.
            WaitUntil(main, Function() main.rangeOutputSetVolt.Value <> 10)
            Run(main, Sub()
                          ' The values come back as read at connect time: 115.5 V, 60 Hz, 8.5 A,
                          ' -35 A, the 450 and 45 Hz limits and a 90° start phase.
                          Assert.Equal({115.5, 60, 8.5, -35, 450, 45, 90}, {main.rangeOutputSetVolt.Value, main.rangeOutputSetFrq.Value, main.rangeCurrentRms.Value,
                                       main.rangeCurrentApkLow.Value, main.rangeFreqHigh.Value, main.rangeFreqLow.Value, main.rangeOutputSetStartPhs.Value})
                          Assert.False(main.chkIRMS_LimitEnable.Checked)
                      End Sub)
            Dim bytes = IO.File.ReadAllBytes(file)
            ' Flipping the lowest bit of byte 200 keeps the length at 884, yet the file is refused
            ' with "File format error!".
            bytes(200) = CByte(bytes(200) Xor 1)
            IO.File.WriteAllBytes(file, bytes)
            open(file)
            WaitUntil(main, Function() Messages.Contains("File format error!"))
            Dim cut = IO.Path.ChangeExtension(file, "cut.SET")
            ' A copy cut to its first 500 bytes fails with an exception message instead.
            IO.File.WriteAllBytes(cut, bytes.Take(500).ToArray())
            open(cut)
            WaitUntil(main, Function() Messages.Any(Function(m) m.Contains("Exception")))
            ' Neither bad file changed the fields, so the voltage is still the 10 set before the
            ' last open.
            Run(main, Sub() Assert.Equal(10.0, main.rangeOutputSetVolt.Value))
            ' The files are deleted only when every assertion before this point has passed.
            IO.File.Delete(file)
            IO.File.Delete(cut)
        End Using
    End Sub

    <Fact>
    Public Sub J24_MiscSettingsReloadAndSet()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            ' Clicking MiscSetting opens the misc window, kept in oMisc, and the query timer is
            ' paused while it is open.
            Run(main, Sub() Click(main.MiscSetting))
            Dim misc = main.oMisc
            Activate(misc)
            Run(misc, Sub()
                          Assert.False(main.TimerQuery.Enabled)
                          Dim shown = Function() {misc.ComboBox1.Text, misc.ComboBox2.Text, misc.ComboBox3.Text, misc.ComboBox4.Text, misc.ComboBox5.Text,
                                                  misc.Meas1ComboBox.Text, misc.Meas2ComboBox.Text, misc.Meas3ComboBox.Text}
                          ' The answers appear as text. Power-on 2 shows as SEQ, beep 1 as ON,
                          ' relay 1 as ENABLE and extension 1 as ON, and the measurement sources
                          ' appear by short names.
                          Assert.Equal({"SEQ", "ON", "ENABLE", "CSA", "ON", "Vmax", "Irms", "PF"}, shown())
                          ' After the second combo is changed, Button2 rereads it back to ON.
                          misc.ComboBox2.SelectedIndex = 0
                          misc.Button2.PerformClick()
                          Assert.Equal("ON", misc.ComboBox2.Text)
                          misc.ComboBox1.SelectedItem = "ON"
                          misc.Meas3ComboBox.SelectedItem = "Q"
                          ' Button1 sends all eight settings, including the two changed ones.
                          ' Button3 closes the window and restarts the query timer.
                          misc.Button1.PerformClick()
                          misc.Button3.PerformClick()
                          Assert.True(main.TimerQuery.Enabled)
                      End Sub)
            ' Starting at the power-on command and with error queries removed, the sent list must
            ' be exactly the eight settings in order. The Q choice goes out as QPOW.
            Dim sent = inst.Received.SkipWhile(Function(c) c <> ":OUTP:PON ON").ToArray()
            Assert.Equal({":OUTP:PON ON", ":SYST:BEEP:STAT ON", ":OUTP:REL 1", ":FUNC:THD:FORM CSA", ":SYST:CONF:EXT 1",
                          ":DISP:MEAS:SOUR1 VMAX", ":DISP:MEAS:SOUR2 IRMS", ":DISP:MEAS:SOUR3 QPOW"}, sent.Where(Function(c) c <> "SYST:ERR?").ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub J28_AboutBoxShowsTheWindowAndVersionAndPausesPolling()
        Using inst As New Instrument(answers:=Ac)
            Dim main = Basic(inst)
            Dim title = Run(main, Function() main.Text)
            Post(main, Sub() main.AboutToolStripMenuItem.PerformClick())
            Dim about = Find(Of AboutBoxAPS)()
            Run(about, Sub()
                           ' The box's title is "About " plus the main window's title, and polling
                           ' stays paused until OK is pressed.
                           Assert.Equal("About " & title, about.Text)
                           Assert.Equal("Version: 1.1.8.0", about.LabelVersion.Text)
                           Assert.False(main.TimerQuery.Enabled)
                           about.OKButton.PerformClick()
                       End Sub)
            WaitUntil(main, Function() main.TimerQuery.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' A three-phase setup: one :VOLT? answer serves every phase, and output is reported as on.
    ''' </summary>
    Const Gsc As String =
        ":SYST:CONF:NPU?=3P4W" & vbLf & ":VOLT?=110" & vbLf & "FUNC?=SQU" & vbLf & "FREQ?=50" & vbLf &
        "PHAS:PHAS? L12?=120" & vbLf & "PHAS:PHAS? L13?=240" & vbLf & "PHAS:STAR:ENAB?=1" & vbLf & "PHAS:STAR?=30" & vbLf &
        "PHAS:STOP:ENAB?=0" & vbLf & ":VOLT:RANG?=200" & vbLf & ":OUTP:STAT?=ON" & vbLf

    Private Shared Function GscWindow(inst As Instrument) As MainFormGSC
        Dim gsc = Connect(Of MainFormGSC)(inst)
        ' As in Basic, the output-state query marks the point the initial read has reached before
        ' the window is used.
        inst.WaitFor(":OUTP:STAT?")
        Return gsc
    End Function

    <Fact>
    Public Sub J45_GscReloadReadsL1ToL3AndTitleShowsFirmware()
        Using inst As New Instrument("DALVIREN,DALVIREN-002,SN0007,2.03.001", Gsc)
            Dim gsc = GscWindow(inst)
            Run(gsc, Sub()
                         ' The title shows the resource and the first two parts of firmware
                         ' 2.03.001.
                         Assert.Contains("ASRL3::INSTR (Fw: 2.03)", gsc.Text)
                         ' Phase L2 is set to 1 so that Reload must overwrite it. All three phases
                         ' then read 110 from the same answer.
                         gsc.rangeOutputSetVolt2.Value = 1
                         gsc.btnReload.PerformClick()
                         Assert.Equal("3P4W", gsc.cmbMode.Text)
                         Assert.Equal({110.0, 110, 110}, {gsc.rangeOutputSetVolt.Value, gsc.rangeOutputSetVolt2.Value, gsc.rangeOutputSetVolt3.Value})
                         Assert.Equal({"SQU", "120", "240"}, {gsc.cmbWaveform.Text, gsc.txtPHASeL12.Text, gsc.txtPHASeL13.Text})
                         Assert.Equal(50.0, gsc.rangeOutputSetFrq.Value)
                         Assert.True(gsc.CheckOnPhase.Checked)
                         Assert.True(gsc.rdoOutRange200.Checked)
                         Assert.True(gsc.swOutput.Value)
                     End Sub)
            ' The phase is selected before its voltage is queried.
            Assert.Equal(":VOLT?", After(inst, "DISP:INST:SEL L2"))
        End Using
    End Sub

    <Fact>
    Public Sub J46_J48_GscSetOutputClearAndUnsupportedMemory()
        Using inst As New Instrument("DALVIREN,DALVIREN-002,SN0007,2.03.001", Gsc)
            Dim gsc = GscWindow(inst)
            Run(gsc, Sub()
                         ' 120.04 is sent as ":VOLT 120", rounded to one decimal. It goes right
                         ' after L2 is selected and is then read back.
                         gsc.rangeOutputSetVolt2.Value = 120.04
                         gsc.rangeOutputSetFrq.Value = 60
                         gsc.txtPHASeL12.Text = "115"
                         gsc.btnSet.PerformClick()
                         Assert.Equal(Color.White, gsc.rangeOutputSetVolt2.BackColor)
                     End Sub)
            Assert.Equal(":VOLT 120", After(inst, "DISP:INST:SEL L2"))
            Assert.Equal(":VOLT?", After(inst, ":VOLT 120"))
            Assert.Equal(":FREQ:IMM?", After(inst, ":FREQ:IMM 60"))
            ' The L12 phase angle is sent exactly as typed.
            Assert.Contains("PHASe:PHASe L12,115", inst.Received)
            Run(gsc, Sub()
                         ' Output was read as ON, so this click sends OFF, and Clear then sends
                         ' *CLS.
                         Click(gsc.swOutput)
                         gsc.ClearToolStripMenuItem.PerformClick()
                     End Sub)
            Assert.Equal("*CLS", After(inst, ":OUTP:STAT OFF"))
            ' Saving to memory from this window only shows the not-supported message.
            Post(gsc, Sub() gsc.ExportToolStripMenuItem1.PerformClick())
            WaitUntil(gsc, Function() Messages.Contains("This Device does not support this function!"))
        End Using
    End Sub
End Class
