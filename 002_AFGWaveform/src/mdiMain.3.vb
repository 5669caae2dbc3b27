' Handles the main MDI window's menu and toolbar commands and writes waveform data to files. Most
' handlers check that a child window is open, then either forward the command to the shared
' ActiveForm1 or preset a combo box in dlgWaveformSetting or dlgMath and show that dialog modally.
' These commands cover editing, clipboard, undo/redo, clearing, select-all and vertical scrolling.
' Each tool's menu item and toolbar button are kept in the same checked or enabled state, and
' printing draws the active child's bitmap scaled to a fixed width. Three writers export a point
' range in different forms: a comma-terminated text file, a big-endian binary file whose additive
' byte checksum is built with CalCSUM_Reset then CalCSUM, or a plain list of unsigned 16-bit
' values.
Option Compare Text

Imports System.Text.Encoding
Imports System.IO
Imports NationalInstruments.NI4882

Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Scrolls the active editor's view down by one vertical division and keeps the eight-division
    ''' window inside ±DefaultVpp. For example, with DefaultVpp = 100 and EditYDiv = 20, an EditTop
    ''' of 40 becomes 20. Its bottom edge, 20 - 160 = -140, is below -100, so EditTop is reset to
    ''' 160 - 100 = 60.
    ''' </summary>
    Private Sub DownToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownToolStripButton.Click, DownToolStripMenuItem.Click
        If ActiveMdiChild Is Nothing Then Exit Sub
        If Me.ActiveMdiChild.Name = "Form1" Then
            ' ActiveForm1 is updated here, so later commands act on the child that was scrolled.
            ' Option Compare Text makes the name test ignore case.
            ActiveForm1 = Me.ActiveMdiChild
            ActiveForm1.EditTop -= ActiveForm1.EditYDiv

            If ActiveForm1.EditTop > DefaultVpp Then
                ActiveForm1.EditTop = DefaultVpp
            End If
            ' The bottom edge is the top minus eight divisions. When it falls below -DefaultVpp,
            ' the window is pinned so that its bottom sits exactly on -DefaultVpp.
            If ActiveForm1.EditTop - (ActiveForm1.EditYDiv * 8) < -DefaultVpp Then
                ActiveForm1.EditTop = ((ActiveForm1.EditYDiv * 8) - DefaultVpp)
            End If

            ' The height is set from the division size so it always matches the eight-division
            ' span used in the clamp above.
            ActiveForm1.EditHeight = ActiveForm1.EditYDiv * 8
            ActiveForm1.SaveToUndo()
            ActiveForm1.RedrawForm(True)
        End If
    End Sub


    ''' <summary>
    ''' Cursor and Hand are exclusive modes. Selecting one checks both its menu item and its button,
    ''' and clears every other tool pair.
    ''' </summary>
    Private Sub CursorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CursorToolStripMenuItem.Click, CursorToolStripButton.Click
        CursorToolStripMenuItem.Checked = True
        CursorToolStripButton.Checked = True

        HandToolStripMenuItem.Checked = False
        HandToolStripButton.Checked = False
        PenToolStripMenuItem.Checked = False
        LineToolStripMenuItem.Checked = False
        PenToolStripButton.Checked = False
        LineToolStripButton.Checked = False
    End Sub

    Private Sub HandToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandToolStripMenuItem.Click, HandToolStripButton.Click
        HandToolStripMenuItem.Checked = True
        HandToolStripButton.Checked = True

        CursorToolStripMenuItem.Checked = False
        CursorToolStripButton.Checked = False
        PenToolStripMenuItem.Checked = False
        LineToolStripMenuItem.Checked = False
        PenToolStripButton.Checked = False
        LineToolStripButton.Checked = False

    End Sub

    ''' <summary>
    ''' Line is a toggle. Clicking it while checked turns it off and falls back to Cursor; clicking
    ''' it while unchecked turns it on and clears Cursor. Pen and Hand are cleared in both cases.
    ''' The new state is read from the button, so the menu item and the button stay in step
    ''' whichever of them raised the click.
    ''' </summary>
    Private Sub LineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineToolStripMenuItem.Click, LineToolStripButton.Click
        Dim a As Boolean
        a = Not LineToolStripButton.Checked

        LineToolStripMenuItem.Checked = a
        LineToolStripButton.Checked = a
        If a Then
            CursorToolStripMenuItem.Checked = False
            CursorToolStripButton.Checked = False
        Else
            CursorToolStripMenuItem.Checked = True
            CursorToolStripButton.Checked = True
        End If

        PenToolStripMenuItem.Checked = False
        PenToolStripButton.Checked = False

        HandToolStripMenuItem.Checked = False
        HandToolStripButton.Checked = False

    End Sub

    ''' <summary>
    ''' Pen follows the same toggle rule as Line, and clears Line and Hand instead.
    ''' </summary>
    Private Sub PenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PenToolStripMenuItem.Click, PenToolStripButton.Click
        Dim a As Boolean
        a = Not PenToolStripButton.Checked

        PenToolStripMenuItem.Checked = a
        PenToolStripButton.Checked = a
        If a Then
            CursorToolStripMenuItem.Checked = False
            CursorToolStripButton.Checked = False
        Else
            CursorToolStripMenuItem.Checked = True
            CursorToolStripButton.Checked = True
        End If

        LineToolStripMenuItem.Checked = False
        LineToolStripButton.Checked = False

        HandToolStripMenuItem.Checked = False
        HandToolStripButton.Checked = False

    End Sub

    ''' <summary>
    ''' Each waveform command preselects an entry in the dialog's waveform list by index, then shows
    ''' the dialog modally with the main form as owner. The index must match the order of the items
    ''' in cboWaveform.
    ''' </summary>
    Private Sub SineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SineToolStripMenuItem.Click, SineToolStripButton.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 0
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub TriangleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TriangleToolStripMenuItem.Click, TriangleToolStripButton.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 1
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub SquareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SquareToolStripMenuItem.Click, SquareToolStripButton.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 2
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub RampToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dlgWaveformSetting.cboWaveform.SelectedIndex = 3
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub SincToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SincToolStripMenuItem.Click, SincToolStripButton.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 3
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub ExpRiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpRiseToolStripMenuItem.Click, ExpRiseToolStripButton.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 4
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub ExpFailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpFallToolStripMenuItem.Click, ExpFallToolStripButton.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 5
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub NormalNoiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalNoiseToolStripMenuItem.Click, NoiseToolStripButton.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 6
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub GaussianNoiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GaussianNoiseToolStripMenuItem.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 7
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub RayleighNoiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RayleighNoiseToolStripMenuItem.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 8
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub DCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DCToolStripMenuItem.Click, DCToolStripButton.Click
        dlgWaveformSetting.cboWaveform.SelectedIndex = 9
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' These edit commands only check that some child is open, then act on ActiveForm1 rather than
    ''' on ActiveMdiChild itself.
    ''' </summary>
    Private Sub ClearToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllToolStripMenuItem.Click, ClearToolStripButton.Click
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        ActiveForm1.ClearWave()
    End Sub

    Private Sub CutToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click, CutToolStripButton.Click
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        ' The True argument is passed on to the child's CutWave unchanged.
        ActiveForm1.CutWave(True)
    End Sub

    Private Sub UndoToolStripButton_EnabledChanged(sender As System.Object, e As System.EventArgs)
        If UndoToolStripButton.Enabled <> UndoToolStripMenuItem.Enabled Then
            UndoToolStripMenuItem.Enabled = UndoToolStripButton.Enabled
        End If
    End Sub

    ''' <summary>
    ''' Copies the menu item's enabled state onto the toolbar button. The inequality test means the
    ''' copy stops once both already agree.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles UndoToolStripMenuItem.EnabledChanged
        If UndoToolStripButton.Enabled <> UndoToolStripMenuItem.Enabled Then
            UndoToolStripButton.Enabled = UndoToolStripMenuItem.Enabled
        End If
    End Sub

    Private Sub RedoToolStripButton_EnabledChanged(sender As System.Object, e As System.EventArgs)
        If RedoToolStripButton.Enabled <> RedoToolStripMenuItem.Enabled Then
            RedoToolStripMenuItem.Enabled = RedoToolStripButton.Enabled
        End If
    End Sub

    ''' <summary>
    ''' Keeps the Redo button's enabled state equal to the Redo menu item's, under the same
    ''' stop-when-equal rule as Undo.
    ''' </summary>
    Private Sub RedoToolStripMenuItem_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles RedoToolStripMenuItem.EnabledChanged
        If RedoToolStripButton.Enabled <> RedoToolStripMenuItem.Enabled Then
            RedoToolStripButton.Enabled = RedoToolStripMenuItem.Enabled
        End If
    End Sub

    Private Sub PastToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click, PasteToolStripButton.Click
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        ' The form-level CopyPts buffer is handed to the child as the data to paste.
        ActiveForm1.PasteWave(CopyPts, True)
    End Sub

    Private Sub CopyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click, CopyToolStripButton.Click
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        ActiveForm1.CopyWave()
    End Sub

    Private Sub UndoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click, UndoToolStripButton.Click
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        ActiveForm1.UndoWave()
    End Sub

    Private Sub RedoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click, RedoToolStripButton.Click
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        ActiveForm1.RedoWave()
    End Sub

    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click, PrintToolStripButton.Click
        Dim Buttons As DialogResult
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        PrintDialog1.Document = PrintDocument1
        PrintDialog1.AllowCurrentPage = True

        Buttons = PrintDialog1.ShowDialog
        ' The document prints only when the user confirms with OK and the chosen printer settings
        ' are valid. And evaluates both sides.
        If Buttons = DialogResult.OK And PrintDocument1.PrinterSettings.IsValid Then
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Scales the active child's bitmap to a fixed width of 1000 page units and keeps its aspect
    ''' ratio. For example, an 800 x 600 bitmap gives a height of 1000 * 600 / 800 = 750. The whole
    ''' source bitmap is drawn at the top-left corner of the page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim PrintRect As Rectangle
        Dim PrintWidth As Single
        Dim w, h, WidthtoHeight As Single
        Dim g As Graphics

        w = ActiveForm1.MP.Mybmp.Width
        h = ActiveForm1.MP.Mybmp.Height
        PrintWidth = 1000
        WidthtoHeight = PrintWidth * h / w
        ' The Single width and height are converted to Integer for the Rectangle, so a fractional
        ' height is rounded.
        PrintRect = New Rectangle(0, 0, PrintWidth, WidthtoHeight)
        g = e.Graphics
        g.DrawImage(ActiveForm1.MP.Mybmp, PrintRect, 0, 0, w, h, GraphicsUnit.Pixel)

    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Landscape is forced on every time before the dialog opens. The setting is read back after
    ''' the dialog closes, whichever button closed it.
    ''' </summary>
    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click
        PageSetupDialog1.Document = PrintDocument1
        PageSetupDialog1.EnableMetric = True
        PageSetupDialog1.PageSettings.Landscape = True

        PageSetupDialog1.ShowDialog()
        PageLandscape = PageSetupDialog1.PageSettings.Landscape


    End Sub

    ''' <summary>
    ''' Selects the whole waveform: from point 0 at the top of the voltage range to point
    ''' DefaultPoints - 1 at the bottom, with the insert position moved to the start.
    ''' </summary>
    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click

        If ActiveMdiChild Is Nothing Then Exit Sub
        ActiveForm1.InsertPosition = 0
        ActiveForm1.SelectStartX = 0
        ActiveForm1.SelectStartY = DefaultVpp
        ActiveForm1.SelectEndX = DefaultPoints - 1
        ActiveForm1.SelectEndY = -DefaultVpp

        ActiveForm1.RedrawForm(True)
    End Sub

    ''' <summary>
    ''' Only senders whose type name is ToolStripMenuItem are acted on. Each math entry preselects
    ''' an operation in dlgMath and opens it modally, owned by ActiveForm1. Expand to Fit runs
    ''' directly on the child without a dialog.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click, SubtractToolStripMenuItem.Click, MultiplyToolStripMenuItem.Click, AbsoluteToolStripMenuItem.Click, InvertToolStripMenuItem.Click, MirrorToolStripMenuItem.Click, ExpandToFitToolStripMenuItem.Click

        If LCase(sender.GetType().Name) = LCase("ToolStripMenuItem") Then
            dlgMath.Owner = ActiveForm1
            Select Case LCase(CType(sender, ToolStripMenuItem).Name)
                Case LCase("AddToolStripMenuItem")
                    dlgMath.cboOperate.SelectedIndex = 0
                    dlgMath.ShowDialog()
                    ' Focus is called only after the modal dialog has already closed.
                    dlgMath.Focus()
                Case LCase("SubtractToolStripMenuItem")
                    dlgMath.cboOperate.SelectedIndex = 1
                    dlgMath.ShowDialog()
                    dlgMath.Focus()
                Case LCase("MultiplyToolStripMenuItem")
                    dlgMath.cboOperate.SelectedIndex = 2
                    dlgMath.ShowDialog()
                    dlgMath.Focus()
                Case LCase("AbsoluteToolStripMenuItem")
                    dlgMath.cboOperate.SelectedIndex = 3
                    dlgMath.ShowDialog()
                    dlgMath.Focus()
                Case LCase("InvertToolStripMenuItem")
                    dlgMath.cboOperate.SelectedIndex = 4
                    dlgMath.ShowDialog()
                    dlgMath.Focus()
                Case LCase("MirrorToolStripMenuItem")
                    dlgMath.cboOperate.SelectedIndex = 5
                    dlgMath.ShowDialog()
                    dlgMath.Focus()
                Case LCase("ExpandToFitToolStripMenuItem")
                    ActiveForm1.ExpandToFit()
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Writes a text file with three header lines (the start value, the length, and ActiveForm1's
    ''' sample rate), then one rounded integer per line, each followed by a comma. The range is
    ''' inclusive, so points 0 to 9 write ten values and a Length of 10.
    ''' </summary>
    Private Sub WriteToArbFile(ByVal FileName As String, ByVal PointArray() As Double, ByVal WaveStartPoint As Long, ByVal WaveStopPoint As Long, Optional ByVal FileStartValue As Long = 0)
        Dim OutF As StreamWriter
        Dim i As Integer
        Dim StringPoint As String
        Dim WaveLength As Long
        Try
            ' Passing False overwrites any existing file instead of appending to it.
            OutF = New StreamWriter(FileName, False)
            WaveLength = WaveStopPoint - WaveStartPoint + 1

            If Trim(FileName) <> "" Then
                Try
                    OutF.WriteLine("Start:," & FileStartValue & ",")
                    OutF.WriteLine("Length:," & WaveLength & ",")
                    OutF.WriteLine("Sample Rate:," & ActiveForm1.SampleRate.ToString & ",")

                    For i = WaveStartPoint To WaveStopPoint
                        ' The loop stops at the end of the array, so fewer points than the Length
                        ' header states can be written.
                        If i > UBound(PointArray) Then Exit For
                        ' CInt rounds halves to the even neighbour: 2.5 becomes 2 and 3.5 becomes
                        ' 4.
                        StringPoint = CInt(PointArray(i))
                        OutF.WriteLine(StringPoint & ",")
                    Next i
                Catch ex As Exception
                    MsgBox(ex.ToString)
                Finally
                    ' Closing in Finally flushes the buffered text even when a write fails.
                    OutF.Close()
                End Try
            Else
                ' When languageOK is true the English prompt is shown; otherwise the
                ' alternative-language prompt is shown.
                If languageOK Then
                    StringPoint = "Please enter filename."
                Else
                    StringPoint = "请输入文件名。"
                End If

                MsgBox(StringPoint)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Writes a big-endian binary file: a 64-byte header, each point as a signed 16-bit value, then
    ''' a 32-bit sum of the summed bytes. The header offsets are: tag 0-7, gap 8-11, type word
    ''' 12-15, type text 16-23, name 24-47, four 16-bit words 48-55, gap 56-63. Samples start at
    ''' byte 64, so with N samples the checksum sits at byte 64 + 2N.
    ''' </summary>
    Private Sub Write_DALVIREN_ArbFile(ByVal FileName As String, ByVal PointArray() As Double, ByVal WaveStartPoint As Long, ByVal WaveStopPoint As Long, Optional ByVal FileStartValue As Long = 0)

        Dim StringPoint As String
        Dim OutF As BinaryWriter
        Dim i As Integer
        Dim BA As Byte()
        Dim WaveLength As Long
        Dim MType As String
        Dim NPoint As UInt16
        Dim SType As UInt32
        Dim Gain, FilterIdx As UInt16
        Dim MSBData As UInt16
        Dim DACData As Short
        Dim LTAG As String

        Try
            OutF = New BinaryWriter(New FileStream(FileName, FileMode.Create))
            WaveLength = WaveStopPoint - WaveStartPoint + 1

            ' Only a range of exactly DefaultPoints points is accepted. Otherwise the file just
            ' created is closed empty and the method returns.
            If WaveLength <> DefaultPoints Then
                OutF.Close()
                MsgBox("Invaild Waveform, the length is not 4096")
                Exit Sub
            End If


            If Trim(FileName) <> "" Then
                Try
                    ' The accumulator must be zeroed before the first byte is summed, because
                    ' CalCSUM only adds.
                    CalCSUM_Reset(FileChecksum)

                    LTAG = "DALVIREN" ' the 8-byte tag the 12-byte type field and its 4-byte gap below hold
                    ' Writing a Char array goes through the writer's UTF-8 encoding, which gives
                    ' one byte per character for this tag.
                    OutF.Write(LTAG.ToCharArray)
                    BA = UTF8.GetBytes(LTAG)
                    CalCSUM(BA, FileChecksum)

                    ' Seeking forward leaves a gap that reads back as zero bytes once later data
                    ' is written past it. The gap is not summed, which leaves the sum unchanged.
                    OutF.Seek(4, SeekOrigin.Current)

                    SType = &H2044
                    ' BitConverter returns bytes in the machine's order, least significant first
                    ' on little-endian machines. For example, &H2044 gives 44 20 00 00, which is
                    ' reversed to 00 00 20 44 before writing. The checksum is taken before the
                    ' reversal, which makes no difference to a plain byte sum.
                    BA = BitConverter.GetBytes(SType)         'byte(0) is the last byte
                    CalCSUM(BA, FileChecksum)

                    Array.Reverse(BA)                   'Array.Reverse() will switch the arry from 0,1,2,3 to 3,2,1,0
                    OutF.Write(BA)                      'write the byte array to a file

                    MType = "ARB"
                    BA = UTF8.GetBytes(MType)
                    CalCSUM(BA, FileChecksum)
                    OutF.Write(MType.ToCharArray)
                    ' Pads the type field to 8 bytes: "ARB" takes 3 bytes and the seek skips the
                    ' other 5.
                    OutF.Seek(8 - MType.Length, SeekOrigin.Current)

                    ' The name is the file name without its folder or extension, cut to at most 24
                    ' characters. The same cut string is summed, written and used for the padding.
                    BA = UTF8.GetBytes(Mid(Path.GetFileNameWithoutExtension(FileName), 1, 24))
                    CalCSUM(BA, FileChecksum)
                    OutF.Write(Mid(Path.GetFileNameWithoutExtension(FileName), 1, 24).ToCharArray)
                    ' The name field is 24 bytes: a longer name is cut to its first 24 characters. The
                    ' layout holds only for single-byte characters.
                    OutF.Seek(24 - Mid(Path.GetFileNameWithoutExtension(FileName), 1, 24).Length, SeekOrigin.Current)

                    ' Each of the following header words is 16 bits, takes two bytes and is
                    ' written high byte first.
                    NPoint = 1030

                    BA = BitConverter.GetBytes(NPoint)         'byte(0) is the last byte
                    CalCSUM(BA, FileChecksum)

                    Array.Reverse(BA)                   'Array.Reverse() will switch the arry from 0,1,2,3 to 3,2,1,0
                    OutF.Write(BA)                      'write the byte array to a file

                    Gain = 3                            'set gain = 3

                    BA = BitConverter.GetBytes(Gain)         'byte(0) is the last byte
                    CalCSUM(BA, FileChecksum)
                    Array.Reverse(BA)                   'Array.Reverse() will switch the arry from 0,1,2,3 to 3,2,1,0
                    OutF.Write(BA)                      'write the byte array to a file


                    FilterIdx = 1

                    BA = BitConverter.GetBytes(FilterIdx)         'byte(0) is the last byte
                    CalCSUM(BA, FileChecksum)
                    Array.Reverse(BA)                   'Array.Reverse() will switch the arry from 0,1,2,3 to 3,2,1,0
                    OutF.Write(BA)                      'write the byte array to a file


                    MSBData = 0

                    BA = BitConverter.GetBytes(MSBData)         'byte(0) is the last byte
                    CalCSUM(BA, FileChecksum)
                    Array.Reverse(BA)                   'Array.Reverse() will switch the arry from 0,1,2,3 to 3,2,1,0
                    OutF.Write(BA)                      'write the byte array to a file


                    ' Skips the last header gap so that sample data starts at byte 64.
                    OutF.Seek(8, SeekOrigin.Current)


                    For i = WaveStartPoint To WaveStopPoint
                        If i > UBound(PointArray) Then Exit For
                        ' Assigning a Double to Short rounds it to the nearest value. A value
                        ' outside -32768 to 32767 throws; the inner Catch reports it, and the file
                        ' is then closed.
                        DACData = PointArray(i)
                        BA = BitConverter.GetBytes(DACData)
                        CalCSUM(BA, FileChecksum)
                        Array.Reverse(BA)
                        OutF.Write(BA)
                    Next i

                    ' The checksum's own bytes are not added to it. As an illustration of the sum,
                    ' the three bytes of "ARB" add 65 + 82 + 66 = 213.
                    BA = BitConverter.GetBytes(FileChecksum)
                    Array.Reverse(BA)
                    OutF.Write(BA)


                Catch ex As Exception
                    MsgBox(ex.ToString)
                Finally
                    OutF.Close()
                End Try
            Else
                If languageOK Then
                    StringPoint = "Please enter filename."
                Else
                    StringPoint = "请输入文件名。"
                End If

                MsgBox(StringPoint)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Writes one unsigned 16-bit value per line as decimal text, with no header and no checksum.
    ''' The point range must again be exactly DefaultPoints long.
    ''' </summary>
    Private Sub Write_DALVIREN_ArbTxtFile(ByVal FileName As String, ByVal PointArray() As Double, ByVal WaveStartPoint As Long, ByVal WaveStopPoint As Long, Optional ByVal FileStartValue As Long = 0)

        Dim StringPoint As String
        Dim OutF As StreamWriter
        Dim i As Integer
        Dim WaveLength As Integer
        Dim DACData As Integer

        Try
            OutF = New StreamWriter(New FileStream(FileName, FileMode.Create))
            WaveLength = WaveStopPoint - WaveStartPoint + 1

            If WaveLength <> DefaultPoints Then
                OutF.Close()
                MsgBox("Invaild Waveform, the length is not 4096")
                Exit Sub
            End If

            If Trim(FileName) <> "" Then
                Try
                    For i = WaveStartPoint To WaveStopPoint
                        If i > UBound(PointArray) Then Exit For
                        ' CShort rounds the value and throws for anything outside the Short range.
                        ' Adding 65536 turns a negative value into its two's-complement unsigned
                        ' form: -1 becomes 65535 and -32768 becomes 32768, while 0 to 32767 stay
                        ' unchanged.
                        DACData = CShort(PointArray(i))         'the return value is signed integer, we need a usigned integer only.
                        If DACData < 0 Then DACData = 65536 + DACData
                        OutF.WriteLine(DACData.ToString)
                    Next i

                Catch ex As Exception
                    MsgBox(ex.ToString)
                Finally
                    OutF.Close()
                End Try
            Else
                If languageOK Then
                    StringPoint = "Please enter filename."
                Else
                    StringPoint = "请输入文件名。"
                End If

                MsgBox(StringPoint)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try

    End Sub


    ''' <summary>
    ''' Sets the accumulator to zero. Call it once per file, before any CalCSUM.
    ''' </summary>
    Private Sub CalCSUM_Reset(ByRef acc As UInteger)
        acc = 0
    End Sub

    ''' <summary>
    ''' Adds every byte of the array to acc as an unsigned value, so byte order does not affect the
    ''' result. acc is passed ByRef, so the sum carries across calls until it is reset.
    ''' </summary>
    Private Sub CalCSUM(ByRef byteArray() As Byte, ByRef acc As UInteger)
        Dim b As UInteger
        For Each b In byteArray
            acc = acc + b

        Next b
    End Sub


    ''' <summary>
    ''' Builds the same additive byte sum as CalCSUM, one byte at a time into the ByRef accumulator.
    ''' </summary>
    Private Sub CalCSUM_APS(ByRef byteArray() As Byte, ByRef acc As UInteger)
        Dim b As UInteger
        For Each b In byteArray
            acc = acc + b

        Next b


    End Sub


End Class
