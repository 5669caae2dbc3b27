' Drives a Windows Forms front panel for a programmable source, using oConn as the command link.
' DoQryTimer is the polling step. When txtSendBuffer is empty and the device is connected, it
' refreshes the status lamps through CheckStatus and reads the output switch. Otherwise it sends
' whatever text is in txtSendBuffer and clears it. That makes txtSendBuffer a one-command queue
' shared by UI events and the timer: the three value controls only queue their command there,
' while memory, reset and range actions also put their command there but send it directly.
' DoQryInit2 reads MIN/MAX limits from the device into range fields and controls, and the save,
' recall, reset and range actions read settings back afterwards.
#Region " IMPORTS "

Imports System.Threading
Imports NationalInstruments.UI
Imports System.Math
#End Region

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

#Region "Query"

    ''' <summary>
    ''' Reads each limit as a MIN query and a MAX query and turns the pair into a Range. Val yields
    ''' 0 for a reply with no leading number. When the MIN reply is not below the MAX reply, the
    ''' minimum is negated: MIN 5 and MAX 5 give Range(-5, 5), and MIN 30 and MAX 20 give Range(-30,
    ''' 20). Each Range is kept in its r* field, and most are also set as the Range of a matching
    ''' control.
    ''' </summary>
    Private Sub DoQryInit2()
        Dim fv1, fv2 As Double
        Dim iRangeMin As Integer
        fv1 = Val(oConn.getCmdv(":SOUR:PHAS:STAT? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:PHAS:STAT? MAX"))
        Dim r1 As Range
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        rPhaseState = r1
        rangeOutputSetStartPhs.Range = r1

        fv1 = Val(oConn.getCmdv(":SOUR:PHAS:STOP? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:PHAS:STOP? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        rPhaseStop = r1
        rangeOutputSetStopPhs.Range = r1

        fv1 = Val(oConn.getCmdv(":SOUR:CURR:LIM:PEAK:HIGH? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:CURR:LIM:PEAK:HIGH? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        rCurrLimPeakHigh = r1
        rangeCurrentApkHigh.Range = r1

        fv1 = Val(oConn.getCmdv(":SOUR:CURR:LIM:PEAK:LOW? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:CURR:LIM:PEAK:LOW? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        rCurrLimPeakLow = r1
        rangeCurrentApkLow.Range = r1

        fv1 = Val(oConn.getCmdv(":SOUR:CURR:LIM:RMS? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:CURR:LIM:RMS? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        ' The RMS current limit is stored only in rCurrLimRms; no control's Range is set from it
        ' here.
        rCurrLimRms = r1

        fv1 = Val(oConn.getCmdv(":SOUR:VOLT:LIM:PEAK:HIGH? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:VOLT:LIM:PEAK:HIGH? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        rVolLimHigh = r1
        rangeVoltVpkHigh.Range = r1

        fv1 = Val(oConn.getCmdv(":SOUR:VOLT:LIM:PEAK:LOW? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:VOLT:LIM:PEAK:LOW? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        rVolLimLow = r1
        rangeVoltVpkLow.Range = r1

        fv1 = Val(oConn.getCmdv(":SOUR:VOLT:LIM:RMS? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:VOLT:LIM:RMS? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        rVolLimRms = r1

        rangeVoltRms.Range = r1

        fv1 = Val(oConn.getCmdv(":SOUR:FREQ:LIM:PEAK:HIGH? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:FREQ:LIM:PEAK:HIGH? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        ' The high frequency limit is stored only in rFreqLimHigh; no control's Range is set from
        ' it here.
        rFreqLimHigh = r1

        fv1 = Val(oConn.getCmdv(":SOUR:FREQ:LIM:PEAK:LOW? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:FREQ:LIM:PEAK:LOW? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        rFreqLimLow = r1
        rangeFreqHigh.Range = r1

        fv1 = Val(oConn.getCmdv(":SOUR:FREQ:IMM? MIN"))
        fv2 = Val(oConn.getCmdv(":SOUR:FREQ:IMM? MAX"))
        If fv1 < fv2 Then
            r1 = New Range(fv1, fv2)
        Else
            r1 = New Range(fv1 * -1, fv2)
        End If
        rFreq = r1
        rangeFreqLow.Range = r1
        ' The output frequency control spans from rangeFreqLow's minimum, which came from the
        ' FREQ:IMM query, to rangeFreqHigh's maximum, which came from the FREQ:LIM:PEAK:LOW query.
        ' For example, IMM 40..500 and LOW 45..70 give 40..70.
        r1 = New Range(rangeFreqLow.Range.Minimum, rangeFreqHigh.Range.Maximum)
        rangeOutputSetFrq.Range = r1
        rangeOutputSetFrq.Value = 0
        iRangeMin = oConn.getCmd(cmdQryMemStatus)
    End Sub

    ''' <summary>
    ''' Reads three condition registers and decodes each numeric reply bit by bit. Mod 2 takes the
    ''' lowest remaining bit, and subtracting that bit before dividing by 2 shifts right by one. A
    ''' divide by 8, 256, 128 or 4 skips bits that have no lamp. A set bit paints its label orange
    ''' and a clear bit paints it gray. A non-numeric reply leaves that register's labels unchanged
    ''' and only wraps iCount above 10000.
    ''' </summary>
    Private Sub CheckStatus()
        Dim val1 As Int32


        sErrMsg = oConn.getCmd("STAT:QUES:COND?")
        lblCmdResult.Text = "STAT:QUES:COND?:" & sErrMsg
        If Not IsNumeric(sErrMsg) Then
            If iCount > 10000 Then
                iCount = 0
            End If
        ElseIf IsNumeric(sErrMsg) Then
            ' CInt throws on a numeric reply beyond the Int32 range, and nothing in this method
            ' catches it.
            val1 = CInt(sErrMsg)
            Dim val2 As Int32 = (val1) Mod 2
            If val2 = 1 Then
                LabelOV.BackColor = Color.Orange
            Else
                LabelOV.BackColor = Color.Gray
            End If
            ' The value minus its low bit is even, so this division is exact and the Double result
            ' converts back to Int32 without rounding.
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelOCRMS.BackColor = Color.Orange
            Else
                LabelOCRMS.BackColor = Color.Gray
            End If
            ' Skips bits 2 and 3: after one shift, subtracting the low bit and dividing by 8
            ' leaves the original shifted right by 4, so the next lamp reads bit 4. Reply 17 (bits
            ' 0 and 4) gives LabelOV orange, val1 = 8, LabelOCRMS gray, val1 = 1, LabelOH orange.
            val1 = Floor((val1 - val2) / 8)
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelOH.BackColor = Color.Orange
            Else
                LabelOH.BackColor = Color.Gray
            End If
            ' From here, bits 5 to 9 map in order to LabelShort, LabelOCPK, LabelFAN, LabelCal and
            ' LabelOP.
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelShort.BackColor = Color.Orange
            Else
                LabelShort.BackColor = Color.Gray
            End If
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelOCPK.BackColor = Color.Orange
            Else
                LabelOCPK.BackColor = Color.Gray
            End If
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelFAN.BackColor = Color.Orange
            Else
                LabelFAN.BackColor = Color.Gray
            End If
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelCal.BackColor = Color.Orange
            Else
                LabelCal.BackColor = Color.Gray
            End If
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelOP.BackColor = Color.Orange
            Else
                LabelOP.BackColor = Color.Gray
            End If
        End If

        sErrMsg = oConn.getCmd("STAT:LOCK:COND?")
        ' Each register's reply replaces the label text written for the previous register.
        lblCmdResult.Text = cmdQryMemStatus & ":" & sErrMsg
        If Not IsNumeric(sErrMsg) Then
            If iCount > 10000 Then
                iCount = 0
            End If
        ElseIf IsNumeric(sErrMsg) Then
            val1 = CInt(sErrMsg)

            Dim val2 As Int32 = (val1) Mod 2
            If val2 = 1 Then
                LabelLine.BackColor = Color.Orange
            Else
                LabelLine.BackColor = Color.Gray
            End If
            ' Jumps from bit 0 straight to bit 8, because the value minus its low bit, divided by
            ' 256, is the original shifted right by 8. Reply 257 lights both LabelLine and
            ' LabelIStartup; reply 256 lights only LabelIStartup.
            val1 = Floor((val1 - val2) / 256)
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelIStartup.BackColor = Color.Orange
            Else
                LabelIStartup.BackColor = Color.Gray
            End If
        End If

        'WARN register
        sErrMsg = oConn.getCmd("STAT:WARN:COND?")
        lblCmdResult.Text = cmdQryMemStatus & ":" & sErrMsg
        ' In each register only a non-numeric reply takes the no-decode path.
        If Not IsNumeric(sErrMsg) Then
            If iCount > 10000 Then
                iCount = 0
            End If
        ElseIf IsNumeric(sErrMsg) Then
            val1 = CInt(sErrMsg)

            ' The WARN lamps start at bit 7, so this division drops bits 0 to 6.
            val1 = Floor(val1 / 128)
            Dim val2 As Int32 = (val1) Mod 2
            If val2 = 1 Then
                LabelFreq.BackColor = Color.Orange
            Else
                LabelFreq.BackColor = Color.Gray
            End If
            ' Skips bit 8, so the next lamp reads bit 9, and bits 10 to 13 then map in order to
            ' LabelWatt, LabelIrms2, LabelIpk2 and LabelSenWar. Reply 640 (bits 7 and 9) gives
            ' val1 = 5 and LabelFreq orange, then val1 = 1 and LabelSenErr orange.
            val1 = Floor((val1 - val2) / 4)
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelSenErr.BackColor = Color.Orange
            Else
                LabelSenErr.BackColor = Color.Gray
            End If
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelWatt.BackColor = Color.Orange
            Else
                LabelWatt.BackColor = Color.Gray
            End If
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelIrms2.BackColor = Color.Orange
            Else
                LabelIrms2.BackColor = Color.Gray
            End If
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelIpk2.BackColor = Color.Orange
            Else
                LabelIpk2.BackColor = Color.Gray
            End If
            val1 = (val1 - val2) / 2
            val2 = (val1) Mod 2
            If val2 = 1 Then
                LabelSenWar.BackColor = Color.Orange
            Else
                LabelSenWar.BackColor = Color.Gray
            End If
        End If
    End Sub

    ''' <summary>
    ''' The polling branch needs both an empty buffer and a connected device. In every other case
    ''' the else branch runs, so with no connection the buffer text, possibly empty, is still passed
    ''' to sendCmd and then cleared.
    ''' </summary>
    Private Sub DoQryTimer()
        If txtSendBuffer.Text = String.Empty And oConn.bDevConnected Then

            Dim iMod As Integer
            iMod = iCount Mod 3
            lblCmdResult.Text = iCount.ToString

            ' The counter wraps to 0 once it passes 10000, so it stays within 0 to 10000.
            iCount = iCount + 1
            If iCount > 10000 Then
                iCount = 0
            End If

            CheckStatus()

            ' The output switch is on only for the exact reply "+1"; any other text, including an
            ' empty reply, turns it off.
            swOutput.Value = IIf(oConn.getCmd(cmdQryOutp) = "+1", True, False)
            lblCmdResult.Text = cmdQryOutp & ":" & IIf(swOutput.Value, "On", "Off")
        Else
            oConn.sendCmd(txtSendBuffer.Text)
            txtSendBuffer.Text = String.Empty
        End If
    End Sub


    ''' <summary>
    ''' Runs on every activation of the form. bChanged catches a change in connection state since
    ''' the last activation. The title with model and address is therefore rebuilt only on the
    ''' change to connected, while the disconnected and DEMO titles are rewritten each time.
    ''' </summary>
    Private Sub MainForm1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim bChanged As Boolean = False
        If bConnected <> oConn.bDevConnected Then
            bChanged = True
        End If
        bConnected = oConn.bDevConnected
        If bConnected And bChanged Then

            Me.Text = "DALVIREN Series Application Version:" & ApplicationVer & _
                                        " " & oConn.ModelNameComboBox.Text & "@" & oConn.Text & " Connected"
        End If
        If (Not bConnected) Then

            Me.Text = "DALVIREN Series Application Version:" & ApplicationVer & " Disconnected"
        End If

        ' Test mode overrides any title set above. On the first activation, while iCurrentTabage
        ' is still -1, it also selects the first tab.
        If bTestMode Then
            Me.Text = "DALVIREN Series Application Version:" & ApplicationVer & " DEMO"
            If iCurrentTabage = -1 Then
                TabControl1.SelectedIndex = 0
                iCurrentTabage = TabControl1.SelectedIndex
            End If
        End If

        SetupControlState(bConnected)
        If Not bConnected Then
            lblConnected.Text = "Conntected Type: None"
            Exit Sub

        End If

        lblConnected.Text = "Conntected Type: VISA"
        ' While any page is still in its first-time load, the device configuration is not read and
        ' the tab is left as it is.
        If bFirstTimeBasicLoad = True Or bFirstTimeSeqLoad = True Or bFirstTimeSimLoad Then
            Exit Sub
        End If
        TextBoxTipconnect.Text = ""
        btnConnCfg.Font = New Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        bTabchangeDisconnect = False

        ' The configuration reply picks the tab: CONT gives 0, SEQ gives 1 and SIM gives 2. Any
        ' other reply keeps the current tab but still loads page 0 through SetPageIdx.
        sVar = oConn.getCmd(":SYST:CONF?")
        Select Case sVar
            Case "CONT"
                TabControl1.SelectedIndex = 0
                ' DoEvents lets pending window messages, such as those raised by the tab switch,
                ' run before SetPageIdx loads the page.
                Application.DoEvents()
                If bFirstTimeBasicLoad = False And oConn.bDevConnected Then
                    SetPageIdx(0)
                End If
            Case "SEQ"
                TabControl1.SelectedIndex = 1
                Application.DoEvents()
                If bFirstTimeSeqLoad = False And oConn.bDevConnected Then
                    SetPageIdx(1)
                End If
                Application.DoEvents()
                bInitSetting = False
            Case "SIM"
                TabControl1.SelectedIndex = 2
                Application.DoEvents()
                If bFirstTimeSimLoad = False And oConn.bDevConnected Then
                    SetPageIdx(2)
                End If
                Application.DoEvents()
                bInitSetting = False
            Case Else
                Application.DoEvents()
                SetPageIdx(0)
        End Select
        iCurrentTabage = TabControl1.SelectedIndex
    End Sub


    ''' <summary>
    ''' Disposing this form ends the application, except from btnConnCfg_Click, which removes this
    ''' handler first.
    ''' </summary>
    Private Sub MainForm1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Application.Exit()
    End Sub

#End Region

#Region "Parent Form"
    ''' <summary>
    ''' Links the connection form back to this form before anything else. It then fills the mode and
    ''' waveform lists, in display order, from pipe-separated strings.
    ''' </summary>
    Private Sub MainForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        oConn.oParent = Me
        InitAPSCmd()
        lblConnected.Text = "Conntected Type: None"

        cmbMode.Items.Clear()

        Dim aItemsModeList() As String
        Dim count As Integer
        Dim aBuffer As String = "AC-INT|DC-INT|AC-EXT|AC-ADD|AC-Sync|AC-VCA|ACDC-INT|ACDC-EXT|ACDC-ADD|ACDC-Sync"
        aItemsModeList = aBuffer.Split("|")

        ' Split returns a zero-based array, so the 1-based counter is shifted down by one; all ten
        ' modes are added in order.
        For count = 1 To aItemsModeList.Length
            cmbMode.Items.Add(aItemsModeList(count - 1))
        Next

        cmbWaveform.Items.Clear()
        ' Indices 17 to 19 match the 1-based positions of SIN, SQU and TRI in the waveform list
        ' below, since the sixteen ARB entries take positions 1 to 16. The ARB slots are not set
        ' here.
        fCFWaveform(17) = 1.414
        fCFWaveform(18) = 1
        fCFWaveform(19) = 1.732
        Dim aItemsWaveformList() As String
        aBuffer = "ARB1|ARB2|ARB3|ARB4|ARB5|ARB6|ARB7|ARB8|ARB9|ARB10|ARB11|ARB12|ARB13|ARB14|ARB15|ARB16|SIN|SQU|TRI"
        aItemsWaveformList = aBuffer.Split("|")

        For count = 1 To aItemsWaveformList.Length
            cmbWaveform.Items.Add(aItemsWaveformList(count - 1))
        Next

        Me.Size = New Size(1024, 725)
    End Sub

    ''' <summary>
    ''' Polling is stopped first, because this form is about to be disposed and the connection
    ''' dialog takes over.
    ''' </summary>
    Private Sub btnConnCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnCfg.Click
        TimerQuery.Enabled = False
        oConn.oParent = Me
        If My.Settings.bDemo2 Then
            cmbMode.Text = ""
        End If
        oConn.Show()
        ' The connection dialog stays open, so this dispose must not end the application.
        RemoveHandler Me.Disposed, AddressOf MainForm1_Disposed
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Acts only when the radio button becomes checked and bInitSetting is False, so restoring a
    ''' selection in code does not prompt again. On Yes it puts the device in CONT configuration,
    ''' sends the R100 range command, records the accepted range in lblOutputRange.Tag and reloads
    ''' the current tab.
    ''' </summary>
    Private Sub rdoOutRange100_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOutRange100.CheckedChanged

        ' If a command is still waiting in the buffer, pause 100 ms before replacing it; the same
        ' guard appears before each write to txtSendBuffer below.
        If txtSendBuffer.Text <> String.Empty Then
            Thread.Sleep(100)
        End If
        If rdoOutRange100.Checked And (bInitSetting = False) Then
            If MsgBoxResult.Yes = MsgBox("This Operation resets setting on the window. Continue?", vbYesNo) Then
                txtSendBuffer.Text = cmdSetVolRange & "R100"
                If bTestMode Then
                    MsgBox("rdoOutRange100 CMD :=" & txtSendBuffer.Text)
                End If
                oConn.sendCmd(":SYST:CONF CONT")
                oConn.sendCmd(txtSendBuffer.Text)

                lblOutputRange.Tag = "100"

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' Pauses 3 s on the UI thread, under a wait cursor, before Reload reads the
                ' settings back.
                Thread.Sleep(3000)
                Me.Reload()
                Me.Cursor = System.Windows.Forms.Cursors.Arrow

            Else
                ' On No, the previous choice kept in lblOutputRange.Tag is checked again, with
                ' bInitSetting held True so that the re-check is ignored by the handler. A Tag
                ' other than "100", "200" or "AUTO" matches no case and leaves the user's
                ' selection in place.
                bInitSetting = True
                Select Case lblOutputRange.Tag
                    Case "100"
                        rdoOutRange100.Checked = True
                    Case "200"
                        rdoOutRange200.Checked = True
                    Case "AUTO"
                        rdoOutRangeAuto.Checked = True
                End Select
                bInitSetting = False
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the R100 handler but with R200, except that the Tag is stored before the range
    ''' command is sent.
    ''' </summary>
    Private Sub rdoOutRange200_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOutRange200.CheckedChanged

        If txtSendBuffer.Text <> String.Empty Then
            Thread.Sleep(100)
        End If
        If rdoOutRange200.Checked And (bInitSetting = False) Then

            If MsgBoxResult.Yes = MsgBox("This Operation resets setting on the window. Continue?", vbYesNo) Then
                txtSendBuffer.Text = cmdSetVolRange & "R200"
                If bTestMode Then
                    MsgBox("rdoOutRange200 CMD :=" & txtSendBuffer.Text)
                End If
                oConn.sendCmd(":SYST:CONF CONT")
                lblOutputRange.Tag = "200"
                oConn.sendCmd(txtSendBuffer.Text)
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Thread.Sleep(3000)
                Me.Reload()
                Me.Cursor = System.Windows.Forms.Cursors.Arrow
            Else
                Select Case lblOutputRange.Tag
                    Case "100"
                        rdoOutRange100.Checked = True
                    Case "200"
                        rdoOutRange200.Checked = True
                    Case "AUTO"
                        rdoOutRangeAuto.Checked = True
                End Select

                Exit Sub
            End If
        End If

    End Sub

    '/////////////////////////////////////////////////////////////////////////////////

    Private Sub MemporyExport()
        ' Shows FrmMemory in "Save" mode, pre-filled from txtMemoryNo when it holds a number, and
        ' sends *SAV with the slot the user chose.
        Dim oMemory As FrmMemory
        oMemory = New FrmMemory("Save")
        If IsNumeric(txtMemoryNo.Text) Then
            oMemory.MemNo = CInt(txtMemoryNo.Text)
        End If
        oMemory.ShowDialog()
        ' Only acts when the dialog returns iDo = 1.
        If oMemory.iDo = 1 Then
            txtMemoryNo.Text = oMemory.MemNo.ToString

            If txtSendBuffer.Text <> String.Empty Then
                Thread.Sleep(100)
            End If
            ' txtMemoryNo now holds the dialog's number, so this check decides between sending
            ' *SAV and blanking the box.
            If IsNumeric(txtMemoryNo.Text) Then
                txtSendBuffer.Text = "*SAV " & txtMemoryNo.Text
                oConn.sendCmd(txtSendBuffer.Text)
                Thread.Sleep(100)
            Else
                txtMemoryNo.Text = ""
            End If

        End If
        ' A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
        ' disposed here; every path reaches these lines.
        oMemory.Close()
        oMemory.Dispose()
    End Sub

    Private Sub ExportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem1.Click
        'Export
        MemporyExport()
    End Sub

    ''' <summary>
    ''' Sends the reset command and waits 300 ms before DoQryInit, the same pause MemortImport uses
    ''' after *RCL.
    ''' </summary>
    Private Sub RecallDefault()
        If txtSendBuffer.Text <> String.Empty Then
            Thread.Sleep(100)
        End If
        txtSendBuffer.Text = cmdReset
        oConn.sendCmd(txtSendBuffer.Text)
        Thread.Sleep(300)
        DoQryInit()
    End Sub

    ''' <summary>
    ''' Recall counterpart of MemporyExport: after the dialog returns iDo = 1, *RCL loads the chosen
    ''' slot and DoQryInit runs after 300 ms.
    ''' </summary>
    Private Sub MemortImport()
        Dim oMemory As FrmMemory
        oMemory = New FrmMemory("Recall")
        If IsNumeric(txtMemoryNo.Text) Then
            oMemory.MemNo = CInt(txtMemoryNo.Text)
        End If
        oMemory.ShowDialog()

        ' Nothing is recalled when the chosen slot equals the number already
        ' shown.
        If (Not oMemory.MemNo.ToString = txtMemoryNo.Text) And (oMemory.iDo = 1) Then
            txtMemoryNo.Text = oMemory.MemNo.ToString

            If txtSendBuffer.Text <> String.Empty Then
                Thread.Sleep(100)
            End If
            If IsNumeric(txtMemoryNo.Text) Then
                txtSendBuffer.Text = "*RCL " & txtMemoryNo.Text
                oConn.sendCmd(txtSendBuffer.Text)
                Thread.Sleep(300)
                DoQryInit()
            Else
                txtMemoryNo.Text = ""
            End If
        End If
        oMemory.Close()
        oMemory.Dispose()
    End Sub
    Private Sub ImportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripMenuItem1.Click
        'Import
        MemortImport()
    End Sub

    ''' <summary>
    ''' tsbMemExp runs MemortImport, the *RCL path, and tsbMemImp runs MemporyExport, the *SAV path.
    ''' </summary>
    Private Sub tsbMemExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMemExp.Click
        MemortImport()
    End Sub

    Private Sub tsbMemImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMemImp.Click
        MemporyExport()
    End Sub

    Private Sub ResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetToolStripMenuItem.Click
        RecallDefault()
    End Sub

    ''' <summary>
    ''' Status is read right after the clear command, so the lamps are repainted without waiting for
    ''' the next poll.
    ''' </summary>
    Private Sub ClearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem.Click
        oConn.sendCmd(cmdClear)
        CheckStatus()
    End Sub

    ''' <summary>
    ''' Only tabs 0 and 1 have a reload, so on any other tab nothing is queried. btnReload_Click
    ''' makes the same choice.
    ''' </summary>
    Private Sub Reload()
        Select Case TabControl1.SelectedIndex
            Case 0
                DoQryInit()
            Case 1
                DoSeqInit()
        End Select
    End Sub

    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        Select Case TabControl1.SelectedIndex
            Case 0
                DoQryInit()
            Case 1
                DoSeqInit()
        End Select
    End Sub
#End Region

#Region "Immediate set"
    ''' <summary>
    ''' The command is only queued in txtSendBuffer for DoQryTimer to send, and a later change
    ''' before that send replaces it. The value is rounded to one decimal and written with the
    ''' invariant culture, so the separator is always a period; for example, 120.46 becomes "120.5".
    ''' </summary>
    Private Sub rangeOutputSetVolt_AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles rangeOutputSetVolt.AfterChangeValue
        If txtSendBuffer.Text <> String.Empty Then
            Thread.Sleep(100)
        End If
        txtSendBuffer.Text = cmdSetVolImm & Math.Round(rangeOutputSetVolt.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>
    ''' Same queuing as the AC voltage handler, using the DC voltage command.
    ''' </summary>
    Private Sub rangeOutputSetVoltDCV_AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles rangeOutputSetVoltDCV.AfterChangeValue
        If txtSendBuffer.Text <> String.Empty Then
            Thread.Sleep(100)
        End If
        txtSendBuffer.Text = cmdSetDcVolImm & Math.Round(rangeOutputSetVoltDCV.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Sub
    ''' <summary>
    ''' Same queuing as the voltage handlers, using the frequency command.
    ''' </summary>
    Private Sub rangeOutputSetFrq_AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs) Handles rangeOutputSetFrq.AfterChangeValue
        If txtSendBuffer.Text <> String.Empty Then
            Thread.Sleep(100)
        End If
        txtSendBuffer.Text = cmdSetFreqImm & Math.Round(rangeOutputSetFrq.Value, 1).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Sub

#End Region

    ''' <summary>
    ''' Highlights the executing sequence step in both grids. The reply is shifted up by one because
    ''' row 0 is never selected, and a row outside 1 to Rows-1 leaves the grids unchanged. With 11
    ''' rows, reply 9 selects row 10 and reply 10 is ignored. Val turns a non-numeric reply into 0,
    ''' which selects row 1.
    ''' </summary>
    Private Sub SeqCurMove()
        Try
            Dim iRows As Long
            Dim iSCurRow As Long
            iRows = flexSPAR.Rows.Count
            iSCurRow = Val(oConn.getCmd(cmdQrySeqExeStep))
            iSCurRow = iSCurRow + 1
            If (iSCurRow >= 1 And iSCurRow < iRows) Then
                flexSPAR.Row = iSCurRow
                flexCPAR.Row = iSCurRow
            End If
        Catch exp As Exception
            ' Any exception, whether from the query or from setting a row, is reported in a
            ' message box instead of being passed on.
            MsgBox("Sequence Cursor moves error!", MsgBoxStyle.Information)
        End Try
    End Sub

End Class
