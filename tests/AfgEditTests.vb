Imports System.IO
Imports System.Reflection
Imports AFGWaveform

''' <summary>
''' AFGWaveform editing, file, view and print jobs (A1-A12, A17-A20), each on the program's own start
''' (mdiMain with its first waveform window) and a waveform made in it.
''' </summary>
Public Class AfgEditTests
    Inherits WindowTest

    ''' <summary>
    ''' The program's main MDI window, found once the program has started; every step below reaches
    ''' the waveform windows, menus and dialogs through it.
    ''' </summary>
    Private ReadOnly main As mdiMain
    ''' <summary>
    ''' Shared, so it is created once for the class; the GUID in the name keeps each run's files
    ''' apart, and the CSV, WDB, ARB and TXT files written by the file tests all go here.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "afgedit-" & Guid.NewGuid().ToString("N"))).FullName

    ''' <summary>Starts the program and waits for the end of mdiMain's Load (it checks the USB interface last).</summary>
    Public Sub New()
        StartProgram(GetType(mdiMain).Assembly)
        main = Find(Of mdiMain)()
        ' The condition is built on main, so main must be assigned before this wait.
        WaitUntil(main, Function() main.USBToolStripMenuItem.Checked)
    End Sub

    ''' <summary>New (File > New) gives a fresh window; the wave is pasted in at 0 as the Open "No" path does.</summary>
    Private Function NewWave(ParamArray v() As Double) As Form1
        ' The click and the paste run in one step, so the ActiveForm1 that is returned is the
        ' window New just made; with no values the window keeps its all-zero wave, which A01
        ' relies on.
        Return Run(main, Function()
                             main.NewToolStripMenuItem.PerformClick()
                             If v.Length > 0 Then ActiveForm1.PasteWave(v, True)
                             Return ActiveForm1
                         End Function)
    End Function

    ''' <summary>
    ''' Gives n evenly spaced values from a to b, both ends included; Ramp(5, 0, 1000) gives 0, 250,
    ''' 500, 750, 1000. n must be at least 2, because the step divides by n - 1.
    ''' </summary>
    Private Shared Function Ramp(n As Integer, a As Double, b As Double) As Double()
        Return Enumerable.Range(0, n).Select(Function(i) a + (b - a) * i / (n - 1)).ToArray()
    End Function

    ''' <summary>Raises a mouse event on the waveform window at wave coordinates (x, y).</summary>
    Private Shared Sub Mouse(f As Form1, what As String, x As Double, y As Double)
        ' Wave coordinates become pixel positions through the window's own MP conversions, so the
        ' handlers read back roughly the values given here, give or take a pixel's rounding.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, f.MP.CXtoPix(x), f.MP.CYtoPix(y), 0)
        ' OnMouseDown, OnMouseMove and OnMouseUp are protected, so they are called by reflection.
        ' The lookup is on Control, but Invoke still dispatches to any override, and the handlers
        ' attached to the window's mouse events run. what must be exactly the name after "On".
        GetType(Control).GetMethod("On" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {e})
    End Sub

    Private Shared Function Field(Of T)(o As Object, name As String) As T
        ' Finds only a private field declared on the object's runtime type; a wrong name makes
        ' GetField return Nothing and GetValue then fails. The array that comes back is the
        ' dialog's own, not a copy.
        Return CType(o.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o), T)
    End Function

    ''' <summary>Starts a step that opens a modal dialog and returns that dialog.</summary>
    Private Shared Function Dialog(Of T As Form)(f As Control, a As Action) As T
        ' The action is posted rather than run, so the caller is not held while ShowDialog waits;
        ' Find then returns the dialog that the action opened.
        Post(f, a)
        Return Find(Of T)()
    End Function

    ''' <summary>Waits until a modal dialog's ShowDialog has returned (a click posted before then is lost).</summary>
    Private Sub Closed(d As Form)
        ' A dialog that is hidden but still Modal has not yet left ShowDialog, so both conditions
        ' must hold before the next step.
        WaitUntil(main, Function() Not d.Visible AndAlso Not d.Modal)
    End Sub

    ''' <summary>Opens a file through File > Open, answering the new-window question with Yes or No.</summary>
    Private Sub OpenFile(file As String, answer As DialogResult)
        ' The answer is queued before the click, so it is already waiting when the new-window
        ' question comes up; the lock guards the queue, which is shared with the code that gives
        ' the answer.
        SyncLock Answers : Answers.Enqueue(answer) : End SyncLock
        ChooseFile(main, main.OpenToolStripMenuItem, file)
    End Sub

    ''' <summary>Clicks an item that shows a file dialog, which is answered with the path.</summary>
    Private Shared Sub ChooseFile(f As Control, item As Object, file As String)
        ' The path is queued before the click, for the same reason. item is an Object, so
        ' PerformClick is late bound, and menu items and toolbar buttons both work.
        SyncLock Files : Files.Enqueue(file) : End SyncLock
        Post(f, Sub() item.PerformClick())
    End Sub

    <Fact>
    Public Sub A00_StartShowsMainWithFirstWaveFormWindow()
        ' Checks the state right after start: one numbered window, made the active Form1, showing
        ' the whole 4096-point range.
        Run(main, Sub()
                      Assert.Equal("Wave Form 1", main.ActiveMdiChild.Text)
                      Assert.Same(main.ActiveMdiChild, ActiveForm1)
                      Assert.Equal(4096, ActiveForm1.EditWidth)
                      ' Only the title text before any "(" is compared, so whatever is in
                      ' parentheses after it does not matter.
                      Assert.Equal("Arbitrary Waveform Editing Software", main.Text.Split("("c)(0).Trim())
                  End Sub)
    End Sub

    <Fact>
    Public Sub A01_NewReplacesActiveWindowWithEmptyNumberedOne()
        Dim f1 = NewWave(Ramp(100, 0, 1000))
        Dim f2 = NewWave()
        Run(f2, Sub()
                    ' New closes the window it replaces rather than adding another, so exactly one
                    ' child remains.
                    Assert.True(f1.IsDisposed)
                    Assert.Equal(1, main.MdiChildren.Length)
                    Assert.Matches("^Wave Form \d+$", f2.Text)
                    Assert.NotEqual(f1.Text, f2.Text)
                    ' A new window has an all-zero wave and its end at point 0.
                    Assert.Equal(0, f2.EndPosition)
                    Assert.True(f2.Pts.All(Function(p) p = 0))
                End Sub)
    End Sub

    <Fact>
    Public Sub A02_PenLineCursorAndHandDriveTheWave()
        Dim f = NewWave()
        Run(f, Sub()
                   main.PenToolStripMenuItem.PerformClick()
                   ' A pen stroke from (100, 1000) to (300, 9000); the midway point 200 should
                   ' come out near 5000, within a tolerance of 500 for pixel rounding.
                   Mouse(f, "MouseDown", 100, 1000)
                   Mouse(f, "MouseMove", 300, 9000)
                   Mouse(f, "MouseUp", 300, 9000)
                   Assert.InRange(f.Pts(200), 4500, 5500)
                   Assert.InRange(f.EndPosition, 290, 310)

                   main.LineToolStripMenuItem.PerformClick()
                   ' The drawing tools exclude one another, so choosing Line unchecks Pen.
                   Assert.False(main.PenToolStripMenuItem.Checked)
                   ' A line from (1000, -8000) to (2000, 8000) passes through about 0 at its
                   ' midpoint 1500, and the end moves to about 2000.
                   Mouse(f, "MouseDown", 1000, -8000)
                   Mouse(f, "MouseUp", 2000, 8000)
                   Assert.InRange(f.Pts(1500), -500, 500)
                   Assert.InRange(f.EndPosition, 1990, 2010)

                   main.CursorToolStripMenuItem.PerformClick()
                   ' The drag runs from high Y to low Y, yet the selection comes out ordered:
                   ' SelectStartY is about -10000 and SelectEndY about +10000, and the insert
                   ' point is the left edge of the selection.
                   Mouse(f, "MouseDown", 500, 10000)
                   Mouse(f, "MouseMove", 900, -10000)
                   Mouse(f, "MouseUp", 900, -10000)
                   Assert.InRange(f.SelectStartX, 495, 505)
                   Assert.InRange(f.SelectEndX, 895, 905)
                   Assert.InRange(f.SelectStartY, -10100, -9900)
                   Assert.InRange(f.SelectEndY, 9900, 10100)
                   Assert.Equal(CInt(f.SelectStartX), f.InsertPosition)

                   ' After zooming in, a hand drag of 100 units to the left moves EditLeft 100 to
                   ' the right, so the wave follows the pointer. The tool is set back to Cursor
                   ' without a MouseUp.
                   main.ZoomInToolStripButton.PerformClick()
                   main.HandToolStripMenuItem.PerformClick()
                   Dim left = f.EditLeft
                   Mouse(f, "MouseDown", left + 200, 0)
                   Mouse(f, "MouseMove", left + 100, 0)
                   Assert.InRange(f.EditLeft, left + 90, left + 110)
                   main.CursorToolStripMenuItem.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub A03_WaveformSettingPreviewsEachShapeAndOkInsertsAtCursor()
        ' Two hundred zero points, so the cursor at 100 lies inside the wave.
        Dim f = NewWave(Ramp(200, 0, 0))
        Run(f, Sub()
                   main.GotoCursorToolStripTextBox.Text = "100"
                   main.GoToolStripButton.PerformClick()
               End Sub)
        Dim d = Dialog(Of dlgWaveformSetting)(main, Sub() main.SineToolStripMenuItem.PerformClick())
        Dim preview() As Double = Nothing
        Run(d, Sub()
                   ' The combo box has 17 shapes. Each of them must put a non-zero preview into
                   ' the dialog's private Pts, and the shape's name is given as the failure
                   ' message.
                   Assert.Equal(17, d.cboWaveform.Items.Count)
                   For i = 0 To 16
                       d.cboWaveform.SelectedIndex = i
                       Assert.True(Field(Of Double())(d, "Pts").Any(Function(p) p <> 0), d.cboWaveform.Text)
                   Next
                   d.cboWaveform.SelectedIndex = 0
                   d.nupdnPoint.Value = 1000
                   ' The 1000-point preview of shape 0 is kept so it can be compared with the wave
                   ' after OK.
                   preview = Field(Of Double())(d, "Pts")
                   Assert.Equal(1000, preview.Length)
                   Assert.Equal(32767, d.nupdnLevelHi.Value)
                   d.btnOK.PerformClick()
               End Sub)
        Closed(d)
        Run(f, Sub()
                   ' The preview goes in at the cursor: points 100 to 1099 equal it, the insert
                   ' point moves past it to 1100, and the end is 100 + 1000 - 1 = 1099.
                   Assert.Equal(preview, f.Pts.Skip(100).Take(1000).ToArray())
                   Assert.Equal(1100, f.InsertPosition)
                   Assert.Equal(1099, f.EndPosition)
               End Sub)
    End Sub

    <Fact>
    Public Sub A04_HarmonicTableSavesAndOpensAsCsvAndOkWritesTheWave()
        Dim f = NewWave()
        Dim csv = Path.Combine(Dir, "harm.CSV")
        Dim h = Dialog(Of dlgHarmonic)(main, Sub() main.HarmonicToolStripMenuItem.PerformClick())
        ' Row 1 is order 3 (as the reopened table shows); its content becomes 20, while row 0,
        ' order 2, keeps the 30 it started with.
        Run(h, Sub() h.Harmonic_EditTab.Rows(1).Cells(1).Value = 20)
        ChooseFile(h, h.Harmonic_File_Save, csv)
        ' Saving happens inside the modal harmonic dialog, so the wait is for the file to appear
        ' rather than for the dialog to close.
        WaitUntil(h, Function() File.Exists(csv))
        Run(h, Sub()
                   ' Saving does not close the dialog; Cancel then closes it without touching the
                   ' wave.
                   Assert.True(h.Visible)
                   h.btnCancel.PerformClick()
               End Sub)
        Closed(h)
        ' The file is semicolon separated, every line ends with a semicolon, and a header line
        ' comes first, then one line per order.
        Assert.Equal({"Order;Content [%];Phase [deg];", "2;30;0;", "3;20;0;", "4;0;0;"}, File.ReadAllLines(csv).Take(4).ToArray())

        h = Dialog(Of dlgHarmonic)(main, Sub() main.HarmonicToolStripMenuItem.PerformClick())
        ' The cell is set to 0 first, so its return to "20" shows that the file has been read.
        Run(h, Sub() h.Harmonic_EditTab.Rows(1).Cells(1).Value = 0)
        ChooseFile(h, h.Harmonic_File_Open, csv)
        WaitUntil(h, Function() CStr(h.Harmonic_EditTab.Rows(1).Cells(1).Value) = "20")
        Dim preview() As Double = Nothing
        Run(h, Sub()
                   Assert.Equal("3", CStr(h.Harmonic_EditTab.Rows(1).Cells(0).Value))
                   ' Cloned, because Field returns the dialog's own array and not a snapshot.
                   preview = Field(Of Double())(h, "Pts").Clone()
                   h.btnOK.PerformClick()
               End Sub)
        Closed(h)
        ' Only the first 4095 points are compared.
        Run(f, Sub() Assert.Equal(preview.Take(4095).ToArray(), f.Pts.Take(4095).ToArray()))
    End Sub

    <Fact>
    Public Sub A05_MathOnTheSelectionWithMemoryAndStandardOperands()
        ' The step between points is 2000 / 999, so the values in the selection are distinct and
        ' non-zero.
        Dim f = NewWave(Ramp(1000, -1000, 1000))
        Dim before() As Double = Nothing
        ' Each operation selects points 0 to 99 across the full height and redraws. The snapshot
        ' is taken just before the operation, so before holds the result of the previous
        ' operation.
        Dim apply = Sub(item As ToolStripMenuItem, operand As Action)
                       Run(f, Sub()
                                  f.SelectStartX = 0 : f.SelectEndX = 99 : f.SelectStartY = -30000 : f.SelectEndY = 30000
                                  f.RedrawForm(True)
                                  before = f.Pts.Clone()
                              End Sub)
                       Dim d = Dialog(Of dlgMath)(main, Sub() item.PerformClick())
                       If operand IsNot Nothing Then operand()
                       Run(d, Sub() d.OK_Button.PerformClick())
                       Closed(d)
                   End Sub
        Run(f, Sub()
                   ' Copies points 500 to 599 into memory, so memory's index 10 holds wave point
                   ' 510, and that is why the checks pair before(10) with before(510).
                   f.SelectStartX = 500 : f.SelectEndX = 599
                   f.CopyWave()
               End Sub)
        ' The operand step finds the dialog again, because apply does not pass its local dialog to
        ' the operand.
        apply(main.AddToolStripMenuItem, Sub() Run(Find(Of dlgMath)(), Sub() Find(Of dlgMath)().btnFormMem.PerformClick()))
        Run(f, Sub() Assert.Equal(before(10) + before(510), f.Pts(10), 6))

        apply(main.MultiplyToolStripMenuItem, Sub() Run(Find(Of dlgMath)(), Sub() Find(Of dlgMath)().btnFormMem.PerformClick()))
        ' Multiplication scales the product by full scale: a * b / 32767.
        Run(f, Sub() Assert.Equal(before(10) * before(510) / 32767, f.Pts(10), 6))
        apply(main.AbsoluteToolStripMenuItem, Nothing)
        Run(f, Sub() Assert.Equal(Math.Abs(before(10)), f.Pts(10)))
        apply(main.InvertToolStripMenuItem, Nothing)
        Run(f, Sub() Assert.Equal(-before(10), f.Pts(10)))
        apply(main.MirrorToolStripMenuItem, Nothing)
        Run(f, Sub()
                   ' Mirror reverses points 0 to 99, so point 10 takes the old point 89 (0 + 99 -
                   ' 10); point 100, outside the selection, is unchanged.
                   Assert.Equal(before(89), f.Pts(10))
                   Assert.Equal(before(100), f.Pts(100))
                   ' Expand To Fit stretches the wave over all 4096 points and over the full range
                   ' of -32767 to 32767.
                   main.ExpandToFitToolStripMenuItem.PerformClick()
                   Assert.Equal(4095, f.EndPosition)
                   Assert.Equal(32767, f.Pts.Max())
                   Assert.Equal(-32767, f.Pts.Min())
               End Sub)
    End Sub

    <Fact>
    Public Sub A05_MathSubtractTakesTheStandardOperand()
        Dim f = NewWave(Ramp(1000, -1000, 1000))
        Dim before() As Double = Nothing
        Dim apply = Sub(item As ToolStripMenuItem, operand As Action)
                       Run(f, Sub()
                                  f.SelectStartX = 0 : f.SelectEndX = 99 : f.SelectStartY = -30000 : f.SelectEndY = 30000
                                  f.RedrawForm(True)
                                  before = f.Pts.Clone()
                              End Sub)
                       Dim d = Dialog(Of dlgMath)(main, Sub() item.PerformClick())
                       operand()
                       Run(d, Sub() d.OK_Button.PerformClick())
                       Closed(d)
                   End Sub
        apply(main.SubtractToolStripMenuItem, Sub()
                                                 Dim m = Find(Of dlgMath)()
                                                 ' The standard-shape dialog is opened from inside
                                                 ' the math dialog, so it is nested modally and must
                                                 ' close before the math dialog's OK can be pressed.
                                                 Dim s = Dialog(Of dlgWaveformSetting)(m, Sub() m.btnFromStd.PerformClick())
                                                 Run(s, Sub()
                                                            s.cboWaveform.SelectedIndex = 9
                                                            s.nupdnPoint.Value = 100
                                                            s.nupdnLevelLo.Value = 500
                                                            s.btnOK.PerformClick()
                                                        End Sub)
                                                 Closed(s)
                                                 ' The math dialog enables OK only once it has an
                                                 ' operand; after that the test expects the operand
                                                 ' at point 10 to be 500.
                                                 WaitUntil(m, Function() m.OK_Button.Enabled)
                                             End Sub)
        Run(f, Sub() Assert.Equal(before(10) - 500, f.Pts(10), 6))
    End Sub

    <Fact>
    Public Sub A06_UndoRedoCutCopyPasteClearSelectAll()
        ' Steps of 10, so point i holds 10 * i: point 100 holds 1000 and point 200 holds 2000.
        Dim f = NewWave(Ramp(1000, 0, 9990))
        Run(f, Sub()
                   f.SelectStartX = 100 : f.SelectEndX = 199
                   f.RedrawForm(True)
                   main.CopyToolStripMenuItem.PerformClick()
                   Assert.Equal(100, CopyPts.Length)
                   ' Cutting points 100 to 199 pulls the later points forward, so point 100 now
                   ' holds the old point 200, 2000.
                   main.CutToolStripMenuItem.PerformClick()
                   Assert.Equal(900, f.EndPosition)
                   Assert.Equal(2000, f.Pts(100), 6)
                   main.UndoToolStripMenuItem.PerformClick()
                   Assert.Equal(1000, f.Pts(100), 6)
                   main.RedoToolStripMenuItem.PerformClick()
                   Assert.Equal(2000, f.Pts(100), 6)
                   f.InsertPosition = 0
                   ' Pasting the copied 1000 to 1990 at 0 pushes the old start along, so point 100
                   ' now holds the old point 0, 0.
                   main.PasteToolStripMenuItem.PerformClick()
                   Assert.Equal(1000, f.Pts(0), 6)
                   Assert.Equal(0, f.Pts(100), 6)
                   main.SelectAllToolStripMenuItem.PerformClick()
                   ' Select All spans the whole 0 to 4095 range, not only the used part of the
                   ' wave.
                   Assert.Equal({0.0, 4095.0}, {f.SelectStartX, f.SelectEndX})
                   main.ClearAllToolStripMenuItem.PerformClick()
                   Assert.True(f.Pts.All(Function(p) p = 0))
                   main.UndoToolStripMenuItem.PerformClick()
                   ' Undo after Clear All brings back the wave as it was after the paste.
                   Assert.Equal(1000, f.Pts(0), 6)
               End Sub)
    End Sub

    ''' <summary>Whether Mono's X11 driver has the control's window, and every window that holds it, mapped (on screen).</summary>
    Private Shared Function Mapped(c As Control) As Boolean
        ' Hwnd is an internal type of Mono's Windows Forms, so it is reached by name through
        ' reflection.
        Dim hwnd = GetType(Control).Assembly.GetType("System.Windows.Forms.Hwnd")
        ' Reading c.Handle creates the control's handle if it does not have one yet.
        Dim h = hwnd.GetMethod("ObjectFromHandle", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {c.Handle})
        Return CBool(hwnd.GetProperty("Mapped", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(h))
    End Function

    <Fact>
    Public Sub A07_ZoomMovePalettesAndWindowLayout()
        Dim f = NewWave(Ramp(4096, -20000, 20000))
        Run(f, Sub()
                   f.InsertPosition = 2048
                   ' Zooming in halves the width to 2048, centred on the insert point 2048, so the
                   ' left edge is 1024.
                   main.ZoomInToolStripMenuItem.PerformClick()
                   Assert.Equal({1024.0, 2048.0}, {f.EditLeft, f.EditWidth})
                   ' Right moves the view by a tenth of its width, 204.8; Left moves it back.
                   main.RightToolStripMenuItem.PerformClick()
                   Assert.Equal(1024 + 204.8, f.EditLeft, 6)
                   main.LeftToolStripMenuItem.PerformClick()
                   Assert.Equal(1024, f.EditLeft, 6)
                   Dim top = f.EditTop
                   main.DownToolStripMenuItem.PerformClick()
                   Assert.True(f.EditTop < top)
                   main.UpToolStripMenuItem.PerformClick()
                   Assert.Equal(top, f.EditTop, 6)
                   main.ZoomOutToolStripMenuItem.PerformClick()
                   Assert.Equal(4096.0, f.EditWidth)
                   f.SelectStartX = 100 : f.SelectEndX = 300 : f.SelectStartY = -1000 : f.SelectEndY = 1000
                   ' With a selection, zooming in fits the view to it: left 100, width 300 - 100 =
                   ' 200, top 1000, height 2000.
                   main.ZoomInToolStripMenuItem.PerformClick()
                   Assert.Equal({100.0, 200.0, 1000.0, 2000.0}, {f.EditLeft, f.EditWidth, f.EditTop, f.EditHeight})
                   main.ViewAllToolStripMenuItem.PerformClick()
                   Assert.Equal({0.0, 4096.0, 32767.0}, {f.EditLeft, f.EditWidth, f.EditTop})

                   ' Each of these menu items toggles its strip, so one click on each hides all
                   ' four.
                   For Each item In {main.FileToolStripMenuItem, main.EditToolStripMenuItem, main.ToolBarToolStripMenuItem, main.WaveFormToolsToolStripMenuItem}
                       item.PerformClick()
                   Next
                   Assert.False(main.FileToolStrip.Visible Or main.EditToolStrip.Visible Or main.ToolStrip1.Visible Or main.WaveFormToolsToolStrip.Visible)
               End Sub)
        ' With every toolbar hidden the panel that holds them has no height and is unmapped.
        WaitUntil(main, Function() Not Mapped(main.FileToolStrip.Parent))
        Run(f, Sub()
                   main.FileToolStripMenuItem.PerformClick()
                   ' Turns two strips back on; they must be both visible and on screen again.
                   main.ToolBarToolStripMenuItem.PerformClick()
                   Assert.True(main.FileToolStrip.Visible And main.ToolStrip1.Visible)
                   Assert.True(Mapped(main.FileToolStrip) And Mapped(main.ToolStrip1))

                   For Each item In {main.CascadeToolStripMenuItem, main.TileVerticalToolStripMenuItem, main.TileHorizontalToolStripMenuItem, main.ArrangeIconsToolStripMenuItem}
                       item.PerformClick()
                   Next
                   ' Runs after all four layout commands, and Close All must leave no children.
                   main.CloseAllToolStripMenuItem.PerformClick()
                   Assert.Empty(main.MdiChildren)
               End Sub)
    End Sub

    <Fact>
    Public Sub A08_GridlinesPreviewOkSavesAndDefaultResets()
        ' Only makes a waveform window; the returned window is not used.
        NewWave(Ramp(100, 0, 1000))
        Dim d = Dialog(Of dlgGridlines)(main, Sub() main.GridlinesToolStripMenuItem.PerformClick())
        Run(d, Sub()
                   d.chkGridXAuto.Checked = False
                   d.txtPrimaryX.Text = "512"
                   ' The global setting is still on while the dialog is open, so changes in the
                   ' dialog wait for OK.
                   Assert.Equal(True, XGridlineAuto)
                   d.OK_Button.PerformClick()
               End Sub)
        Closed(d)
        ' OK writes both the global value and the saved setting.
        Run(main, Sub()
                      Assert.False(XGridlineAuto)
                      Assert.Equal(512, XGridlineSpacing)
                      Assert.False(Global.AFGWaveform.My.MySettings.Default.XGridlineAuto)
                      Assert.Equal(512, Global.AFGWaveform.My.MySettings.Default.XGridlineSpacing)
                  End Sub)
        d = Dialog(Of dlgGridlines)(main, Sub() main.GridlinesToolStripMenuItem.PerformClick())
        Run(d, Sub()
                   Assert.Equal("512", d.txtPrimaryX.Text)
                   d.btnDefault.PerformClick()
                   Assert.True(d.chkGridXAuto.Checked)
                   d.OK_Button.PerformClick()
               End Sub)
        Closed(d)
        Run(main, Sub() Assert.True(XGridlineAuto And Global.AFGWaveform.My.MySettings.Default.XGridlineAuto))
        d = Dialog(Of dlgGridlines)(main, Sub() main.GridlinesToolStripMenuItem.PerformClick())
        Run(d, Sub()
                   d.chkGridXAuto.Checked = False
                   d.txtPrimaryX.Text = "700"
                   d.Cancel_Button.PerformClick()
               End Sub)
        ' Cancel drops the edits, so the values from Default remain, with a spacing of 409.6.
        Closed(d)
        Run(main, Sub()
                      Assert.True(XGridlineAuto And Global.AFGWaveform.My.MySettings.Default.XGridlineAuto)
                      Assert.Equal(409.6, Global.AFGWaveform.My.MySettings.Default.XGridlineSpacing)
                  End Sub)
        ' Under a culture with a decimal comma, OK keeps the spacing the dialog showed.
        Dim culture = Run(main, Function() Threading.Thread.CurrentThread.CurrentCulture)
        Try
            d = Dialog(Of dlgGridlines)(main, Sub()
                                                  ' The culture changes in the same posted step,
                                                  ' before the click, so the dialog shows the spacing
                                                  ' as "409,6" and OK has to read it back under de-DE.
                                                  Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                                                  main.GridlinesToolStripMenuItem.PerformClick()
                                              End Sub)
            Run(d, Sub() d.OK_Button.PerformClick())
            Closed(d)
        Finally
            Run(main, Sub() Threading.Thread.CurrentThread.CurrentCulture = culture)
        End Try
        Run(main, Sub() Assert.Equal(409.6, Global.AFGWaveform.My.MySettings.Default.XGridlineSpacing))
    End Sub

    <Fact>
    Public Sub A09_SelectionCursorAndMeasureStrips()
        Dim csv = Path.Combine(Dir, "half.CSV")
        ' Three header lines, then 2048 ramp values, each followed by a comma, in the layout that
        ' File > Open reads.
        File.WriteAllLines(csv, {"Start:,0,", "Length:,2048,", "Sample Rate:,1000000,"}.Concat(Ramp(2048, -32767, 32767).Select(Function(v) CInt(v) & ",")))
        OpenFile(csv, DialogResult.Yes)
        ' With Yes the file opens in a new window titled with the file name.
        WaitUntil(main, Function() main.ActiveMdiChild.Text = "half.CSV")
        Dim f = Run(main, Function() ActiveForm1)
        Run(f, Sub()
                   main.SelectedXToolStripTextBox.Text = "1024"
                   main.SelectedXLengthToolStripTextBox.Text = "1024"
                   main.SelectedYToolStripTextBox.Text = "-100"
                   main.SelectedYStopToolStripTextBox.Text = "100"
                   ' The X length is added to the start, so the selection runs from 1024 to 2048.
                   main.SelectToolStripButton.PerformClick()
                   Assert.Equal({1024.0, 2048.0, -100.0, 100.0}, {f.SelectStartX, f.SelectEndX, f.SelectStartY, f.SelectEndY})
                   Assert.Equal("Selected:", main.ToolStripLabel1.Text)
                   main.ViewToSelectedToolStripButton.PerformClick()
                   ' The view starts at 1024 and is one point narrower than the length, 1023.
                   Assert.Equal({1024.0, 1023.0}, {f.EditLeft, f.EditWidth})

                   main.GotoCursorToolStripTextBox.Text = "3072"
                   main.GoToolStripButton.PerformClick()
                   Assert.Equal(3072, f.InsertPosition)
                   ' 3072 is three quarters of 4096, so the phase reads 270.00.
                   Assert.Equal("270.00", main.CursorPhase.Text)
                   Assert.Equal(FormatNumber(f.Pts(3072), 0, , , TriState.True), main.CursorVerticalValueToolStripLabel.Text)

                   ' The readouts change as soon as the text is set; no button is pressed.
                   main.ExpFreq.Text = "1000"
                   Assert.Equal(FormatNumber(2000, 2, , , TriState.True), main.MeasFreq.Text)
                   Assert.Equal("0.500", main.MeasPeriod.Text)
                   main.ExpAmpVpp.Text = "2"
                   ' The selection's upper Y of 100, scaled so that full scale 32767 is 1 at 2
                   ' Vpp.
                   Assert.Equal(FormatNumber(100 / 32767, 1, , , TriState.True), main.MeasHi.Text)
                   ' A lone "." or "-", as typing begins, leaves the readouts as they were.
                   main.ExpFreq.Text = "."
                   main.ExpAmpVpp.Text = "-"
                   Assert.Equal("0.500", main.MeasPeriod.Text)
                   Assert.Equal(FormatNumber(100 / 32767, 1, , , TriState.True), main.MeasHi.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub A10_A17_OpenCsvIntoNewWindowShowsThdAndWdbIntoTheActiveOne()
        ' A fundamental of 20000 with a third harmonic of 6000: the IEC THD is 6000 / 20000 = 30%,
        ' and the CSA THD is 6000 / sqrt(20000² + 6000²), which is 28.73%.
        Dim wave = Enumerable.Range(0, 4096).Select(Function(i) CDbl(CInt(20000 * Math.Sin(2 * Math.PI * i / 4096) + 6000 * Math.Sin(6 * Math.PI * i / 4096)))).ToArray()
        Dim csv = Path.Combine(Dir, "wave.CSV")
        ' The values were rounded to integers, so each one is written without a fraction.
        File.WriteAllLines(csv, {"Start:,0,", "Length:,4096,", "Sample Rate:,1000000,"}.Concat(wave.Select(Function(v) v & ",")))
        Dim wdb = Path.Combine(Dir, "wave.WDB")
        ' 326 zero bytes, then 4096 Int16 values from -2048 to 2047, in BitConverter's byte order.
        File.WriteAllBytes(wdb, New Byte(325) {}.Concat(Enumerable.Range(0, 4096).SelectMany(Function(i) BitConverter.GetBytes(CShort(i - 2048)))).ToArray())
        Dim f0 = NewWave()

        OpenFile(csv, DialogResult.Yes)
        WaitUntil(main, Function() main.ActiveMdiChild IsNot Nothing AndAlso main.ActiveMdiChild.Text = "wave.CSV")
        Run(main, Sub()
                      Dim f = ActiveForm1
                      Assert.True(f0.IsDisposed)
                      Assert.Equal(wave, f.Pts.Take(4096).ToArray())
                      Assert.Equal(4095, f.EndPosition)
                      Assert.Equal("IEC THD: 30.00 [%];CSA THD: 28.73 [%]", f.MeasLabel.Text)
                      ' With the insert point at 0, the WDB data opened with No lands at the start
                      ' of this window.
                      f.InsertPosition = 0
                  End Sub)

        OpenFile(wdb, DialogResult.No)
        ' No pastes into the active window, whose title stays wave.CSV.
        WaitUntil(main, Function() ActiveForm1.Pts(0) = -2048)
        Run(main, Sub()
                      Assert.Equal("wave.CSV", main.ActiveMdiChild.Text)
                      Assert.Equal(2047, ActiveForm1.Pts(4095))
                  End Sub)
    End Sub

    <Fact>
    Public Sub A11_SaveAsArbAndTxtOpenBackTheSame()
        ' (i * 37) Mod 65535 lies between 0 and 65534, so each value lies between -32767 and
        ' 32767.
        Dim wave = Enumerable.Range(0, 4096).Select(Function(i) CDbl((i * 37) Mod 65535 - 32767)).ToArray()
        wave(4095) = 32767  ' the full range, so Expand To Fit keeps every value
        Dim f = NewWave(wave)
        Run(f, Sub() main.ExpandToFitToolStripMenuItem.PerformClick())
        For Each name In {"back.ARB", "back.TXT", "back-under-a-31-character-names.ARB"}
            Dim file = Path.Combine(Dir, name)
            ' The message count is taken before the save, so the poll below sees only the new box.
            Dim shown = Messages.Count
            If name = "back.TXT" Then Run(f, Sub() main.SelectAllToolStripMenuItem.PerformClick())  ' saves the selection
            ChooseFile(main, main.SaveAsToolStripMenuItem, file)
            Dim until = Date.Now.AddSeconds(Bound)
            Do Until Messages.Count > shown OrElse Date.Now > until  ' the "saved" box is closed before Open is clicked
                Threading.Thread.Sleep(100)
            Loop
            Assert.Contains("saved to", Messages.Last())
            Assert.Contains(file, Messages.Last())
            ' Saving renames the window after the file.
            WaitUntil(main, Function() main.ActiveMdiChild.Text = name)
            OpenFile(file, DialogResult.Yes)
            ' Yes opens the file in a new window. f then moves to that window, so the next round
            ' waits for a window other than this one.
            WaitUntil(main, Function() main.ActiveMdiChild IsNot f)
            Run(main, Sub() Assert.Equal(wave, ActiveForm1.Pts.Take(4096).ToArray()))
            f = Run(main, Function() ActiveForm1)
        Next
        ' Checks the size of the first ARB file, which the later rounds do not write over.
        Assert.Equal(8260, New FileInfo(Path.Combine(Dir, "back.ARB")).Length)
    End Sub

    <Fact>
    Public Sub A12_PrintPageDrawsTheWaveformAndPreviewShowsIt()
        Dim f = NewWave(Ramp(4096, -30000, 30000))
        Dim page As New Bitmap(1100, 850)
        Run(main, Sub()
                      Using g = Graphics.FromImage(page)
                          g.Clear(Color.White)
                          Dim e As New Printing.PrintPageEventArgs(g, New Rectangle(0, 0, 1100, 850), New Rectangle(0, 0, 1100, 850), main.PrintDocument1.DefaultPageSettings)
                          ' The private print handler draws into a 1100 by 850 bitmap by
                          ' reflection, so no printer is needed.
                          GetType(mdiMain).GetMethod("PrintDocument1_PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {main.PrintDocument1, e})
                      End Using
                      Dim red = 0
                      ' Every second pixel in each direction is sampled, 550 * 425 = 233750
                      ' samples. Between 100 and 100000 strongly red ones means the trace was
                      ' drawn without covering the page.
                      For x = 0 To page.Width - 1 Step 2
                          For y = 0 To page.Height - 1 Step 2
                              Dim c = page.GetPixel(x, y)
                              If c.R > 200 And c.G < 80 And c.B < 80 Then red += 1
                          Next
                      Next
                      Assert.InRange(red, 100, 100000)
                  End Sub)
        Dim pv = Dialog(Of PrintPreviewDialog)(main, Sub() main.PrintPreviewToolStripMenuItem.PerformClick())
        Run(pv, Sub()
                    Assert.Same(main.PrintDocument1, pv.Document)
                    ' Setting DialogResult on a form shown modally closes it.
                    pv.DialogResult = DialogResult.Cancel
                End Sub)
        Closed(pv)
    End Sub

    <Fact>
    Public Sub A18_EnglishAndSimplifiedChineseTexts()
        Run(main, Sub()
                      main.ChinesesimpleToolStripMenuItem.PerformClick()
                      ' languageOK is false under Simplified Chinese and true under English.
                      Assert.False(main.languageOK)
                      Assert.Equal("文件(&F)", main.FileMenu.Text)
                      ' The default instance of the math dialog changes language too, not only the
                      ' main menu.
                      Assert.Equal("波形函数", Global.AFGWaveform.My.MyProject.Forms.dlgMath.Text)
                      main.EnglishToolStripMenuItem.PerformClick()
                      Assert.True(main.languageOK)
                      Assert.Equal("File(&F)", main.FileMenu.Text)
                      Assert.Equal("Waveform Math", Global.AFGWaveform.My.MyProject.Forms.dlgMath.Text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub A20_ExitSavesTheSettings()
        Dim mark = "VISA-" & Guid.NewGuid().ToString("N")
        Run(main, Sub()
                      ' A unique value that can only be in the saved settings if Exit wrote them.
                      VISA_Name = mark
                      main.ExitToolStripMenuItem.PerformClick()
                  End Sub)
        Dim root = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim until = Date.Now.AddSeconds(Bound)
        Do
            Try
                ' Every user.config under LocalApplicationData is searched; an IOException, for
                ' example while the file is being written, only means the next try.
                If Directory.GetFiles(root, "user.config", SearchOption.AllDirectories).Any(Function(c) File.ReadAllText(c).Contains(mark)) Then Exit Do
            Catch ex As IOException
            End Try
            ' Fails once Bound seconds have passed without the mark showing up.
            Assert.True(Date.Now < until, "no user.config holds the settings")
            Threading.Thread.Sleep(200)
        Loop
    End Sub
End Class
