''' <summary>
''' Edits the grid drawn by ActiveForm1 and shows a live preview. Load copies the program's gridline
''' values (auto, visibility and spacing for X and Y, plus three colors) into the controls and saves
''' them as a snapshot in the o-prefixed fields. Each control change pushes the control values into
''' the program's values, asks ActiveForm1 to redraw, scales its bitmap into picPreview, and then
''' puts the snapshot back. OK pushes the control values for good and writes the non-color ones to
''' My.Settings, while Cancel puts the snapshot back. The snapshot must exist before any preview
''' runs, and the loaded flag makes sure it does.
''' </summary>
Public Class dlgGridlines
    ''' <summary>
    ''' Stays False until Load has filled the controls and taken the snapshot. The change handlers
    ''' check it because Load's own assignments to Checked and Text raise CheckedChanged and
    ''' TextChanged, and those would otherwise render previews from half-filled controls.
    ''' </summary>
    Private loaded As Boolean
    ''' <summary>
    ''' Snapshot of the gridline values as they were when the dialog opened. RestoreGridline copies
    ''' these back after each preview and on Cancel.
    ''' </summary>
    Private oXGridlineAuto As Boolean
    Private oYGridlineAuto As Boolean
    Private oXGridlineVisible As Boolean
    Private oXSubGridlineVisible As Boolean
    Private oYGridlineVisible As Boolean
    Private oYSubGridlineVisible As Boolean
    Private oXGridlineSpacing As Double
    Private oXSubGridlineSpacing As Double
    Private oYGridlineSpacing As Double
    Private oYSubGridlineSpacing As Double
    Private oGridBackgroundColor As Color
    Private oGridPrimaryColor As Color
    Private oGridSecondaryColor As Color

    '******************************************************************
    'SaveToMySetting
    'Behavior:  Save setting in Gridlines dialog box to my setting
    '******************************************************************
    Private Sub SaveToMySetting()
        ' Val reads the leading number in the text, with a period as the decimal separator, and
        ' gives 0 when there is none. So "2.5ms" stores 2.5 and "abc" stores 0, and no range check
        ' is made on the result.
        My.Settings.XGridlineAuto = chkGridXAuto.Checked
        My.Settings.XGridlineSpacing = Val(txtPrimaryX.Text)
        My.Settings.XSubGridlineSpacing = Val(txtSecondaryX.Text)
        My.Settings.XGridlineVisible = chkPrimaryX.Checked
        My.Settings.XSubGridlineVisible = chkSecondaryX.Checked
        My.Settings.YGridlineAuto = chkGridYAuto.Checked
        My.Settings.YGridlineSpacing = Val(txtPrimaryY.Text)
        My.Settings.YSubGridlineSpacing = Val(txtSecondaryY.Text)
        My.Settings.YGridlineVisible = chkPrimaryY.Checked
        My.Settings.YSubGridlineVisible = chkSecondaryY.Checked
    End Sub

    '******************************************************************
    'SaveGridLine
    'Behavior: Save old value, update grid
    '******************************************************************
    Private Sub SaveGridLine()
        ' The snapshot is retaken from the current values before they are overwritten. Every
        ' preview calls RestoreGridline afterwards, so at this point the current values still
        ' equal the ones taken in Load, and the snapshot stays the original across repeated
        ' previews.
        oXGridlineAuto = XGridlineAuto
        oXGridlineVisible = XGridlineVisible
        oXSubGridlineVisible = XSubGridlineVisible
        oXGridlineSpacing = XGridlineSpacing
        oXSubGridlineSpacing = XSubGridlineSpacing
        oYGridlineAuto = YGridlineAuto
        oYGridlineVisible = YGridlineVisible
        oYSubGridlineVisible = YSubGridlineVisible
        oYGridlineSpacing = YGridlineSpacing
        oYSubGridlineSpacing = YSubGridlineSpacing
        oGridBackgroundColor = GridBackgroundColor
        oGridPrimaryColor = GridPrimaryColor
        oGridSecondaryColor = GridSecondaryColor

        ' The colors come from the BackColor of the three swatch labels, which is where
        ' lblPrimaryColor_Click stores the chosen color.
        XGridlineAuto = chkGridXAuto.Checked
        XGridlineSpacing = Val(txtPrimaryX.Text)
        XSubGridlineSpacing = Val(txtSecondaryX.Text)
        XGridlineVisible = chkPrimaryX.Checked
        XSubGridlineVisible = chkSecondaryX.Checked
        YGridlineAuto = chkGridYAuto.Checked
        YGridlineSpacing = Val(txtPrimaryY.Text)
        YSubGridlineSpacing = Val(txtSecondaryY.Text)
        YGridlineVisible = chkPrimaryY.Checked
        YSubGridlineVisible = chkSecondaryY.Checked
        GridBackgroundColor = lblBackgroundColor.BackColor
        GridPrimaryColor = lblPrimaryColor.BackColor
        GridSecondaryColor = lblSecondaryColor.BackColor
    End Sub
    '******************************************************************
    'RestoreGridline
    'Behavior:  Restore gridline in arbwaveform if cancel button is pressed
    '******************************************************************
    Private Sub RestoreGridline()
        ' Undoes SaveGridLine. Values pushed for a preview never outlast that preview, so on
        ' Cancel this returns everything to how it was when the dialog opened.
        XGridlineAuto = oXGridlineAuto
        XGridlineVisible = oXGridlineVisible
        XSubGridlineVisible = oXSubGridlineVisible
        XGridlineSpacing = oXGridlineSpacing
        XSubGridlineSpacing = oXSubGridlineSpacing
        YGridlineAuto = oYGridlineAuto
        YGridlineVisible = oYGridlineVisible
        YSubGridlineVisible = oYSubGridlineVisible
        YGridlineSpacing = oYGridlineSpacing
        YSubGridlineSpacing = oYSubGridlineSpacing
        GridBackgroundColor = oGridBackgroundColor
        GridPrimaryColor = oGridPrimaryColor
        GridSecondaryColor = oGridSecondaryColor
    End Sub

    '******************************************************************
    'OK_Button_Click
    'Buttons in My setting box
    'Behavior:  Save setting in Gridlines dialog box to arbwaveform and mysetting
    '******************************************************************
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' SaveGridLine has to run before the dialog closes so the control values become current.
        ' It also retakes the snapshot, but RestoreGridline is not called after OK.
        SaveGridLine()
        SaveToMySetting()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    '******************************************************************
    'Cancel_Button_Click
    'Buttons in My setting box
    'Behavior:  close box if cancel button is pressed and restore previous setting
    '******************************************************************
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Previews have already restored the values themselves, so this only matters if a preview
        ' was interrupted. The net effect is that the gridline values stay as they were when the
        ' dialog opened.
        RestoreGridline()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgGridlines_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        chkGridXAuto.Checked = XGridlineAuto
        chkPrimaryX.Checked = XGridlineVisible
        chkSecondaryX.Checked = XSubGridlineVisible
        ' Invariant culture writes a period as the decimal separator, which is what Val expects
        ' when the text is read back. This way 0.5 round-trips as 0.5 on any locale.
        txtPrimaryX.Text = XGridlineSpacing.ToString(Globalization.CultureInfo.InvariantCulture)
        txtSecondaryX.Text = XSubGridlineSpacing.ToString(Globalization.CultureInfo.InvariantCulture)
        chkGridYAuto.Checked = YGridlineAuto
        chkPrimaryY.Checked = YGridlineVisible
        chkSecondaryY.Checked = YSubGridlineVisible
        txtPrimaryY.Text = YGridlineSpacing.ToString(Globalization.CultureInfo.InvariantCulture)
        txtSecondaryY.Text = YSubGridlineSpacing.ToString(Globalization.CultureInfo.InvariantCulture)
        lblPrimaryColor.BackColor = GridPrimaryColor
        lblSecondaryColor.BackColor = GridSecondaryColor
        lblBackgroundColor.BackColor = GridBackgroundColor
        ' The snapshot is taken after the controls are filled and before loaded is set, so the
        ' first preview already has something to restore.
        oXGridlineAuto = XGridlineAuto
        oXGridlineVisible = XGridlineVisible
        oXSubGridlineVisible = XSubGridlineVisible
        oXGridlineSpacing = XGridlineSpacing
        oXSubGridlineSpacing = XSubGridlineSpacing
        oYGridlineAuto = YGridlineAuto
        oYGridlineVisible = YGridlineVisible
        oYSubGridlineVisible = YSubGridlineVisible
        oYGridlineSpacing = YGridlineSpacing
        oYSubGridlineSpacing = YSubGridlineSpacing
        oGridBackgroundColor = GridBackgroundColor
        oGridPrimaryColor = GridPrimaryColor
        oGridSecondaryColor = GridSecondaryColor
        ' Set last so that previews start only after all controls and the snapshot are in place.
        loaded = True
    End Sub


    Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
        ' The settings are reset first so the controls below show the default values. The
        ' program's gridline values change only if OK is pressed.
        My.Settings.Reset()
        lblBackgroundColor.BackColor = My.Settings.BackgroundColor
        lblSecondaryColor.BackColor = My.Settings.SecondaryColor
        lblPrimaryColor.BackColor = My.Settings.PrimaryColor
        chkGridXAuto.Checked = My.Settings.XGridlineAuto
        chkPrimaryX.Checked = My.Settings.XGridlineVisible
        chkSecondaryX.Checked = My.Settings.XSubGridlineVisible
        txtPrimaryX.Text = My.Settings.XGridlineSpacing.ToString(Globalization.CultureInfo.InvariantCulture)
        txtSecondaryX.Text = My.Settings.XSubGridlineSpacing.ToString(Globalization.CultureInfo.InvariantCulture)

        chkGridYAuto.Checked = My.Settings.YGridlineAuto
        chkPrimaryY.Checked = My.Settings.YGridlineVisible
        chkSecondaryY.Checked = My.Settings.YSubGridlineVisible
        txtPrimaryY.Text = My.Settings.YGridlineSpacing.ToString(Globalization.CultureInfo.InvariantCulture)
        txtSecondaryY.Text = My.Settings.YSubGridlineSpacing.ToString(Globalization.CultureInfo.InvariantCulture)
        ' Once loaded is set, the control assignments above have already raised their change
        ' handlers. The three color labels have no such handler, though, so this final preview is
        ' what shows the default colors.
        If loaded Then
            DrawPreView()
        End If

    End Sub
    Private Sub DrawPreView()
        ' Renders through ActiveForm1 with the control values in effect, then copies its bitmap
        ' scaled to the preview box. Finally it restores the snapshot so nothing stays changed
        ' until OK.
        SaveGridLine()
        ActiveForm1.DrawGraphic()
        ' The selection is drawn only when its end lies to the right of its start, so an empty or
        ' reversed selection is skipped.
        If ActiveForm1.SelectEndX - ActiveForm1.SelectStartX > 0 Then
            ActiveForm1.DrawSelection(ActiveForm1.MP.MyGraphic, ActiveForm1.MP.CXtoPix(ActiveForm1.SelectStartX), ActiveForm1.MP.CYtoPix(ActiveForm1.SelectStartY), ActiveForm1.MP.CXtoPix(ActiveForm1.SelectEndX), ActiveForm1.MP.CYtoPix(ActiveForm1.SelectEndY))

        End If
        ' A Graphics from CreateGraphics shows the image at once but does not keep it. When the
        ' box repaints, picPreview_Paint draws the same image again.
        Dim g As Graphics = picPreview.CreateGraphics()
        g.DrawImage(ActiveForm1.MP.Mybmp, 0, 0, picPreview.Width, picPreview.Height)
        RestoreGridline()
    End Sub

    ''' <summary>
    ''' One handler serves all six check boxes. Any toggle re-renders the preview once Load has
    ''' finished.
    ''' </summary>
    Private Sub chkGridXAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGridXAuto.CheckedChanged, chkSecondaryX.CheckedChanged, chkSecondaryY.CheckedChanged, chkPrimaryY.CheckedChanged, chkGridYAuto.CheckedChanged, chkPrimaryX.CheckedChanged
        If loaded Then
            DrawPreView()
        End If
    End Sub

    Private Sub dlgGridlines_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    Private Sub picPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picPreview.Paint
        ' Renders the same way as DrawPreView but draws on the Paint event's Graphics. The values
        ' can be restored before drawing because the bitmap is already rendered by then.
        SaveGridLine()
        ActiveForm1.DrawGraphic()
        If ActiveForm1.SelectEndX - ActiveForm1.SelectStartX > 0 Then
            ActiveForm1.DrawSelection(ActiveForm1.MP.MyGraphic, ActiveForm1.MP.CXtoPix(ActiveForm1.SelectStartX), ActiveForm1.MP.CYtoPix(ActiveForm1.SelectStartY), ActiveForm1.MP.CXtoPix(ActiveForm1.SelectEndX), ActiveForm1.MP.CYtoPix(ActiveForm1.SelectEndY))
        End If
        RestoreGridline()
        e.Graphics.DrawImage(ActiveForm1.MP.Mybmp, 0, 0, picPreview.Width, picPreview.Height)
    End Sub

    ''' <summary>
    ''' One handler serves the four spacing boxes, so each keystroke re-renders. Partial text such
    ''' as "1." is read by Val as 1 for that preview.
    ''' </summary>
    Private Sub txtPrimaryX_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrimaryX.TextChanged, txtSecondaryY.TextChanged, txtSecondaryX.TextChanged, txtPrimaryY.TextChanged
        If loaded Then
            DrawPreView()
        End If

    End Sub

    ''' <summary>
    ''' One handler serves the three swatch labels, and sender tells which label to recolor.
    ''' Choosing Cancel in the color dialog leaves that label and the preview unchanged.
    ''' </summary>
    Private Sub lblPrimaryColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPrimaryColor.Click, lblSecondaryColor.Click, lblBackgroundColor.Click

        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DirectCast(sender, Label).BackColor = ColorDialog1.Color
            If loaded Then
                DrawPreView()
            End If
        End If

    End Sub

    Private Sub picPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPreview.Click

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
