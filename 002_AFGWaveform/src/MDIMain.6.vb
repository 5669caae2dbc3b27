' Relabels the main window's menus, toolbar, status bar and several dialogs in English, opens the
' harmonic dialog, and turns typed frequency and amplitude values into the measured readouts on
' the main window. The language handler sets the languageOK flag and then assigns fixed strings,
' so running it again gives the same result. It writes straight into controls on dlgGridlines,
' dlgMath and the other dialogs, so the captions change on whatever objects those names refer to.
' The two TextChanged handlers read the shared WaveLength value and the status-bar selection and
' cursor texts, and write only the Meas and CursorVolt readouts. Option Compare Text makes string
' comparisons in this file case-insensitive, including the checks against empty text.
Option Compare Text

Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form

    Private Sub EnglishToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        ' The flag is set before any caption changes and is only ever set to True here; nothing in
        ' this handler clears it.
        languageOK = True
        ' An ampersand before a letter makes that letter the item's access key, shown underlined,
        ' so Alt+F opens File. Here the key letter sits in parentheses after the word, and that
        ' whole text is what the menu shows.
        FileMenu.Text = "File(&F)"
        NewToolStripMenuItem.Text = "New(&N)"
        OpenToolStripMenuItem.Text = "Open(&O)"
        SaveToolStripMenuItem.Text = "Save(&S)"
        SaveAsToolStripMenuItem.Text = "Save as(&A)"
        ImportAFGToolStripMenuItem.Text = "Import AFG Waveform"
        SendOutToolStripMenuItem.Text = "Sending to AFG"
        PrintToolStripMenuItem.Text = "Print(&P)"
        PrintPreviewToolStripMenuItem.Text = "Print Preview(&V)"
        PrintSetupToolStripMenuItem.Text = "Page Setup..."
        ExitToolStripMenuItem.Text = "Exit(&X)"

        EditMenu.Text = "Edit(&E)"
        UndoToolStripMenuItem.Text = "Undo(&U)"
        RedoToolStripMenuItem.Text = "Redo(&R)"
        CutToolStripMenuItem.Text = "Cut(&T)"
        CopyToolStripMenuItem.Text = "Copy(&C)"
        PasteToolStripMenuItem.Text = "Paste(&P)"
        CursorToolStripMenuItem.Text = "Cursor"
        ClearAllToolStripMenuItem.Text = "Clear All"
        SelectAllToolStripMenuItem.Text = "Select All(&A)"
        LineToolStripMenuItem.Text = "Line"
        PenToolStripMenuItem.Text = "Draw"

        WaveformMenu.Text = "Waveforms(&R)"
        ViewMenu.Text = "View"
        FileToolStripMenuItem.Text = "File Tools Palette(&F)"
        EditToolStripMenuItem.Text = "Edit Tools Palette(&E)"
        ToolBarToolStripMenuItem.Text = "View Tools Palette(&G)"
        WaveFormToolsToolStripMenuItem.Text = "Waveform Tools Palette(&V)"
        StatusBarToolStripMenuItem.Text = "Status Palette(&S)"

        ZoomInToolStripMenuItem.Text = "Zoom In"
        ZoomOutToolStripMenuItem.Text = "Zoom Out"
        ViewSelectedToolStripMenuItem.Text = "View Selected"
        ViewAllToolStripMenuItem.Text = "View All "
        LeftToolStripMenuItem.Text = "Move Left"
        RightToolStripMenuItem.Text = "Move Right"
        UpToolStripMenuItem.Text = "Move Up"
        DownToolStripMenuItem.Text = "Move Down"
        HandToolStripMenuItem.Text = "Hand"
        GridlinesToolStripMenuItem.Text = "Gridlines"

        ToolStripMenuItem1.Text = "Math"
        AddToolStripMenuItem.Text = "Add..."
        SubtractToolStripMenuItem.Text = "Subtract..."
        MultiplyToolStripMenuItem.Text = "Multiply..."
        AbsoluteToolStripMenuItem.Text = "Absolute"
        InvertToolStripMenuItem.Text = "Invert"
        MirrorToolStripMenuItem.Text = "Mirror"
        ExpandToFitToolStripMenuItem.Text = "Expand To Fit"

        SetupToolStripMenuItem.Text = "Setup(&S)"
        ConfigIOToolStripMenuItem.Text = "Config I/O ..."
        ApplicatiToolStripMenuItem.Text = "Applications(&A)"
        ResponseWithGDSToolStripMenuItem.Text = "Response (With GDS)"

        OptionsToolStripMenuItem.Text = "ptions ..."
        LangrageToolStripMenuItem.Text = "Language"
        ' The language items relabel themselves too, so the English, Simplified and Traditional
        ' entries read the same whichever language was active before.
        EnglishToolStripMenuItem.Text = "English"
        ChinesesimpleToolStripMenuItem.Text = "Chinese(Simplified)"
        ChinesefanToolStripMenuItem.Text = "Chinese(Traditional)"


        WindowsMenu.Text = "Window(&W)"
        NewWindowToolStripMenuItem.Text = "New Widow(&N)"
        CascadeToolStripMenuItem.Text = "Cascade(&C)"
        TileVerticalToolStripMenuItem.Text = "Tile Vertical(&V)"
        TileHorizontalToolStripMenuItem.Text = "Tile Horizontal(&H)"
        CloseAllToolStripMenuItem.Text = "Close All(&L)"
        ArrangeIconsToolStripMenuItem.Text = "Arrange Icons(&A)"

        HelpMenu.Text = "Help(&H)"
        ' Unlike the other items, the ampersand sits inside the word, so the C of Contents is
        ' underlined instead of a trailing letter in parentheses.
        ContentsToolStripMenuItem.Text = "&Contents"
        IndexToolStripMenuItem.Text = "Index(&I)"
        SearchToolStripMenuItem.Text = "Search(&S)..."
        AboutToolStripMenuItem.Text = "About(&A)..."

        ' Update the toolstrip on the toolbar 
        ZoomInToolStripButton.ToolTipText = "Zoom In"
        ' Toolbar buttons get only ToolTipText, the hint shown when the pointer rests on them,
        ' whereas the menu items above change their visible Text.
        ZoomOutToolStripButton.ToolTipText = "Zoom Out"
        ViewAllToolStripButton.ToolTipText = "View All"
        LeftToolStripButton.ToolTipText = "Move Left"
        RightToolStripButton.ToolTipText = "Move Right"
        UpToolStripButton.ToolTipText = "Move Up"
        DownToolStripButton.ToolTipText = "Move Down"
        HandToolStripButton.ToolTipText = "Hand"
        PenToolStripButton.ToolTipText = "Draw"
        LineToolStripButton.ToolTipText = "Line"
        SendToAFGToolStripButton.ToolTipText = "Sending to AFG"
        ImportAFGToolStripButton.ToolTipText = "Import AFG Waveform"
        SetupToolStripButton.ToolTipText = "Setup"
        NewToolStripButton.ToolTipText = "New"
        OpenToolStripButton.ToolTipText = "Open"
        SaveToolStripButton.ToolTipText = "Save"
        PrintToolStripButton.ToolTipText = "Print"
        CutToolStripButton.ToolTipText = "Cut"
        CopyToolStripButton.ToolTipText = "Copy"
        PasteToolStripButton.ToolTipText = "Paste"
        UndoToolStripButton.ToolTipText = "Undo"
        RedoToolStripButton.ToolTipText = "Redo"
        CursorToolStripButton.ToolTipText = "Cursor"
        ClearToolStripButton.ToolTipText = "Clear"

        '------- Status bar on MDI main window ---------------------------------------------
        ToolStripLabel6.Text = "Active Form:"
        ToolStripLabel2.Text = "Horizontal start:"
        ToolStripLabel4.Text = "Length:"
        ToolStripLabel3.Text = "Vertical Lo:"
        ToolStripLabel5.Text = "Hi:"
        ' These two status-bar buttons get Text, not ToolTipText, in the same way as the labels
        ' around them.
        ViewToSelectedToolStripButton.Text = "View"
        SelectToolStripButton.Text = "Select"
        ToolStripLabel7.Text = "Cursor Addr.:"

        '-------- Forms -------------------------------------------------------------------
        dlgGridlines.Text = "Gridlines"
        ' Each dialog's controls are reached through its name and a control field (GroupBox1,
        ' OK_Button and so on). So every dialog named in this section must expose these exact
        ' members, and renaming a control in a designer means changing it here as well.
        dlgGridlines.GroupBox1.Text = "X Axis"
        dlgGridlines.chkGridXAuto.Text = "Auto setting"
        dlgGridlines.chkPrimaryX.Text = "Primary Spacing"
        dlgGridlines.chkSecondaryX.Text = "Secondary Spacing"
        dlgGridlines.GroupBox2.Text = "Y Axis"
        dlgGridlines.chkGridYAuto.Text = "Auto setting"
        dlgGridlines.chkPrimaryY.Text = "Primary Spacing"
        dlgGridlines.chkSecondaryY.Text = "Secondary Spacing"
        dlgGridlines.GroupBox3.Text = "Color"
        dlgGridlines.Label3.Text = "Primary gridline"
        dlgGridlines.Label6.Text = "Secondary gridline"
        dlgGridlines.Label8.Text = "Background"
        dlgGridlines.OK_Button.Text = "OK"
        dlgGridlines.Cancel_Button.Text = "Cancel"
        dlgGridlines.btnDefault.Text = "Default"


        dlgMath.Text = "Waveform Math"
        dlgMath.Label2.Text = "Operate:"
        dlgMath.chkMathSize.Text = "Math Size"
        dlgMath.chkFitAmp.Text = "Fit Amp"
        dlgMath.btnFormMem.Text = "Memory"
        dlgMath.btnFromStd.Text = "Standard"
        dlgMath.OK_Button.Text = "OK"
        dlgMath.Cancel_Button.Text = "Cancel"

        dlgOption.Text = "Options"
        dlgOption.grpAFGInterface.Text = "A.F.G Interface"
        dlgOption.COMRBtn.Text = "COM/USB Port:"
        dlgOption.GPIBRBtn.Text = "GPIB Address::"
        dlgOption.USBRBtn.Text = "USB Descript:"
        dlgOption.OK_Button.Text = "OK"
        dlgOption.Cancel_Button.Text = "Cancel"

        dlgSampleRate.Text = "Initial parameter"
        dlgSampleRate.Label1.Text = "Sample rate:"
        dlgSampleRate.Label2.Text = "Horizontal length:"
        dlgSampleRate.OK_Button.Text = "OK"

        dlgSelectAFG.Text = "Select AFG"
        dlgSelectAFG.Label1.Text = "Select:"
        dlgSelectAFG.dlg_AFG_Select_OK_Btn.Text = "OK"

        dlgSetDUTSampleRate.Text = "Machine Sample Rate"
        dlgSetDUTSampleRate.Label1.Text = "Sample Rate:"
        dlgSetDUTSampleRate.OK_Button.Text = "OK"
        dlgSetDUTSampleRate.Cancel_Button.Text = "Cancel"

        ' Label6 and lblBaudRate both receive "Baud Rate:", so two separate controls on this
        ' dialog carry the same caption.
        dlgWaveformSetting.lblWaveform.Text = "Waveform : "
        dlgWaveformSetting.GroupBox1.Text = "Parameter"
        dlgWaveformSetting.grpDigitalSignal.Text = " Digital Signal Parameter"
        dlgWaveformSetting.Label1.Text = "Point : "
        dlgWaveformSetting.Label5.Text = "Bit Point:"
        dlgWaveformSetting.lblPeriod.Text = "Period(us) :"
        dlgWaveformSetting.Label4.Text = "Bit Period(us):"
        dlgWaveformSetting.lblFreq.Text = "Freq(Hz) :"
        dlgWaveformSetting.Label6.Text = "Baud Rate:"
        dlgWaveformSetting.lblLevel.Text = "Level(Hi) :"
        dlgWaveformSetting.lblBaudRate.Text = "Baud Rate:"
        dlgWaveformSetting.lblParity.Text = "Parity Check:"
        dlgWaveformSetting.lblOffset.Text = "Level(Lo) :"
        dlgWaveformSetting.lblStopBit.Text = "Stop Bit:"
        dlgWaveformSetting.lblCF.Text = "CF :"
        dlgWaveformSetting.lblCycle.Text = "Cycle :"
        dlgWaveformSetting.lblPhase.Text = "Phase(Deg.) :"
        dlgWaveformSetting.Label3.Text = "Bits:"
        dlgWaveformSetting.lblDuty.Text = "Duty Cycle :"
        dlgWaveformSetting.Label2.Text = "Binary Data:"
        dlgWaveformSetting.chkDistribution.Text = "Distribution Visible:"
        dlgWaveformSetting.lblPreview.Text = "Preview :"
        dlgWaveformSetting.btnOK.Text = "OK"
        dlgWaveformSetting.btnCancel.Text = "Cancel"

        ' The progress form holds two mirrored sets of controls, going by these captions. Label10
        ' to Label16 with btnImport, Button1 and btnIMCancel move data from the AFG into a
        ' waveform. Label1 to Label6 with btnSend, btnInterrupt and btnCancel move a waveform to
        ' the AFG.
        frmSendOutProgress.Label11.Text = "From AFG:"
        frmSendOutProgress.Label14.Text = "Start Point:"
        frmSendOutProgress.Label13.Text = "Length:"
        frmSendOutProgress.Label10.Text = "To Wave:"
        frmSendOutProgress.Label12.Text = "Insert Point:"
        frmSendOutProgress.Label16.Text = "Progress:"
        ' Both progress message labels are blanked, so any text left from an earlier transfer
        ' disappears when the language is switched.
        frmSendOutProgress.lblReadProgress.Text = ""
        frmSendOutProgress.btnImport.Text = "Import"
        frmSendOutProgress.Button1.Text = "Interrupt"
        frmSendOutProgress.btnIMCancel.Text = "Cancel"
        frmSendOutProgress.Label5.Text = "From Wave:"
        frmSendOutProgress.Label2.Text = "Start Point:"
        frmSendOutProgress.Label3.Text = "Length:"
        frmSendOutProgress.Label6.Text = "To AFG:"
        frmSendOutProgress.Label4.Text = "Insert Point:"
        frmSendOutProgress.Label1.Text = "Progress:"
        frmSendOutProgress.lblProgressMsg.Text = ""
        frmSendOutProgress.btnSend.Text = "Send"
        frmSendOutProgress.btnInterrupt.Text = "Interrupt"
        frmSendOutProgress.btnCancel.Text = "Cancel"

    End Sub

    Private Sub HarmonicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HarmonicToolStripMenuItem.Click
        ' ShowDialog with Me as owner is modal: this click handler waits until dlgHarmonic closes,
        ' and the DialogResult it returns is discarded.
        dlgHarmonic.ShowDialog(Me)
    End Sub

    Private Sub ExpFreq_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpFreq.TextChanged
        ' An empty box, or text that is not yet a number in the current culture (a lone "." or
        ' "-" while typing), leaves the frequency and period readouts as they were.
        If ExpFreq.Text.ToString = "" Then Exit Sub
        Dim f As Double
        If Not Double.TryParse(ExpFreq.Text.ToString, f) Then Exit Sub
        ' The typed value is scaled by 4096 over the absolute wave length, so the sign of
        ' WaveLength does not matter. Example: f = 1000 and WaveLength = 8192 give 1000 * 0.5 =
        ' 500.
        Dim freq As Double = f * (4096 / Math.Abs(WaveLength))
        ' FormatNumber rounds to two decimals, and its last argument turns on digit grouping, so
        ' 1234.5 shows as 1,234.50 in an English culture.
        MeasFreq.Text = FormatNumber(freq, 2, , , True)
        ' The period is 1000 divided by the computed frequency, so a frequency of 500 gives 2.000,
        ' shown with three decimals and grouped like the frequency.
        MeasPeriod.Text = FormatNumber((1000 / freq), 3, , , True)
    End Sub

    Private Sub ExpAmpVpp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpAmpVpp.TextChanged
        ' All four texts must be non-empty and the amplitude a number, otherwise the low, high and
        ' cursor readouts stay unchanged. This handler runs only when the amplitude box changes,
        ' not when the selection or cursor values change. And evaluates every operand, which costs
        ' nothing here because each one only looks at text.
        If (SelectedYToolStripTextBox.Text.ToString <> "") And _
          (SelectedYStopToolStripTextBox.Text.ToString <> "") And _
          (CursorVerticalValueToolStripLabel.Text.ToString <> "") And _
          IsNumeric(ExpAmpVpp.Text) Then
            Dim hi As Double, lo As Double, c As Double

            ' Double.Parse reads with the current culture and throws FormatException on text that
            ' is not a number. The guard above checks these three texts only for emptiness, not
            ' for being numeric.
            lo = Double.Parse(SelectedYToolStripTextBox.Text.ToString)
            hi = Double.Parse(SelectedYStopToolStripTextBox.Text.ToString)
            c = Double.Parse(CursorVerticalValueToolStripLabel.Text.ToString)

            ' Raw sample values are scaled so that 32767 maps to half the peak-to-peak amplitude.
            ' Example: hi = 32767 with Vpp 10 gives 5.0, and lo = -16384 with Vpp 2 gives -0.5.
            ' ExpAmpVpp.Text is a String that is converted to a number implicitly in this
            ' expression. Results are shown with one decimal.
            MeasLow.Text = FormatNumber(lo / 32767 * (ExpAmpVpp.Text) / 2, 1, , , True)
            MeasHi.Text = FormatNumber(hi / 32767 * (ExpAmpVpp.Text) / 2, 1, , , True)
            ' The cursor readout uses the same scaling as low and high. Example: c = 16384 with
            ' Vpp 4 gives 16384 / 32767 * 4 / 2, about 1.00003, which is shown as 1.0.
            CursorVolt.Text = FormatNumber(c / 32767 * (ExpAmpVpp.Text) / 2, 1, , , True)

        End If
    End Sub

    Private Sub ExpFreq_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ExpFreq.KeyPress
    End Sub

    Private Sub ExpAmpVpp_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ExpAmpVpp.KeyPress
    End Sub



    Private Sub FileMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMenu.Click

    End Sub
End Class
