' Drives part of the main form's instrument screen. A query timer polls through DoQryTimer while
' the output switch is on and enabled, then moves the sequence or simultaneous step markers, and
' the switch handler sends the output ON/OFF command through oConn. File dialogs rooted at the
' user's Documents\DALVIREN folder pass the chosen path to the preset, sequence and simultaneous
' readers and writers, and store it in filePath. Sequence mode settings go to a one-line
' comma-separated file, and small helpers keep a byte checksum and divide by powers of two.
Imports C1.Win.C1FlexGrid
Partial Public Class MainForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks the current simultaneous step by showing that step's mask and hiding all the others,
    ''' using the step index read back from the instrument.
    ''' </summary>
    Private Sub SimCurMove()
        Dim idx As Long
        Dim cnt As Long
        Try
            cnt = 6
            ' Val returns 0 for a reply that does not start with a number, so such a reply selects
            ' step 0.
            idx = CLng(Val(oConn.getCmd(cmdQrySinExeStep)))
            ' Replies outside 0 to 5 leave every mask as it was; for example, 6 fails idx < cnt
            ' and nothing changes.
            If idx >= 0 And idx < cnt Then
                Select Case idx
                    ' Step 0 is the only case that also shows Mask_0_End, so the first step has
                    ' two visible markers.
                    Case 0
                        Mask_0.Visible = True
                        Mask_0_End.Visible = True
                        Mask_1.Visible = False
                        Mask_2.Visible = False
                        Mask_3.Visible = False
                        Mask_4.Visible = False
                        Mask_5.Visible = False
                    Case 1
                        Mask_0.Visible = False
                        Mask_0_End.Visible = False
                        Mask_1.Visible = True
                        Mask_2.Visible = False
                        Mask_3.Visible = False
                        Mask_4.Visible = False
                        Mask_5.Visible = False
                    Case 2
                        Mask_0.Visible = False
                        Mask_0_End.Visible = False
                        Mask_1.Visible = False
                        Mask_2.Visible = True
                        Mask_3.Visible = False
                        Mask_4.Visible = False
                        Mask_5.Visible = False
                    Case 3
                        Mask_0.Visible = False
                        Mask_0_End.Visible = False
                        Mask_1.Visible = False
                        Mask_2.Visible = False
                        Mask_3.Visible = True
                        Mask_4.Visible = False
                        Mask_5.Visible = False
                    Case 4
                        Mask_0.Visible = False
                        Mask_0_End.Visible = False
                        Mask_1.Visible = False
                        Mask_2.Visible = False
                        Mask_3.Visible = False
                        Mask_4.Visible = True
                        Mask_5.Visible = False
                    Case 5
                        Mask_0.Visible = False
                        Mask_0_End.Visible = False
                        Mask_1.Visible = False
                        Mask_2.Visible = False
                        Mask_3.Visible = False
                        Mask_4.Visible = False
                        Mask_5.Visible = True
                End Select
            End If
        Catch ex As Exception
            ' Any exception from the query or the conversion ends here, and the masks keep
            ' whatever state they had reached.
            MsgBox("Simulate Step moves error!", MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' The label is reset on every tick, but polling and marker updates happen only while the
    ''' output switch is both on and enabled.
    ''' </summary>
    Public Sub TimerQuery_Tick(sender As Object, e As EventArgs) Handles TimerQuery.Tick
        Me.lblCmdResult.Text = "Timer Is Ready"
        If Me.swOutput.Value And Me.swOutput.Enabled Then
            DoQryTimer()
            ' The step markers are updated after DoQryTimer within the same tick, and sequence and
            ' simultaneous markers can both update if both flags are set.
            If bSeqRunning Then
                Me.SeqCurMove()
            End If
            If bSimRunning Then
                Me.SimCurMove()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Flips the output switch from the keyboard or menu path, then returns focus to the flexSPAR
    ''' grid.
    ''' </summary>
    Private Sub SeqOutput()
        If Me.swOutput.Value Then
            Me.swOutput.Value = False
        Else
            Me.swOutput.Value = True
        End If
        Me.flexSPAR.Focus()
    End Sub
    Private Sub swOutput_StateChanged(sender As Object, e As NationalInstruments.UI.ActionEventArgs) Handles swOutput.StateChanged
        If bTestMode Then
            ' In test mode the full command text, cmdSetOutp followed by ON or OFF, is shown
            ' before anything is sent.
            MsgBox("Output CMD :=" + cmdSetOutp + (IIf(Me.swOutput.Value, "ON", "OFF")))
        End If
        ' The command is sent only while the switch is enabled and at least one of the four load
        ' flags is False; with all four True, a change moves the switch but leaves oConn, Tag and
        ' bOutputMode untouched.
        If (bInitSetting = False Or bFirstTimeBasicLoad = False Or bFirstTimeSeqLoad = False Or bFirstTimeSimLoad = False) AndAlso (swOutput.Enabled = True) Then
            oConn.sendCmd(cmdSetOutp + (IIf(Me.swOutput.Value, "ON", "OFF")))
            ' Tag keeps the last sent state as "True" or "False", and bOutputMode mirrors it for
            ' the rest of the form.
            swOutput.Tag = swOutput.Value.ToString()
            bOutputMode = Me.swOutput.Value
        End If
    End Sub

    Private Sub btnReload_EnabledChanged(sender As Object, e As EventArgs) Handles btnReload.EnabledChanged

    End Sub

    ''' <summary>
    ''' Lets the user pick a .SET preset file, loads it through Read_DALVIREN_SetFile and records it
    ''' as the current file.
    ''' </summary>
    Private Sub OpenPresetFile()
        Dim openFileDialog As New OpenFileDialog
        openFileDialog.Filter = "DALVIREN Preset File(*.SET)|*.SET"
        ' Takes the parent of the Personal folder and appends Documents\DALVIREN.
        openFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) + "\Documents\DALVIREN"

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If openFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' With a single filter the index is always 1, so this passes whenever the user pressed
            ' OK.
            If openFileDialog.FilterIndex = 1 Then
                ' Pending window messages, such as repainting where the dialog was, run before the
                ' file is read.
                Application.DoEvents()
                Dim sFN As String = openFileDialog.FileName
                Call Read_DALVIREN_SetFile(sFN)
                Me.filePath = sFN
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the DALVIREN folder if needed, then writes the preset to the chosen .SET path and
    ''' records it as the current file.
    ''' </summary>
    Private Sub SavePresetFile()
        Dim saveFileDialog As New SaveFileDialog
        saveFileDialog.Filter = "DALVIREN Preset File(*.SET)|*.SET"
        saveFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) + "\Documents\DALVIREN"
        If Not (System.IO.Directory.Exists(saveFileDialog.InitialDirectory)) Then
            System.IO.Directory.CreateDirectory(saveFileDialog.InitialDirectory)
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If saveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If saveFileDialog.FilterIndex = 1 Then
                Application.DoEvents()
                Dim sFN As String = saveFileDialog.FileName
                Call Save_DALVIREN_SetFile(sFN)
                Me.filePath = sFN
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the sequence to the chosen .SEQ path; the wait cursor is cleared whether or not the
    ''' user confirms.
    ''' </summary>
    Private Sub SaveSequenceFile()
        Dim saveFileDialog As New SaveFileDialog
        saveFileDialog.Filter = "DALVIREN Sequence File(*.SEQ)|*.SEQ"
        saveFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) + "\Documents\DALVIREN"
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If saveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If saveFileDialog.FilterIndex = 1 Then
                Application.DoEvents()
                Dim sFN As String = saveFileDialog.FileName
                Call Save_DALVIREN_SeqFile(sFN)
                Me.filePath = sFN
            End If
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same save flow as the preset writer, but for .SIM files through Save_DALVIREN_SimFile.
    ''' </summary>
    Private Sub SaveSimultaeFile()
        Dim saveFileDialog As New SaveFileDialog
        saveFileDialog.Filter = "DALVIREN Preset File(*.SIM)|*.SIM"
        saveFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)) + "\Documents\DALVIREN"
        If Not (System.IO.Directory.Exists(saveFileDialog.InitialDirectory)) Then
            System.IO.Directory.CreateDirectory(saveFileDialog.InitialDirectory)
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If saveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            If saveFileDialog.FilterIndex = 1 Then
                Application.DoEvents()
                Dim sFN As String = saveFileDialog.FileName
                Call Save_DALVIREN_SimFile(sFN)
                Me.filePath = sFN
            End If
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub tsbFileExp_Click(sender As Object, e As EventArgs) Handles tsbFileExp.Click
        Call OpenPresetFile()
    End Sub
    ''' <summary>
    ''' Runs the same open-and-read path as the tsbFileExp toolbar button.
    ''' </summary>
    Private Sub ExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToolStripMenuItem.Click
        Call OpenPresetFile()
    End Sub

    ''' <summary>
    ''' Runs the save-dialog path that writes the current preset.
    ''' </summary>
    Private Sub ImportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportToolStripMenuItem.Click
        Call SavePresetFile()
    End Sub

    Private Sub DataGridView1_Paint(sender As Object, e As PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Writes the sequence mode, the two radio button states and NumericEdit1 as one
    ''' comma-separated line.
    ''' </summary>
    Private Sub SaveSeqSetting(ByVal sFN As String)
        Dim sLine As String = ""
        ' The whole path is lowercased, not just the extension; for example "D:\Runs\Test.SEQ"
        ' becomes "d:\runs\test.csv".
        sFN = sFN.ToLower.Replace(".seq", ".csv")
        ' False for append means an existing file is overwritten.
        Dim sw As IO.TextWriter = New IO.StreamWriter(sFN, False)

        sLine = cmbModeSeq.Text + "," + RadioButton1.Checked.ToString + "," + RadioButton2.Checked.ToString + "," + NumericEdit1.Text
        sw.WriteLine(sLine)
        sw.Flush()
        sw.Close()
        sw = Nothing
    End Sub
    ''' <summary>
    ''' Reads the sequence settings back from a .csv whose name is built from a SPAR or CPAR
    ''' sequence file name.
    ''' </summary>
    Private Sub LoadSeqSetting(ByVal sFN As String)
        Dim sLine() As String
        Dim strContents As String
        Dim sFNApsdp As String = ""
        ' For example "C:\x\SPAR1.seq" becomes "C:\x\APSDP1.seq" and then "c:\x\apsdp1.csv"; any
        ' name without SPAR takes the CPAR replacement instead.
        If InStr(sFN, "SPAR") > 0 Then
            sFNApsdp = sFN.Replace("SPAR", "APSDP")
            sFNApsdp = sFNApsdp.ToLower.Replace(".seq", ".csv")
        Else
            sFNApsdp = sFN.Replace("CPAR", "APSDP")
            sFNApsdp = sFNApsdp.ToLower.Replace(".seq", ".csv")
        End If

        ' If no matching file exists, the controls keep their current values.
        If System.IO.File.Exists(sFNApsdp) = True Then
            Dim objReader As System.IO.StreamReader
            objReader = System.IO.File.OpenText(sFNApsdp)
            strContents = objReader.ReadToEnd
            ' The whole file is split on commas, so the file needs at least four fields or the
            ' indexing below throws.
            sLine = strContents.Split(",")
            objReader.Close()

            cmbModeSeq.Text = sLine(0)
            ' "True" or "False", as written by Boolean.ToString, are converted implicitly to
            ' Boolean.
            RadioButton1.Checked = sLine(1)
            RadioButton2.Checked = sLine(2)
            NumericEdit1.Text = sLine(3)
        End If
    End Sub
    Private Sub btnSaveSeq_Click(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Clears the running checksum before a new series of CalCSUM calls.
    ''' </summary>
    Private Sub CalCSUM_Reset(ByRef acc As UInteger)
        acc = 0
    End Sub
    ''' <summary>
    ''' Adds every byte of the array to acc without resetting it first, so several arrays can be
    ''' summed in turn.
    ''' </summary>
    Private Sub CalCSUM(ByRef byteArray() As Byte, ByRef acc As UInteger)
        Dim byt As UInteger
        For Each byt In byteArray
            acc = acc + byt
        Next
    End Sub
    Public Function DataBitShiftRight(ByVal Num As Long, ByVal Places As Integer) As Long
        ' 2 ^ Places is a Double that \ converts back to a Long before integer division; for
        ' example 100 with Places 3 gives 100 \ 8 = 12, and negatives round toward zero, so -9
        ' with Places 1 gives -4.
        DataBitShiftRight = Num \ 2 ^ Places
    End Function

End Class
