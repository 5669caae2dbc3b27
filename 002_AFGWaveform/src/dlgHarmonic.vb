' Builds one period of a waveform from a unit fundamental sine plus the harmonics listed in the
' Harmonic_EditTab grid (order, content in percent of the peak, phase in degrees), previews it,
' and hands the samples on when OK is pressed. Loading the form, editing a cell and opening a
' harmonic file all call DrawGraphic, which runs DrawPreviewGraphic. That method sizes Pts, calls
' FunctionGen to fill it, and paints the grid and trace into the MyCanvas bitmap held in MP. The
' Paint handler replays that bitmap and FormClosing releases it. Text comparison mode makes the
' string tests here, including the file header check, ignore case.
Option Compare Text

Public Class dlgHarmonic

    Dim bmpEditor As Bitmap

    Dim MP As MyCanvas

    Dim Pts() As Double     ' 鏡射在編輯器內的點

    Public EditWidth As Double
    Public EditHeight As Double
    Public EditTop As Double
    Public EditLeft As Double
    Public EditXDiv As Double
    Public EditYDiv As Double
    Public ZoomR As Integer
    Public chinese1 As String

    ''' <summary>
    ''' Number of samples in one generated period; DrawGraphic resets it to 4096 before every
    ''' redraw, so it also fixes the preview's x range.
    ''' </summary>
    Dim PointCount As Long = 4096
    ''' <summary>
    ''' Start phase in degrees and number of fundamental periods across Pts; with 0 and 1 the
    ''' fundamental spans the array exactly once.
    ''' </summary>
    Dim Degree As Double = 0.0#
    Dim Cycle As Double = 1.0#
    Dim Offset As Double = 0.25
    Dim Vp As Double = 0.5
    Dim VHi As Long
    Dim VLo As Long
    ''' <summary>
    ''' Defaults used until Load reads the active waveform form's rate; Period and Freq are derived
    ''' from it there.
    ''' </summary>
    Dim SampleRate As Double = 200000000.0#
    Dim Freq As Double = 100000.0#
    Dim Period As Double = 0.00001
    Dim ChangePoint As Boolean = False
    Dim ChangePeriod As Boolean = False
    Dim ChangeFreq As Boolean = False
    Dim FormLoaded As Boolean = False
    Dim dg As Drawing.Graphics
    Dim ClassNumber As Integer = 21
    Dim IntervalWidth As Single
    Dim Range As Single
    Dim MinValue As Single
    Dim MaxValue As Single
    Dim H() As Integer
    Dim HMax As Integer

    ''' <summary>
    ''' Seeds the table with 49 rows, orders 2 through 50; only order 2 starts non-zero, at 30 %
    ''' content and 0° phase, so the first preview is not a bare sine.
    ''' </summary>
    Public Sub New()


        InitializeComponent()

        Harmonic_EditTab.Rows.Clear()
        'fill ordinal number in DataGridView
        Harmonic_EditTab.Rows.Add(2, 30, 0)
        For i As Integer = 3 To 50
            Harmonic_EditTab.Rows.Add(i, 0, 0)
        Next

    End Sub

    ''' <summary>
    ''' Draws into the MP bitmap first and copies it to g at the end, so the Paint handler can
    ''' repaint the same picture later. Errors are shown in a message box rather than raised, and
    ''' the Finally block restores the cursor and frees the font and pen on every path.
    ''' </summary>
    Public Sub DrawPreviewGraphic(ByRef g As System.Drawing.Graphics)

        Dim MyPen As Pen = New Pen(Color.Black)
        Dim FontSize As Integer = 11
        Dim Pane1 As New Drawing.RectangleF
        Dim MyAlpha As Double = 0.12
        Dim X1, Y1, AreaFactor As Double
        Dim PixPerMM As Single = 10
        Dim MyString As String
        Dim tmpX1, TmpY1 As Double
        Dim tmpSize As Size
        Dim tmpCursor As Cursor
        Dim tmpR1 As Double
        Dim tmpR2 As Double
        Dim tmpFontSIze As Integer
        Dim FT As Font
        Dim I As Double
        Dim Pr2() As Point, Pr1 As Point, Pr3 As Point

        Try


            tmpCursor = Me.Cursor : Me.Cursor = Cursors.WaitCursor

            ' The edit area spans -DefaultVpp to +DefaultVpp vertically and sample indices 0 to
            ' PointCount horizontally.
            EditHeight = 2 * DefaultVpp
            EditWidth = PointCount
            EditTop = DefaultVpp   ' hival
            EditLeft = 0

            If EditHeight = 0 Or EditWidth = 0 Then Exit Sub

            ' 設定要顯示波行的陣列大小
            ReDim Pts(PointCount - 1)

            ' Font size follows the smaller of the width and height ratios of the picture box to
            ' DefaultFormSize, floored at 4 points; a box at half the default size gets
            ' Round(11*0.5)=6.
            tmpR1 = picPreviewWaveform.Width / DefaultFormSize.Width
            tmpR2 = picPreviewWaveform.Height / DefaultFormSize.Height

            If tmpR1 <= tmpR2 Then tmpFontSIze = Math.Round(11 * tmpR1) Else tmpFontSIze = Math.Round(11 * tmpR2)

            If tmpFontSIze < 4 Then tmpFontSIze = 4
            FT = New Font("Calibri", tmpFontSIze)

            ReDim Pr2(EditWidth - 1)

            ' The canvas is rebuilt only when the picture box client size no longer matches it, so
            ' repeated redraws reuse one bitmap.
            If MP Is Nothing Then
                MP = New MyCanvas(picPreviewWaveform.ClientSize.Width, _
                                  picPreviewWaveform.ClientSize.Height, _
                                  picPreviewWaveform.BackColor)

            ElseIf MP.Width <> picPreviewWaveform.ClientSize.Width Or _
                   MP.Height <> picPreviewWaveform.ClientSize.Height Then

                MP.DisposeItem()
                MP = Nothing
                MP = New MyCanvas(picPreviewWaveform.ClientSize.Width, _
                                  picPreviewWaveform.ClientSize.Height, _
                                  picPreviewWaveform.BackColor)

            End If

            MP.MyGraphic.Clear(picPreviewWaveform.BackColor)

            ' World window: the negative height makes larger values plot higher, with 5 % of the
            ' height added above the area and 10 % below for labels. Width grows by MyAlpha; with
            ' 4096 points the window is 4587.52 units wide and starts at -393.216, leaving a left
            ' margin for value labels and about 98 units on the right.
            MP.CustomHeight = -EditHeight * 1.15
            MP.CustomWidth = EditWidth * (MyAlpha + 1)
            MP.CustomLeft = EditLeft - EditWidth * 0.8 * MyAlpha
            MP.CustomTop = EditTop + EditHeight * 0.05

            Dim pnlBrush As Brush = New SolidBrush(GridBackgroundColor)

            ' Draw the back ground rectangle
            MP.MyGraphic.FillRectangle(pnlBrush, _
                                       MP.CXtoPix(EditLeft), _
                                       MP.CYtoPix((EditTop)), _
                                       MP.CWtoPix(EditWidth), _
                                       MP.CHtoPix(EditHeight))
            pnlBrush.Dispose()

            ' First: Draw the horizontal grid 
            MyPen.Color = GridPrimaryColor
            Y1 = EditTop - EditHeight

            ' Nine horizontal lines divide the height into eighths, from the bottom (-DefaultVpp)
            ' upward, each with its value right-aligned just left of the area.
            For I = 0 To 8

                Y1 = (EditTop - EditHeight) + (I * EditHeight / 8)

                MP.MyGraphic.DrawLine(MyPen, _
                                      MP.CXtoPix(EditLeft), MP.CYtoPix(Y1), _
                                      MP.CXtoPix(EditWidth + EditLeft), MP.CYtoPix(Y1))

                ' 左邊的數字位置
                MyString = Format(Y1, "0")
                tmpSize = TextRenderer.MeasureText(MyString, FT)

                ' The bottom label is lifted further (0.8 of its height) so it clears the
                ' sample-index labels drawn beneath the area.
                If I > 0 Then

                    MP.MyGraphic.DrawString(MyString, _
                                            FT, _
                                            Drawing.Brushes.Black, _
                                            MP.CXtoPix(EditLeft) - tmpSize.Width - 2, _
                                            CInt(MP.CYtoPix(Y1) - tmpSize.Height * 0.5))

                Else

                    MP.MyGraphic.DrawString(MyString, _
                                            FT, _
                                            Drawing.Brushes.Black, _
                                            MP.CXtoPix(EditLeft) - tmpSize.Width - 2, _
                                            CInt(MP.CYtoPix(Y1) - tmpSize.Height * 0.8))

                End If

            Next

            ' Second: Draw the vertical grid 
            X1 = EditLeft
            ' PixPerMM serves here as the number of vertical divisions, giving 11 lines; with 4096
            ' points they fall every 409.6 samples and carry the rounded index as label.
            If PixPerMM <= 0 Then PixPerMM = 10 ' Not-Supported Zoom-Factors


            For I = 0 To PixPerMM

                TmpY1 = X1 + EditWidth / PixPerMM * I

                MP.MyGraphic.DrawLine(MyPen, _
                                      MP.CXtoPix(TmpY1), _
                                      MP.CYtoPix(EditTop - EditHeight), _
                                      MP.CXtoPix(TmpY1), _
                                      MP.CYtoPix(EditTop))

                ' 下方的數字
                MyString = (CStr(CInt(TmpY1 + 0)))
                tmpSize = TextRenderer.MeasureText(MyString, FT)

                ' The last label is shifted left by an extra average character width so it ends
                ' near the right edge instead of being centred on it.
                If I < PixPerMM Then

                    MP.MyGraphic.DrawString(MyString, _
                                            FT, _
                                            Drawing.Brushes.Black, _
                                            CInt(MP.CXtoPix(TmpY1) - (tmpSize.Width / 2)), _
                                            MP.CYtoPix(EditTop - EditHeight) + 2)

                Else

                    MP.MyGraphic.DrawString(MyString, _
                                            FT, _
                                            Drawing.Brushes.Black, _
                                            CInt(MP.CXtoPix(TmpY1) - (tmpSize.Width / MyString.Length + tmpSize.Width / 2)), _
                                            MP.CYtoPix(EditTop - EditHeight) + 2)

                End If

            Next


            If I < PixPerMM + 1 Then

                I = PixPerMM

                TmpY1 = X1 + EditWidth / PixPerMM * I


                MP.MyGraphic.DrawLine(MyPen, _
                                      MP.CXtoPix(TmpY1), _
                                      MP.CYtoPix(EditTop - EditHeight), _
                                      MP.CXtoPix(TmpY1), _
                                      MP.CYtoPix(EditTop))


            End If


            ' FunctionGen depends on Pts having just been resized to PointCount above.
            FunctionGen()

            MyPen.Color = Color.Red

            ' Draws a staircase: each sample is held as a horizontal segment from J to J+1, then a
            ' vertical segment joins it to the next sample's level, which is skipped for the last
            ' sample.
            For J As Integer = 0 To UBound(Pts)

                Pr2(J).X = MP.CXtoPix(J + EditLeft)
                Pr2(J).Y = MP.CYtoPix(Pts(J + EditLeft))

                Pr1.X = MP.CXtoPix(J + EditLeft)
                Pr1.Y = MP.CYtoPix(Pts(J + EditLeft))

                Pr3.X = MP.CXtoPix(J + 1 + EditLeft)
                Pr3.Y = Pr1.Y

                MP.MyGraphic.DrawLine(MyPen, Pr1, Pr3)


                If (J + 1 + EditLeft) <= UBound(Pts) Then

                    Pr1.X = Pr3.X
                    Pr1.Y = Pr3.Y

                    Pr3.X = MP.CXtoPix(J + 1 + EditLeft)
                    Pr3.Y = MP.CYtoPix(Pts(J + 1 + EditLeft))

                    MP.MyGraphic.DrawLine(MyPen, Pr1, Pr3)

                End If

            Next

            g.DrawImage(MP.Mybmp, 0, 0)


        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Not tmpCursor Is Nothing Then Me.Cursor = tmpCursor
            If Not FT Is Nothing Then FT.Dispose()
            MyPen.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Draws straight onto the picture box through a temporary Graphics, pinning PointCount to 4096
    ''' first.
    ''' </summary>
    Public Sub DrawGraphic()

        Dim g As Drawing.Graphics
        g = Me.picPreviewWaveform.CreateGraphics()          ' 正式繪圖

        PointCount = 4096

        DrawPreviewGraphic(g)
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Samples the fundamental and every table row with a non-zero order, then scales the sum so
    ''' its largest magnitude equals Vp.
    ''' </summary>
    Private Sub FunctionGen()
        Dim ScaleFactor As Single = 1
        Dim i As Integer
        Dim MinValue = Double.MinValue
        Dim MaxValue = Double.MaxValue
        Dim MinMax As Double
        Dim ptAngle As Double
        Try
            ' HiLevel and LoLevel are set symmetrically, so Vp ends up equal to DefaultVpp.
            HiLevel = DefaultVpp
            LoLevel = -DefaultVpp
            Vp = (HiLevel - LoLevel) / 2


            For i = 0 To UBound(Pts)
                ' Sample i sits at Degree + i*Cycle*360/N degrees; with N=4096 each step is about
                ' 0.088°.
                ptAngle = (Degree + i * Cycle * 360 / Pts.Length) Mod 360
                Pts(i) = Vp * Math.Sin(ptAngle * Math.PI / 180)
            Next

            For Each row As DataGridViewRow In Harmonic_EditTab.Rows
                If row.IsNewRow = False Then
                    ' Rows whose order converts to False, that is zero, contribute nothing.
                    If CBool(row.Cells(0).Value) Then
                        For i = 0 To UBound(Pts)
                            ' A harmonic of order k completes k periods over the array, offset by
                            ' its phase cell; content is a percentage of Vp, so order 2 at 30 %
                            ' adds 0.3*Vp*sin(2θ).
                            ptAngle = (row.Cells(2).Value + i * row.Cells(0).Value * 360 / Pts.Length) Mod 360
                            Pts(i) += (row.Cells(1).Value / 100 * Vp) * Math.Sin(ptAngle * Math.PI / 180)

                        Next
                    End If
                End If
            Next

            ' Despite their names, the first local tracks the largest sample and the second the
            ' smallest; both hide the class fields of the same names.
            For Each Smp In Pts
                MinValue = Math.Max(MinValue, Smp)
                MaxValue = Math.Min(MaxValue, Smp)
            Next
            ' The larger magnitude of peak and trough becomes the divisor: if the sum peaks at
            ' 1.2*Vp and dips to -0.9*Vp, every sample is multiplied by 1/1.2, putting the peak at
            ' Vp and the trough at -0.75*Vp.
            If Math.Abs(MinValue) > Math.Abs(MaxValue) Then
                MinMax = Math.Abs(MinValue)
            Else
                MinMax = Math.Abs(MaxValue)
            End If
            For i = 0 To UBound(Pts)
                Pts(i) = Pts(i) / MinMax * Vp
            Next

        Catch exc As Exception
            MsgBox(exc.ToString)
        End Try
    End Sub



    ''' <summary>
    ''' Frees the canvas bitmap and drops this form's reference to Pts; an array already stored in
    ''' dlgMath.Oper2 is held by that reference and is not cleared.
    ''' </summary>
    Private Sub dlgHarmonic_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Not MP Is Nothing Then
            MP.DisposeItem()
            MP = Nothing
        End If

        Pts = Nothing

    End Sub

    ''' <summary>
    ''' Takes the sample rate from the active waveform form when there is one and derives the
    ''' duration of PointCount samples; with the default 200,000,000 rate and 4096 points that is
    ''' 20.48 µs, about 48.83 kHz.
    ''' </summary>
    Private Sub dlgHarmonic_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        Dim nstyle As System.Globalization.NumberStyles
        nstyle = System.Globalization.NumberStyles.AllowLeadingWhite Or _
                 System.Globalization.NumberStyles.AllowTrailingWhite Or _
                 System.Globalization.NumberStyles.AllowLeadingSign Or _
                 System.Globalization.NumberStyles.AllowDecimalPoint Or _
                 System.Globalization.NumberStyles.AllowThousands

        Offset = (VHi + VLo) / 2
        Vp = (VHi - VLo) / 2
        EditHeight = 2 * DefaultVpp
        EditWidth = PointCount
        EditTop = DefaultVpp ' hival
        EditLeft = 0

        If Not ActiveForm1 Is Nothing Then SampleRate = ActiveForm1.SampleRate

        Period = PointCount / SampleRate

        Freq = 1 / Period

        FormLoaded = True

        DrawGraphic()

    End Sub

    ''' <summary>
    ''' The form is hidden first, then the samples go to whichever owner opened it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.Visible = False

        Select Case LCase(Me.Owner.Name)

            Case LCase("Form1"), LCase("MDIMain")

                ' Opens a new waveform form if none is active, then replaces its wave from
                ' position 0 with Pts, records an undo step and redraws it.
                If ActiveForm1 Is Nothing Then Call mdiMain.ShowNewActiveForm(False)

                ActiveForm1.InsertPosition = 0          ' 取代波行
                ActiveForm1.FillPointToWaveArray(Pts)   ' 塞入波行資料
                ActiveForm1.SaveToUndo()                ' 編輯完成，做一個Undo
                ActiveForm1.RedrawForm(True)            ' 繪圖

            ' For dlgMath the array reference itself becomes its second operand; any other owner
            ' receives nothing but still gets an OK result.
            Case LCase("dlgMath")

                dlgMath.Oper2 = Pts

        End Select

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub picPreviewWaveform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picPreviewWaveform.Paint

        ' Mono may still paint the box after FormClosing has released MP.
        If MP IsNot Nothing Then e.Graphics.DrawImage(MP.Mybmp, 0, 0)

    End Sub

    ''' <summary>
    ''' Each committed cell edit regenerates and repaints the preview.
    ''' </summary>
    Private Sub Harmonic_EditTab_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Harmonic_EditTab.CellEndEdit

        DrawGraphic()

    End Sub

    ''' <summary>
    ''' Writes the column headers, then one line per row with every field followed by a semicolon;
    ''' the last grid row is left out, and FunctionGen likewise skips the placeholder new row.
    ''' </summary>
    Private Sub Harmonic_File_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Harmonic_File_Save.Click

        Dim SaveFile As New SaveFileDialog

        With SaveFile

            .Filter = "Harm files (*.CSV)|*.CSV"

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Dim sw As New IO.StreamWriter(.FileName)
                Dim str As String

                str = ""
                For y As Int16 = 0 To Harmonic_EditTab.Columns.Count - 1
                    str += Harmonic_EditTab.Columns(y).HeaderText & ";"
                Next
                sw.WriteLine(str)
                For rows As Int16 = 0 To Harmonic_EditTab.Rows.Count - 2
                    For col As Int16 = 0 To Harmonic_EditTab.Columns.Count - 1
                        sw.Write(Harmonic_EditTab.Rows(rows).Cells(col).Value.ToString & ";")
                    Next
                    sw.WriteLine()
                Next
                sw.Close()

            End If

        End With

    End Sub

    ''' <summary>
    ''' Replaces the table from a file whose first line must equal the expected header, compared
    ''' without regard to case; otherwise the table is left unchanged.
    ''' </summary>
    Private Sub Harmonic_File_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Harmonic_File_Open.Click

        Dim OpenFile As New OpenFileDialog

        With OpenFile

            .Filter = "Harm files (*.CSV)|*.CSV"

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Dim sr As New IO.StreamReader(.FileName)
                Dim str As String
                Dim i As Integer = 0


                str = sr.ReadLine
                If str <> "Order;Content [%];Phase [deg];" Then
                    MessageBox.Show("Format Error.")
                Else
                    ' Orders are not read from the file: rows are renumbered 2, 3, 4 in the order
                    ' they appear, and only the content and phase fields are kept, as text.
                    i += 1
                    Harmonic_EditTab.Rows.Clear()
                    Harmonic_EditTab.Update()
                    While Not sr.EndOfStream
                        Dim tmpStr As String = sr.ReadLine
                        ' Lines with fewer than three fields, order;content;phase, are skipped.
                        Dim strings As String() = tmpStr.Split(";")
                        ' A saved line such as 2;30;0; splits into four fields, the last empty, so
                        ' files written by Save pass this test.
                        If strings.Length >= 3 Then
                            Harmonic_EditTab.Rows.Add(i + 1, strings(1), strings(2))
                            i += 1
                        End If
                    End While
                    Harmonic_EditTab.Update()
                    ' The preview is regenerated from the new table.
                    DrawGraphic()

                End If
                sr.Close()
            End If
        End With

    End Sub

End Class
