''' <summary>
''' Presents a front panel for an instrument reached through oConn: it reads the device's settings
''' into controls and writes changed ones back as text commands. DoQryInit queries mode, per-line
''' voltage, waveform, frequency, phase and output state, and stores each value it shows in that
''' control's Tag. SetGCS later compares each control's Value or Text with its Tag, sends only the
''' differences, and confirms each one with UnitTestSetAPS, which reads the setting back. A failed
''' confirmation paints the control red and stops SetGCS, leaving the Tag unchanged so the next Set
''' retries it. The Activated handler tracks connection changes, refreshes the title and enabled
''' controls, and runs the first full query once after connecting.
''' </summary>
Public Class MainFormGSC
    Public oDataLog As frmDatalogAPS
    Public bConnected As Boolean = False
    Public bOutputMode As Boolean = False '0 mean Off, 1 mean ON
    Public sErrMsg As String = ""
    Public DeviceName As String = ""
    Public FirmwareVer As String = ""
    Public ApplicationVer As String = "0.0.0.1"
    Public ModelName As String
    Private sVar As String
    ''' <summary>
    ''' Starts from the demo setting, but the Activated handler sets it again from
    ''' My.Settings.bDemo2 on every activation. When True, each command is also shown in a message
    ''' box before it is sent.
    ''' </summary>
    Public bTestMode As Boolean = My.Settings.bDemo2
    ''' <summary>
    ''' Chooses where UnitTestSetAPS gets its error text: False makes it query the device error
    ''' queue itself, True makes it show oConn.sErrorMessage.
    ''' </summary>
    Public bSendSYSERR As Boolean = My.Settings.bSendErrCMD

    ''' <summary>
    ''' Starts True so that output switch changes raised while the form is built are not sent to the
    ''' device. DoQryInit sets it True again while it fills controls and clears it when done.
    ''' </summary>
    Private bInitSetting As Boolean = True
    ''' <summary>
    ''' Set after the first connected activation has run DoQryInit, so later activations do not
    ''' query the device again.
    ''' </summary>
    Private bFirstTimeBasicLoad As Boolean = False


    'for local use
    Public sConnStr As String = ""
    Public oConn As frmVISAConn
    Private filePath As String
    Private iVolDigi As Integer = 1
    Private iCurrDigi As Integer = 1
    Private iFreqDigi As Integer = 1
    Public sPhase As String = ""

    ''' <summary>
    ''' Echoes the switch state to the device as the output command with ON or OFF appended. Changes
    ''' raised while bInitSetting is True come from DoQryInit reading the device, so they are not
    ''' sent back. Tag keeps the last state applied to the device.
    ''' </summary>
    Private Sub swOutput_StateChanged(sender As Object, e As NationalInstruments.UI.ActionEventArgs) Handles swOutput.StateChanged
        If bTestMode Then
            MsgBox("Output CMD :=" & cmdSetOutp & IIf(swOutput.Value, "ON", "OFF"))
        End If
        If Not bInitSetting Then
            oConn.sendCmd(cmdSetOutp & IIf(swOutput.Value, "ON", "OFF"))
            swOutput.Tag = swOutput.Value.ToString
            bOutputMode = swOutput.Value
        End If
    End Sub

    Private Function GetPrecision(s As String) As Integer
        Dim iVal As Double
        Dim i As Integer = 1

        Return i

    End Function
    ''' <summary>
    ''' Chooses decimal places from a frequency string: "60" gives 2 and "400" gives 1. Double.Parse
    ''' uses the current culture and throws on text that is not a number.
    ''' </summary>
    Private Function GetFreqPrecision(s As String) As Integer
        Dim iVal As Double
        Dim i As Integer

        iVal = Double.Parse(s)
        If iVal < 100 Then
            i = 2
        Else
            i = 1
        End If

        Return i
    End Function
    ''' <summary>
    ''' Fills the controls from device queries and records each shown value in the control's Tag,
    ''' which SetGCS compares against to find user edits. Most blocks run only while
    ''' oConn.bDevConnected is True; the voltage block depends on oConn.Enabled instead.
    ''' </summary>
    Private Sub DoQryInit()
        Dim dVal As Double = -999

        bInitSetting = True
        Dim dblMaxLimit As Double = 0#
        Dim dblMinLimit As Double = 0#


        bInitSetting = True
        Cursor = Cursors.WaitCursor
        ' The mode is queried only when the mode label's Tag differs from its Text.
        If oConn.Enabled And lblMode.Tag <> lblMode.Text Then
            'Mode 
            If bTestMode Then
                MsgBox("Mode CMD :=SYST:CONF:NPU?")
            End If
            cmbMode.Text = oConn.getCmd("SYST:CONF:NPU?")
            lblMode.Tag = cmbMode.Text
        End If

        If oConn.Enabled Then
            'Volt setting
            dblMaxLimit = 500
            dblMinLimit = -500
            Dim rg As NationalInstruments.UI.Range
            rg = New NationalInstruments.UI.Range(dblMinLimit, dblMaxLimit)
            ' All three line voltage controls share the fixed range of -500 to 500.
            rangeOutputSetVolt.Range = rg

            'Voltage L1 Tag setting
            sVar = oConn.sendCmd("DISP:INST:SEL L1")
            dVal = oConn.getCmdv(cmdQryVolImm)
            rangeOutputSetVolt.Range = rg
            rangeOutputSetVolt.Value = dVal
            rangeOutputSetVolt.Tag = dVal.ToString

            'Voltage L2 Tag setting
            sVar = oConn.sendCmd("DISP:INST:SEL L2")
            dVal = oConn.getCmdv(cmdQryVolImm)
            rangeOutputSetVolt2.Range = rg
            rangeOutputSetVolt2.Value = dVal
            rangeOutputSetVolt2.Tag = dVal.ToString

            'Voltage L3 Tag setting
            sVar = oConn.sendCmd("DISP:INST:SEL L3")
            dVal = oConn.getCmdv(cmdQryVolImm)
            rangeOutputSetVolt3.Range = rg
            rangeOutputSetVolt3.Value = dVal
            rangeOutputSetVolt3.Tag = dVal.ToString

        End If

        '1. Output Waveform
        If bTestMode Then
            MsgBox("Output Waveform CMD :=FUNC?")
        End If
        If oConn.bDevConnected Then
            cmbWaveform.Text = oConn.getCmd("FUNC?")
            cmbWaveform.Tag = cmbWaveform.Text
        End If
        '2. Output Freq
        If bTestMode Then
            MsgBox("Freq CMD :=FREQ?")
        End If
        If oConn.bDevConnected Then
            dblMaxLimit = 500
            dblMinLimit = -500
            Dim rg As NationalInstruments.UI.Range
            rg = New NationalInstruments.UI.Range(dblMinLimit, dblMaxLimit)
            rangeOutputSetFrq.Range = rg

            dVal = oConn.getCmdv("FREQ?")

            ' Value is assigned the query's text reply, so it passes through an implicit
            ' string-to-number conversion. Tag then holds the current Value.
            rangeOutputSetFrq.Value = oConn.getCmd("FREQ?")
            '15. Set Output Freq Tag
            rangeOutputSetFrq.Tag = rangeOutputSetFrq.Value
        End If
        'Output Setting Phase12
        If bTestMode Then
            MsgBox("PAHSE12 CMD :=PHAS:PHAS? L12")
        End If
        If oConn.bDevConnected Then
            txtPHASeL12.Text = oConn.getCmd("PHAS:PHAS? L12")
            txtPHASeL12.Tag = txtPHASeL12.Text
        End If
        'Output Setting Phase13
        If bTestMode Then
            MsgBox("PAHSE13 CMD :=PHAS:PHAS? L13")
        End If
        If oConn.bDevConnected Then
            txtPHASeL13.Text = oConn.getCmd("PHAS:PHAS? L13")
            txtPHASeL13.Tag = txtPHASeL13.Text
        End If
        '1. PHASE Start Phase 
        If rangeOutputSetStartPhs.Tag <> rangeOutputSetStartPhs.Value.ToString _
            And rangeOutputSetStartPhs.Enabled = True Then
            If bTestMode Then
                MsgBox("PAHSE START CMD :=PHASe:STARt:ENABle?")
            End If
            sVar = oConn.getCmd("PHAS:STAR:ENAB?")
            If sVar = "1" Then
                CheckOnPhase.Checked = True
            Else
                CheckOnPhase.Checked = False
            End If
            rangeOutputSetStartPhs.Enabled = CheckOnPhase.Checked
            If oConn.bDevConnected And rangeOutputSetStartPhs.Enabled Then
                Dim dblMaxLimit2 As Double = 1000
                Dim dblMinLimit2 As Double = -1000
                Dim rg As NationalInstruments.UI.Range
                rg = New NationalInstruments.UI.Range(dblMinLimit2, dblMaxLimit2)
                rangeOutputSetStartPhs.Range = rg
                ' Val reads the leading number of the reply and gives 0 if the reply does not
                ' start with a number.
                rangeOutputSetStartPhs.Value = Val(oConn.getCmd("PHAS:STAR?"))
                rangeOutputSetStartPhs.Tag = rangeOutputSetStartPhs.Value.ToString
            End If
        End If

        '2. PHASE Stop Phase
        If oConn.bDevConnected And rangeOutputSetStopPhs.Tag <> rangeOutputSetStopPhs.Value.ToString And rangeOutputSetStopPhs.Enabled Then
            If bTestMode Then
                MsgBox("PAHSE Stop CMD :=PHASe:Stop:ENABle?")
            End If
            sVar = oConn.getCmd("PHAS:STOP:ENAB?")
            If sVar = "1" Then
                CheckOffPhase.Checked = True
            Else
                CheckOffPhase.Checked = False
            End If
            rangeOutputSetStopPhs.Enabled = CheckOffPhase.Checked
            If oConn.bDevConnected And rangeOutputSetStopPhs.Enabled Then
                Dim dblMaxLimit2 As Double = 1000
                Dim dblMinLimit2 As Double = -1000
                Dim rg As NationalInstruments.UI.Range
                rg = New NationalInstruments.UI.Range(dblMinLimit2, dblMaxLimit2)
                rangeOutputSetStopPhs.Range = rg
                rangeOutputSetStopPhs.Value = Val(oConn.getCmd(cmdSetPhaseStopImm.Trim & "?"))
                rangeOutputSetStopPhs.Tag = rangeOutputSetStopPhs.Value.ToString
            End If
        End If
        If oConn.bDevConnected Then
            ' The reply is matched against "100", "200" and "AUTO". Any other reply leaves every
            ' range radio button as it was and sets the label Tag to an empty string.
            sVar = oConn.getCmdv(cmdQryVolRange)

            Dim temp As String
            temp = ""
            If sVar = "100" Then
                rdoOutRange100.Checked = True
                temp = rdoOutRange100.Text
            ElseIf sVar = "200" Then
                rdoOutRange200.Checked = True
                temp = rdoOutRange200.Text
            ElseIf sVar = "AUTO" Then
                rdoOutRangeAuto.Checked = True
                temp = rdoOutRangeAuto.Text
            End If
            lblOutputRange.Tag = temp
        End If

        If oConn.bDevConnected Then
            sVar = oConn.getCmd(cmdQryOutp)
            ' The reply is trimmed before the comparison, so trailing whitespace or a line ending
            ' still counts as ON. Setting Value here raises swOutput_StateChanged, which is muted
            ' because bInitSetting is still True.
            If sVar.Trim = "ON" Then
                swOutput.Value = True
            Else
                swOutput.Value = False
            End If
            swOutput.Tag = swOutput.Value.ToString
        End If

        ' Clearing this flag re-arms the output switch handler, so it has to stay after the last
        ' control update.
        bInitSetting = False
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Reads one entry from the device error queue and leaves the reply in the shared field sVar as
    ''' well.
    ''' </summary>
    Private Function Check_Err() As String
        sVar = oConn.getCmd(":SYST:ERR?")
        Return sVar
    End Function


    ''' <summary>
    ''' Reads a setting back with sCMD and checks it against sExpected. An exact text match passes.
    ''' Otherwise both strings are compared as numbers when the reply is numeric: reply "230.0"
    ''' against expected "230" gives Val 230 on both sides and passes. A non-numeric mismatch fails.
    ''' Failures show a message box. An exception returns False without a message.
    ''' </summary>
    Private Function UnitTestSetAPS(ByVal sCMD As String, ByVal sExpected As String) As Boolean
        UnitTestSetAPS = True

        Try
            'Make sure the set value was setting to the device.
            Dim rstr As String
            rstr = oConn.getCmdv(sCMD)
            If rstr <> sExpected Then
                If IsNumeric(rstr) Then
                    If Val(rstr) <> Val(sExpected) Then
                        UnitTestSetAPS = False
                    End If
                Else
                    UnitTestSetAPS = False
                End If


            End If
            If UnitTestSetAPS = False Then
                If bSendSYSERR = False Then
                    rstr = Check_Err()
                    MsgBox("Error Happened!" & vbCrLf & rstr, MsgBoxStyle.Information)
                Else
                    MsgBox("Error Happened!" & vbCrLf & oConn.sErrorMessage, MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            UnitTestSetAPS = False
        End Try
    End Function

    Private Sub btnReload_Click(sender As System.Object, e As System.EventArgs) Handles btnReload.Click
        DoQryInit()
    End Sub

    ''' <summary>
    ''' Sends each setting whose control differs from its Tag, then reads it back. The order is
    ''' mode, waveform, L1 to L3 voltage, frequency, the two line phase angles, then start and stop
    ''' phase with their enable flags. Any failed readback except the start phase enable check ends
    ''' the method at once, so settings later in the sequence are left unsent until the next click.
    ''' </summary>
    Private Sub SetGCS()

        'Mode
        If lblMode.Tag <> cmbMode.Text Then
            'config mode
            If bTestMode Then
                MsgBox("Mode CMD :=SYST:CONF:NPU " & cmbMode.Text)
            End If
            oConn.sendCmd("SYST:CONF:NPU " & cmbMode.Text)

            If UnitTestSetAPS("SYST:CONF:NPU?", cmbMode.Text) = False Then
                cmbMode.Focus()
                cmbMode.BackColor = Color.Red
                Exit Sub
            Else
                cmbMode.BackColor = Color.White
                lblMode.Tag = cmbMode.Text
            End If
        End If

        '1. Output Waveform
        If cmbWaveform.Tag <> cmbWaveform.Text And cmbWaveform.Enabled = True Then
            If bTestMode Then
                MsgBox("Output Waveform CMD :=" & cmdSetWave & cmbWaveform.Text)
            End If
            oConn.sendCmd(cmdSetWave & cmbWaveform.Text)
            If UnitTestSetAPS(cmdQryWave, cmbWaveform.Text) = False Then
                cmbWaveform.Focus()
                cmbWaveform.BackColor = Color.Red
                Exit Sub
            Else
                cmbWaveform.BackColor = Color.White
                cmbWaveform.Tag = cmbWaveform.Text
            End If
        End If


        '4.3 SetStartPhsEnable
        If bTestMode Then
            MsgBox("SetStartPhsEnable CMD :=PHASe:PHASe L12," & txtPHASeL12.Text)
        End If
        ' L1 is selected before its voltage is compared, because the voltage set and readback
        ' commands act on the selected line.
        oConn.sendCmd("DISP:INST:SEL L1")
        If rangeOutputSetVolt.Tag <> rangeOutputSetVolt.Value.ToString And _
               rangeOutputSetVolt.Enabled = True Then
            If bTestMode Then
                MsgBox("rangeOutputSetVolt CMD :=" & cmdSetVolImm & Math.Round(rangeOutputSetVolt.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If

            ' The value is rounded to one decimal and formatted with the invariant culture, so the
            ' device always gets a dot as decimal separator. For example, 230.04 is sent as "230".
            ' The readback is checked against that same string.
            oConn.sendCmd(cmdSetVolImm, Math.Round(rangeOutputSetVolt.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture))

            If Me.UnitTestSetAPS(cmdSetVolImm.Trim & "?", Math.Round(rangeOutputSetVolt.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture)) = False Then
                rangeOutputSetVolt.Focus()
                rangeOutputSetVolt.BackColor = Color.Red
                Exit Sub
            Else
                rangeOutputSetVolt.BackColor = Color.White
                rangeOutputSetVolt.Tag = rangeOutputSetVolt.Value.ToString
            End If
        End If

        '3. Output Voltage
        If rangeOutputSetVolt2.Enabled Then
            oConn.sendCmd("DISP:INST:SEL L2")
            If rangeOutputSetVolt2.Tag <> rangeOutputSetVolt2.Value.ToString And rangeOutputSetVolt2.Enabled = True Then
                If bTestMode Then
                    MsgBox("rangeOutputSetVolt2 CMD :=" & cmdSetVolImm & Math.Round(rangeOutputSetVolt2.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture))
                End If
                oConn.sendCmd(cmdSetVolImm, Math.Round(rangeOutputSetVolt2.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture))


                If Me.UnitTestSetAPS(cmdSetVolImm.Trim & "?", Math.Round(rangeOutputSetVolt2.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture)) = False Then
                    rangeOutputSetVolt2.Focus()
                    rangeOutputSetVolt2.BackColor = Color.Red
                    Exit Sub
                Else
                    rangeOutputSetVolt2.BackColor = Color.White
                    rangeOutputSetVolt2.Tag = rangeOutputSetVolt2.Value.ToString
                End If
            End If
        End If

        If rangeOutputSetVolt3.Enabled Then
            oConn.sendCmd("DISP:INST:SEL L3")
            If rangeOutputSetVolt3.Tag <> rangeOutputSetVolt3.Value.ToString And rangeOutputSetVolt3.Enabled = True Then
                If bTestMode Then
                    MsgBox("rangeOutputSetVolt3 CMD :=" & cmdSetVolImm & Math.Round(rangeOutputSetVolt3.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture))
                End If
                oConn.sendCmd(cmdSetVolImm, Math.Round(rangeOutputSetVolt3.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture))

                If Me.UnitTestSetAPS(cmdSetVolImm.Trim & "?", Math.Round(rangeOutputSetVolt3.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture)) = False Then
                    rangeOutputSetVolt3.Focus()
                    rangeOutputSetVolt3.BackColor = Color.Red
                    Exit Sub
                Else
                    rangeOutputSetVolt3.BackColor = Color.White
                    rangeOutputSetVolt3.Tag = rangeOutputSetVolt3.Value.ToString
                End If
            End If
        End If


        If rangeOutputSetFrq.Tag <> rangeOutputSetFrq.Value.ToString And rangeOutputSetFrq.Enabled = True Then
            If bTestMode Then
                MsgBox("rangeOutputSetFrq CMD :=" & cmdSetFreqImm & rangeOutputSetFrq.Value.ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
            oConn.sendCmd(cmdSetFreqImm, rangeOutputSetFrq.Value)


            ' The expected reply is the value formatted with four decimals: 50 becomes "50.0000".
            ' A reply that differs only in how it is written still passes through the numeric
            ' comparison in UnitTestSetAPS.
            If Me.UnitTestSetAPS(cmdSetFreqImm.Trim & "?", Format(rangeOutputSetFrq.Value, "###0.0000")) = False Then
                rangeOutputSetFrq.Focus()
                rangeOutputSetFrq.BackColor = Color.Red
                Exit Sub
            Else
                rangeOutputSetFrq.BackColor = Color.White
                rangeOutputSetFrq.Tag = rangeOutputSetFrq.Value.ToString
            End If
        End If

        '4.3 SetStartPhsEnable
        If CheckOnPhase.Checked And CheckOnPhase.Enabled Then
            oConn.sendCmd("PHAS:STAR:ENAB 1")
        Else
            oConn.sendCmd("PHAS:STAR:ENAB 0")
        End If
        '4.3 SetStartPhsEnable
        If bTestMode Then
            MsgBox("SetStartPhsEnable CMD :=PHASe:PHASe L12," & txtPHASeL12.Text)
        End If
        ' The phase angle text boxes are sent as typed, with no change check and no readback.
        oConn.sendCmd("PHASe:PHASe L12," & txtPHASeL12.Text)

        '4.3 SetStartPhsEnable
        If bTestMode Then
            MsgBox("SetStartPhsEnable CMD :=PHASe:PHASe L13," & txtPHASeL13.Text)
        End If
        oConn.sendCmd("PHASe:PHASe L13," & txtPHASeL13.Text)

        If CheckOnPhase.Checked Then
            If bTestMode Then
                MsgBox("SetStartPhsEnable CMD := PHAS:STAR:ENAB 1")
            End If
            oConn.sendCmd("PHAS:STAR:ENAB 1")
            '5. Start Phase
            If rangeOutputSetStartPhs.Tag <> rangeOutputSetStartPhs.Value.ToString And rangeOutputSetStartPhs.Enabled = True Then
                If bTestMode Then
                    MsgBox("rangeOutputSetStartPhs CMD :=" & cmdSetPhaseStarImm & rangeOutputSetStartPhs.Value.ToString(System.Globalization.CultureInfo.InvariantCulture))
                End If
                oConn.sendCmd(cmdSetPhaseStarImm, rangeOutputSetStartPhs.Value)


                ' The numeric Value is passed where a string is expected, so it is converted with
                ' the current culture before the comparison.
                If Me.UnitTestSetAPS(cmdSetPhaseStarImm.Trim & "?", rangeOutputSetStartPhs.Value) = False Then
                    rangeOutputSetStartPhs.Focus()
                    rangeOutputSetStartPhs.BackColor = Color.Red
                    Exit Sub
                Else
                    rangeOutputSetStartPhs.BackColor = Color.White
                    rangeOutputSetStartPhs.Tag = rangeOutputSetStartPhs.Value.ToString
                End If
            End If
        Else
            If bTestMode Then
                MsgBox("SetStartPhsEnable CMD :=PHAS:STAR:ENAB OFF")
            End If
            oConn.sendCmd("PHAS:STAR:ENAB 0")
        End If
        'Check SetStartPhsEnable
        If Me.UnitTestSetAPS("PHAS:STAR:ENAB?", IIf(CheckOnPhase.Checked, "1", "0")) = False Then
            CheckOnPhase.Focus()
            CheckOnPhase.BackColor = Color.Red
        Else
            CheckOnPhase.BackColor = Color.White
        End If


        '10. Set Stop Phase Enable
        If CheckOffPhase.Checked Then
            If bTestMode Then
                MsgBox("SetStopPhsEnable CMD :=PHAS:STOP:ENAB 1")
            End If
            oConn.sendCmd("PHAS:STOP:ENAB 1")

            '9 Set Stop Phase
            '11. Check Rnage limitation
            If rangeOutputSetStopPhs.Tag <> rangeOutputSetStopPhs.Value.ToString And rangeOutputSetStopPhs.Enabled = True Then
                If bTestMode Then
                    MsgBox("rangeOutputSetStopPhs CMD :=" & cmdSetPhaseStopImm & rangeOutputSetStopPhs.Value.ToString(System.Globalization.CultureInfo.InvariantCulture))
                End If
                oConn.sendCmd(cmdSetPhaseStopImm, rangeOutputSetStopPhs.Value)

                '12. Unit Test Set Stop phase
                If Me.UnitTestSetAPS(cmdSetPhaseStopImm.Trim & "?", rangeOutputSetStopPhs.Value) = False Then
                    rangeOutputSetStopPhs.Focus()
                    rangeOutputSetStopPhs.BackColor = Color.Red
                    Exit Sub
                Else
                    rangeOutputSetStopPhs.BackColor = Color.White
                    rangeOutputSetStopPhs.Tag = rangeOutputSetStopPhs.Value.ToString
                End If
            End If

        Else
            If bTestMode Then
                MsgBox("SetStopPhsEnable CMD :=PHAS:STOP:ENAB 0")
            End If
            oConn.sendCmd("PHAS:STOP:ENAB 0")
        End If

        ' The stop enable flag is always verified, whether or not the stop phase value was sent.
        If Me.UnitTestSetAPS("PHAS:STOP:ENAB?", IIf(CheckOffPhase.Checked, "1", "0")) = False Then
            CheckOffPhase.Focus()
            CheckOffPhase.BackColor = Color.Red
            Exit Sub
        Else
            CheckOffPhase.BackColor = Color.White
        End If
    End Sub

    Private Sub btnSet_Click(sender As System.Object, e As System.EventArgs) Handles btnSet.Click
        SetGCS()
    End Sub

    ''' <summary>
    ''' Disposing this form raises Disposed, whose handler calls Application.Exit; the handler is
    ''' removed first, as the connection dialog stays open.
    ''' </summary>
    Private Sub btnConnCfg_Click(sender As System.Object, e As System.EventArgs) Handles btnConnCfg.Click
        oConn.oParent = Me
        If My.Settings.bDemo2 Then
            cmbMode.Text = ""
        End If
        oConn.Show()
        RemoveHandler Me.Disposed, AddressOf MainFormGSC_Disposed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The parameter hides the field of the same name, and OR-ing it with bTestMode enables every
    ''' control in test mode even without a device. The connection button is enabled only while
    ''' disconnected, except that the demo setting always enables it.
    ''' </summary>
    Private Sub SetupControlState(ByVal bConnected As Boolean)
        bConnected = bConnected Or bTestMode
        btnConnCfg.Enabled = Not (bConnected)
        btnConnCfg.Enabled = IIf(My.Settings.bDemo2, True, btnConnCfg.Enabled)

        'Enable all control !!
        Dim bEnableAll As Boolean = True

        FileToolStripMenuItem.Enabled = bConnected
        MemoryToolStripMenuItem.Enabled = bConnected
        StatusToolStripMenuItem.Enabled = bConnected
        ToolToolStripMenuItem.Enabled = bConnected


        PanelOutputRange.Enabled = bConnected
        PanelOutputSetting.Enabled = bConnected

        btnReload.Enabled = bConnected
        btnSet.Enabled = bConnected

    End Sub

    ''' <summary>
    ''' bChange marks a change in connection state since the last activation, so the connected
    ''' title, which reads the firmware version from oConn, is rebuilt only on that change. The demo
    ''' setting then replaces the title and turns test mode on.
    ''' </summary>
    Private Sub MainFormGSC_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        Dim bChange As Boolean = False
        If bConnected <> oConn.bDevConnected Then
            bChange = True
        End If

        bConnected = oConn.bDevConnected
        If bConnected And bChange Then
            Me.Text = "DALVIREN-002 Application Version:" & ApplicationVer & " " & oConn.Text & " (Fw: " & oConn.fwVersion(0) & "." & oConn.fwVersion(1) & ")  " & "Connected"
        End If
        If Not bConnected Then
            Me.Text = "DALVIREN-002 Application Version:" & ApplicationVer & " " & "Disconnected"
        End If

        If My.Settings.bDemo2 Then
            Me.Text = "DALVIREN-002 Application Version:" & ApplicationVer & " DEMO"
            bTestMode = True
            ' In demo mode with no mode chosen, the first list entry is selected so that SetGCS
            ' always has a mode to send.
            If cmbMode.Text = "" Then
                cmbMode.SelectedIndex = 0
            End If
        Else
            bTestMode = False
        End If
        Call SetupControlState(bConnected)
        RadioButton4.Enabled = False
        CheckLine.Checked = False
        RadioButton4.Enabled = False
        CheckLine.Enabled = False

        If bConnected Then
            lblConnected.Text = "Conntected Type: VISA"

            ' Runs once per form instance: the first connected activation reads the wiring mode
            ' and the full device state. After that only the Reload button queries the device
            ' again.
            If Not bFirstTimeBasicLoad Then
                sVar = oConn.getCmd(":SYST:CONF:NPU?")
                Select Case sVar
                    Case "3P4W"
                        ' DoEvents lets pending window messages run before the radio buttons
                        ' change.
                        Application.DoEvents()
                        RadioButton3.Enabled = True
                        RadioButton3.Checked = True
                        CheckLine.Enabled = False
                    Case "1P3W"
                        Application.DoEvents()
                        RadioButton3.Enabled = True
                        RadioButton4.Enabled = False

                        CheckLine.Enabled = False
                    Case Else
                        Application.DoEvents()
                        'discover change when connect
                End Select
                DoQryInit()
                bFirstTimeBasicLoad = True
            End If

        Else
            lblConnected.Text = "Conntected Type: None"
        End If
    End Sub

    ''' <summary>
    ''' Disposing the main form ends the whole application. btnConnCfg_Click removes this handler
    ''' before it disposes the form.
    ''' </summary>
    Private Sub MainFormGSC_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Links the connection form back to this one and loads the command strings before anything
    ''' else is sent. It then fills the mode and waveform lists from pipe-separated text and sets a
    ''' fixed window size.
    ''' </summary>
    Private Sub MainFormGSC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        oConn.oParent = Me
        InitAPSCmd()

        lblConnected.Text = "Conntected Type: None"

        Dim i As Integer

        cmbMode.Items.Clear()
        'Get Mode
        Dim sList As String
        Dim sMode(), sWave() As String

        sList = "1P3W|3P4W"
        ' "1P3W|3P4W" splits into two entries. The loop runs from 1 to Length and indexes with i -
        ' 1, so it adds the entries in order.
        sMode = sList.Split("|"c)

        For i = 1 To sMode.Length
            Me.cmbMode.Items.Add(sMode(i - 1))
        Next


        'Get Wave
        cmbWaveform.Items.Clear()
        sList = "SIN|SQU|TRI"
        sWave = sList.Split("|"c)

        For i = 1 To sWave.Length
            Me.cmbWaveform.Items.Add(sWave(i - 1))
        Next

        Me.Size = New System.Drawing.Size(608 + 16, 520 + 123)

    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' The about box is shown modally and disposed once it closes.
        Dim f As New AboutBoxAPS
        f.oParent = Me
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Does nothing when no log form has been assigned. Otherwise it shows the existing log form
    ''' rather than creating a new one. The menu item and the toolbar button both come here.
    ''' </summary>
    Public Sub CallLogProc()
        If oDataLog Is Nothing Then
            Exit Sub
        End If
        oDataLog.Visible = True
    End Sub
    Private Sub LoggingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoggingToolStripMenuItem.Click
        CallLogProc()

    End Sub

    Private Sub ClearToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ClearToolStripMenuItem.Click
        oConn.sendCmd(cmdClear)
    End Sub

    Private Sub ExportToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ExportToolStripMenuItem1.Click
        MemporyExport()
    End Sub
    ''' <summary>
    ''' This helper and the other four like it only show a message. The menu items and toolbar
    ''' buttons below are routed to them, so each action has one place to change.
    ''' </summary>
    Private Sub MemporyExport()
        MsgBox("This Device does not support this function!")

    End Sub
    Private Sub ImportToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ImportToolStripMenuItem1.Click
        MemortImport()
    End Sub
    Private Sub MemortImport()
        MsgBox("This Device does not support this function!")
    End Sub
    Private Sub ResetToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        RecallDefault()
    End Sub
    Private Sub RecallDefault()
        MsgBox("This Device does not support this function!")
    End Sub
    Private Sub ExportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        ' The Export menu item calls OpenPresetFile and the Import menu item calls SavePresetFile.
        ' The toolbar buttons below follow the same pairing.
        OpenPresetFile()
    End Sub
    Private Sub OpenPresetFile()
        MsgBox("This Device does not support this function!")
    End Sub
    Private Sub ImportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        SavePresetFile()
    End Sub
    Private Sub SavePresetFile()
        MsgBox("This Device does not support this function!")
    End Sub
    Private Sub tsbFileExp_Click(sender As System.Object, e As System.EventArgs) Handles tsbFileExp.Click
        OpenPresetFile()
    End Sub

    Private Sub tsbFileImp_Click(sender As System.Object, e As System.EventArgs) Handles tsbFileImp.Click
        SavePresetFile()
    End Sub

    Private Sub tsbMemExp_Click(sender As System.Object, e As System.EventArgs) Handles tsbMemExp.Click
        MemporyExport()
    End Sub

    Private Sub tsbMemImp_Click(sender As System.Object, e As System.EventArgs) Handles tsbMemImp.Click
        MemortImport()
    End Sub

    Private Sub tsbLogging_Click(sender As Object, e As EventArgs) Handles tsbLogging.Click
        CallLogProc()
    End Sub
End Class
