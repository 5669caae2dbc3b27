' Builds a waveform from user-set parameters, previews it, and on OK hands the samples to the
' owning form or math dialog. Every control handler stores its value in a private field and calls
' DrawGraphic. DrawGraphic recomputes PointCount and calls DrawPreviewGraphic, which resizes Pts,
' draws the grid, calls FunctionGen to fill Pts and the histogram in H, then plots both. The
' Point/Period/Freq controls and the BitPoint/BitPeriod/BitFreq controls update each other, so
' shared Change* flags stop those writes from re-entering the handler that started them. Option
' Compare Text makes the string comparisons and the Like pattern below case-insensitive.
Option Compare Text
Option Explicit On

Imports System.Math
Imports System.Globalization

Public Class dlgWaveformSetting

    ''' <summary>
    ''' Pts holds one generated sample per point. DrawPreviewGraphic redimensions it to PointCount
    ''' on every redraw, FunctionGen fills it, and OK passes the same array on, so OK sends exactly
    ''' what the last preview showed.
    ''' </summary>
    Private bmpEditor As Bitmap, MP As MyCanvas, Pts() As Double
    ''' <summary>
    ''' The data rectangle in sample units: width PointCount, height 2*DefaultVpp, top DefaultVpp
    ''' and left 0. It is reset at the start of every preview, so the vertical scale stays at
    ''' ±DefaultVpp whatever levels are chosen.
    ''' </summary>
    Public EditWidth As Double, EditHeight As Double, EditTop As Double, EditLeft As Double
    Public EditXDiv As Double, EditYDiv As Double, ZoomR As Integer, chinese1 As String

    ''' <summary>
    ''' These defaults agree with each other: 2000 points at 200,000,000 samples/s give Period
    ''' 0.00001 s (10 µs) and Freq 100,000 Hz, the values on the next lines. Degree is the start
    ''' phase and Cycle the number of periods across the buffer.
    ''' </summary>
    Private PointCount As Long = 2000, Degree As Double = 90, Cycle As Double = 2
    ''' <summary>
    ''' Offset and Vp are the midpoint and half-span of the Lo/Hi levels. For example VHi = 100 and
    ''' VLo = -20 give Offset 40 and Vp 60, so the analog shapes swing from 40-60 to 40+60.
    ''' Transient is in degrees, not percent.
    ''' </summary>
    Private Offset As Double = 0.25, Vp As Double = 0.5, Duty As Double = 50, Transient As Double = 0
    Private ZeroCross As Integer = 3, DampFact As Double = -5, Cf As Single = 4
    ''' <summary>
    ''' Symm is the triangle's rise portion in degrees, derived from SymmNum as a percent of 180:
    ''' 50% gives 90°.
    ''' </summary>
    Private VHi As Long, VLo As Long, Symm As Double
    Private SampleRate As Double = 200000000.0, Freq As Double = 100000, Period As Double = 0.00001
    ''' <summary>
    ''' Each of the three linked handlers sets its own flag while it writes the other two controls.
    ''' The ValueChanged events raised by those writes then see a flag set and skip their work,
    ''' which prevents an endless ping-pong.
    ''' </summary>
    Private ChangePoint As Boolean = False, ChangePeriod As Boolean = False
    Private ChangeFreq As Boolean = False, FormLoaded As Boolean = False
    ''' <summary>
    ''' Plays the same re-entrancy role for the bit point, bit period and bit frequency controls.
    ''' </summary>
    Private ChangeDigitalParameter As Boolean = False
    ''' <summary>
    ''' Frame layout in bits: TotalDataBits = StartBit + DataBits + ParityBit + StopBit. RS232 with
    ''' 8 data bits, a parity bit and 1 stop bit gives 1+8+1+1 = 11. The line codes zero the framing
    ''' fields, so for them TotalDataBits equals DataBits. StopBit is Single so that 1.5 is kept.
    ''' </summary>
    Private StartBit As Integer = 1, ParityBit As Integer = 1, StopBit As Single = 1
    Private DataBits As Integer = 8, TotalDataBits As Single = 0
    Private dg As Graphics
    ''' <summary>
    ''' Histogram bin count. FunctionGen overwrites it with the pixel height of the plot area,
    ''' giving one bin per pixel row.
    ''' </summary>
    Private ClassNumber As Integer = 21
    ''' <summary>
    ''' Histogram geometry: bins start at MinValue and are IntervalWidth wide. H holds the count per
    ''' bin and HMax the largest count, which sets the x scale of the overlay.
    ''' </summary>
    Private IntervalWidth As Single, Range As Single, MinValue As Single
    Private MaxValue As Single, H() As Integer, HMax As Integer

    ''' <summary>
    ''' The waveform names added here double as keys: FunctionGen and
    ''' cboWaveform_SelectedIndexChanged match Trim(LCase(text)) against literals. Renaming an item
    ''' therefore needs matching edits in both Select blocks.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cboWaveform.Items.Clear()
        cboWaveform.Items.Add("Sine")
        cboWaveform.Items.Add("Triangle")
        cboWaveform.Items.Add("Square")
        cboWaveform.Items.Add("Sinc")
        cboWaveform.Items.Add("Exp Rise")
        cboWaveform.Items.Add("Exp Fall")
        cboWaveform.Items.Add("Uniform Noise")
        cboWaveform.Items.Add("Gaussian Noise")
        cboWaveform.Items.Add("Rayleigh Noise")
        cboWaveform.Items.Add("DC")
        ' The entries from here on are bit-coded signals. Selecting one shows grpDigitalSignal,
        ' and the length then comes from bits × points per bit instead of nupdnPoint.
        cboWaveform.Items.Add("NRZ-L") 'Digital waveforms
        cboWaveform.Items.Add("NRZI")
        cboWaveform.Items.Add("Bipolar-AMI")
        cboWaveform.Items.Add("Pseudoternary")
        cboWaveform.Items.Add("Manchester")
        cboWaveform.Items.Add("Differential Manchester")
        cboWaveform.Items.Add("RS232")
        ' Changing the index raises cboWaveform_SelectedIndexChanged, which lays out the controls
        ' for Sine and requests a preview.
        cboWaveform.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Sets the starting length, fills the serial-option lists, clamps the levels to the range
    ''' selected by afgselectvalue.selectvalue, derives period and frequency from the sample rate,
    ''' and draws the first preview.
    ''' </summary>
    Private Sub dlgWaveformSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Thousands separators are allowed so a grouped length such as "1,000" still parses in
        ' Long.Parse.
        Dim MyNumberStyle As NumberStyles = NumberStyles.AllowLeadingWhite _
                    Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowLeadingSign _
                    Or NumberStyles.AllowDecimalPoint Or NumberStyles.AllowThousands

        ' When the cursor mode is on, the preview length is taken from the selected X length, so
        ' the generated waveform exactly fills the selection.
        If mdiMain.CursorToolStripMenuItem.Checked = True Then
            ' Convert LengthX to Long Variable.
            nupdnPoint.Value = CDec(Long.Parse(mdiMain.SelectedXLengthToolStripTextBox.Text, MyNumberStyle))

        Else
            nupdnPoint.Value = DefaultPoints
        End If

        ' Caps later edits of the point count at DefaultPoints; nupdnPoint_ValueChanged applies
        ' the same cap again.
        nupdnPoint.Maximum = DefaultPoints

        ' Each option list is rebuilt on every load. Setting SelectedIndex changes the combo text,
        ' so the TextChanged and SelectedIndexChanged handlers below run during load.
        cboBaudrate.Items.Clear()
        cboBaudrate.Items.Add("2400")
        cboBaudrate.Items.Add("4800")
        cboBaudrate.Items.Add("7200")
        cboBaudrate.Items.Add("9600")
        cboBaudrate.Items.Add("14400")
        cboBaudrate.Items.Add("19200")
        cboBaudrate.Items.Add("38400")
        cboBaudrate.Items.Add("57600")
        cboBaudrate.Items.Add("115200")
        cboBaudrate.Items.Add("128000")
        cboBaudrate.SelectedIndex = 0

        cboParity.Items.Clear()
        cboParity.Items.Add("None")
        cboParity.Items.Add("Even")
        cboParity.Items.Add("Odd")
        cboParity.SelectedIndex = 0

        cboBits.Items.Clear()
        cboBits.Items.Add("4")
        cboBits.Items.Add("5")
        cboBits.Items.Add("6")
        cboBits.Items.Add("7")
        cboBits.Items.Add("8")
        cboBits.SelectedIndex = 0

        cboStopBit.Items.Clear()
        cboStopBit.Items.Add("1")
        cboStopBit.Items.Add("1.5")
        cboStopBit.Items.Add("2")
        cboStopBit.SelectedIndex = 0

        ' Digital length is frame bits times points per bit. For example 8 data bits with 20
        ' points per bit and no framing give PointCount 160.
        If grpDigitalSignal.Visible = True Then
            TotalDataBits = StartBit + DataBits + ParityBit + StopBit
            PointCount = CLng(TotalDataBits * CSng(nupdnBitPoint.Value))

        Else
            PointCount = CLng(nupdnPoint.Value)
        End If

        ' selectvalue 0 sets the levels to the full ±32767 span. Values 1 and 2 only pull existing
        ' levels inside ±511 or ±8191 and leave in-range values alone.
        Select Case afgselectvalue.selectvalue
            Case 0
                nupdnLevelLo.Value = -32767
                nupdnLevelHi.Value = 32767
            Case 1
                ' Set High Level ; Set Low Level
                If nupdnLevelLo.Value < -511 Then
                    nupdnLevelLo.Value = -511
                End If
                If nupdnLevelHi.Value > 511 Then
                    nupdnLevelHi.Value = 511
                End If
            Case 2
                If nupdnLevelLo.Value < -8191 Then
                    nupdnLevelLo.Value = -8191
                End If
                If nupdnLevelHi.Value > 8191 Then
                    nupdnLevelHi.Value = 8191
                End If

        End Select

        Degree = nupdnPhase.Value : Cycle = nupdnCycle.Value
        VHi = nupdnLevelHi.Value : VLo = nupdnLevelLo.Value
        ' Offset and Vp must be derived here because the level handlers later recompute them from
        ' the cached VHi or VLo of the other side.
        Offset = (VHi + VLo) / 2
        Vp = (VHi - VLo) / 2

        ' The vertical window is fixed at ±DefaultVpp, so changing the levels moves the trace
        ' within the grid rather than rescaling it.
        EditHeight = 2 * DefaultVpp
        EditWidth = PointCount
        EditTop = DefaultVpp
        EditLeft = 0

        ' The active waveform's sample rate is used so that the period and frequency shown match
        ' the buffer the samples will go into; without one, the field default stays in use.
        If ActiveForm1 IsNot Nothing Then
            SampleRate = ActiveForm1.SampleRate
        Else
            ' Do Nothing
        End If

        ' Example: 2000 points at 200,000,000 samples/s give Period = 1e-5 s, shown as 10 µs, and
        ' Freq = 100,000 Hz.
        Period = PointCount / SampleRate
        nupdnPeriod.Value = Period * 1000000 'Micro Seconds
        Freq = 1 / Period
        nupdnFreq.Value = Freq

        FormLoaded = True

        DrawGraphic()

    End Sub

    ''' <summary>
    ''' Disposes the MyCanvas held in MP and drops the sample buffer when the dialog closes.
    ''' </summary>
    Private Sub dlgWaveformSetting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MP IsNot Nothing Then
            MP.DisposeItem()
            MP = Nothing
        Else
            ' Do Nothing
        End If

        ' OK_Button_Click hands Pts over before calling Close, so clearing it here does not affect
        ' what was sent.
        Pts = Nothing
    End Sub

    ''' <summary>
    ''' Hides the dialog, delivers Pts according to which form owns the dialog, then closes with OK.
    ''' Me.Owner is read without a check, so the dialog must be shown with an owner.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Hide before current form to avoid mesh up multi-window
        Me.Visible = False

        ' Both sides are lower-cased, and with Option Compare Text the match is case-insensitive
        ' anyway. An owner with any other name receives nothing, but the dialog still returns OK.
        Select Case LCase(Me.Owner.Name)
            Case LCase("Form1"), LCase("MDIMain")
                ' A new active waveform form is created first when none exists, so the calls that
                ' follow have a target.
                If ActiveForm1 Is Nothing Then
                    mdiMain.ShowNewActiveForm(False)
                Else
                    ' Do Nothing
                End If
                ' The samples are written into the target first, and only then are SaveToUndo and
                ' RedrawForm called on it.
                ActiveForm1.FillPointToWaveArray(Pts)
                ActiveForm1.SaveToUndo()

                ActiveForm1.RedrawForm(True)
            Case LCase("dlgMath")
                dlgMath.Oper2 = Pts
        End Select

        ' DialogResult is set before Close, which raises FormClosing and clears Pts.
        Me.DialogResult = DialogResult.OK
        Me.Close()


    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Composes the whole preview on the MyCanvas bitmap held in MP. It draws the grid background,
    ''' level lines with labels, and index lines with labels, then generates the samples through
    ''' FunctionGen, plots them as steps, optionally overlays the histogram, and finally copies the
    ''' bitmap to g.
    ''' </summary>
    Public Sub DrawPreviewGraphic(ByRef g As Graphics)

        Dim BubbleText As String, degreenum As Double = 0
        Dim bh As Brush, CustomFont As Integer, PenGrid As New Pen(Color.Black)
        CustomFont = 11
        Dim cur As System.Windows.Forms.Cursor, mysize As System.Drawing.Size
        ' The window set on the canvas below puts 0.8 × 12% = 9.6% of the width to the left of
        ' sample 0 for the level labels and 2.4% to the right of the last sample.
        Dim ml As Double = 0.12 ' Left margin = 12% of wave width
        Dim myx As Double, myy As Double
        Dim l As Double, t As Double
        ' Default number of vertical divisions for analog waveforms; digital waveforms use one
        ' division per frame bit.
        Dim n As Single = 10

        Dim RateChange As Double, RateChangeY As Double

        Dim d As Integer
        Dim myfont As Font
        Dim p2(), a As Point, b As Point

        Try
            cur = Me.Cursor
            ' The previous cursor is restored in Finally, including when the guard below exits
            ' early.
            Me.Cursor = Cursors.WaitCursor

            EditHeight = 2 * DefaultVpp
            EditWidth = PointCount
            EditTop = DefaultVpp
            EditLeft = 0

            ' An empty data rectangle would make every scale factor meaningless, so drawing stops.
            ' The Exit Sub still passes through Finally.
            If EditHeight = 0 Or EditWidth = 0 Then
                Exit Sub
            Else
                ' Do nothing
            End If

            ' Pts is resized to PointCount and its old contents are discarded. FunctionGen relies
            ' on Pts.Length being the buffer length in its phase formula.
            ReDim Pts(0 To PointCount - 1)

            ' The label font follows the smaller of the width and height scale ratios. For example
            ' ratios 0.5 and 0.6 give 11 × 0.5 = 5.5, which the Integer conversion rounds to 6;
            ' anything below 4 is raised to 4.
            RateChange = picPreviewWave.Width / DefaultFormSize.Width
            RateChangeY = picPreviewWave.Height / DefaultFormSize.Height

            If RateChange <= RateChangeY Then
                CustomFont = 11 * RateChange
            Else
                CustomFont = 11 * RateChangeY
            End If

            If CustomFont < 4 Then CustomFont = 4
            myfont = New Font("Calibri", CustomFont)
            ReDim p2(0 To EditWidth - 1)


            ' A new MyCanvas is created only when the preview's client size has changed; otherwise
            ' the existing one is cleared and reused.
            If MP Is Nothing Then
                MP = New MyCanvas(picPreviewWave.ClientSize.Width, picPreviewWave.ClientSize.Height, picPreviewWave.BackColor)
            Else
                If MP.Width <> picPreviewWave.ClientSize.Width Or _
                    MP.Height <> picPreviewWave.ClientSize.Height Then
                    ' Size changed; create new backsurface
                    MP.DisposeItem()
                    MP = Nothing
                    MP = New MyCanvas(picPreviewWave.ClientSize.Width, _
                                      picPreviewWave.ClientSize.Height, picPreviewWave.BackColor)
                End If
            End If

            MP.MyGraphic.Clear(picPreviewWave.BackColor)

            ' With D = DefaultVpp the window top is 1.1D and the height 2.3D, so it reaches down
            ' to -1.2D. That leaves 0.1D above the data and 0.2D below it, where the index labels
            ' go. The width is 1.12 × EditWidth, starting 0.096 × EditWidth left of sample 0.
            MP.CustomHeight = -EditHeight * 1.15
            MP.CustomWidth = EditWidth * (ml + 1)
            MP.CustomLeft = EditLeft - EditWidth * 0.8 * ml
            MP.CustomTop = EditTop + EditHeight * 0.05

            ' The background colour covers only the data rectangle, not the label margins.
            bh = New SolidBrush(GridBackgroundColor)
            MP.MyGraphic.FillRectangle( _
                                        bh, _
                                        MP.CXtoPix(EditLeft), _
                                        MP.CYtoPix(EditTop), _
                                        MP.CWtoPix(EditWidth), _
                                        MP.CHtoPix(EditHeight) _
                                        )

            PenGrid.Color = GridPrimaryColor
            ' Draw Horizontal Line
            t = EditTop - EditHeight
            ' Nine lines at eighths of the height, from -DefaultVpp up to +DefaultVpp. Each is
            ' labelled with its level rounded to an integer; with DefaultVpp = 800 the labels run
            ' -800, -600 … 800.
            For degreenum = 0 To 8
                myy = t + degreenum * EditHeight / 8
                MP.MyGraphic.DrawLine(PenGrid, _
                            MP.CXtoPix(EditLeft), MP.CYtoPix(myy), _
                            MP.CXtoPix(EditWidth + EditLeft), MP.CYtoPix(myy))
                ' Draw Legend Horizontal Line
                BubbleText = Format(myy, "0") 'Write Bubbletext
                mysize = TextRenderer.MeasureText(BubbleText, myfont)
                ' The lowest label is raised by 0.8 of its height instead of being centred on its
                ' line like the others.
                If degreenum > 0 Then
                    MP.MyGraphic.DrawString(BubbleText, _
                                            myfont, _
                                            Brushes.Black, _
                                            MP.CXtoPix(EditLeft) - mysize.Width - 2, _
                                            CInt(MP.CYtoPix(myy) - mysize.Height * 0.5))
                Else
                    MP.MyGraphic.DrawString(BubbleText, _
                                            myfont, _
                                            Brushes.Black, _
                                            MP.CXtoPix(EditLeft) - mysize.Width - 2, _
                                            CInt(MP.CYtoPix(myy) - mysize.Height * 0.8))
                End If

            Next

            ' DrawVerticalLine
            l = EditLeft
            ' For digital signals the grid marks bit boundaries. With 11 frame bits and 20 points
            ' per bit there are lines every 20 samples, labelled 0, 20 … 220.
            If grpDigitalSignal.Visible = True Then n = TotalDataBits
            If n <= 0 Then n = 10

            ' The labels add ActiveForm1.InsertPosition so they show indices in the target
            ' waveform. With no ActiveForm1 the labels show the plain preview indices.
            For degreenum = 0 To n
                myx = l + degreenum * EditWidth / n
                MP.MyGraphic.DrawLine(PenGrid, MP.CXtoPix(myx), _
                                      MP.CYtoPix(EditTop - EditHeight), _
                                      MP.CXtoPix(myx), MP.CYtoPix(EditTop))

                ' Draw Legend Vertical Line
                If ActiveForm1 IsNot Nothing Then BubbleText = CInt(myx + ActiveForm1.InsertPosition) Else BubbleText = CInt(myx)

                mysize = TextRenderer.MeasureText(BubbleText, myfont)
                ' The last label is moved left by half its width plus one average character width,
                ' mysize.Width / BubbleText.Length, so it stays inside the bitmap.
                If degreenum < n Then
                    MP.MyGraphic.DrawString(BubbleText, myfont, _
                                            Brushes.Black, _
                                            CInt(MP.CXtoPix(myx) - mysize.Width / 2), _
                                            MP.CYtoPix(EditTop - EditHeight) + 2)
                Else
                    MP.MyGraphic.DrawString(BubbleText, myfont, _
                                            Brushes.Black, _
                                            CInt(MP.CXtoPix(myx) - _
                                            (mysize.Width / BubbleText.Length + _
                                             mysize.Width / 2)), _
                                            MP.CYtoPix(EditTop - EditHeight) + 2)
                End If

            Next

            ' After the loop degreenum is one past the last whole step. With integer n = 10 it
            ' ends at 11 and 11 < 11 skips this block. With n = 10.5 (1.5 stop bits) it also ends
            ' at 11, and 11 < 11.5 draws the closing right-edge line at n.
            If degreenum < n + 1 Then
                degreenum = n
                myx = l + degreenum * EditWidth / n
                MP.MyGraphic.DrawLine(PenGrid, _
                            MP.CXtoPix(myx), MP.CYtoPix(EditTop - EditHeight), _
                            MP.CXtoPix(myx), MP.CYtoPix(EditTop))
            Else
                ' Do nothing
            End If

            ' FunctionGen must run after the canvas exists and its window is set, because the
            ' histogram bin count is computed from CYtoPix.
            FunctionGen()

            ' Draw Line one by one
            PenGrid.Color = Color.Red

            ' Each sample is drawn as a step: a horizontal segment from d to d+1 at Pts(d), then a
            ' vertical segment to Pts(d+1). The last sample gets only its horizontal segment.
            For d = 0 To UBound(Pts)
                p2(d).X = MP.CXtoPix(d + EditLeft)
                p2(d).Y = MP.CYtoPix(Pts(CInt(d + EditLeft)))

                a.X = MP.CXtoPix(d + EditLeft)
                a.Y = MP.CYtoPix(Pts(CInt(d + EditLeft)))
                b.X = MP.CXtoPix(d + 1 + EditLeft)
                b.Y = a.Y
                MP.MyGraphic.DrawLine(PenGrid, a, b)
                If (d + 1 + EditLeft) <= UBound(Pts) Then
                    a.X = b.X : a.Y = b.Y
                    b.X = MP.CXtoPix(d + 1 + EditLeft)
                    b.Y = MP.CYtoPix(Pts(CInt(d + 1 + EditLeft)))
                    MP.MyGraphic.DrawLine(PenGrid, a, b)

                End If
                WaveFormProgressBar.Value = 100 * d / UBound(Pts)
            Next

            ' The overlay appears only when FunctionGen has filled H and the distribution box is
            ' both visible and checked, which cboWaveform_SelectedIndexChanged allows only for the
            ' noise waveforms.
            If H IsNot Nothing And chkDistribution.Checked And chkDistribution.Visible = True Then
                Dim TopLimit As Double
                Dim NewPt(0 To UBound(H)) As Point
                ' Draw Horizontal Grid
                TopLimit = Int(HMax / 10) * 10 + 10

                l = EditLeft
                For degreenum = 0 To 10
                    myx = l + degreenum * EditWidth / 10
                    BubbleText = CStr(TopLimit / 10 * degreenum) 'Write Bubbletext
                    mysize = TextRenderer.MeasureText(BubbleText, myfont)
                    MP.MyGraphic.DrawString(BubbleText, _
                                            myfont, _
                                            Brushes.BlueViolet, _
                                            CInt(MP.CXtoPix(myx) - mysize.Width / 2), _
                                            MP.CYtoPix(EditTop) - mysize.Height)
                Next

                For degreenum = 0 To UBound(NewPt)
                    ' The histogram is drawn sideways. The bin count goes on the x axis, scaled so
                    ' that TopLimit spans the full width, and the bin's lower level goes on the y
                    ' axis, so the curve lines up with the level grid. A count of 20 with TopLimit
                    ' 40 lands at EditWidth / 2.
                    NewPt(CInt(degreenum)).X = MP.CXtoPix(H(CInt(degreenum)) * EditWidth / TopLimit)
                    NewPt(CInt(degreenum)).Y = MP.CYtoPix(degreenum * IntervalWidth + MinValue)
                Next
                MP.MyGraphic.DrawCurve(Pens.BlueViolet, NewPt)
            End If

            ' The progress bar is hidden here; DrawGraphic shows it again before the next preview.
            WaveFormProgressBar.Visible = False

            ' The same bitmap is copied again in picPreviewWave_Paint, so the preview survives
            ' repaints without being regenerated.
            g.DrawImage(MP.Mybmp, 0, 0)

        Catch ex As Exception

            MsgBox(ex.ToString)

        Finally

            ' Restores the cursor and disposes the font, brush and pen whether drawing succeeded,
            ' exited early or threw.
            If cur IsNot Nothing Then
                Me.Cursor = cur
            End If
            If myfont IsNot Nothing Then myfont.Dispose()
            If bh IsNot Nothing Then bh.Dispose()
            PenGrid.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The single redraw entry used by every handler. It recomputes PointCount first because
    ''' DrawPreviewGraphic sizes Pts from it. The Graphics object it creates is used for one
    ''' immediate draw and then disposed.
    ''' </summary>
    Public Sub DrawGraphic()
        Dim g As Graphics
        g = picPreviewWave.CreateGraphics
        ' A digital length is used only while the digital group is visible and at least one point
        ' per bit is set; otherwise the length comes from nupdnPoint.
        If grpDigitalSignal.Visible = True And nupdnBitPoint.Value > 0 Then
            TotalDataBits = StartBit + DataBits + ParityBit + StopBit
            PointCount = CLng(TotalDataBits * CSng(nupdnBitPoint.Value))
        Else
            PointCount = CLng(nupdnPoint.Value)
        End If

        WaveFormProgressBar.BringToFront()
        WaveFormProgressBar.Visible = True
        DrawPreviewGraphic(g)
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Fills Pts according to the selected waveform name, then builds the level histogram in H when
    ''' the distribution overlay is enabled. Any exception is shown in a message box and the rest is
    ''' skipped.
    ''' </summary>
    Private Sub FunctionGen()

        Dim xpi As Single = 2.64
        Dim FValue As Single = 1, CNT As Integer, BVal As Double, d As Integer
        Dim U1 As Double, U2 As Double
        Dim AddrStr As String, B As Double, A As Double
        Dim Degreei As Double, od As Double, oo As Double, oEnd As Double, Om As Double, Ot As Double, Otn As Double
        Dim s As Integer, Scale As Double, b1 As Integer
        Dim LES As Double
        Dim rs As Integer, pp As Integer
        Dim ult As Double
        Dim ohp As Integer, och As Integer
        Dim ove1 As Double ' Last level of Differential Manchester
        Dim AByte As Integer, ChkS As Integer, Z As Integer, newLogicValue As Double
        Dim AmiLevel As Double, PtLevel As Double

        Try
            ' The bit-coded waveforms use these full-scale levels of ±DefaultVpp, not the Lo/Hi
            ' controls; the analog shapes use VHi and VLo below.
            HiLevel = DefaultVpp
            LoLevel = -DefaultVpp
            VHi = nupdnLevelHi.Value
            VLo = nupdnLevelLo.Value
            Offset = (VHi + VLo) / 2
            Vp = (VHi - VLo) / 2

            ' Triangle breakpoints in degrees: it rises from Offset to the peak over 0…od, falls
            ' to the trough over od…oEnd, and rises back over oEnd…360. With Symm 90, od = 90,
            ' oEnd = 270 and oo = 180, which gives a symmetric triangle.
            od = Symm
            oEnd = 360 - Symm
            oo = oEnd - od

            ' Square-with-edges breakpoints. Each edge lasts Transient degrees: the falling edge
            ' runs from Otn to Om, centred on the duty point, and the rising edge is split around
            ' the wrap, from LES to 360 and from 0 to Ot. For example, Transient control 10% gives
            ' Transient 18° and Ot 9; with Duty 50, Otn ≈ 171, Om ≈ 189 and LES = 351.
            Ot = Transient / 2
            Otn = Duty / 100 * 360 - 0.0000001 - Ot
            Om = Duty / 100 * 360 - 0.0000001 + Ot
            LES = 360 - Ot
            ' Rnd is reseeded from the timer, so the noise waveforms change on every redraw.
            Randomize()

            Select Case Trim(LCase(cboWaveform.Text))
                '******************************************************************************
                'Name       :  Sine
                'Categories  :  Standard Function Generations
                '******************************************************************************
                Case "sine"
                    For d = 0 To UBound(Pts)
                        ' Phase in degrees for sample d. For example N = 2000, Cycle 2 and Degree
                        ' 90 give 90 + 500·2·360/2000 = 270 at d = 500. VB's Mod keeps the sign of
                        ' the dividend, so a negative start phase yields negative degrees; the
                        ' shapes below add 360 to correct this, while Sin needs no correction.
                        Degreei = (Degree + (d * Cycle * 360 / Pts.Length)) Mod 360

                        Pts(d) = (Vp * Sin(Degreei * PI / 180) + Offset)
                    Next
                    '******************************************************************************
                    'Name       :  Triangle
                    'Categories  :  Standard Function Generations
                    '**************************************************************************
                Case "triangle"
                    For d = 0 To UBound(Pts)
                        Degreei = (Degree + (d * Cycle * 360 / Pts.Length)) Mod 360

                        If Degreei < 0 Then Degreei = Degreei + 360

                        ' Select Case ranges are inclusive and touch at the breakpoints, and the
                        ' first match wins. A point exactly at od therefore takes the rising
                        ' formula, which also gives Vp + Offset there, so the curve stays
                        ' continuous.
                        Select Case Degreei
                            Case 0 To od
                                Pts(d) = (Vp / od) * Degreei + Offset
                            Case od To oEnd
                                Pts(d) = Vp - (2 * Vp / oo) * (Degreei - od) + Offset
                            Case oEnd To 360
                                Pts(d) = -Vp + (Vp / od) * (Degreei - oEnd) + Offset
                        End Select
                    Next

                    '******************************************************************************
                    'Name       :  Square
                    'Categories  :  Standard Function Generations
                    '**************************************************************************
                Case "square"

                    ' With no transient this is an ideal pulse: high below Duty% of 360° and low
                    ' after. Duty 25 gives high over 0…90°.
                    If nupdnTransient.Value = 0 Then ' Original Square Pulser
                        For d = 0 To UBound(Pts)

                            Degreei = (Degree + (d * Cycle * 360 / Pts.Length)) Mod 360

                            If Degreei < 0 Then Degreei = Degreei + 360
                            Select Case Degreei
                                Case 0 To Duty / 100 * 360 - 0.0000001
                                    Pts(d) = Vp + Offset
                                Case Duty / 100 * 360 To 360
                                    Pts(d) = -Vp + Offset
                            End Select
                        Next
                    Else
                        ' Along this path the edges rise linearly, so the rising edge starts at
                        ' Offset at 0°, reaches Vp + Offset at Ot, and enters the 360° wrap at -Vp
                        ' + Offset from LES.
                        For d = 0 To UBound(Pts)

                            Degreei = (Degree + (d * Cycle * 360 / Pts.Length)) Mod 360

                            If Degreei < 0 Then Degreei = Degreei + 360
                            Select Case Degreei
                                Case 0 To Ot
                                    Pts(d) = (Vp / Ot) * Degreei + Offset
                                Case Ot To Otn
                                    Pts(d) = Vp + Offset
                                Case Otn To Om
                                    Pts(d) = Vp - (2 * Vp / Transient) * (Degreei - Otn) + Offset
                                Case Om To LES
                                    Pts(d) = -Vp + Offset
                                Case LES To 360
                                    Pts(d) = -Vp + (Vp / (360 - LES)) * (Degreei - LES) + Offset
                            End Select
                        Next

                    End If

                    '******************************************************************************
                    'Name       :  Sinc
                    'Categories  :  Standard Function Generations
                    '**************************************************************************
                Case "sinc"
                    For d = 0 To UBound(Pts)
                        ' The argument is shifted to -180…180, so the main lobe sits where the
                        ' phase reaches 180°. With Degree 0 and Cycle 1 that is the middle of the
                        ' buffer.
                        Degreei = -180 + ((Degree + (d * Cycle * 360 / Pts.Length)) Mod 360)
                        If Degreei = 0 Then
                            Pts(d) = Vp + Offset
                        Else
                            ' (Vp/Z)·sin(Z·x)/x tends to Vp as x → 0, which matches the explicit
                            ' peak branch above. Within ±180° the lobe has Z zero crossings on
                            ' each side, at x = kπ/Z.
                            Pts(d) = ((Vp / ZeroCross) * (Sin(ZeroCross * Degreei * PI / 180) / (Degreei * PI / 180))) + Offset
                        End If
                    Next

                    '******************************************************************************
                    'Name       :  Exp-Rise
                    'Categories  :  Standard Function Generations
                    '**************************************************************************
                Case "exp rise"
                    For d = 0 To UBound(Pts)
                        Degreei = (Degree + (d * Cycle * 360 / Pts.Length)) Mod 360
                        If Degreei < 0 Then Degreei = Degreei + 360
                        If d = 0 Then
                            Pts(d) = 0 + VLo
                        Else
                            ' Dividing by 360/DampFact turns the phase into an exponent running
                            ' from 0 to DampFact over a cycle. With DampFact -5, 1 - e^x climbs
                            ' from 0 to about 0.993 of the span above VLo. A DampFact of 0 makes
                            ' the divisor infinite, the exponent 0 and the output flat at VLo.
                            Degreei = Degreei / (360 / DampFact)
                            ' A positive DampFact makes 1 - e^x negative, and such points are held
                            ' at VLo.
                            If (VHi - VLo) * (1 - Exp(Degreei)) < 0 Then
                                Pts(d) = VLo
                            Else
                                Pts(d) = (VHi - VLo) * (1 - Exp(Degreei)) + VLo
                            End If

                        End If

                    Next

                    '******************************************************************************
                    'Name       :  Exp-Fall
                    'Categories  :  Standard Function Generations
                    '**************************************************************************
                Case "exp fall"

                    For d = 0 To UBound(Pts)
                        Degreei = (Degree + (d * Cycle * 360 / Pts.Length)) Mod 360
                        If Degreei < 0 Then Degreei = Degreei + 360
                        If d = 0 Then
                            Pts(d) = Vp + Offset
                        Else
                            ' The exponent again runs from 0 to DampFact per cycle. With -5 the
                            ' output decays from VHi to about 0.0067 of the span above VLo, and a
                            ' positive factor would overshoot, so those points are held at VHi.
                            Degreei = Degreei / (360 / DampFact)
                            If (VHi - VLo) * Exp(Degreei) + VLo > VHi Then
                                Pts(d) = VHi
                            Else
                                Pts(d) = (VHi - VLo) * Exp(Degreei) + VLo
                            End If
                        End If
                    Next

                    '******************************************************************************
                    'Name       :  Uniform Noise
                    'Categories  :  Standard Function Generations
                    '**************************************************************************
                Case "uniform noise"
                    For d = 0 To UBound(Pts)
                        Degreei = (Degree + (d * Cycle * 360 / Pts.Length)) Mod 360
                        ' Rnd returns values in [0, 1), so samples fall in [VLo, VHi).
                        Pts(d) = 2 * Vp * (Rnd() - 0.5) + Offset
                    Next

                    '******************************************************************************
                    'Name       :  Gaussian Noise
                    'Categories  :  Standard Function Generations
                    '**************************************************************************
                Case "gaussian noise"

                    ' The spread is set through xpi = Cf × 0.66; Cf is limited to 4…5 for this
                    ' waveform, so xpi is 2.64…3.3.
                    FValue = Vp
                    xpi = (Cf * 0.66)

                    For CNT = 0 To UBound(Pts)
                        U1 = Rnd()
                        U2 = Rnd()

                        ' A Box–Muller style transform of two uniform draws, here taking Log10 of
                        ' U1.
                        B = (-2 * Log10(U1)) ^ 0.5 * Cos(2 * PI * U2)
                        ' The deviate is scaled by Vp/xpi, and Mod FValue keeps its magnitude
                        ' below Vp before the offset is added. For example B = 1.32, Vp = 1000 and
                        ' xpi = 2.64 give 500, which passes unchanged.
                        A = (((B / xpi) * FValue) Mod FValue) + Offset
                        Pts(CNT) = A

                    Next

                    '******************************************************************************
                    'Name       :  Rayleigh Noise
                    'Categories  :  Standard Function Generations
                    '**************************************************************************
                Case "rayleigh noise"

                    FValue = Vp
                    xpi = (Cf * 3.2857)

                    For CNT = 0 To UBound(Pts)
                        U1 = Rnd()
                        ' 1 - U1 lies in (0, 1], so the logarithm is finite and B is non-negative.
                        B = 5 * (-2 * Log(1 - U1)) ^ 0.5
                        ' Since B ≥ 0 the samples lie in [Offset, Offset + Vp). Cf is limited to
                        ' 6…7 here, so xpi is about 19.7…23.
                        A = (((B / xpi) * FValue) Mod FValue) + Offset

                        Pts(CNT) = A

                    Next

                    '******************************************************************************
                    'Name       :   DC
                    'Categories  :  Standard Function Generations
                    '**************************************************************************
                Case "dc"
                    ' DC uses only the Lo control, which cboWaveform_SelectedIndexChanged relabels
                    ' as the single level.
                    For d = 0 To UBound(Pts)
                        Pts(d) = VLo
                    Next
                    '******************************************************************************
                    'Name       :   NRZ-L  Generator
                    '******************************************************************************
                Case "nrz-l"
                    d = 0
                    ' The last sample of the last bit, at index DataBits·bp - 1, must fit in Pts.
                    ' Otherwise generation stops and the preview stays at the zeros left by ReDim,
                    ' and the histogram is skipped too.
                    If (DataBits - 1) * nupdnBitPoint.Value + (nupdnBitPoint.Value - 1) > UBound(Pts) Then Exit Sub

                    ' The text is reversed so that Z = 0 reads the rightmost character, sending
                    ' the least significant bit first. Characters past the end, and non-digits,
                    ' give Val = 0.
                    AddrStr = StrReverse(txtBinaryData.Text)
                    For Z = 0 To DataBits - 1
                        s = CInt(Val(Mid$(AddrStr, Z + 1, 1)))

                        ' NRZ-L maps 0 to HiLevel and 1 to LoLevel. For example bits "1011" with 5
                        ' points per bit, reversed to "1101", give samples 0–4 Lo, 5–9 Lo, 10–14
                        ' Hi and 15–19 Lo.
                        Select Case s
                            Case 0
                                Scale = HiLevel
                            Case 1
                                Scale = LoLevel
                        End Select
                        ' Sent Value to Match New Array
                        For d = 0 To (nupdnBitPoint.Value - 1)
                            Pts(nupdnBitPoint.Value * Z + d) = Scale
                        Next
                    Next

                    '******************************************************************************
                    'Name       :  NRZI Generator
                    '******************************************************************************
                Case "nrzi"
                    ' NRZI reads ActiveForm1.Pts, so this waveform needs an active target form;
                    ' without one the exception is reported by the Catch.
                    If (DataBits - 1) * nupdnBitPoint.Value + (nupdnBitPoint.Value - 1) > UBound(Pts) Then Exit Sub

                    ' Start from the level at the insert position
                    If ActiveForm1.Pts(ActiveForm1.InsertPosition) >= 0 Then
                        BVal = HiLevel
                    Else
                        BVal = LoLevel
                    End If

                    AddrStr = StrReverse(txtBinaryData.Text)
                    For Z = 0 To DataBits - 1
                        AByte = CInt(Val(Mid$(AddrStr, Z + 1, 1)))
                        ' Only a 1 toggles the level, before its samples are written, so even the
                        ' first bit reflects the toggle. A 0 repeats the current level.
                        Select Case AByte
                            Case 1
                                Select Case BVal
                                    Case HiLevel
                                        BVal = LoLevel
                                    Case LoLevel
                                        BVal = HiLevel
                                End Select
                        End Select
                        For d = 0 To (nupdnBitPoint.Value - 1)
                            Pts(nupdnBitPoint.Value * Z + d) = BVal
                        Next
                    Next

                    '******************************************************************************
                    'Name       :  Bipolar-AMI Generator
                    '******************************************************************************
                Case "bipolar-ami"
                    ' The level of the previous 1 is kept on the target form so that successive
                    ' insertions continue the alternation. If the stored value is neither HiLevel
                    ' nor LoLevel, the first 1 reuses it unchanged, and only the clamp below
                    ' bounds it.
                    newLogicValue = ActiveForm1.Bipolar_AMI_Last1Level
                    If (DataBits - 1) * nupdnBitPoint.Value + (nupdnBitPoint.Value - 1) > UBound(Pts) Then Exit Sub

                    AddrStr = StrReverse(txtBinaryData.Text)
                    For Z = 0 To DataBits - 1
                        ChkS = CInt(Val(Mid$(AddrStr, Z + 1, 1)))
                        ' A 0 sits at ZeroLevel, and each 1 alternates between HiLevel and
                        ' LoLevel.
                        Select Case ChkS
                            Case 0
                                AmiLevel = ZeroLevel
                            Case 1
                                Select Case newLogicValue
                                    Case LoLevel
                                        newLogicValue = HiLevel
                                    Case HiLevel
                                        newLogicValue = LoLevel
                                End Select
                                AmiLevel = newLogicValue
                        End Select

                        ' Limit (LoLogicValue and HiLogicValue)
                        If AmiLevel > HiLevel Then
                            AmiLevel = HiLevel
                        End If
                        If AmiLevel < LoLevel Then
                            AmiLevel = LoLevel
                        End If

                        For d = 0 To (nupdnBitPoint.Value - 1)
                            Pts(nupdnBitPoint.Value * Z + d) = AmiLevel
                        Next
                    Next

                    ' Written back only after a full frame, so an early exit from the length guard
                    ' leaves the stored level untouched.
                    ActiveForm1.Bipolar_AMI_Last1Level = newLogicValue

                    '******************************************************************************
                    'Name       :  Pseudoternary Generator
                    '******************************************************************************
                Case "pseudoternary"
                    ' The mirror image of Bipolar-AMI: a 1 sits at ZeroLevel, each 0 alternates,
                    ' and the last 0 level is carried over on the target form.
                    newLogicValue = ActiveForm1.Pseudoternary_Last0Level
                    If (DataBits - 1) * nupdnBitPoint.Value + (nupdnBitPoint.Value - 1) > UBound(Pts) Then Exit Sub
                    AddrStr = StrReverse(txtBinaryData.Text)
                    For Z = 0 To DataBits - 1
                        ChkS = CInt(Val(Mid$(AddrStr, Z + 1, 1)))
                        Select Case ChkS
                            Case 1
                                PtLevel = ZeroLevel
                            Case 0
                                Select Case newLogicValue
                                    Case LoLevel
                                        newLogicValue = HiLevel
                                    Case HiLevel
                                        newLogicValue = LoLevel
                                End Select
                                PtLevel = newLogicValue
                        End Select

                        ' Limit (LoLogicValue and HiLogicValue)
                        If PtLevel > HiLevel Then PtLevel = HiLevel
                        If PtLevel < LoLevel Then PtLevel = LoLevel

                        For d = 0 To (nupdnBitPoint.Value - 1)
                            Pts(nupdnBitPoint.Value * Z + d) = PtLevel
                        Next

                    Next
                    ActiveForm1.Pseudoternary_Last0Level = newLogicValue
                    '*****************************************************************************
                    'Name       :  Manchester System
                    '******************************************************************************
                Case "manchester"
                    If (DataBits - 1) * nupdnBitPoint.Value + (nupdnBitPoint.Value - 1) > UBound(Pts) Then Exit Sub

                    AddrStr = StrReverse(txtBinaryData.Text)
                    For Z = 0 To DataBits - 1
                        och = CInt(Val(Mid$(AddrStr, Z + 1, 1)))

                        ' Each bit is split in two: 0 gives HiLevel then LoLevel, and 1 gives
                        ' LoLevel then HiLevel.
                        Select Case och
                            Case 0   ' 0 --> Low ; 1 --> High
                                ' With odd points per bit the halves differ because of rounding.
                                ' For bp = 5, CInt(2.5) = 2 gives 2 + 3 samples; for bp = 7,
                                ' CInt(3.5) = 4 gives 4 + 3, since the second loop's start is also
                                ' rounded to an Integer.
                                For d = 0 To CInt(nupdnBitPoint.Value / 2) - 1
                                    Pts(nupdnBitPoint.Value * Z + d) = HiLevel
                                Next
                                For d = nupdnBitPoint.Value / 2 To (nupdnBitPoint.Value - 1)
                                    Pts(nupdnBitPoint.Value * Z + d) = LoLevel
                                Next

                            Case 1
                                For d = 0 To CInt(nupdnBitPoint.Value / 2) - 1
                                    Pts(nupdnBitPoint.Value * Z + d) = LoLevel
                                Next
                                For d = nupdnBitPoint.Value / 2 To (nupdnBitPoint.Value - 1)
                                    Pts(nupdnBitPoint.Value * Z + d) = HiLevel
                                Next
                        End Select

                    Next

                    '******************************************************************************
                    'Name       :  Manchester Differential System
                    '******************************************************************************
                Case "differential manchester"
                    ' As with NRZI, this reads ActiveForm1.Pts at the insert position and needs an
                    ' active target.
                    If ActiveForm1.Pts(ActiveForm1.InsertPosition) >= 0 Then
                        ove1 = HiLevel
                    Else
                        ove1 = LoLevel
                    End If

                    If (DataBits - 1) * nupdnBitPoint.Value + (nupdnBitPoint.Value - 1) > UBound(Pts) Then Exit Sub

                    AddrStr = StrReverse(txtBinaryData.Text)
                    For Z = 0 To DataBits - 1
                        ohp = CInt(Val(Mid$(AddrStr, Z + 1, 1)))

                        ' Negation swaps the two levels because HiLevel = -LoLevel = DefaultVpp. A
                        ' 0 inverts at the start of the bit and again at mid-bit; a 1 inverts only
                        ' at mid-bit. The level carries over from bit to bit.
                        Select Case ohp
                            Case 0   ' 0 --> High; 1 --> Low
                                ove1 = -ove1
                                For d = 0 To CInt(nupdnBitPoint.Value / 2) - 1
                                    Pts(nupdnBitPoint.Value * Z + d) = ove1
                                Next

                                ' Turn Over Wave
                                ove1 = -ove1
                                For d = nupdnBitPoint.Value / 2 To (nupdnBitPoint.Value - 1)
                                    Pts(nupdnBitPoint.Value * Z + d) = ove1
                                Next
                            Case 1
                                For d = 0 To CInt(nupdnBitPoint.Value / 2) - 1
                                    Pts(nupdnBitPoint.Value * Z + d) = ove1
                                Next

                                ove1 = -ove1
                                For d = nupdnBitPoint.Value / 2 To (nupdnBitPoint.Value - 1)
                                    Pts(nupdnBitPoint.Value * Z + d) = ove1
                                Next
                        End Select

                    Next

                    '******************************************************************************
                    'Name       :  RS232 Series Generator
                    '******************************************************************************
                Case "rs232"
                    ' if pulse length > pointcount >> Skip Action.
                    If (TotalDataBits - 1) * nupdnBitPoint.Value + (nupdnBitPoint.Value - 1) > UBound(Pts) Then Exit Sub

                    ' The RS232 frame is laid out by slot number CNT, each slot bp samples wide.
                    ' Slot 0 is the start bit at HiLevel.
                    d = 0
                    CNT = 0
                    ' Start bit
                    For d = 0 To nupdnBitPoint.Value - 1
                        Pts(CNT * nupdnBitPoint.Value + d) = HiLevel
                    Next

                    AddrStr = StrReverse(txtBinaryData.Text)
                    pp = 0
                    ' Data bits occupy slots 1…DataBits, least significant first, with 0 → HiLevel
                    ' and 1 → LoLevel. pp counts the ones. After the loop CNT equals DataBits + 1,
                    ' the slot right after the data.
                    For CNT = 1 To 1 * DataBits
                        rs = CInt(Val(Mid$(AddrStr, CNT, 1))) : pp = pp + rs
                        Select Case rs
                            Case 0
                                ult = HiLevel
                            Case 1
                                ult = LoLevel
                        End Select

                        ' Send Bits Signal
                        For d = 0 To nupdnBitPoint.Value - 1
                            Pts(CNT * nupdnBitPoint.Value + d) = ult
                        Next

                    Next

                    ' Even parity emits a 0 (HiLevel) when the count of ones is already even, and
                    ' odd parity does the reverse, so the ones including parity total even or odd
                    ' respectively.
                    pp = pp Mod 2
                    Select Case LCase(Trim(cboParity.Text))
                        Case "even"
                            Select Case pp
                                Case 0
                                    ult = HiLevel
                                Case 1
                                    ult = LoLevel
                            End Select
                        Case "odd"
                            Select Case pp
                                Case 0
                                    ult = LoLevel
                                Case 1
                                    ult = HiLevel
                            End Select

                    End Select
                    ' The parity slot is written and CNT advanced only when parity is enabled;
                    ' otherwise the stop bits start right after the data.
                    If LCase(Me.cboParity.Text) <> "none" Then
                        For d = 0 To nupdnBitPoint.Value - 1
                            Pts(CNT * nupdnBitPoint.Value + d) = ult
                        Next
                        CNT = CNT + 1
                    End If

                    ' Stop bits
                    For d = 0 To ((Val(cboStopBit.Text) * nupdnBitPoint.Value) - 1)
                        ' Stop bits fill StopBit × bp samples at LoLevel. Example: 8 data bits,
                        ' even parity, 1 stop bit and bp 10 give start 0–9, data 10–89, parity
                        ' 90–99 and stop 100–109, which is 11 × 10 samples.
                        Pts(CNT * nupdnBitPoint.Value + d) = LoLevel
                    Next

            End Select

            If chkDistribution.Visible = True And chkDistribution.Checked = True Then
                ' One bin per pixel row of the plot area: the CYtoPix difference between its
                ' bottom and top, plus one. This reads the MyCanvas in MP, so FunctionGen must run
                ' after DrawPreviewGraphic has created it.
                ClassNumber = MP.CYtoPix(EditTop - EditHeight) - MP.CYtoPix(EditTop) + 1
                MaxValue = DefaultVpp
                MinValue = -DefaultVpp
                Range = MaxValue - MinValue
                ' Bins start at -DefaultVpp. H gets ClassNumber + 1 entries, indices
                ' 0…ClassNumber, so a value exactly at +DefaultVpp still has a slot.
                IntervalWidth = Range / ClassNumber
                ReDim H(0 To ClassNumber)

                For CNT = 0 To UBound(H)
                    H(CNT) = 0
                Next
                HMax = 0
                ' Each sample's bin index is its distance above MinValue divided by IntervalWidth,
                ' converted to Integer with banker's rounding. For example Range 200 over 201 bins
                ' gives a width of about 0.995, and level 0 maps to 100.5, which rounds to bin
                ' 100.
                For CNT = 0 To UBound(Pts)
                    ' Class index relative to the lowest limit
                    b1 = (Pts(CNT) - MinValue) / IntervalWidth

                    H(b1) += 1

                    If H(b1) > HMax Then
                        HMax = H(b1)
                    End If
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub dlgWaveformSetting_Activated(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Repaints from the last composed bitmap without generating new samples.
    ''' </summary>
    Private Sub picPreviewWave_Paint(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.PaintEventArgs) _
            Handles picPreviewWave.Paint

        e.Graphics.DrawImage(MP.Mybmp, 0, 0)

    End Sub

    ''' <summary>
    ''' Resets the controls shared by several shapes, then shows only those the chosen waveform
    ''' uses, and sets framing bits for the digital ones before redrawing.
    ''' </summary>
    Private Sub cboWaveform_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboWaveform.SelectedIndexChanged

        lblOffset.Text = "Level(Lo) :"
        Label7.Visible = False
        SymmNum.Visible = False
        Label8.Visible = False
        nupdnTransient.Visible = False

        Select Case LCase(Trim(cboWaveform.Text))
            Case LCase("Sine")
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                lblDuty.Visible = False
                nupdnDuty.Visible = False
                nupdnZeroCross.Visible = False
                nupdnDampFact.Visible = False
                nupdnDuty.Value = Duty
                ' languageOK selects the English label; the other branch sets the
                ' alternative-language text.
                If mdiMain.languageOK Then
                    lblDuty.Text = "Duty Cycle(%):"
                Else
                    lblDuty.Text = "占空比："
                End If

                nupdnCF.Visible = False
                lblCF.Visible = False
                lblLevel.Visible = True
                nupdnLevelHi.Visible = True
                chkDistribution.Visible = False
                lblPhase.Visible = True
                nupdnPhase.Visible = True
                lblCycle.Visible = True
                nupdnCycle.Visible = True
            Case LCase("Triangle")
                Label7.Visible = True
                SymmNum.Visible = True
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                lblDuty.Visible = False
                nupdnDuty.Visible = False
                nupdnZeroCross.Visible = False
                nupdnDampFact.Visible = False
                nupdnDuty.Value = Duty
                If mdiMain.languageOK Then
                    lblDuty.Text = "Duty Cycle(%):"
                Else
                    lblDuty.Text = "占空比："
                End If


                nupdnCF.Visible = False
                lblCF.Visible = False
                lblLevel.Visible = True
                nupdnLevelHi.Visible = True
                chkDistribution.Visible = False
                lblPhase.Visible = True
                nupdnPhase.Visible = True
                lblCycle.Visible = True
                nupdnCycle.Visible = True
            Case LCase("Square")
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                Label8.Visible = True
                nupdnTransient.Visible = True
                nupdnTransient.Value = Transient
                lblDuty.Visible = True
                nupdnDuty.Visible = True
                nupdnZeroCross.Visible = False
                nupdnDampFact.Visible = False
                nupdnDuty.Value = Duty
                If mdiMain.languageOK Then
                    lblDuty.Text = "Duty Cycle(%):"
                Else
                    lblDuty.Text = "占空比："
                End If

                nupdnCF.Visible = False
                lblCF.Visible = False
                lblLevel.Visible = True
                nupdnLevelHi.Visible = True
                chkDistribution.Visible = False
                lblPhase.Visible = True
                nupdnPhase.Visible = True
                lblCycle.Visible = True
                nupdnCycle.Visible = True
            Case LCase("Sinc")
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                lblDuty.Visible = True
                nupdnDuty.Visible = False
                nupdnZeroCross.Visible = True
                nupdnDampFact.Visible = False
                nupdnZeroCross.Value = ZeroCross
                If mdiMain.languageOK Then
                    lblDuty.Text = "Zero Cross :"
                Else
                    lblDuty.Text = "零交叉："
                End If

                nupdnCF.Visible = False
                lblCF.Visible = False
                lblLevel.Visible = True
                nupdnLevelHi.Visible = True
                chkDistribution.Visible = False
                lblPhase.Visible = True
                nupdnPhase.Visible = True
                lblCycle.Visible = True
                nupdnCycle.Visible = True
            Case LCase("Exp Rise"), LCase("Exp Fall")
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                lblDuty.Visible = True
                nupdnDuty.Visible = False
                nupdnZeroCross.Visible = False
                nupdnDampFact.Visible = True
                nupdnDampFact.Value = DampFact
                If mdiMain.languageOK Then
                    lblDuty.Text = "  Damp Fact :"
                Else
                    lblDuty.Text = "倍数："
                End If

                lblDuty.Visible = True
                nupdnCF.Visible = False
                lblCF.Visible = False
                lblLevel.Visible = True
                nupdnLevelHi.Visible = True
                chkDistribution.Visible = False
                lblPhase.Visible = True
                nupdnPhase.Visible = True
                lblCycle.Visible = True
                nupdnCycle.Visible = True
            Case LCase("Uniform Noise")
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                lblPhase.Visible = False
                nupdnPhase.Visible = False
                lblCycle.Visible = False
                nupdnCycle.Visible = False
                lblDuty.Visible = False
                nupdnDuty.Visible = False
                nupdnZeroCross.Visible = False
                nupdnCF.Visible = False
                lblCF.Visible = False
                lblLevel.Visible = True
                nupdnLevelHi.Visible = True
                nupdnDampFact.Visible = False
                chkDistribution.Visible = True
            Case LCase("Gaussian Noise"), LCase("Rayleigh Noise")
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                lblPhase.Visible = False
                nupdnPhase.Visible = False
                lblCycle.Visible = False
                nupdnCycle.Visible = False
                lblDuty.Visible = False
                nupdnDuty.Visible = False
                nupdnZeroCross.Visible = False
                nupdnCF.Visible = True
                lblCF.Visible = True
                lblLevel.Visible = True
                nupdnLevelHi.Visible = True
                nupdnDampFact.Visible = False
                chkDistribution.Visible = True

                ' Crest-factor limits: 4–5 for Gaussian and 6–7 for Rayleigh. The value is then
                ' pulled into the new range, so FunctionGen's xpi always comes from an allowed Cf.
                If LCase(Trim(cboWaveform.Text)) = "gaussian noise" Then
                    nupdnCF.Maximum = 5
                    nupdnCF.Minimum = 4
                Else
                    nupdnCF.Maximum = 7
                    nupdnCF.Minimum = 6
                End If

                If nupdnCF.Value > nupdnCF.Maximum Then
                    nupdnCF.Value = nupdnCF.Maximum
                End If
                If nupdnCF.Value < nupdnCF.Minimum Then
                    nupdnCF.Value = nupdnCF.Minimum
                End If

            Case LCase("DC")
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                lblDuty.Visible = False
                nupdnDuty.Visible = False
                nupdnZeroCross.Visible = False
                nupdnCF.Visible = False
                lblCF.Visible = False
                lblLevel.Visible = False
                nupdnLevelHi.Visible = False
                chkDistribution.Visible = False
                nupdnCycle.Visible = False
                lblCycle.Visible = False
                nupdnPhase.Visible = False
                lblPhase.Visible = False
                nupdnDampFact.Visible = False
                lblOffset.Text = "Level :"
            ' The line codes carry no start, parity or stop bits, so the frame is just the data
            ' bits.
            Case LCase("NRZ-L"), LCase("NRZI"), LCase("Bipolar-AMI"), LCase("Pseudoternary"), LCase("Manchester"), LCase("Differential Manchester")
                grpDigitalSignal.Visible = True
                GroupBox1.Visible = False
                grpRS232.Visible = False
                StartBit = 0
                ParityBit = 0
                StopBit = 0
                ' Caps points per bit so that the whole frame fits DefaultPoints. For example,
                ' with DefaultPoints 2000 and 8 bits the cap is 250.
                If nupdnBitPoint.Value * Val(cboBits.Text) > DefaultPoints Then
                    nupdnBitPoint.Value = Fix(DefaultPoints / Val(cboBits.Text))
                Else
                    ' Do Nothing
                End If

                TotalDataBits = StartBit + DataBits + ParityBit + StopBit
                PointCount = CLng(TotalDataBits * CSng(nupdnBitPoint.Value))

            Case LCase("RS232")
                grpDigitalSignal.Visible = True
                GroupBox1.Visible = False

                grpRS232.Visible = True
                ' RS232 has one start bit, an optional parity bit and 1, 1.5 or 2 stop bits. The
                ' cap below divides DefaultPoints by the full frame length, bits + stop + parity +
                ' 1.
                StartBit = 1
                If Trim(LCase(cboParity.Text)) <> "none" Then
                    ParityBit = 1
                Else
                    ParityBit = 0
                End If

                StopBit = Val(cboStopBit.Text)

                If nupdnBitPoint.Value * (Val(cboBits.Text) + StopBit + ParityBit + 1) > DefaultPoints Then
                    nupdnBitPoint.Value = Fix(DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1))
                Else
                    ' Do Nothing
                End If

            Case LCase("Ramp")
                Label7.Visible = True
                SymmNum.Visible = True
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                lblDuty.Visible = False
                nupdnDuty.Visible = False
                nupdnZeroCross.Visible = False
                nupdnCF.Visible = False
                lblCF.Visible = False
                lblLevel.Visible = True
                nupdnLevelHi.Visible = True
                chkDistribution.Visible = False

            Case Else
                grpDigitalSignal.Visible = False
                GroupBox1.Visible = True
                lblDuty.Visible = False
                nupdnDuty.Visible = False
                nupdnZeroCross.Visible = False
                nupdnCF.Visible = False
                lblCF.Visible = False
                lblLevel.Visible = True
                nupdnLevelHi.Visible = True
                chkDistribution.Visible = False

        End Select

        ' TotalDataBits and PointCount are recomputed inside DrawGraphic from the framing fields
        ' set above.
        DrawGraphic()

    End Sub

    ''' <summary>
    ''' Point count drives period and frequency. It runs only when neither the period nor the
    ''' frequency handler started the change, caps the count at DefaultPoints, and derives Period =
    ''' points / SampleRate and Freq = 1 / Period. For example 1000 points at 200,000,000 samples/s
    ''' give 5 µs and 200 kHz.
    ''' </summary>
    Private Sub nupdnPoint_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnPoint.ValueChanged
        If ActiveForm1 IsNot Nothing Then
            SampleRate = ActiveForm1.SampleRate
        End If

        Try

            If ChangeFreq = False And ChangePeriod = False Then
                ChangePoint = True
                ChangeFreq = False
                ChangePeriod = False

                If nupdnPoint.Value > DefaultPoints Then
                    nupdnPoint.Value = DefaultPoints
                End If

                PointCount = CLng(nupdnPoint.Value)
                Period = PointCount / SampleRate
                nupdnPeriod.Value = Period * 1000000 'Micro Seconds
                Freq = 1 / Period
                nupdnFreq.Value = Freq

                DrawGraphic()

            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Cleared in Finally so that a reported exception cannot leave the other two handlers
            ' permanently blocked.
            ChangePoint = False
        End Try

    End Sub

    ''' <summary>
    ''' The period in µs drives points and frequency. It is capped at the time DefaultPoints samples
    ''' take, and rounded to whole samples through CLng.
    ''' </summary>
    Private Sub nupdnPeriod_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnPeriod.ValueChanged
        Try
            If ChangePoint = False And ChangeFreq = False Then
                ChangePeriod = True
                ChangePoint = False
                ChangeFreq = False

                If nupdnPeriod.Value > DefaultPoints / SampleRate * 1000000 Then
                    nupdnPeriod.Value = DefaultPoints / SampleRate * 1000000
                End If
                Period = nupdnPeriod.Value / 1000000.0
                PointCount = CLng(Period * SampleRate)
                ' Fewer than 8 samples per period is refused: the period box is reset from the
                ' current point count and nothing else changes. For example 0.02 µs at 200,000,000
                ' samples/s would give 4 points. The Finally still clears ChangePeriod.
                If PointCount < 8 Then
                    nupdnPeriod.Value = nupdnPoint.Value / SampleRate * 1000000
                    Exit Sub
                End If
                ' This write raises nupdnPoint_ValueChanged, which returns at once because
                ' ChangePeriod is set.
                nupdnPoint.Value = PointCount 'Update Cycle and Points
                Freq = 1 / Period
                nupdnFreq.Value = Freq
                nupdnPeriod.Value = Period * 1000000
                DrawGraphic()
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ChangePeriod = False
        End Try

    End Sub

    ''' <summary>
    ''' Frequency drives period and points. It is clamped between SampleRate / DefaultPoints and
    ''' SampleRate / 10, so one period spans 10 to DefaultPoints samples; at 200,000,000 samples/s
    ''' the upper limit is 20 MHz.
    ''' </summary>
    Private Sub nupdnFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnFreq.ValueChanged
        Try

            If ChangePeriod = False And ChangePoint = False Then
                ChangeFreq = True
                ChangePoint = False
                ChangePeriod = False

                If nupdnFreq.Value < SampleRate / DefaultPoints Then
                    nupdnFreq.Value = SampleRate / DefaultPoints
                End If
                If nupdnFreq.Value > SampleRate / 10 Then
                    nupdnFreq.Value = SampleRate / 10
                End If
                Freq = nupdnFreq.Value
                Period = 1 / Freq
                nupdnFreq.Value = Freq
                nupdnPeriod.Value = Period * 1000000
                ' The point count is rounded: 3 MHz at 200,000,000 samples/s gives 66.67, which
                ' becomes 67 points. The frequency box keeps the requested value rather than the
                ' one those 67 points actually produce.
                PointCount = CLng(Period * SampleRate)
                nupdnPoint.Value = PointCount 'Update Cycle and Points

                DrawGraphic()
            End If

        Catch ex As Exception

            MsgBox(ex.ToString)

        Finally

            ChangeFreq = False

        End Try

    End Sub

    ''' <summary>
    ''' Applies the Hi level. For Gaussian noise, when both levels lie beyond ±510 on the same side,
    ''' the other level is pulled to ±510. With selectvalue 1 the Hi level is held within ±511.
    ''' Offset and Vp are then recomputed with the cached VLo.
    ''' </summary>
    Private Sub nupdnLevel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnLevelHi.ValueChanged
        If LCase(cboWaveform.Text) = "gaussian noise" Then
            If nupdnLevelHi.Value > 510 And nupdnLevelLo.Value > 510 Then
                nupdnLevelLo.Value = 510
            End If
            If nupdnLevelLo.Value < -510 And nupdnLevelHi.Value < -510 Then
                nupdnLevelHi.Value = -510
            End If

        End If

        Select Case afgselectvalue.selectvalue
            Case 1
                If nupdnLevelHi.Value > 511 Then
                    nupdnLevelHi.Value = 511
                End If
                If nupdnLevelHi.Value < -511 Then
                    nupdnLevelHi.Value = -511
                End If

        End Select

        VHi = nupdnLevelHi.Value
        Offset = (VHi + VLo) / 2
        Vp = (VHi - VLo) / 2
        DrawGraphic()

    End Sub

    ''' <summary>
    ''' The Lo counterpart of the handler above. It uses the cached VHi, so Offset and Vp stay
    ''' consistent only as long as both cached levels were set at load.
    ''' </summary>
    Private Sub nupdnOffset_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnLevelLo.ValueChanged
        If LCase(cboWaveform.Text) = "gaussian noise" Then
            If nupdnLevelHi.Value > 510 And nupdnLevelLo.Value > 510 Then
                nupdnLevelLo.Value = 510
            End If
            If nupdnLevelLo.Value < -510 And nupdnLevelHi.Value < -510 Then
                nupdnLevelHi.Value = -510
            End If
        End If


        Select Case afgselectvalue.selectvalue
            Case 1
                If nupdnLevelLo.Value < -511 Then
                    nupdnLevelLo.Value = -511
                End If
                If nupdnLevelLo.Value > 511 Then
                    nupdnLevelLo.Value = 511
                End If

        End Select

        VLo = nupdnLevelLo.Value
        Offset = (VHi + VLo) / 2
        Vp = (VHi - VLo) / 2

        DrawGraphic()
    End Sub

    Private Sub nupdnCycle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnCycle.ValueChanged
        Cycle = nupdnCycle.Value
        DrawGraphic()

    End Sub

    Private Sub nupdnPhase_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnPhase.ValueChanged
        Degree = nupdnPhase.Value
        DrawGraphic()
    End Sub

    ''' <summary>
    ''' Enforces a minimum duty of 0.5%, so the high part of the square spans at least 1.8°.
    ''' </summary>
    Private Sub nupdnDuty_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles nupdnDuty.Validated
        If nupdnDuty.Value < 0.5 Then nupdnDuty.Value = 0.5
    End Sub

    Private Sub nupdnDuty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnDuty.ValueChanged
        Duty = nupdnDuty.Value
        DrawGraphic()
    End Sub

    Private Sub nupdnZeroCross_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnZeroCross.ValueChanged
        ZeroCross = nupdnZeroCross.Value
        DrawGraphic()
    End Sub

    Private Sub nupdnDampFact_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnDampFact.ValueChanged
        ' DampFact is capped at 15, which keeps e^DampFact in the exponential shapes at most about
        ' 3.3 million.
        If nupdnDampFact.Value > 15 Then nupdnDampFact.Value = 15
        DampFact = nupdnDampFact.Value
        DrawGraphic()

    End Sub

    Private Sub nupdnCF_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnCF.ValueChanged
        Cf = nupdnCF.Value
        DrawGraphic()

    End Sub

    ''' <summary>
    ''' Redrawing runs FunctionGen, which builds H only while the box is checked and visible.
    ''' </summary>
    Private Sub chkDistribution_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDistribution.CheckedChanged
        DrawGraphic()

    End Sub

    ''' <summary>
    ''' Points per bit drive bit period, bit frequency and the baud text. VB's And binds tighter
    ''' than Or, so the body also runs for a fractional value while the flag is set.
    ''' </summary>
    Private Sub nupdnBitPoint_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnBitPoint.ValueChanged

        If ChangeDigitalParameter = False And nupdnBitPoint.Value > 0 Or nupdnBitPoint.Value Mod 1 > 0 Then
            Try
                ChangeDigitalParameter = True
                If LCase(cboWaveform.Text) = "rs232" Then
                    ' The RS232 cap counts the whole frame, bits + stop + parity + 1. The line
                    ' codes count data bits only.
                    If nupdnBitPoint.Value > DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1) Then
                        ' The flag is cleared before the corrective write so that the nested
                        ' ValueChanged for the clamped value runs its own full pass.
                        ChangeDigitalParameter = False
                        nupdnBitPoint.Value = Fix(DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1))
                    End If
                Else
                    If nupdnBitPoint.Value > DefaultPoints / Val(cboBits.Text) Then
                        ChangeDigitalParameter = False
                        nupdnBitPoint.Value = Fix(DefaultPoints / Val(cboBits.Text))
                    End If
                End If
                If nupdnBitPoint.Value < 1 Then
                    ChangeDigitalParameter = False
                    nupdnBitPoint.Value = 1
                End If

                ' Bit period in µs is points / SampleRate × 1e6, and bit frequency is its inverse.
                ' For example 20 points at 200,000,000 samples/s give 0.1 µs and 10 MHz. This
                ' needs ActiveForm1; an exception is reported by the Catch.
                nupdnBitPeriod.Value = CDec((nupdnBitPoint.Value / ActiveForm1.SampleRate * 1000000))
                nupdnBitFreq.Value = CDec((1 / nupdnBitPeriod.Value * 1000000.0))
                ' The baud box shows the computed bit rate with three decimals and digit grouping,
                ' for example 10,000,000.000, rather than one of the listed rates.
                cboBaudrate.Text = FormatNumber(nupdnBitFreq.Value, 3, , , TriState.True)
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                ChangeDigitalParameter = False
            End Try
        End If
        ' Redraws on every call, including when the flag made the body skip. This is how changes
        ' to the bit period or bit frequency reach the preview.
        DrawGraphic()
    End Sub

    ''' <summary>
    ''' Bit period drives points and frequency. It is clamped between one sample per bit and the
    ''' per-frame maximum, and the point count is truncated with Fix: 0.123 µs at 200,000,000
    ''' samples/s is 24.6, which becomes 24 points.
    ''' </summary>
    Private Sub nupdnBitPeriod_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnBitPeriod.ValueChanged
        If ChangeDigitalParameter = False Then
            Try
                ChangeDigitalParameter = True
                Dim pointernum As Single
                pointernum = nupdnBitPeriod.Value * ActiveForm1.SampleRate / 1000000

                If LCase(cboWaveform.Text) = "rs232" Then
                    If pointernum > DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1) Then
                        ChangeDigitalParameter = False
                        nupdnBitPeriod.Value = (DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1)) * 1000000 / ActiveForm1.SampleRate
                    ElseIf pointernum < 1 Then
                        ChangeDigitalParameter = False
                        nupdnBitPeriod.Value = (1000000 / ActiveForm1.SampleRate)
                    End If
                Else
                    If pointernum > DefaultPoints / Val(cboBits.Text) Then
                        ChangeDigitalParameter = False
                        nupdnBitPeriod.Value = (DefaultPoints / Val(cboBits.Text)) * 1000000 / ActiveForm1.SampleRate
                    ElseIf pointernum < 1 Then
                        ChangeDigitalParameter = False
                        nupdnBitPeriod.Value = (1000000 / ActiveForm1.SampleRate)
                    End If
                End If

                ' This write raises nupdnBitPoint_ValueChanged, whose final DrawGraphic refreshes
                ' the preview; this handler does not redraw itself.
                nupdnBitPoint.Value = Fix(((nupdnBitPeriod.Value * ActiveForm1.SampleRate) / 1000000))
                nupdnBitFreq.Value = CDec((1 / nupdnBitPeriod.Value * 1000000.0))


                cboBaudrate.Text = FormatNumber(nupdnBitFreq.Value, 3, , , TriState.True)
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                ChangeDigitalParameter = False
            End Try


        End If

    End Sub

    ''' <summary>
    ''' Bit frequency drives period and points. Samples per bit = SampleRate / frequency: too many
    ''' lowers the frequency to the frame maximum, and fewer than one raises it to SampleRate, which
    ''' is one sample per bit.
    ''' </summary>
    Private Sub nupdnBitFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnBitFreq.ValueChanged
        If ChangeDigitalParameter = False Then
            Try
                ChangeDigitalParameter = True
                Dim pointernum As Single
                pointernum = (ActiveForm1.SampleRate / nupdnBitFreq.Value)

                If LCase(cboWaveform.Text) = "rs232" Then
                    If pointernum > DefaultPoints / Val(Val(cboBits.Text) + StopBit + ParityBit + 1) Then
                        ChangeDigitalParameter = False
                        nupdnBitFreq.Value = ActiveForm1.SampleRate / (DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1))
                    End If
                    If pointernum < 1 Then
                        ChangeDigitalParameter = False
                        nupdnBitFreq.Value = (ActiveForm1.SampleRate)
                    End If

                Else
                    If pointernum > DefaultPoints / Val(cboBits.Text) Then
                        ChangeDigitalParameter = False
                        nupdnBitFreq.Value = ActiveForm1.SampleRate / (DefaultPoints / Val(cboBits.Text))
                    End If
                    If pointernum < 1 Then
                        ChangeDigitalParameter = False
                        nupdnBitFreq.Value = (ActiveForm1.SampleRate)
                    End If
                End If

                ' Period to Point
                nupdnBitPeriod.Value = 1 / nupdnBitFreq.Value * 1000000.0
                ' Points are truncated: 3 MHz at 200,000,000 samples/s is a period of 0.333 µs and
                ' 66.67 samples, which becomes 66.
                nupdnBitPoint.Value = Fix(((nupdnBitPeriod.Value * ActiveForm1.SampleRate) / 1000000))
                cboBaudrate.Text = FormatNumber(nupdnBitFreq.Value, 3, , , TriState.True)
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                ChangeDigitalParameter = False
            End Try
        End If

    End Sub

    Private Sub cboBaudrate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBaudrate.TextChanged

    End Sub

    Private Sub cboBits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBits.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Normalises the bit string to exactly DataBits binary characters and clamps the bit count to
    ''' 4…8. It returns False, after a message, when any character is not 0 or 1.
    ''' </summary>
    Private Function ValidatingBinaryData() As Boolean
        ' This local shadows the field of the same name, so the field DataBits is set only by
        ' cboBits_TextChanged.
        Dim DataBits As Integer
        Dim AddrStr As String
        If Val(cboBits.Text) > 8 Then cboBits.Text = 8
        If Val(cboBits.Text) < 4 Then cboBits.Text = 4
        cboBits.Text = CInt(Val(cboBits.Text))

        DataBits = Val(cboBits.Text)
        ' Keeps the rightmost DataBits characters: with 6 bits, "1011011101" becomes "011101".
        txtBinaryData.Text = Microsoft.VisualBasic.Right(Trim(txtBinaryData.Text), DataBits)

        For DataFind As Integer = 1 To txtBinaryData.Text.Length
            If Not CStr(Mid$(txtBinaryData.Text, DataFind, 1)) Like "[0-1]" Then
                If mdiMain.languageOK Then
                    AddrStr = "Please enter a vaild binary data."
                Else
                    AddrStr = "请键入一个有效的二进制数据。"
                End If

                MsgBox(AddrStr)
                Return False
            End If
        Next

        ' Short input is padded with leading zeros: with 6 bits, "101" becomes "000101", and an
        ' empty box becomes all zeros.
        If txtBinaryData.Text.Length < DataBits Then
            txtBinaryData.Text = StrDup(DataBits - txtBinaryData.Text.Length, "0") & txtBinaryData.Text
        End If

        Return True

    End Function

    ''' <summary>
    ''' Cancelling keeps focus in the box until the text is valid; valid text is redrawn
    ''' immediately.
    ''' </summary>
    Private Sub txtBinaryData_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBinaryData.Validating
        If ValidatingBinaryData() = False Then
            e.Cancel = True
        Else
            DrawGraphic()
        End If
    End Sub

    ''' <summary>
    ''' A new bit count updates the field, re-normalises the bit string to the new width, recomputes
    ''' the frame length and re-caps points per bit before redrawing.
    ''' </summary>
    Private Sub cboBits_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBits.TextChanged

        DataBits = Val(cboBits.Text)
        ValidatingBinaryData()
        TotalDataBits = StartBit + DataBits + ParityBit + StopBit
        PointCount = CLng(TotalDataBits * CSng(nupdnBitPoint.Value))

        If nupdnBitPoint.Value > DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1) Then
            ChangeDigitalParameter = False
            nupdnBitPoint.Value = Fix(DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1))
        End If
        DrawGraphic()
    End Sub

    ''' <summary>
    ''' Only updates ParityBit and the points-per-bit cap; the redraw comes from
    ''' cboParity_SelectedIndexChanged.
    ''' </summary>
    Private Sub cboParity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboParity.TextChanged

        If Trim(LCase(cboParity.Text)) <> "none" Then
            ParityBit = 1
        Else
            ParityBit = 0
        End If

        If nupdnBitPoint.Value > DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1) Then
            ChangeDigitalParameter = False
            nupdnBitPoint.Value = Fix(DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1))
        End If
    End Sub

    Private Sub cboStopBit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStopBit.TextChanged
        ' Val reads "1.5" with a period decimal separator whatever the culture, so 1.5 stop bits
        ' survive into the Single field.
        StopBit = Val(cboStopBit.Text)

        If nupdnBitPoint.Value > DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1) Then
            ChangeDigitalParameter = False
            nupdnBitPoint.Value = Fix(DefaultPoints / (Val(cboBits.Text) + StopBit + ParityBit + 1))
        End If
    End Sub

    ''' <summary>
    ''' Redraws only once the typed length matches the bit count, so partial input does not
    ''' regenerate the preview.
    ''' </summary>
    Private Sub txtBinaryData_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBinaryData.TextChanged
        If txtBinaryData.Text.Length = Val(cboBits.Text) Then
            DrawGraphic()
        End If
    End Sub

    Private Sub cboParity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboParity.SelectedIndexChanged
        DrawGraphic()
    End Sub

    Private Sub cboStopBit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStopBit.SelectedIndexChanged
        DrawGraphic()
    End Sub

    ''' <summary>
    ''' Percent of 180°: 50% gives a 90° rise and therefore a symmetric triangle, while 100% gives
    ''' 180° with od = oEnd.
    ''' </summary>
    Private Sub SymmNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SymmNum.ValueChanged
        Symm = (SymmNum.Value / 100) * 180
        DrawGraphic()
    End Sub

    ''' <summary>
    ''' Percent of 180°: 10% gives 18°, split as 9° on each side of every edge midpoint in the
    ''' square generator.
    ''' </summary>
    Private Sub nupdnTransient_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupdnTransient.ValueChanged
        Transient = (nupdnTransient.Value / 100) * 180
        DrawGraphic()
    End Sub
End Class
