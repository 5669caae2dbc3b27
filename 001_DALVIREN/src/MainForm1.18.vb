' Keeps two linked sequence grids, flexCPAR and flexSPAR, and the output-range radio buttons in
' step with the device and with each other. Selecting a row in flexCPAR moves flexSPAR to the same
' row, and the last row of each grid is kept in lRowCPAR and lRowSPAR. A range button sends a
' command through oConn, waits, and then calls Reload. lblOutputRange.Tag holds the last range
' sent, and bInitSetting turns the range handlers off. Clearing the sequence leaves a single step
' whose jump and branch cells are blank and grey, and the edit guard stops those cells from being
' edited.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading.Thread

Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the flexCPAR selection to flexSPAR. For example, if flexCPAR moves to row 3 while
    ''' lRowSPAR is 1 and flexSPAR has 5 rows, flexSPAR.Row and lRowSPAR both become 3.
    ''' </summary>
    Private Sub flexCPAR_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexCPAR.RowColChange
        Dim lRow As Long
        lRow = flexCPAR.Row
        ' Row 0 is the header row, so selecting it changes nothing.
        If lRow <= 0 Then Exit Sub
        If lRow = lRowCPAR Then Exit Sub
        lRowCPAR = lRow
        ' lRowCPAR has already been updated at this point, even if flexSPAR has too few rows and
        ' is left where it is.
        If flexSPAR.Rows.Count <= lRow Then Exit Sub
        If lRowCPAR = lRowSPAR Then Exit Sub
        flexSPAR.Row = CInt(lRow)
        lRowSPAR = lRow

    End Sub
    Private Sub flexSPAR_AfterAddRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexSPAR.AfterAddRow

    End Sub

    Private Sub rdoOutRange600_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOutRange600.CheckedChanged
        ' A 100 ms pause is taken whenever the send buffer already holds text, before the checked
        ' state is looked at.
        If txtSendBuffer.Text <> String.Empty Then System.Threading.Thread.Sleep(100)
        ' Nothing happens while bInitSetting is True or while the button is being unchecked.
        If rdoOutRange600.Checked = True And Not bInitSetting Then
            If MsgBoxResult.Yes = MsgBox("This Operation resets setting on the window. Continue?", MsgBoxStyle.YesNo) Then
                txtSendBuffer.Text = cmdSetVolRange & "R600"
                oConn.sendCmd(txtSendBuffer.Text)
                ' The Tag keeps the range that was last sent, and the Auto handler uses it to put
                ' back the previous button when the user answers No.
                lblOutputRange.Tag = "600"
                Me.Cursor = Cursors.WaitCursor
                ' This fixed three-second pause blocks the UI thread before Reload reads the
                ' settings again.
                System.Threading.Thread.Sleep(3000)
                Reload()
                Me.Cursor = Cursors.Arrow
            End If
        End If
    End Sub

    Private Sub rdoOutRangeAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOutRangeAuto.CheckedChanged
        If txtSendBuffer.Text <> String.Empty Then System.Threading.Thread.Sleep(100)
        If rdoOutRangeAuto.Checked = True And Not bInitSetting Then
            ' Auto range is refused when the mode tag contains ADD, EXT or VCA. In that case
            ' Reload puts the display back to match.
            If Not (lblOutMode.Tag.ToString.Contains("ADD") Or lblOutMode.Tag.ToString.Contains("EXT") Or lblOutMode.Tag.ToString.Contains("VCA")) Then
                If MsgBoxResult.Yes = MsgBox("This Operation resets setting on the window. Continue?", MsgBoxStyle.YesNo) Then
                    txtSendBuffer.Text = cmdSetVolRange & "AUTO"
                    If bTestMode Then MsgBox("rdoOutRangeAuto CMD :=" & txtSendBuffer.Text)
                    oConn.sendCmd(txtSendBuffer.Text)
                    lblOutputRange.Tag = "AUTO"
                    Me.Cursor = Cursors.WaitCursor
                    System.Threading.Thread.Sleep(3000)
                    Reload()
                    Me.Cursor = Cursors.Arrow
                Else
                    ' When the user declines, the button that matches the stored Tag is checked
                    ' again. A "600" tag, for example, re-checks rdoOutRange600.
                    Select Case lblOutputRange.Tag
                        Case "100" : rdoOutRange100.Checked = True
                        Case "200" : rdoOutRange200.Checked = True
                        Case "600" : rdoOutRange600.Checked = True
                        Case "AUTO" : rdoOutRangeAuto.Checked = True
                    End Select
                End If
            Else
                MsgBox("Invalid For" & vbCrLf & _
                       "ACDC-EXT, AC-EXT, ACDC-ADD, AC-ADD or AC-VCA Modes!", MsgBoxStyle.Critical)
                Reload()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Each data row gets a zero-based step caption, so row 1 shows "0". The loop runs to
    ''' flexSPAR's row count, so flexCPAR must have at least that many rows.
    ''' </summary>
    Private Sub ReIdxFlex()
        Dim spRows As C1.Win.C1FlexGrid.RowCollection = flexSPAR.Rows
        Dim cpRows As C1.Win.C1FlexGrid.RowCollection = flexCPAR.Rows
        For idx As Integer = 1 To flexSPAR.Rows.Count - 1
            spRows.Item(idx).Caption = (idx - 1).ToString
            cpRows.Item(idx).Caption = (idx - 1).ToString
        Next
    End Sub

    Private Sub SetCellColor(ByVal Row As Integer, ByVal Col As Integer, ByVal Clr As Drawing.Color)
        Dim s As C1.Win.C1FlexGrid.CellStyle, c As C1.Win.C1FlexGrid.CellRange
        Dim stl As String

        ' The style name is unique to each cell, for example "Style_1_9". Each grid keeps its own
        ' styles collection, so the two grids can use the same name.
        stl = "Style_" & Row & "_" & Col
        s = flexCPAR.Styles.Add(stl)
        s.BackColor = Clr
        c = flexCPAR.GetCellRange(Row, Col, Row, Col)
        c.Style = flexCPAR.Styles(stl)
    End Sub
    Private Sub SetCellColorSPAR(ByVal Row As Integer, ByVal Col As Integer, ByVal Clr As Drawing.Color)
        Dim s As C1.Win.C1FlexGrid.CellStyle, c As C1.Win.C1FlexGrid.CellRange
        Dim stl As String

        stl = "Style_" & Row & "_" & Col
        s = flexSPAR.Styles.Add(stl)
        s.BackColor = Clr
        c = flexSPAR.GetCellRange(Row, Col, Row, Col)
        c.Style = flexSPAR.Styles(stl)
    End Sub

    ''' <summary>
    ''' The user is asked only when there are data rows. Answering No leaves both grids as they
    ''' were.
    ''' </summary>
    Private Sub seqClear()
        Dim lcnt As Long

        lcnt = flexSPAR.Rows.Count
        If lcnt > 1 Then
            If MsgBoxResult.Yes = MsgBox("Will Clear all Sequence Setting?", MsgBoxStyle.YesNo) Then
                flexSPAR.Rows.RemoveRange(1, flexSPAR.Rows.Count - 1)
                flexCPAR.Rows.RemoveRange(1, flexCPAR.Rows.Count - 1)
            Else
                Exit Sub
            End If
        End If

        ' The writes below go to row 1, so they depend on SeqStepAdd creating that row after the
        ' removal.
        SeqStepAdd()

        flexSPAR.Item(1, "stp_term_settings") = "CONTINUE"
        SetCellColorSPAR(1, 9, Drawing.Color.Gray)  'Term Setting

        flexCPAR.Item(1, "stp_jump_step_num") = ""
        flexCPAR.Item(1, "stp_jump_count") = ""
        flexCPAR.Item(1, "stp_jump_behevior") = ""
        flexCPAR.Item(1, "stp_branch1_behavior") = ""
        flexCPAR.Item(1, "stp_branch1") = ""
        flexCPAR.Item(1, "stp_branch2") = ""
        flexCPAR.Item(1, "stp_branch2_behavior") = ""
        SetCellColor(1, 5, Drawing.Color.Gray)  'Jump
        SetCellColor(1, 6, Drawing.Color.Gray)  'Count
        SetCellColor(1, 7, Drawing.Color.Gray)  'Behavior
        SetCellColor(1, 8, Drawing.Color.Gray)  'Branch 1
        SetCellColor(1, 9, Drawing.Color.Gray)  'Behavior
        SetCellColor(1, 10, Drawing.Color.Gray)  'Branch 2
        SetCellColor(1, 11, Drawing.Color.Gray)  'Behavior

    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub flexCPAR_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexCPAR.BeforeEdit
        ' Columns 5 through 11 of the first step row cannot be edited; every other cell, including
        ' those in later steps, stays editable.
        If e.Col > 4 And e.Col < 12 And e.Row = 1 Then
            ' Cancelling here stops the editor from opening on the cells that seqClear blanks and
            ' greys.
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub


End Class
