' Handles keyboard input for the two sequence grids on the main form, flexSPAR and flexCPAR. In
' flexSPAR, Ctrl+C or Ctrl+Insert copies the selected rows as tab-separated text, and Ctrl+V or
' Shift+Insert pastes such text back row by row. The paste clamps numbers to ranges and checks
' list values against each column's ComboList. Its limits depend on the mode and range combo boxes
' and on the model name in frmVISAConn, all read at the moment of pasting. Both grids send Delete,
' Insert and F1 to F7 to shared Seq routines, use Space to cycle a list cell, and use Tab to hand
' focus to the other grid; leaving flexCPAR returns focus to flexSPAR.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Convert
Imports NationalInstruments.UI
Imports NationalInstruments.UI.WindowsForms
Imports NationalInstruments.Visa
Imports System.Drawing.Printing


Imports Ivi
Imports Ivi.Visa

Imports System.IO.Ports


Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

#Region "Declare Variables"
    ' Declare variables

    ' __________________________________
    ' Added 201215

#End Region

    ''' <summary>
    ''' Copy and paste are handled first, as two independent If blocks. Then every key, including
    ''' the ones just used for copy or paste, reaches the Select Case dispatch at the end, unless
    ''' the paste size check exits early.
    ''' </summary>
    Private Sub flexSPAR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexSPAR.KeyDown
        ' -----------------------------------------------------------------------------------
        If e.Control And e.KeyCode = Keys.C Or e.Control And e.KeyCode = Keys.Insert Then
            Dim iRow As Integer
            Dim iCol As Integer

            Dim lRow As Long
            Dim lSRow As Long
            Dim lSCol As Long

            Dim lERow As Long
            Dim lECol As Long

            ' _string to record the characters. 
            Dim sInsBuffer As String
            'Handles Row Selection
            lRow = flexSPAR.Row
            lECol = Math.Abs(flexSPAR.Row - flexSPAR.RowSel)
            lERow = flexSPAR.RowSel

            ' Row and RowSel can come in either order depending on which way the user dragged, so
            ' the smaller becomes the start row and the larger the end row; a selection from row 5
            ' up to row 2 copies rows 2 to 5.
            If lERow >= lRow Then
                lSRow = lRow
                lERow = lERow
            Else
                lSRow = lERow
                lERow = lRow
            End If

            ' _the string to record the characters. 
            sInsBuffer = ""

            ' _transferring starts from [1,1] to [last row, column]. 
            For iRow = lSRow To lERow
                ' _loop for rows. 
                For iCol = 1 To flexSPAR.Cols.Count - 1
                    ' _loop for columns. 
                    sInsBuffer = sInsBuffer & IIf(IsDBNull(flexSPAR.Item(iRow, iCol)), "", flexSPAR.Item(iRow, iCol)) & Convert.ToChar(9)
                    ' _tab the cell. 
                Next iCol
                ' Every cell, the last of the row included, is followed by a tab, and DBNull cells
                ' become empty text. Column 0 is never copied, so clipboard field k holds grid
                ' column k + 1, the layout the paste branch reads by index.
                sInsBuffer = sInsBuffer & vbNewLine
                ' _enter the record to the end of cells. 
            Next iRow

            ' The row loop runs at least once and each row adds a line break, so the text passed
            ' to SetText is never empty.
            Clipboard.SetText(sInsBuffer)

            ' Re-Index fflex
            Call ReIdxFlex()
        End If

        ' Paste writes into consecutive rows starting at the upper end of the selection and
        ' expects one clipboard line per selected row.
        If e.Control And e.KeyCode = Keys.V Or e.Shift And e.KeyCode = Keys.Insert Then
            Dim iRow As Long
            Dim lSRow As Long
            Dim lSCol As Long

            Dim lERow As Long
            Dim lERows As Long
            Dim lECol As Long

            Dim sInsData As IDataObject
            Dim sData As String
            Dim sRowData() As String
            Dim sColData() As String

            Dim RowCount As Integer

            'Handles row selection
            iRow = flexSPAR.Row
            ' lERows counts the selected rows inclusively: a selection of rows 3 to 6 gives 4.
            lERows = Math.Abs(flexSPAR.Row - flexSPAR.RowSel) + 1

            lERow = flexSPAR.RowSel

            If lERow >= iRow Then
                lSRow = iRow
                lERow = lERow
            Else
                lSRow = lERow
                lERow = iRow
            End If

            ' _assign data object to the object variable. 
            sInsData = Clipboard.GetDataObject()

            ' Only text content is used; with anything else on the clipboard nothing is pasted and
            ' the key still reaches the dispatch below.
            If sInsData.GetDataPresent(DataFormats.Text) Then
                sData = sInsData.GetData(DataFormats.Text)
                sRowData = sData.Split(New Char() {Chr(13)})
                ' Splitting on CR alone leaves the LF at the start of each following piece and an
                ' extra piece after the final line break. Text copied from four rows therefore
                ' splits into five pieces, and UBound gives 4, matching a four-row selection.
                RowCount = UBound(sRowData)
                'Added 201215
                Dim fStcVoltage As Double
                '_______________________________

                If lERows <> RowCount Then
                    MsgBox("Clipboard data size is not match with selected rows.")
                    ' On a size mismatch nothing is written, and Exit Sub also skips the key
                    ' dispatch at the end of the handler.
                    e.Handled = False

                    Exit Sub
                Else
                    ' Every piece is processed, including the empty one after the last line break;
                    ' its step time fails to parse and Exit For ends the loop there. Any Exit For
                    ' below stops pasting but keeps the rows already written.
                    For Each row In sRowData

                        ' Fields are read by position: 0 step time, 1 AC voltage, 2 AC behavior, 3
                        ' DC voltage, 4 DC behavior, 5 frequency, 6 frequency behavior, 7 wave, 8
                        ' term settings.
                        sColData = row.Split(New Char() {Chr(9)})

                        ' Added 201215
                        ' ____________________________________
                        'StmStepTime
                        Try
                            Dim StmStepTime As Decimal
                            StmStepTime = Decimal.Parse(sColData(0))
                            ' Step time is clamped to 0.0001 to 999.9999, so 1500 is stored as
                            ' 999.9999 and 0 as 0.0001. Text that does not parse ends the paste
                            ' before any other field of that row is written.
                            If StmStepTime <= 999.9999 And StmStepTime >= 0.0001 Then
                                flexSPAR.Item(lSRow, "stp_Step_time") = StmStepTime
                            ElseIf StmStepTime < 0.0001 Then
                                flexSPAR.Item(lSRow, "stp_Step_time") = Val(0.0001).ToString
                            ElseIf StmStepTime > 999.9999 Then
                                flexSPAR.Item(lSRow, "stp_Step_time") = Val(999.9999).ToString
                            End If
                        Catch ex As Exception
                            Exit For
                        End Try

                        'CycAcvBehevior 
                        Try
                            Dim StrList As String
                            Dim aryStrList() As String
                            Dim CycAcvBehevior As String

                            ' A list column accepts only a value found in its ComboList split on
                            ' the bar character. The cell is first set to element 1 of that list
                            ' and replaced only by an exact, case-sensitive match.
                            StrList = flexSPAR.Cols("aps_acvbehavior").ComboList
                            aryStrList = Split(StrList, "|")

                            Try

                                CycAcvBehevior = sColData(2)
                                flexSPAR.Item(lSRow, "aps_acvbehavior") = aryStrList(1)
                                For Each var In aryStrList

                                    If var.Equals(CycAcvBehevior) Then
                                        flexSPAR.Item(lSRow, "aps_acvbehavior") = CycAcvBehevior
                                    End If

                                Next
                            Catch ex As Exception
                                ' A line with fewer than three tab-separated parts lands here and
                                ' keeps the default element 1.
                                flexSPAR.Item(lSRow, "aps_acvbehavior") = aryStrList(1)
                            End Try

                        Catch ex As Exception
                            ' Failures the inner catch does not absorb, such as reading the
                            ' column's ComboList, end the paste.
                            Exit For
                        End Try

                        'CycDcvBehevior 
                        Try
                            Dim StrList As String
                            Dim aryStrList() As String
                            Dim CycDcvBehevior As String

                            ' The DC, frequency and term-setting lists follow the same
                            ' default-then-match rule, using fields 4, 6 and 8.
                            StrList = flexSPAR.Cols("aps_dcvbehavior").ComboList
                            aryStrList = Split(StrList, "|")

                            Try

                                CycDcvBehevior = sColData(4)
                                flexSPAR.Item(lSRow, "aps_dcvbehavior") = aryStrList(1)
                                For Each var In aryStrList

                                    If var.Equals(CycDcvBehevior) Then
                                        flexSPAR.Item(lSRow, "aps_dcvbehavior") = CycDcvBehevior
                                    End If

                                Next
                            Catch ex As Exception
                                flexSPAR.Item(lSRow, "aps_dcvbehavior") = aryStrList(1)
                            End Try

                        Catch ex As Exception
                            Exit For
                        End Try

                        'CycFreqBehavior 
                        Try
                            Dim StrList As String
                            Dim aryStrList() As String
                            Dim CycFreqBehavior As String

                            StrList = flexSPAR.Cols("aps_freqbehavior").ComboList
                            aryStrList = Split(StrList, "|")

                            Try

                                CycFreqBehavior = sColData(6)
                                flexSPAR.Item(lSRow, "aps_freqbehavior") = aryStrList(1)
                                For Each var In aryStrList

                                    If var.Equals(CycFreqBehavior) Then
                                        flexSPAR.Item(lSRow, "aps_freqbehavior") = CycFreqBehavior
                                    End If

                                Next
                            Catch ex As Exception
                                flexSPAR.Item(lSRow, "aps_freqbehavior") = aryStrList(1)
                            End Try

                        Catch ex As Exception
                            Exit For
                        End Try

                        'StmTermSetting
                        Try
                            Dim StrList As String
                            Dim aryStrList() As String
                            Dim StmTermSetting As String

                            StrList = flexSPAR.Cols("stp_term_settings").ComboList
                            aryStrList = Split(StrList, "|")

                            Try

                                StmTermSetting = sColData(8)
                                flexSPAR.Item(lSRow, "stp_term_settings") = aryStrList(1)
                                For Each var In aryStrList

                                    If var.Equals(StmTermSetting) Then
                                        flexSPAR.Item(lSRow, "stp_term_settings") = StmTermSetting
                                    End If

                                Next
                            Catch ex As Exception
                                flexSPAR.Item(lSRow, "stp_term_settings") = aryStrList(1)
                            End Try

                        Catch ex As Exception
                            Exit For
                        End Try

                        'CycFreq
                        Try
                            Dim CycFreq As Decimal
                            Dim MinAPSFreq As Double
                            CycFreq = Decimal.Parse(sColData(5))
                            ' The lower frequency limit is 1 in ACDC-INT and 40 in every other
                            ' mode, and 999.9 is the upper limit in all modes; in AC-INT a pasted
                            ' 20 is stored as 40.
                            If cmbModeSeq.Text = "ACDC-INT" Then
                                MinAPSFreq = 1
                            Else
                                MinAPSFreq = 40
                            End If
                            If CycFreq >= MinAPSFreq And CycFreq <= 999.9 Then
                                flexSPAR.Item(lSRow, "aps_freq") = CycFreq
                            ElseIf CycFreq < MinAPSFreq Then
                                flexSPAR.Item(lSRow, "aps_freq") = MinAPSFreq
                            ElseIf CycFreq > 999.9 Then
                                flexSPAR.Item(lSRow, "aps_freq") = 999.9
                            End If

                        Catch ex As Exception
                            Exit For
                        End Try

                        'Wave
                        Dim StrListWave As String
                        Dim aryStrListWave() As String
                        Dim CycWave As String

                        'CycRange
                        Dim CycRange As String
                        Dim RateACV As Double
                        Dim RateDCV As Double
                        Dim LimitDCV As Double

                        Try

                            ' The limits depend on the range and on whether the model name
                            ' contains "DALVIREN-2". LimitDCV is the most negative allowed output and
                            ' RateACV the most positive, and both voltage checks below use this
                            ' pair.
                            If cmbRangeSeq.Text = "(LO) 100" Then
                                ' InStr returns a position above zero only when the model name
                                ' contains the text. With range "(LO) 100" and a model name
                                ' without it, the limits are -285 to 285.
                                If InStr(frmVISAConn.ModelNameComboBox.Text, "DALVIREN-2") > 0 Then
                                    LimitDCV = -250
                                    RateACV = 250
                                    RateDCV = 175
                                Else
                                    LimitDCV = -285
                                    RateACV = 285
                                    RateDCV = 200
                                End If
                            Else
                                If InStr(frmVISAConn.ModelNameComboBox.Text, "DALVIREN-2") > 0 Then
                                    LimitDCV = -500
                                    RateACV = 500
                                    RateDCV = 350
                                Else
                                    LimitDCV = -570
                                    RateACV = 570
                                    RateDCV = 400
                                End If
                            End If

                            StrListWave = flexSPAR.Cols("aps_wave").ComboList
                            aryStrListWave = Split(StrListWave, "|")

                            'CycDCV
                            If cmbModeSeq.Text = "DC-INT" Then

                                Try
                                    Dim CycDCV As Decimal
                                    'aps_dcv
                                    CycDCV = Decimal.Parse(sColData(3))

                                    ' In DC-INT the DC voltage is clamped to LimitDCV through
                                    ' RateACV. With limits -285 and 285, a pasted 300 is stored as
                                    ' 285 and -300 as -285.
                                    If CycDCV > RateACV Then
                                        flexSPAR.Item(lSRow, "aps_dcv") = RateACV
                                        ' The jumps only bypass the Else branch and land on the
                                        ' label just after this block, so all three paths go on to
                                        ' the wave field.
                                        GoTo NextStep
                                    ElseIf CycDCV < LimitDCV Then
                                        flexSPAR.Item(lSRow, "aps_dcv") = LimitDCV
                                        GoTo NextStep
                                    Else
                                        flexSPAR.Item(lSRow, "aps_dcv") = CycDCV
                                    End If

                                Catch ex As Exception
                                    ' An unparseable DC value leaves aps_dcv as it was and still
                                    ' lets the wave field be processed.
                                    Exit Try
                                End Try
                            End If
NextStep:


                            ' CycWave Added 201215
                            ' ____________________________________________
                            Try

                                ' The wave field is applied only if it exactly matches a ComboList
                                ' entry. With no match, aps_wave and the voltage cells keep their
                                ' old values; in DC-INT a match sets only the wave.
                                CycWave = sColData(7)

                                For Each var In aryStrListWave

                                    If var.Equals(CycWave) Then

                                        'aps_acv
                                        'aps_dcv

                                        Select Case cmbModeSeq.Text
                                            Case "ACDC-INT"
                                                Try
                                                    Dim VpkAcv As Double
                                                    Dim VdcAcv As Double
                                                    Dim ItemWaveIdx As Integer
                                                    Dim fStcVPer As Double
                                                    Dim VpkVdcSelection As Boolean
                                                    Dim fSumVoltage As Double
                                                    Dim fSumVoltageN As Double
                                                    Dim fSumVoltageP As Double

                                                    ' If either voltage field does not convert, Exit Try
                                                    ' leaves aps_acv and aps_dcv unchanged, but aps_wave
                                                    ' is still set after the Select.
                                                    VpkAcv = CType(sColData(1), Double)
                                                    VdcAcv = CType(sColData(3), Double)
                                                    ItemWaveIdx = Array.IndexOf(aryStrListWave, CycWave)
                                                    ' The factor is taken from fCFWaveform at the wave's
                                                    ' position in the split ComboList, so reordering
                                                    ' that list changes which factor each wave gets.
                                                    fStcVPer = fCFWaveform(ItemWaveIdx)
                                                    VpkVdcSelection = CycWave.Contains("[Vpp]")

                                                    ' Names containing "[Vpp]" take the pasted value as
                                                    ' peak-to-peak and halve it; others multiply it by
                                                    ' the factor. fStcVoltage holds the resulting
                                                    ' one-sided peak.
                                                    If VpkVdcSelection = True Then
                                                        fStcVoltage = VpkAcv * 0.5
                                                    Else
                                                        fStcVoltage = VpkAcv * fStcVPer
                                                    End If

                                                    ' The output swings from -peak + DC to peak + DC.
                                                    ' With limits -285 to 285, a [Vpp] wave of 400 with
                                                    ' DC 100 gives peak 200 and a top of 300, so both
                                                    ' voltages become 0; with DC 50 the swing is -150 to
                                                    ' 250 and both values are stored.
                                                    fSumVoltageP = fStcVoltage + VdcAcv
                                                    fSumVoltageN = -fStcVoltage + VdcAcv

                                                    If fSumVoltageP > RateACV Or fSumVoltageN < LimitDCV Then
                                                        flexSPAR.Item(lSRow, "aps_acv") = 0
                                                        flexSPAR.Item(lSRow, "aps_dcv") = 0
                                                    Else
                                                        flexSPAR.Item(lSRow, "aps_acv") = VpkAcv
                                                        flexSPAR.Item(lSRow, "aps_dcv") = VdcAcv
                                                    End If

                                                Catch ex As Exception
                                                    Exit Try
                                                End Try
                                            Case "AC-INT"
                                                Try
                                                    Dim VpkAcv As Double
                                                    Dim VdcAcv As Double
                                                    Dim ItemWaveIdx As Integer
                                                    Dim fStcVPer As Double
                                                    Dim VpkVdcSelection As Boolean
                                                    Dim fSumVoltage As Double
                                                    Dim fSumVoltageN As Double
                                                    Dim fSumVoltageP As Double

                                                    VpkAcv = CType(sColData(1), Double)
                                                    ItemWaveIdx = Array.IndexOf(aryStrListWave, CycWave)
                                                    fStcVPer = fCFWaveform(ItemWaveIdx)
                                                    VpkVdcSelection = CycWave.Contains("[Vpp]")

                                                    If VpkVdcSelection = True Then
                                                        fStcVoltage = VpkAcv * 0.5
                                                    Else
                                                        fStcVoltage = VpkAcv * fStcVPer
                                                    End If

                                                    ' AC-INT ignores the DC field, so the swing is
                                                    ' symmetric and only aps_acv is checked and written.
                                                    ' A [Vpp] value of 600 under ±285 limits gives peak
                                                    ' 300 and stores 0.
                                                    fSumVoltageP = fStcVoltage
                                                    fSumVoltageN = -fStcVoltage

                                                    If fSumVoltageP > RateACV Or fSumVoltageN < LimitDCV Then
                                                        flexSPAR.Item(lSRow, "aps_acv") = 0
                                                    Else
                                                        flexSPAR.Item(lSRow, "aps_acv") = VpkAcv
                                                    End If

                                                Catch ex As Exception
                                                    Exit Try
                                                End Try
                                            Case Else
                                        End Select

                                        ' The wave cell is written after the voltage check in
                                        ' every mode, even when the voltages were set to 0.
                                        flexSPAR.Item(lSRow, "aps_wave") = CycWave
                                    End If

                                Next
                            Catch ex As Exception
                                ' A failure in the wave block outside the mode cases, such as a
                                ' missing wave field, resets the wave to element 1 of its list.
                                flexSPAR.Item(lSRow, "aps_wave") = aryStrListWave(1)
                            End Try

                        Catch ex As Exception
                            Exit For
                        End Try

                        ' The target row advances only after a line is fully handled, so a later
                        ' Exit For leaves earlier rows pasted and the current row partly written.
                        lSRow = lSRow + 1

                    Next row
                End If
            End If 'sInsData.GetDataPresent(DataFormats.Text) Then
        End If

        ' Dispatch runs for every key after the copy and paste blocks, Ctrl+C and Ctrl+V included,
        ' though those keys match no case here.
        Select Case e.KeyCode
            Case Keys.Delete
                Call SeqDelete()
            Case Keys.Insert
                ' Insert with Ctrl or Shift has already served as copy or paste, so only a bare
                ' Insert calls SeqInsert.
                If Not (e.Control Or e.Shift) Then Call SeqInsert()
            Case Keys.Tab
                ' Tab moves focus to flexCPAR, whose own Tab and Leave handlers send it back here.
                Me.flexCPAR.Select()
            Case Keys.Up, Keys.Down
                ' Nothing
            Case Keys.F7
                Call SeqOutput()
            Case Keys.F1
                Call SeqRun()
            Case Keys.F2
                Call SeqStop()
            Case Keys.F3
                Call SeqPaused()
            Case Keys.F4
                Call SeqJump0()
            Case Keys.F5
                Call SeqJump1()
            Case Keys.F6
                Call SeqControl()
            Case Keys.Space
                Select Case flexSPAR.Cols(flexSPAR.Col).Name
                    Case "aps_acvbehavior", "aps_dcvbehavior", "aps_freqbehavior", "stp_term_settings"
                        ' _declare variable
                        Dim sItems() As String
                        ' _declare variable
                        Dim sCurrentVal As String

                        Dim iIndex As Integer

                        ' Space steps the current cell to the next ComboList entry and wraps to
                        ' element 1 after the last one. A value not in the list gives IndexOf -1,
                        ' so element 0 is chosen. With entries e0|e1|e2, e1 becomes e2 and e2
                        ' becomes e1.
                        sItems = Split(flexSPAR.Cols(flexSPAR.Cols(flexSPAR.Col).Name).ComboList, "|")
                        sCurrentVal = flexSPAR.Item(flexSPAR.Row, flexSPAR.Cols(flexSPAR.Col).Name)
                        iIndex = Array.IndexOf(sItems, sCurrentVal)
                        If iIndex + 1 < sItems.Length Then
                            flexSPAR.Item(flexSPAR.Row, flexSPAR.Cols(flexSPAR.Col).Name) = sItems(iIndex + 1)
                        Else
                            flexSPAR.Item(flexSPAR.Row, flexSPAR.Cols(flexSPAR.Col).Name) = sItems(1)
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same key map as flexSPAR's handler, without the copy and paste blocks.
    ''' </summary>
    Private Sub flexCPAR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexCPAR.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                Call SeqDelete()
            Case Keys.Insert
                ' Unlike flexSPAR, Insert here calls SeqInsert whatever modifiers are held.
                Call SeqInsert()
            Case Keys.Tab
                Me.flexSPAR.Select()
            Case Keys.Up, Keys.Down
                ' Nothing
            Case Keys.F7
                Call SeqOutput()
            Case Keys.F1
                Call SeqRun()
            Case Keys.F2
                Call SeqStop()
            Case Keys.F3
                Call SeqPaused()
            Case Keys.F4
                Call SeqJump0()
            Case Keys.F5
                Call SeqJump1()
            Case Keys.F6
                Call SeqControl()
            Case Keys.Space
                Select Case flexCPAR.Cols(flexCPAR.Col).Name
                    ' Space cycles these six list columns by the same next-entry,
                    ' wrap-to-element-1 rule as in flexSPAR.
                    Case "stp_on_phase_Behevior", "stp_off_phase_Behvior", "stp_jump_behevior", "stp_branch1_behavior", "stp_branch2_behavior", "stp_code"
                        ' _declare variable
                        Dim sItems() As String
                        ' _declare variable
                        Dim sCurrentVal As String

                        Dim iIndex As Integer

                        sItems = Split(flexCPAR.Cols(flexCPAR.Cols(flexCPAR.Col).Name).ComboList, "|")
                        sCurrentVal = flexCPAR.Item(flexCPAR.Row, flexCPAR.Cols(flexCPAR.Col).Name)
                        iIndex = Array.IndexOf(sItems, sCurrentVal)
                        If iIndex + 1 < sItems.Length Then
                            flexCPAR.Item(flexCPAR.Row, flexCPAR.Cols(flexCPAR.Col).Name) = sItems(iIndex + 1)
                        Else
                            flexCPAR.Item(flexCPAR.Row, flexCPAR.Cols(flexCPAR.Col).Name) = sItems(1)
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Whenever flexCPAR loses focus, by Tab or any other way, focus is moved to flexSPAR.
    ''' </summary>
    Private Sub flexCPAR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexCPAR.Leave
        Me.flexSPAR.Focus()
    End Sub
End Class
