' Validates and formats cell edits in the sequence grid flexSPAR, and saves flexSPAR and flexCPAR
' to tab-separated text files or loads them back. The ValidateEdit handler works column by column.
' It clamps step times and frequencies, resets combo entries that are not in the column's list,
' and checks AC and DC voltage entries against limits picked from the range combo and ModelName;
' the mode combo decides how AC and DC combine. When an entry is out of bounds the handler usually
' rewrites the editor text instead of cancelling, so the grid commits the corrected value. The
' owner-draw handler and the numeric controls' handler share one display rule: two decimals below
' 100, one decimal at or above.
Imports C1.Win.C1FlexGrid

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    ' SPAR sequence grid  
    Private Sub flexSPAR_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles flexSPAR.ValidateEdit
        ' Cap min. to 40Hz in AC mode and 1Hz in ACDC-INT mode
        Dim isep_freq_now As Double
        ' Every mode other than ACDC-INT, including AC-INT and DC-INT, gets the 40 Hz floor,
        ' because the Else branch covers all other combo texts.
        If cmbModeSeq.Text = "ACDC-INT" Then isep_freq_now = 1 Else isep_freq_now = 40

        ' User validation of the cell
        With flexSPAR
            Dim aps_acv_val As Double
            Dim aps_dcv_val As Double

            Dim isep_max As Double
            Dim isep_min As Double
            Dim isep_max_rec As Double

            ' Dispatches on the current column's name, and columns not listed pass through
            ' unchanged. Corrections write .Editor.Text and leave e.Cancel False, so the grid
            ' commits the corrected text. Setting e.Cancel to True keeps the editor open with the
            ' rejected text. The step-time parse failure does this, and so do unparsable frequency
            ' or voltage entries.
            Select Case .Cols(.Col).Name
                Case "stp_Step_time"
                    Try
                        ' Decimal.Parse throws on non-numeric text, and the Catch below cancels
                        ' the edit. For example, 0 is raised to 0.0001 and 1500 is lowered to
                        ' 999.9999.
                        Dim txt As Decimal = Decimal.Parse(.Editor.Text)
                        If txt <= 999.9999 And txt >= 0.0001 Then
                            e.Cancel = False
                        ElseIf txt < 0.0001 Then
                            .Editor.Text = Val(0.0001).ToString
                            e.Cancel = False
                        ElseIf txt > 999.9999 Then
                            .Editor.Text = Val(999.9999).ToString
                            e.Cancel = False
                        End If
                    Catch
                        e.Cancel = True
                    End Try
                Case "aps_acvbehavior", "aps_dcvbehavior", "aps_freqbehavior", "stp_term_settings"
                    ' The column is looked up by its own name, which is the current column. Its
                    ' combo list is split on "|" so the typed text can be compared entry by entry.
                    Dim comboList As String = .Cols(.Cols(.Col).Name).ComboList
                    Dim comboarray() As String = Split(comboList, "|")
                    Try
                        Dim GridText As String = .Editor.Text
                        For Each str As String In comboarray
                            ' The comparison is exact and case-sensitive. A matching entry leaves
                            ' the editor text untouched.
                            If str.Equals(GridText) Then
                                Exit Sub
                            End If
                        Next
                    Catch
                        .Editor.Text = comboarray(1)
                    End Try
                    ' Reached only when no entry matched. The editor text is replaced by the
                    ' element at index 1 of the split list, so any free text becomes that fixed
                    ' entry.
                    .Editor.Text = comboarray(1)

                Case "aps_freq"
                    ' Values below 100 Hz are allowed down to the mode's minimum
                    Dim txt As Double
                    ' Non-numeric frequency text cancels the edit and leaves the editor open.
                    If Not Double.TryParse(.Editor.Text.ToString, txt) Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    Try
                        ' Both comparisons are strict. A value exactly equal to the floor (40, or
                        ' 1 in ACDC-INT) falls through, but neither correction below applies to
                        ' it, so it is accepted as typed.
                        If txt > isep_freq_now And txt < 999.9 Then                                 ' default limit is 999.9 Hz
                            Exit Sub
                        End If
                    Catch
                        If txt < isep_freq_now Then
                            .Editor.Text = isep_freq_now.ToString
                        ElseIf txt > 999.9 Then
                            .Editor.Text = 999.9
                        End If
                    End Try
                    ' Example: 25 typed in AC mode becomes "40", while 25 in ACDC-INT exits above
                    ' unchanged. 1200 typed becomes 999.9 in either mode.
                    If txt < isep_freq_now Then                                                 ' min limit is 40 Hz, 1 Hz for ACDC-INT
                        .Editor.Text = isep_freq_now.ToString
                    ElseIf txt > 999.9 Then                                                     ' max limit is 999.9 Hz
                        .Editor.Text = 999.9
                    End If

                Case "aps_wave"
                    Dim comboList As String = .Cols(.Cols(.Col).Name).ComboList
                    ' Four limit sets apply. With the LO range, a model name containing DALVIREN-2
                    ' gets ±250 with 175 recommended, and other models get ±285 with 200. The HI
                    ' branch gives ±500/350 or ±570/400. InStr with CompareMethod.Binary makes the
                    ' model match case-sensitive.
                    If cmbRangeSeq.Text = "(LO) 100" Then
                        If InStr(ModelName, "DALVIREN-2", CompareMethod.Binary) > 0 Then
                            isep_min = -250
                            isep_max = 250
                            isep_max_rec = 175
                        Else                                                        ' Model no. 351
                            isep_min = -285
                            isep_max = 285
                            isep_max_rec = 200
                        End If

                    Else       ' (HI) 500V
                        If InStr(ModelName, "DALVIREN-2", CompareMethod.Binary) > 0 Then
                            isep_min = -500
                            isep_max = 500
                            isep_max_rec = 350
                        Else                                                        ' Model no. 351
                            isep_min = -570
                            isep_max = 570
                            isep_max_rec = 400
                        End If
                    End If
                    Dim comboarray() As String = Split(comboList, "|")
                    Try
                        Dim GridText As String = .Editor.Text               ' fix for special characters extra white spaces etc.
                        For Each str As String In comboarray
                            ' A valid wave choice in the ACDC-INT or AC-INT mode re-checks the
                            ' row's stored voltages against the newly chosen wave. Any other mode
                            ' accepts the choice directly.
                            If str.Equals(GridText) Then                    ' Check if the selected string is in the list
                                Select Case cmbModeSeq.Text
                                    Case "ACDC-INT"
                                        Dim isep_acv_eq As Double
                                        Dim isep_max1 As Double
                                        Dim isep_min1 As Double
                                        Try
                                            aps_acv_val = .Item(e.Row, "aps_acv")
                                            aps_dcv_val = .Item(e.Row, "aps_dcv")
                                            Dim comboList_aps_wave As String = .Cols("aps_wave").ComboList
                                            Dim comboarray_aps_wave() As String = Split(comboList_aps_wave, "|")
                                            ' The position of the chosen entry in the wave list
                                            ' selects the factor from fCFWaveform. Entries
                                            ' containing "[Vpp]" ignore that factor and use a
                                            ' fixed 0.5 instead.
                                            Dim index As Integer = Array.IndexOf(comboarray_aps_wave, GridText)
                                            Dim frmlt As Double = fCFWaveform(index)
                                            Dim contains_substring As Boolean = GridText.Contains("[Vpp]")
                                            ' Calculated rms equivalent
                                            If contains_substring Then
                                                isep_acv_eq = aps_acv_val * 0.5
                                            Else
                                                isep_acv_eq = aps_acv_val * frmlt
                                            End If
                                            ' Example with the LO range and a DALVIREN-2 model: a
                                            ' [Vpp] wave with stored ACV 400 gives an equivalent
                                            ' of 200, and DCV 100 then makes the maximum 300. That
                                            ' exceeds 250, so both voltage cells of the row are
                                            ' zeroed.
                                            isep_max1 = isep_acv_eq + aps_dcv_val                            ' aps_dcv_val can be +ve or -ve 
                                            isep_min1 = -isep_acv_eq + aps_dcv_val

                                            ' Overflow zeros the row's voltage cells rather than
                                            ' refusing the wave, and Exit Sub then keeps the new
                                            ' wave selection.
                                            If isep_max1 > isep_max Or isep_min1 < isep_min Then
                                                .Item(e.Row, "aps_acv") = 0
                                                .Item(e.Row, "aps_dcv") = 0
                                            End If
                                            Exit Sub                                                        ' Click on the cell with no change to same value to redraw the combo box with 175 or 200
                                        Catch
                                            Exit Sub                                                        ' Click on the cell with no change to same value to redraw the combo box with 175 or 200
                                        End Try

                                    Case "AC-INT"
                                        Dim isep_acv_eq As Double
                                        Dim isep_max1 As Double
                                        Dim isep_min1 As Double
                                        Try
                                            aps_acv_val = .Item(e.Row, "aps_acv")
                                            Dim comboList_aps_wave As String = .Cols("aps_wave").ComboList
                                            Dim comboarray_aps_wave() As String = Split(comboList_aps_wave, "|")
                                            Dim index As Integer = Array.IndexOf(comboarray_aps_wave, GridText)
                                            Dim frmlt As Double = fCFWaveform(index)
                                            Dim contains_substring As Boolean = GridText.Contains("[Vpp]")
                                            If contains_substring Then
                                                isep_acv_eq = aps_acv_val * 0.5
                                            Else
                                                isep_acv_eq = aps_acv_val * frmlt
                                            End If
                                            ' AC-INT has no DC part, so the bounds are symmetric
                                            ' around zero and only the ACV cell is zeroed on
                                            ' overflow.
                                            isep_max1 = isep_acv_eq
                                            isep_min1 = -isep_acv_eq

                                            If isep_max1 > isep_max Or isep_min1 < isep_min Then
                                                .Item(e.Row, "aps_acv") = 0
                                            End If
                                            Exit Sub                                                        ' Click on the cell with no change to same value to redraw the combo box with 175 or 200
                                        Catch
                                            Exit Sub                                                        ' Click on the cell with no change to same value to redraw the combo box with 175 or 200
                                        End Try

                                    Case Else                                                               ' Neither ACDC-INT and AC-INT Mode no-Internal DC mode
                                        Exit Sub
                                End Select
                            End If
                        Next
                    Catch
                        .Editor.Text = comboarray(1)
                    End Try
                    ' Reached when the typed wave text matches no list entry. The editor falls
                    ' back to the element at index 1, just as for the other combo columns.
                    .Editor.Text = comboarray(1)

                Case "aps_acv", "aps_dcv"
                    Dim GridText As Double
                    ' Non-numeric voltage text cancels the edit and leaves the editor open.
                    If Not Double.TryParse(.Editor.Text.ToString, GridText) Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' These are the same four limit sets as for the wave column, chosen again
                    ' because both columns validate independently.
                    If cmbRangeSeq.Text = "(LO) 100" Then
                        If InStr(ModelName, "DALVIREN-2", CompareMethod.Binary) > 0 Then
                            isep_min = -250
                            isep_max = 250
                            isep_max_rec = 175
                        Else                                                        ' Model no. 351
                            isep_min = -285
                            isep_max = 285
                            isep_max_rec = 200
                        End If
                    Else       ' (HI) 500V
                        If InStr(ModelName, "DALVIREN-2", CompareMethod.Binary) > 0 Then
                            isep_min = -500
                            isep_max = 500
                            isep_max_rec = 350
                        Else                                                        ' Model no. 351
                            isep_min = -570
                            isep_max = 570
                            isep_max_rec = 400
                        End If

                    End If
                    Select Case cmbModeSeq.Text
                        Case "ACDC-INT"
                            Dim aps_acv_eq As Double
                            Dim isep_max1 As Double
                            Dim isep_min1 As Double
                            Dim aps_acv_rec As Double
                            Dim aps_dcv_rec As Double
                            ' If reading the row's cells, the wave lookup or the factor throws,
                            ' the empty Catch leaves the edit as typed.
                            Try
                                aps_acv_val = .Item(e.Row, "aps_acv")
                                aps_dcv_val = .Item(e.Row, "aps_dcv")
                                Dim comboList_aps_wave As String = .Cols("aps_wave").ComboList
                                Dim comboarray_aps_wave() As String = Split(comboList_aps_wave, "|")
                                ' The factor comes from the wave stored in the row, not from an
                                ' editor, because the wave column is not the one being edited
                                ' here.
                                Dim index As Integer = Array.IndexOf(comboarray_aps_wave, (.Item(e.Row, "aps_wave")).ToString)
                                Dim frmlt As Double = fCFWaveform(index)
                                Dim contains_substring As Boolean = (.Item(e.Row, "aps_wave")).ToString.Contains("[Vpp]")
                                If contains_substring Then
                                    ' Column 2 is taken as the ACV column. The typed value stands
                                    ' in for whichever of the two voltages is being edited, and
                                    ' the other one is read from the row. IIf evaluates both of
                                    ' its branches before choosing.
                                    aps_acv_eq = IIf(e.Col = 2, GridText * 0.5, aps_acv_val * 0.5)
                                Else
                                    aps_acv_eq = IIf(e.Col = 2, GridText * frmlt, aps_acv_val * frmlt)
                                End If
                                isep_max1 = aps_acv_eq + IIf(e.Col = 2, aps_dcv_val, GridText)
                                isep_min1 = -aps_acv_eq + IIf(e.Col = 2, aps_dcv_val, GridText)
                                If e.Col = 2 Then                                                   ' Entered by user is ACV

                                    If aps_dcv_val > 0 Then
                                        ' The recommended ACV is the room left between the DC
                                        ' offset and the nearer limit. Example: HI range, other
                                        ' model (±570), DCV 100, [Vpp] wave gives (570 − 100) × 2
                                        ' = 940. That yields an equivalent of 470 and a maximum of
                                        ' exactly 570.
                                        aps_acv_rec = IIf(contains_substring, (isep_max - aps_dcv_val) * 2, (isep_max - aps_dcv_val) / frmlt)
                                    Else
                                        aps_acv_rec = IIf(contains_substring, -(isep_min - aps_dcv_val) * 2, -(isep_min - aps_dcv_val) / frmlt)
                                    End If
                                    If isep_max1 > isep_max Or isep_min1 < isep_min Then
                                        If GridText < 0 Then
                                            .Editor.Text = 0
                                        ElseIf contains_substring Then
                                            .Editor.Text = aps_acv_rec
                                        Else
                                            ' Non-[Vpp] waves are additionally capped at
                                            ' isep_max_rec, while [Vpp] waves take the full
                                            ' computed room.
                                            .Editor.Text = IIf(aps_acv_rec > isep_max_rec, isep_max_rec, aps_acv_rec)
                                        End If
                                    Else
                                        If GridText < 0 Then                                        ' To avoid -0 on click on cell
                                            .Editor.Text = 0
                                        Else
                                            e.Cancel = False
                                        End If
                                    End If
                                Else                                                                ' Entered by user is DCV
                                    ' The sign of the typed DCV picks which limit it is pushed
                                    ' against. Example: LO range, DALVIREN-2 model, stored [Vpp]
                                    ' ACV 300 (equivalent 150). Typing 150 gives a maximum of 300,
                                    ' so the entry becomes 250 − 150 = 100. Typing −150 becomes
                                    ' −250 + 150 = −100.
                                    If GridText > 0 Then
                                        aps_dcv_rec = isep_max - aps_acv_eq
                                    Else
                                        aps_dcv_rec = isep_min + aps_acv_eq
                                    End If
                                    ' Fix truncates toward zero to one decimal, so the result
                                    ' never moves outward past the limit. For example, 99.97
                                    ' becomes 99.9 and −99.97 becomes −99.9.
                                    aps_dcv_rec = Fix(aps_dcv_rec * 10) / 10
                                    If isep_max1 > isep_max Or isep_min1 < isep_min Then
                                        .Editor.Text = aps_dcv_rec
                                    Else
                                        e.Cancel = False
                                    End If
                                End If
                            Catch
                            End Try
                        Case "AC-INT"                                   ' isep_max is control upper and lower limit. isep_max_rec is upper limit recomended for generation
                            Dim aps_acv_eq As Double
                            Dim isep_max1 As Double
                            Dim isep_min1 As Double
                            Try
                                aps_acv_val = .Item(e.Row, "aps_acv")
                                Dim comboList_aps_wave As String = .Cols("aps_wave").ComboList
                                Dim comboarray_aps_wave() As String = Split(comboList_aps_wave, "|")
                                Dim index As Integer = Array.IndexOf(comboarray_aps_wave, (.Item(e.Row, "aps_wave")).ToString)
                                Dim frmlt As Double = fCFWaveform(index)
                                Dim contains_substring As Boolean = (.Item(e.Row, "aps_wave")).ToString.Contains("[Vpp]")
                                If contains_substring Then
                                    ' In AC-INT the typed value is always scaled as the AC
                                    ' amplitude, using the row's stored wave.
                                    aps_acv_eq = GridText * 0.5
                                Else
                                    aps_acv_eq = GridText * frmlt
                                End If
                                ' The 0.99 margin rejects values that would land just under the
                                ' limit. Example: LO range, DALVIREN-2 model, [Vpp] wave, 500
                                ' typed gives an equivalent of 250 and a maximum of 250.99. That
                                ' is over 250, so 250 is written.
                                isep_max1 = aps_acv_eq + 0.99            ' Offset of 0.99
                                isep_min1 = -aps_acv_eq - 0.99
                                If isep_max1 > isep_max Or isep_min1 < isep_min Then
                                    If GridText < 0 Then
                                        .Editor.Text = 0
                                    ElseIf contains_substring Then
                                        .Editor.Text = isep_max
                                    Else
                                        ' For non-[Vpp] waves the largest allowed amplitude is
                                        ' isep_max divided by the factor, capped at isep_max_rec.
                                        .Editor.Text = IIf(isep_max / frmlt > isep_max_rec, isep_max_rec, isep_max / frmlt)
                                    End If
                                Else
                                    e.Cancel = False
                                End If
                            Catch
                            End Try
                        Case "DC-INT"
                            Try
                                ' DC-INT clamps the typed value straight into the limit range. For
                                ' example, 600 typed with the HI range on a non-DALVIREN-2 model
                                ' becomes 570.
                                If GridText > isep_max Then
                                    .Editor.Text = isep_max
                                ElseIf GridText < isep_min Then
                                    .Editor.Text = isep_min
                                Else
                                    e.Cancel = False
                                End If
                            Catch
                            End Try
                    End Select
            End Select
        End With
    End Sub


    ' Formats the frequency column of the sequence grid
    Private Sub flexSPAR_OwnerDrawCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles flexSPAR.OwnerDrawCell
        With flexSPAR
            Select Case .Cols(e.Col).Name
                Case "aps_freq"                                                     ' Frequency to 2 decimal places when less than 100
                    Dim Gridfreq As Double
                    Try
                        ' An empty or non-numeric cell throws on conversion to Double, and the
                        ' empty Catch leaves the grid's default text.
                        Gridfreq = .Item(e.Row, e.Col)
                        If Gridfreq < 100 Then
                            ' "#.#0" gives two decimals, and the # before the point drops a
                            ' leading zero. So 50.5 shows "50.50" and 0.5 shows ".50", while
                            ' 120.25 takes the other branch and shows "120.3".
                            e.Text = String.Format("{0:#.#0}", Gridfreq)
                        Else
                            e.Text = String.Format("{0:#.0}", Gridfreq)
                        End If
                    Catch
                    End Try
            End Select
        End With
    End Sub
    ''' <summary>
    ''' sender is typed Object, so Value and FormatMode are resolved at run time. Every control
    ''' listed in Handles must expose both members. Example: 45.678 shows as 45.68, and 150.25 shows
    ''' one decimal.
    ''' </summary>
    Private Sub Init_Freq_sim_ValueChanged(ByVal sender As Object, e As System.EventArgs) Handles rangeOutputSetFrq.ValueChanged, rangeFreqHigh.ValueChanged, rangeFreqLow.ValueChanged, Abnorm_Freq_sim.ValueChanged, Norm1_Freq_sim.ValueChanged, Init_Freq_sim.ValueChanged
        ' Numeric value format changed to display upto 2 decimal places for values less than 100
        If sender.Value < 100 Then
            sender.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Else
            sender.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(1)
        End If
    End Sub

    Private Sub Button_SPAR_To_CSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_SPAR_To_CSV.Click
        ' Displays a SaveFileDialog so the user can save the s parameter grid
        Dim saveFileDialog1 As New SaveFileDialog()
        ' The dialog has a single filter entry, so FilterIndex is 1 whenever OK is pressed.
        saveFileDialog1.Filter = "DALVIREN s paramaters TAB as seperator (*.TXT)|*.TXT"
        ' GetDirectoryName drops the last segment of the Personal folder path, so "\Documents\DALVIREN"
        ' is appended to its parent.
        saveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) + "\Documents\DALVIREN"
        ' The wait cursor is set before the dialog opens and reset after it whether or not a file
        ' was chosen.
        Cursor.Current = Cursors.WaitCursor
        If saveFileDialog1.ShowDialog() = DialogResult.OK AndAlso saveFileDialog1.FilterIndex = 1 Then
            ' DoEvents lets the form repaint where the dialog was before SaveGrid runs.
            Application.DoEvents()
            Dim fileName As String = saveFileDialog1.FileName
            ' IncludeFixedCells writes the header row and column too, so a later LoadGrid with the
            ' same flag restores them in place.
            flexSPAR.SaveGrid(fileName, FileFormatEnum.TextTab, FileFlags.IncludeFixedCells)
        End If
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub Button_CPAR_To_CSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CPAR_To_CSV.Click
        ' Displays a SaveFileDialog so the user can save the c parameter grid
        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.Filter = "DALVIREN c paramaters TAB as seperator (*.TXT)|*.TXT"
        ' The same folder rule applies here: the parent of the Personal folder with
        ' "\Documents\DALVIREN" appended.
        saveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) + "\Documents\DALVIREN"
        Cursor.Current = Cursors.WaitCursor
        If saveFileDialog1.ShowDialog() = DialogResult.OK AndAlso saveFileDialog1.FilterIndex = 1 Then
            Application.DoEvents()
            Dim fileName As String = saveFileDialog1.FileName
            flexCPAR.SaveGrid(fileName, FileFormatEnum.TextTab, FileFlags.IncludeFixedCells)
        End If
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub Button_CSV_To_SPAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CSV_To_SPAR.Click
        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.Filter = "DALVIREN s paramaters TAB as seperator (*.TXT)|*.TXT"
        openFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) + "\Documents\DALVIREN"
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Unlike the save handlers, the wait cursor appears only after OK is pressed.
            Cursor.Current = Cursors.WaitCursor

            If openFileDialog1.FilterIndex = 1 Then
                Application.DoEvents()
                Dim fileName As String = openFileDialog1.FileName
                Try
                    ' Loads with the same format and flag used for saving, so files written by the
                    ' save button round-trip. Load errors are shown in a message box instead of
                    ' propagating.
                    flexSPAR.LoadGrid(fileName, FileFormatEnum.TextTab, FileFlags.IncludeFixedCells)

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ' filePath is set to the chosen name whether or not the load succeeded.
                filePath = fileName
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub
    Private Sub Button_CSV_To_CPAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_CSV_To_CPAR.Click
        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.Filter = "DALVIREN c paramaters TAB as seperator (*.TXT)|*.TXT"
        openFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) + "\Documents\DALVIREN"
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor

            If openFileDialog1.FilterIndex = 1 Then
                Application.DoEvents()
                Dim fileName As String = openFileDialog1.FileName
                Try
                    ' Mirrors the s-parameter load for flexCPAR, with the same format, flag and
                    ' error message box.
                    flexCPAR.LoadGrid(fileName, FileFormatEnum.TextTab, FileFlags.IncludeFixedCells)

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ' filePath is shared with the s-parameter load, so it holds whichever grid file
                ' was opened last.
                filePath = fileName
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

End Class
