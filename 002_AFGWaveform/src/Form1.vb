' Implements a waveform editor window that holds one array of sample levels, Pts, and lets the
' mouse draw, select, cut, paste, rescale and zoom it. Edits write into Pts between index 0 and
' EndPosition and move InsertPosition, the point where the next edit lands. Commands such as
' CutWave, PasteWave and ZoomIn then call SaveToUndo, which snapshots Pts and the view into a ring
' of UndoRecord slots; UndoWave and RedoWave walk that ring by OperTimes. The view rectangle
' EditLeft, EditTop, EditWidth and EditHeight sets what is shown: DrawGraphic renders grid, wave
' and labels into the MP canvas bitmap, and RedrawForm puts it on screen and refreshes mdiMain's
' status fields and toolbar. RedrawPosition repaints only the cursor marker over the cached
' oriBmp, and the mouse handlers choose their behavior from the tool checked in mdiMain's menus.
Option Compare Text
Imports AFGWaveform.FFT
Imports System.Drawing.Drawing2D
Partial Public Class Form1

    ''' <summary>
    ''' Steps UndoWave and RedoWave may still take. Both are capped at AcceptUndoTimes and decide
    ''' whether the undo and redo toolbar buttons are enabled.
    ''' </summary>
    Public RedoItems As Integer = 0
    Public UndoItems As Integer = 0
    ''' <summary>
    ''' Ring slot SaveToUndo wrote last. UndoWave zeroes UndoItems when the slot just before the one
    ''' it restores equals this index.
    ''' </summary>
    Public LastSaveIndex As Integer = 0
    Dim arrXDiv() As Double = {100000, 50000, 20000, 10000, 5000, 2000, 1000, 500, 200, 100, 50, 20, 10}
    Dim arrYDiv() As Double = {0.25, 0.2, 0.1, 0.05, 0.02, 0.01, 0.005, 0.002}

    ''' <summary>
    ''' Re_FFT and Im_FFT receive the two result arrays passed to procFFT.Process; CalcTHD reads
    ''' only bins 1 through 40 from them.
    ''' </summary>
    Dim procFFT As New FastFourier()
    Dim Re_FFT(4096) As Double
    Dim Im_FFT(4096) As Double
    ''' <summary>
    ''' Upper limit for both UndoItems and RedoItems.
    ''' </summary>
    Public Const AcceptUndoTimes As Integer = 4096 - 1
    ''' <summary>
    ''' Grows by one on each SaveToUndo and RedoWave and shrinks by one on each UndoWave. Saves
    ''' write slot OperTimes Mod 4095, and restores read slot (OperTimes - 1) Mod 4095.
    ''' </summary>
    Public OperTimes As Long = 0
    ''' <summary>
    ''' Press point in wave units, clamped to the view. The Line tool draws from it, the Cursor tool
    ''' starts the selection there, and the Hand tool pans by the distance from it.
    ''' </summary>
    Dim MouseDownX, MouseDownY As Double
    Dim MouseUpX, MouseUpY As Double
    ''' <summary>
    ''' Selection in wave units. After MouseUp the start holds the smaller value on each axis.
    ''' SelectEndX - SelectStartX of 0 or less counts as no selection in RedrawForm and
    ''' RedrawPosition.
    ''' </summary>
    Public SelectStartX, SelectStartY, SelectEndX, SelectEndY As Double
    ''' <summary>
    ''' Last pen point, so each mouse move fills the straight segment from here to the new point.
    ''' </summary>
    Dim MouseLastX, MouseLastY As Double
    Dim bmpEditor As Bitmap
    Public MP As MyCanvas
    ''' <summary>
    ''' Sample levels indexed by point number; the constructor gives it DefaultPoints + 1 slots.
    ''' </summary>
    Public Pts() As Double
    ''' <summary>
    ''' A Pen press sets this to Pts itself; array assignment shares the array, so writes through
    ''' PenPts change Pts at once.
    ''' </summary>
    Public PenPts() As Double
    ''' <summary>
    ''' 4096 records, indexes 0 to 4095; the constructor creates each one.
    ''' </summary>
    Public UndoArray(4095) As UndoRecord
    ''' <summary>
    ''' View rectangle: EditLeft is the first visible point and EditWidth the number of points
    ''' across. EditTop is the highest level shown and EditHeight the span below it, so the bottom
    ''' edge is EditTop - EditHeight.
    ''' </summary>
    Public EditWidth, EditHeight, EditTop, EditLeft, EditXDiv, EditYDiv As Double
    Public ZoomR As Integer
    Public SampleRate As Double = 200000000
    ''' <summary>
    ''' Next point a fill or paste writes to, and where the blue cursor cross is drawn.
    ''' </summary>
    Public InsertPosition As Integer = 0
    ''' <summary>
    ''' Last index counted as part of the wave; 0 is treated as an empty wave by the clear buttons
    ''' and the cursor logic in MouseUp.
    ''' </summary>
    Public EndPosition As Integer = 0
    Public DrawSubGrid As Boolean = True
    ''' <summary>
    ''' Graphics from CreateGraphics for drawing straight onto the form; RedrawForm replaces it on
    ''' every call.
    ''' </summary>
    Public g As Graphics
    Public ShowSampleRae As Boolean = True
    Public ShowSelectAFG As Boolean = True
    Public Bipolar_AMI_Last1Level As Double = LoLevel
    Public Pseudoternary_Last0Level As Double = LoLevel
    Dim XCenter, YCenter As Double
    ''' <summary>
    ''' preBmp copies the canvas with the cursor marker, for Resize and as the background of drag
    ''' drawing. oriBmp copies it before the marker so RedrawPosition can redraw the marker at a new
    ''' place.
    ''' </summary>
    Private preBmp As Bitmap
    Private oriBmp As Bitmap
    ''' <summary>
    ''' Cursor built from resource bytes for the current tool, kept so it can be disposed once
    ''' replaced.
    ''' </summary>
    Private toolCursor As System.Windows.Forms.Cursor

    Public Sub New()

        ResizeRedraw = False  ' FALSE = Disable/Don't need real-time redraw on resize event


        ' Starts with the full view: two DefaultVpp high with top at +DefaultVpp, and
        ' DefaultPoints wide from point 0.
        EditHeight = 2 * DefaultVpp
        EditWidth = DefaultPoints
        EditTop = DefaultVpp  'half Vpp
        EditLeft = 0
        ' Ten divisions across and eight down, the same split DrawGraphic recomputes on every
        ' draw.
        EditXDiv = EditWidth / 10
        EditYDiv = EditHeight / 8
        ' Pts and every undo slot exist before InitializeComponent runs.
        ReDim Pts(DefaultPoints)


        Dim i As Integer
        For i = 0 To UBound(UndoArray)
            UndoArray(i) = New UndoRecord
        Next

        ' Taken before the form's controls are set up; RedrawForm later disposes it and takes a
        ' new one.
        g = Me.CreateGraphics

        InitializeComponent()     ' Initialize form variables/controls within this sub.
    End Sub

    ''' <summary>
    ''' Turns the current selection into the view. It clamps the selection to points 0 to
    ''' DefaultPoints and levels ±DefaultVpp, stops with a warning if either span is zero, and sets
    ''' EditLeft to the left edge and EditTop to the upper edge, because levels grow upward.
    ''' </summary>
    Public Sub ZoomToSelect()

        Dim Msg As String
        If SelectStartX < 0 Then SelectStartX = 0
        If SelectStartX > DefaultPoints Then SelectStartX = DefaultPoints
        If SelectEndX < 0 Then SelectEndX = 0
        If SelectEndX > DefaultPoints Then SelectEndX = DefaultPoints
        If SelectStartY < -DefaultVpp Then SelectStartY = -DefaultVpp
        If SelectStartY > DefaultVpp Then SelectStartY = DefaultVpp
        If SelectEndY < -DefaultVpp Then SelectEndY = -DefaultVpp
        If SelectEndY > DefaultVpp Then SelectEndY = DefaultVpp
        ' Assigning to Long rounds to the nearest integer, so a selection thinner than half a unit
        ' counts as zero. Example: levels 100.2 to 100.6 give 0.4, stored as 0, and the warning
        ' appears.
        Dim dblHeight As Long = SelectEndY - SelectStartY
        Dim dblWidth As Long = SelectEndX - SelectStartX
        If dblHeight = 0 Or dblWidth = 0 Then
            ' mdiMain.languageOK chooses the English text or the other-language text, here and in
            ' the other messages.
            If mdiMain.languageOK = True Then
                Msg = "Selection too small!"
            Else
                Msg = "文件太小！"
            End If
            MsgBox(Msg, vbExclamation)
            Exit Sub
        End If
        EditLeft = SelectStartX
        EditTop = SelectEndY
        EditHeight = dblHeight
        EditWidth = dblWidth
        If EditLeft < 0 Then EditLeft = 0
        ' Shrinks the width so the view ends no later than DefaultPoints.
        If EditLeft + EditWidth > DefaultPoints Then EditWidth = DefaultPoints - EditLeft
        If (EditLeft + EditWidth) < 0 Then EditWidth = -EditLeft
        If EditTop > DefaultVpp Then EditTop = DefaultVpp
        ' Shrinks the height so the bottom edge stays at or above -DefaultVpp.
        If (EditTop - EditHeight) < (-DefaultVpp) Then EditHeight = EditTop + DefaultVpp
        If (EditTop - EditHeight) > DefaultVpp Then EditHeight = EditTop - DefaultVpp
        ' Records the new view and then redraws with False, so no selection overlay is drawn on
        ' the zoomed view.
        SaveToUndo()
        RedrawForm(False)

    End Sub

    ''' <summary>
    ''' Centers on InsertPosition and its level, halves the width and cuts the height to 80%,
    ''' rounded to three decimals. Example: width 4096 and height 1000 become 2048 and 800.
    ''' ZoomSubThreat then applies the limits and places the view.
    ''' </summary>
    Public Sub ZoomIn()
        XCenter = InsertPosition
        YCenter = Pts(InsertPosition)
        EditWidth = Int(EditWidth / 2)
        EditHeight = Int((EditHeight * 0.8) * 1000) / 1000

        ZoomSubThreat()
        SaveToUndo()
        RedrawForm()
    End Sub
    ''' <summary>
    ''' Same centering as ZoomIn, but doubles the width and raises the height by 20%. Example: width
    ''' 2048 and height 800 become 4096 and 960, then ZoomSubThreat caps the width.
    ''' </summary>
    Public Sub ZoomOut()
        XCenter = InsertPosition
        YCenter = Pts(InsertPosition)
        EditWidth = Int(EditWidth * 2)
        EditHeight = Int((EditHeight * 1.2) * 1000) / 1000
        ZoomSubThreat()

        SaveToUndo()
        RedrawForm()
    End Sub

    ''' <summary>
    ''' Keeps both spans at 8 or more and within the full range, centers the view on XCenter and
    ''' YCenter, then slides it back inside the memory. Example: XCenter 100 with width 2048 gives
    ''' EditLeft -924, moved to 0, so the view covers 0 to 2048 and the center is no longer in the
    ''' middle.
    ''' </summary>
    Private Sub ZoomSubThreat()
        If EditWidth < 8 Then EditWidth = 8
        If EditWidth > DefaultPoints Then EditWidth = DefaultPoints - 1
        If EditHeight < 8 Then EditHeight = 8
        If EditHeight > 2 * DefaultVpp Then EditHeight = 2 * DefaultVpp
        EditLeft = XCenter - EditWidth / 2
        EditTop = YCenter + EditHeight / 2
        If EditLeft < 0 Then EditLeft = 0
        ' Slides the window left rather than narrowing it, so the width chosen above is kept.
        If (EditLeft + EditWidth) > DefaultPoints Then EditLeft = DefaultPoints - EditWidth
        If EditTop > DefaultVpp Then EditTop = DefaultVpp
        ' Slides the window up so its bottom edge is not below -DefaultVpp.
        If (EditTop - EditHeight) < (-DefaultVpp) Then EditTop = -DefaultVpp + EditHeight
    End Sub

    ''' <summary>
    ''' Restores the full view, records it as an undo step and redraws.
    ''' </summary>
    Public Sub ViewAll()
        EditWidth = DefaultPoints
        EditLeft = 0
        EditTop = DefaultVpp
        EditHeight = DefaultVpp * 2
        ZoomR = 0
        EditXDiv = EditWidth / 10
        EditYDiv = EditHeight / 8
        SaveToUndo()
        RedrawForm()
    End Sub

    ''' <summary>
    ''' Copies Pt into Pts from InsertPosition, stopping at the end of either array. It leaves
    ''' InsertPosition one past the last point written and extends EndPosition only when the write
    ''' went past it. Example: InsertPosition 10, EndPosition 5 and five values fill slots 10 to 14,
    ''' giving InsertPosition 15 and EndPosition 14. CalcTHD then refreshes the distortion readout.
    ''' </summary>
    Public Sub FillPointToWaveArray(ByRef Pt() As Double)
        Dim InsertSource As Integer = LBound(Pt)
        Dim InsertDest As Integer = InsertPosition
        Dim Msg As String
        Do While InsertSource <= UBound(Pt) And InsertDest <= UBound(Pts)
            Pts(InsertDest) = Pt(InsertSource)
            InsertSource = InsertSource + 1
            InsertDest = InsertDest + 1
        Loop
        ' InsertDest is 0 only when the copy started at 0 and wrote nothing; InsertPosition then
        ' stays unchanged.
        If (InsertDest > 0) Then InsertPosition = InsertDest
        ' The copy reached the last slot: warns, parks InsertPosition on the last slot and
        ' EndPosition one before it.
        If InsertDest > UBound(Pts) Then 'full the waveform memory
            If mdiMain.languageOK = True Then
                Msg = "!!Memory Full!!, The insert point reach the end of memory index 4095."
            Else
                Msg = "！！存储器已满！！, 任意波插入起始點已達記憶體最終指標 4095."
            End If
            MsgBox(Msg, vbExclamation)
            InsertPosition = UBound(Pts)
            EndPosition = InsertPosition - 1
        Else
            ' EndPosition only grows, so overwriting points inside the wave leaves its length
            ' alone.
            If InsertPosition > (EndPosition + 1) Then EndPosition = InsertPosition - 1
            If InsertPosition > UBound(Pts) Then InsertPosition = UBound(Pts)
        End If

        CalcTHD()
    End Sub

    ''' <summary>
    ''' Same bookkeeping as FillPointToWaveArray, but each value is read 12500 elements further into
    ''' Pt than the source index. The number of values copied is still set by Pt's bounds and the
    ''' room left in Pts.
    ''' </summary>
    Public Sub FillPointToWaveArray_GDS3k(ByRef Pt() As Double)
        Dim InsertSource As Integer = LBound(Pt)
        Dim InsertDest As Integer = InsertPosition
        Dim Msg As String
        Do While InsertSource <= UBound(Pt) And InsertDest <= UBound(Pts)
            Pts(InsertDest) = Pt(InsertSource + 12500)
            InsertSource = InsertSource + 1
            InsertDest = InsertDest + 1
        Loop
        If (InsertDest > 0) Then InsertPosition = InsertDest
        If InsertDest > UBound(Pts) Then 'full the waveform memory
            If mdiMain.languageOK = True Then
                Msg = "!!Memory Full!!, The insert point reach the end of memory index 4095."
            Else
                Msg = "！！存储器已满！！, 任意波插入起始點已達記憶體最終指標 4095."
            End If
            MsgBox(Msg, vbExclamation)
            InsertPosition = UBound(Pts)
            EndPosition = InsertPosition - 1
        Else
            If InsertPosition > (EndPosition + 1) Then EndPosition = InsertPosition - 1
            If InsertPosition > UBound(Pts) Then InsertPosition = UBound(Pts)
        End If
        CalcTHD()
    End Sub

    ''' <summary>
    ''' Passes 4096 and Pts to procFFT.Process and takes the power of bin 1 as the fundamental and
    ''' the summed power of bins 2 through 40 as the harmonics, held in DCMag. Bin 1 is one cycle
    ''' across 4096 points, so the figures describe a wave with one period over the buffer. Example:
    ''' fundamental power 100 and harmonic power 1 give IEC 10.00 % and CSA 9.95 %. With every
    ''' sample 0 both ratios are 0/0, which Double division turns into NaN.
    ''' </summary>
    Public Sub CalcTHD()
        Dim I As Integer
        Dim DCMag As Double = 0
        Dim FundMag As Double = 0
        procFFT.Process(4096, False, Pts, Nothing, Re_FFT, Im_FFT)

        FundMag = FundMag + Re_FFT(1) * Re_FFT(1)
        FundMag = FundMag + Im_FFT(1) * Im_FFT(1)
        For I = 2 To 40
            DCMag = DCMag + Re_FFT(I) * Re_FFT(I)
            DCMag = DCMag + Im_FFT(I) * Im_FFT(I)
        Next
        ' The IEC figure is the square root of harmonic power over fundamental power, in percent.
        ' The CSA figure uses total power instead, so it never exceeds the IEC figure.
        MeasLabel.Text = "IEC THD: " & FormatNumber(Math.Sqrt(DCMag / FundMag) * 100, 2, , , ) & " [%];" & "CSA THD: " & FormatNumber(Math.Sqrt(DCMag / (FundMag + DCMag)) * 100, 2, , , ) & " [%]"
    End Sub

    ''' <summary>
    ''' Copies the inclusive range Pt(srStartIndex) to Pt(srStopIndex) into Pts from InsertPosition,
    ''' with the same position bookkeeping as the array overload but without CalcTHD. Example: range
    ''' 0 to 300 at InsertPosition 0 fills 301 slots, giving InsertPosition 301 and EndPosition 300.
    ''' </summary>
    Public Sub FillPointToWaveArray(ByRef Pt() As Double, ByVal srStartIndex As Integer, ByVal srStopIndex As Integer)
        Dim InsertSource As Integer = srStartIndex
        Dim InsertDest As Integer = InsertPosition
        Dim Msg As String
        Do While InsertSource <= srStopIndex And InsertDest <= UBound(Pts)
            Pts(InsertDest) = Pt(InsertSource)
            InsertSource = InsertSource + 1
            InsertDest = InsertDest + 1
        Loop
        If (InsertDest > 0) Then InsertPosition = InsertDest
        If InsertDest > (UBound(Pts) + 1) Then 'full the waveform memory
            If mdiMain.languageOK = True Then
                Msg = "!!Memory Full!!, The insert point reach the end of memory index 4095."
            Else
                Msg = "！！存储器已满！！, 任意波插入起始點已達記憶體最終指標 4095."
            End If
            MsgBox(Msg, vbExclamation)
            InsertPosition = UBound(Pts)
            EndPosition = InsertPosition - 1
        Else
            If (InsertPosition - 1) > EndPosition Then EndPosition = InsertPosition - 1
            ' When the copy ran to the end, InsertDest is UBound(Pts) + 1 and InsertPosition is
            ' pulled back to the last slot.
            If InsertPosition > UBound(Pts) Then InsertPosition = UBound(Pts)
        End If

    End Sub

    ''' <summary>
    ''' Writes one level at InsertPosition without moving it. EndPosition is raised only to
    ''' InsertPosition - 1, so the point written sits one past EndPosition. Example: InsertPosition
    ''' 20 and EndPosition 5 give EndPosition 19.
    ''' </summary>
    Public Sub FillPointToWaveArray(ByVal PtVal As Double)
        Pts(InsertPosition) = PtVal
        If (InsertPosition - 1) > EndPosition Then EndPosition = InsertPosition - 1

    End Sub

    ''' <summary>
    ''' Copies the selected points into CopyPts, endpoints included, never reading past EndPosition.
    ''' Converting the Double selection to Integer rounds it. Example: selection 100 to 150 with
    ''' EndPosition 120 gives CopySize 20 and 21 points, 100 to 120.
    ''' </summary>
    Public Sub CopyWave()
        Dim SourceStart As Integer = SelectStartX
        Dim CopySize As Integer
        Dim LastPointIndex As Integer = SelectEndX
        Dim i As Integer
        If LastPointIndex <= EndPosition Then
            CopySize = LastPointIndex - SourceStart
        Else
            CopySize = EndPosition - SourceStart
        End If
        ' A selection that starts at or after EndPosition, or has no width, copies nothing and
        ' leaves CopyPts as it was.
        If CopySize <= 0 Then Exit Sub
        ReDim CopyPts(CopySize)
        For i = SourceStart To SourceStart + CopySize
            CopyPts(i - SourceStart) = Pts(i)
        Next
        ' Redraws so the paste buttons enable once CopyPts exists.
        RedrawForm(True)

    End Sub

    ''' <summary>
    ''' Copies the selection into CopyPts like CopyWave, then closes the gap by moving later points
    ''' left by CopySize + 1 and shortening EndPosition by the same amount. Example: selection 100
    ''' to 149 with EndPosition 500 copies 50 points, moves 150 to 550 into 100 to 500, and leaves
    ''' EndPosition 450.
    ''' </summary>
    Public Sub CutWave(Optional ByRef SaveUndo As Boolean = True)
        Dim i As Integer
        Dim SourceStart As Integer = SelectStartX
        Dim CopySize As Integer
        Dim LastPointIndex As Integer = SelectEndX
        If LastPointIndex <= EndPosition Then
            CopySize = LastPointIndex - SourceStart
        Else
            CopySize = EndPosition - SourceStart
        End If
        ReDim CopyPts(CopySize)
        For i = SourceStart To SourceStart + CopySize
            CopyPts(i - SourceStart) = Pts(i)
        Next
        'Shift source remaining point to cut area
        For i = SourceStart To EndPosition
            ' Slots that would read past the array end receive 0.
            If i + CopySize + 1 <= UBound(Pts) Then
                Pts(i) = Pts(i + CopySize + 1)
            Else
                Pts(i) = 0
            End If
        Next
        EndPosition = EndPosition - (CopySize + 1)
        ' The position rules that follow keep InsertPosition no further than just past the
        ' shortened wave.
        If EndPosition < 0 Then EndPosition = 0
        If InsertPosition > (EndPosition + 1) Then InsertPosition = EndPosition + 1
        ' An EndPosition of 0 is treated as an empty wave, so the cursor returns to the start.
        If EndPosition = 0 Then InsertPosition = 0
        If InsertPosition > UBound(Pts) Then InsertPosition = UBound(Pts)

        ' The old selection indexes no longer match the shifted data, so the selection is cleared.
        SelectStartX = 0 : SelectStartY = 0 : SelectEndX = 0 : SelectEndY = 0
        ' Callers passing False get no undo snapshot.
        If SaveUndo = True Then SaveToUndo()
        RedrawForm(True)

    End Sub
    ''' <summary>
    ''' Inserts SourcePts at InsertPosition: saves the points from InsertPosition up to the
    ''' second-to-last slot, writes the source, then writes the saved points after it; anything
    ''' pushed past the array end is lost. Example: InsertPosition 10, EndPosition 50 and three
    ''' source points fill 10 to 12, set InsertPosition to 13 and EndPosition to 53, and move the
    ''' old 10 onward to 13 onward. An exception inside ends the paste without an undo snapshot or
    ''' redraw.
    ''' </summary>
    Public Sub PasteWave(ByRef SourcePts() As Double, Optional ByRef SaveUndo As Boolean = True)
        'after Insert Position, remains source wave after paste LessSize > 0
        Try
            ' With InsertPosition on the last slot LessSize is 0, nothing is saved and the shift
            ' step below is skipped.
            Dim LessSize As Integer = UBound(Pts) - InsertPosition
            Dim RemainPts() As Double
            Dim i As Integer
            If LessSize > 0 Then
                ReDim RemainPts(LessSize - 1)
                i = 0
                Do While i + InsertPosition <= UBound(Pts) And i <= UBound(RemainPts)
                    RemainPts(i) = Pts(i + InsertPosition)
                    i = i + 1
                Loop
            End If
            Dim Si As Integer
            ' The loop stops at the array end; i is left on the last slot written.
            For Si = 0 To UBound(SourcePts)
                i = Si + InsertPosition
                If i > UBound(Pts) Then Exit For
                Pts(i) = SourcePts(Si)
            Next
            InsertPosition = i + 1 'new insert point
            ' The wave grows by the source length; the following lines cap it at DefaultPoints - 1
            ' and keep InsertPosition just past it at most.
            EndPosition = EndPosition + UBound(SourcePts) + 1
            If i > EndPosition And i <= UBound(Pts) Then EndPosition = i
            If EndPosition > DefaultPoints - 1 Then EndPosition = DefaultPoints - 1
            If InsertPosition > (EndPosition + 1) Then InsertPosition = EndPosition + 1
            'Shift source remaining point to cut area
            i = 0 : Si = InsertPosition
            ' The saved tail is written back starting at the new InsertPosition, right after the
            ' pasted block.
            If Not RemainPts Is Nothing Then
                Do While Si <= UBound(Pts) And i <= UBound(RemainPts)
                    Pts(Si) = RemainPts(i)
                    Si = Si + 1
                    i = i + 1
                Loop
            End If
            If SaveUndo = True Then SaveToUndo()
            RedrawForm()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes SourcePts over the existing points from InsertPosition without shifting anything.
    ''' EndPosition grows only if the write passes it. Example: InsertPosition 10, EndPosition 50
    ''' and 100 points fill 10 to 109, giving EndPosition 109 and InsertPosition 110.
    ''' </summary>
    Public Sub PasteWaveOver(ByRef SourcePts() As Double, Optional ByRef SaveUndo As Boolean = True)
        ' Paste and replace from insert point, wave size may be over or less than original size
        Dim i As Integer
        Dim Si As Integer
        For Si = 0 To UBound(SourcePts)
            i = Si + InsertPosition
            If i > UBound(Pts) Then Exit For
            Pts(i) = SourcePts(Si)
        Next
        InsertPosition = i + 1 'new insert point
        If i > EndPosition And i <= UBound(Pts) Then EndPosition = i
        If EndPosition > (DefaultPoints - 1) Then EndPosition = DefaultPoints - 1
        If InsertPosition > (EndPosition + 1) Then InsertPosition = EndPosition + 1
        ' Keeps the cursor on a valid slot when the write reached the array end.
        If InsertPosition > UBound(Pts) Then InsertPosition = UBound(Pts)
        If SaveUndo = True Then SaveToUndo()
        RedrawForm()
    End Sub

    ''' <summary>
    ''' Zeroes every sample, resets InsertPosition, EndPosition and the selection, and records the
    ''' empty wave as an undo step.
    ''' </summary>
    Public Sub ClearWave()
        Dim i As Integer
        For i = 0 To DefaultPoints
            Pts(i) = 0
        Next
        InsertPosition = 0
        EndPosition = 0
        SelectStartX = 0 : SelectStartY = 0 : SelectEndX = 0 : SelectEndY = 0
        SaveToUndo()
        RedrawForm()
    End Sub

    ''' <summary>
    ''' Steps OperTimes back and restores the snapshot before the latest one. Example: with
    ''' OperTimes 1 after Load, one edit saves slot 1 and makes OperTimes 2 and UndoItems 1. Undo
    ''' sets OperTimes to 1, restores slot 0 and leaves UndoItems 0 and RedoItems 1. The redraw runs
    ''' even when nothing was undone.
    ''' </summary>
    Public Sub UndoWave()
        If UndoItems > 0 Then
            OperTimes = OperTimes - 1
            Dim i As Integer
            ' Read after the decrement, so this names the slot written before the most recent
            ' save.
            Dim LastOperIndx As Integer = (OperTimes - 1) Mod 4095 '4096 record, only 4095 memory size
            For i = 0 To DefaultPoints
                Pts(i) = UndoArray(LastOperIndx).WavePoints(i)
            Next
            EditHeight = UndoArray(LastOperIndx).EditHeight
            EditLeft = UndoArray(LastOperIndx).EditLeft
            EditTop = UndoArray(LastOperIndx).EditTop
            EditWidth = UndoArray(LastOperIndx).EditWidth
            EndPosition = UndoArray(LastOperIndx).EndPosition
            InsertPosition = UndoArray(LastOperIndx).InsertPosition
            UndoItems = UndoItems - 1
            ' Stops further undo when the slot just before the one restored is the one SaveToUndo
            ' wrote last, meaning the walk has gone all the way round the ring.
            If ((LastOperIndx - 1) Mod AcceptUndoTimes) = LastSaveIndex Then UndoItems = 0
            If RedoItems < AcceptUndoTimes Then RedoItems = RedoItems + 1

        End If
        RedrawForm()
    End Sub
    ''' <summary>
    ''' Steps OperTimes forward and restores the slot it now points to. Snapshots after the current
    ''' one survive until the next SaveToUndo, which sets RedoItems back to 0.
    ''' </summary>
    Public Sub RedoWave()
        If RedoItems > 0 Then
            OperTimes = OperTimes + 1
            Dim i As Integer
            Dim LastOperIndx As Integer = (OperTimes - 1) Mod 4095
            For i = 0 To DefaultPoints
                Pts(i) = UndoArray(LastOperIndx).WavePoints(i)
            Next
            EditHeight = UndoArray(LastOperIndx).EditHeight
            EditLeft = UndoArray(LastOperIndx).EditLeft
            EditTop = UndoArray(LastOperIndx).EditTop
            EditWidth = UndoArray(LastOperIndx).EditWidth
            EndPosition = UndoArray(LastOperIndx).EndPosition
            InsertPosition = UndoArray(LastOperIndx).InsertPosition
            RedoItems = RedoItems - 1
            If UndoItems < AcceptUndoTimes Then UndoItems = UndoItems + 1
        End If
        RedrawForm()
    End Sub

    ''' <summary>
    ''' Copies Pts and the view and position fields into slot OperTimes Mod 4095, advances OperTimes
    ''' and drops any redo steps. Example: at OperTimes 4095 the save reuses slot 0, overwriting the
    ''' oldest snapshot.
    ''' </summary>
    Public Sub SaveToUndo()

        Dim i As Integer
        Dim SaveIndex As Integer = OperTimes Mod 4095
        LastSaveIndex = SaveIndex
        For i = 0 To DefaultPoints
            UndoArray(SaveIndex).WavePoints(i) = Pts(i)
        Next
        UndoArray(SaveIndex).EditHeight = EditHeight
        UndoArray(SaveIndex).EditLeft = EditLeft
        UndoArray(SaveIndex).EditTop = EditTop
        UndoArray(SaveIndex).EditWidth = EditWidth
        UndoArray(SaveIndex).EndPosition = EndPosition
        UndoArray(SaveIndex).InsertPosition = InsertPosition
        OperTimes = OperTimes + 1
        If UndoItems < AcceptUndoTimes Then UndoItems = UndoItems + 1
        RedoItems = 0
    End Sub

    ''' <summary>
    ''' Scales the wave so its minimum and maximum reach -DefaultVpp and +DefaultVpp about their
    ''' midpoint. The used points are then stretched over DefaultPoints points. At least two used
    ''' points are needed.
    ''' </summary>
    Public Sub ExpandToFit()
        If EndPosition < 1 Then Exit Sub
        Dim i As Integer
        Dim MaxV As Double
        Dim MinV As Double
        Dim Mid As Double
        Dim MultipleRate As Double
        MaxV = Pts(0)
        MinV = Pts(0)
        ' Minimum and maximum come from the whole array, including slots past EndPosition.
        For i = 0 To UBound(Pts)
            If Pts(i) > MaxV Then
                MaxV = Pts(i)
            ElseIf Pts(i) < MinV Then
                MinV = Pts(i)

            End If
        Next
        ' A flat wave has no span to scale, and the division below would be by zero.
        If MaxV = MinV Then Exit Sub
        ' Example: minimum -100 and maximum 300 give Mid 100 and a rate of 2 * DefaultVpp / 400,
        ' so 300 maps to +DefaultVpp and -100 to -DefaultVpp.
        MultipleRate = (DefaultVpp * 2) / (MaxV - MinV)
        Mid = (MaxV + MinV) / 2
        For i = 0 To UBound(Pts)
            Pts(i) = (Pts(i) - Mid) * MultipleRate
            ' Clamps keep the result within ±DefaultVpp.
            If Pts(i) > DefaultVpp Then Pts(i) = DefaultVpp
            If Pts(i) < -DefaultVpp Then Pts(i) = -DefaultVpp
        Next
        ' Example: with EndPosition 999 the first 1000 points are resampled to DefaultPoints
        ' points, 0 to DefaultPoints - 1; Pts keeps its DefaultPoints + 1 slots.
        Wave2MathSize(Pts, (EndPosition + 1), DefaultPoints)
        ReDim Preserve Pts(DefaultPoints)
        ' After resampling the whole array counts as wave, with the cursor on the last used point.
        EndPosition = DefaultPoints - 1
        InsertPosition = EndPosition
        SaveToUndo()
        RedrawForm()
    End Sub


    ''' <summary>
    ''' Rebuilds the first SizeFrom values of WPts as SizeTo values and replaces WPts with the new
    ''' array of exactly SizeTo elements. Target slots start at -9999, marking them as not yet set.
    ''' For Nothing or SizeFrom of 1 or less it does nothing.
    ''' </summary>
    Private Sub Wave2MathSize(ByRef WPts() As Double, ByVal SizeFrom As Integer, ByVal SizeTo As Integer)
        'source map to target
        If WPts Is Nothing Or SizeFrom <= 1 Then Exit Sub
        Dim i, iT As Integer
        Dim tgtSize As Integer = SizeTo - 1
        Dim srcSize As Integer = SizeFrom - 1
        Dim TgtPts() As Double
        Dim SrcX, SrcY, SrcX2, SrcY2 As Double
        ReDim TgtPts(tgtSize)
        For i = 0 To UBound(TgtPts)
            TgtPts(i) = -9999
        Next
        Dim rate As Double

        ' Stretching: source i goes to target i * rate, converted to Integer by rounding, and the
        ' last source point is pinned to the last target. Example: 1000 to 4096 points gives rate
        ' 4.096, so sources 1, 2 and 3 land on 4, 8 and 12, and source 999 lands on 4095.
        If srcSize < tgtSize Then
            rate = (tgtSize + 1) / (srcSize + 1)
            For i = 0 To srcSize
                If i < srcSize Then
                    TgtPts(i * rate) = WPts(i)
                Else
                    TgtPts(tgtSize) = WPts(srcSize)

                End If
            Next
            ' Only when the last slot is still unset is it extrapolated from the two nearest set
            ' slots before it.
            If TgtPts(UBound(TgtPts)) = -9999 Then
                iT = UBound(TgtPts)
                Do While TgtPts(iT) = -9999
                    iT = iT - 1
                Loop
                SrcX2 = iT
                iT = iT - 1
                Do While TgtPts(iT) = -9999
                    iT = iT - 1
                Loop
                SrcX = iT
                SrcY = TgtPts(SrcX)
                SrcY2 = TgtPts(SrcX2)
                TgtPts(UBound(TgtPts)) = InterpolateY(SrcX, SrcY, SrcX2, SrcY2, UBound(TgtPts))
            End If
            ' Each run of unset slots is filled by InterpolateY from the set slot before the run
            ' and the next set slot after it; i is then moved to the end of the run.
            For i = 0 To UBound(TgtPts)
                If TgtPts(i) = -9999 Then
                    iT = i
                    SrcX = i - 1
                    SrcY = TgtPts(SrcX)
                    Do While iT < UBound(TgtPts) And TgtPts(iT) = -9999 'find nearest point
                        iT = iT + 1
                    Loop

                    If TgtPts(iT) <> -9999 Then

                        SrcX2 = iT
                        SrcY2 = TgtPts(SrcX2)
                    End If
                    iT = i
                    Do While iT <= UBound(TgtPts)
                        If TgtPts(iT) <> -9999 Then Exit Do
                        TgtPts(iT) = InterpolateY(SrcX, SrcY, SrcX2, SrcY2, iT)
                        iT = iT + 1
                    Loop
                    i = iT
                End If
            Next
        Else
            ' Shrinking picks one source sample per target, WPts(i * rate) rounded, with no
            ' averaging. Example: 8192 to 4096 points gives rate 2, so target i takes source 2i.
            rate = (srcSize + 1) / (tgtSize + 1)
            For i = 0 To tgtSize
                TgtPts(i) = WPts(i * rate)
            Next
        End If
        ' WPts is ByRef, so the caller's array is replaced by the new one.
        ReDim WPts((UBound(TgtPts)))
        Array.Copy(TgtPts, WPts, TgtPts.Length)
    End Sub
    ''' <summary>
    ''' Moves the cursor to point X and pans only if X or Y lies outside the view, centering the
    ''' view on them. Example: EditLeft 0, EditWidth 1000 and X 3000 give EditLeft 2500.
    ''' </summary>
    Public Sub GotoCursor(ByVal X As Long, ByVal Y As Double)
        'Only X length = 0;  X/2= common center
        If EditLeft > X Then
            EditLeft = X - EditWidth / 2
        End If
        If (EditLeft + EditWidth) < X Then
            EditLeft = X - EditWidth / 2
        End If
        If EditTop < Y Then
            EditTop = Y + EditHeight / 2
        End If
        If (EditTop - EditHeight) > Y Then
            EditTop = Y + EditHeight / 2
        End If
        ' Clamps keep the view inside the point range and inside ±DefaultVpp.
        If EditLeft < 0 Then EditLeft = 0
        If (EditLeft + EditWidth) > UBound(Pts) Then EditLeft = UBound(Pts) - EditWidth
        If EditTop > DefaultVpp Then EditTop = DefaultVpp
        If (EditTop - EditHeight) < (-DefaultVpp) Then EditTop = -DefaultVpp + EditHeight
        InsertPosition = X
        RedrawForm()
    End Sub

    Private Sub UpdateWaveformMeasurement_Click(sender As System.Object, e As System.EventArgs) Handles UpdateWaveformMeasurement.Click
        ' Recomputes the distortion readout on demand, for edits that do not call CalcTHD.
        CalcTHD()
    End Sub

    Private Sub Form1_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
    End Sub

    ''' <summary>
    ''' Redraws the canvas, syncs mdiMain's active-form label and undo and redo buttons with this
    ''' window, and makes it ActiveForm1 so shared commands act on it.
    ''' </summary>
    Private Sub Form1_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        DrawGraphic()
        If CopyPts Is Nothing Then
            mdiMain.PasteToolStripButton.Enabled = False
        End If
        mdiMain.ActiveFormToolStripLabel.Text = mdiMain.ActiveMdiChild.Text

        mdiMain.RedoToolStripButton.Enabled = (RedoItems <> 0)
        mdiMain.UndoToolStripButton.Enabled = (UndoItems <> 0)
        ActiveForm1 = Me

    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Sets the full view, clears the wave, sets the sample rate and a 4096-point view width,
        ' then draws.
        Me.WindowState = FormWindowState.Maximized
        EditHeight = 2 * DefaultVpp
        EditWidth = DefaultPoints
        EditTop = DefaultVpp  'half Vpp
        EditLeft = 0
        Me.Width = DefaultFormSize.Width
        Me.Height = DefaultFormSize.Height
        Dim i As Integer
        For i = 0 To DefaultPoints
            Pts(i) = 0
        Next
        ActiveForm1 = Me
        SampleRate = 200000000#
        My.Settings.StartupHLength = 4096
        ShowSampleRae = False
        ActiveForm1.SampleRate = 200000000#
        ActiveForm1.EditWidth = My.Settings.StartupHLength
        ActiveForm1.ResizeRedrawFlag(True)
        ' Slot 0 gets the startup width as well; the SaveToUndo below writes the full snapshot
        ' there while OperTimes is 0.
        ActiveForm1.UndoArray(0).EditWidth = ActiveForm1.EditWidth
        ActiveForm1.RedrawForm()
        If ShowSampleRae = True Then
            dlgSampleRate.Show()
            dlgSampleRate.Owner = mdiMain
        End If
        ' This snapshot of the empty wave becomes the base state, and the counters are zeroed so
        ' undo cannot go back past it.
        SaveToUndo()
        RedoItems = 0
        UndoItems = 0
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Turned off first so Form1_Resize stops drawing into MP and preBmp once they are
        ' released.
        ResizeRedraw = False
        If Not MP Is Nothing Then
            MP.DisposeItem()
            MP = Nothing
        End If
        If Not preBmp Is Nothing Then
            preBmp.Dispose()
            preBmp = Nothing
        End If
        If Not oriBmp Is Nothing Then
            oriBmp.Dispose()
            oriBmp = Nothing
        End If
        ' Drops the sample arrays, including each undo record's copy.
        Pts = Nothing
        For Each i As UndoRecord In UndoArray
            If Not i Is Nothing Then i.WavePoints = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Left press: clamps the point to the view, then acts for the checked tool and shows the point
    ''' and its voltage in mdiMain.
    ''' </summary>
    Private Sub Form1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            MouseLeftDownFlag = True
            MouseDownX = MP.PixToCX(e.X)
            MouseDownY = MP.PixToCY(e.Y)
            If MouseDownX < EditLeft Then MouseDownX = EditLeft
            If MouseDownY > EditTop Then MouseDownY = EditTop

            If MouseDownX > (EditLeft + EditWidth) Then MouseDownX = EditLeft + EditWidth
            If MouseDownY < (EditTop - EditHeight) Then MouseDownY = EditTop - EditHeight
            If mdiMain.LineToolStripMenuItem.Checked = True Or mdiMain.PenToolStripMenuItem.Checked = True Then
                ' A press to the right of the wave first fills a straight ramp from the last point
                ' to the press, so no gap is left. Example: EndPosition 100 with level 0 and a
                ' press at point 200, level 1000 gives 101 values rising by 10 per point.
                If EndPosition < CInt(MouseDownX) Then
                    Dim FillX, FillStartY As Integer
                    Dim FillY() As Double
                    FillStartY = EndPosition
                    FillX = MouseDownX
                    ReDim FillY(FillX - FillStartY)
                    For i As Integer = FillStartY To FillX
                        FillY(i - FillStartY) = ((MouseDownY - Pts(FillStartY)) / (FillX - FillStartY)) * (i - FillStartY) + Pts(FillStartY)
                    Next
                    InsertPosition = FillStartY
                    FillPointToWaveArray(FillY)
                    ' The ramp leaves the cursor at the pressed point; a press inside the wave
                    ' sets just that one level.
                    InsertPosition = FillX
                Else
                    InsertPosition = MouseDownX
                    FillPointToWaveArray(MouseDownY)
                End If

                If mdiMain.PenToolStripMenuItem.Checked = True Then
                    ' PenPts and Pts now share one array, so the pen strokes in MouseMove change
                    ' the wave directly.
                    PenPts = Pts
                    MouseLastX = InsertPosition
                    MouseLastY = Pts(InsertPosition)
                End If
                RedrawPosition()

            End If
            If mdiMain.CursorToolStripMenuItem.Checked = True Then
                ' The selection starts as a zero-width span at the press point.
                SelectStartX = MouseDownX
                SelectStartY = MouseDownY
                SelectEndX = SelectStartX
                SelectEndY = SelectEndY

                InsertPosition = SelectStartX
            End If
            mdiMain.SelectedXToolStripTextBox.Text = FormatNumber(CInt(MouseDownX), 0, , , TriState.True)
            mdiMain.SelectedYToolStripTextBox.Text = FormatNumber(MouseDownY, 0, , , TriState.True)
            ' Example: level 16384 with ExpAmpVpp 10 shows 16384 / 32767 * 10 / 2, about 2.5.
            mdiMain.MeasLow.Text = FormatNumber((MouseDownY / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
        End If
    End Sub

    Private Sub Form1_MouseEnter(sender As Object, e As System.EventArgs) Handles Me.MouseEnter
        ' Builds the cursor for the checked tool from resource bytes, and disposes the previous
        ' one only after the form has switched to the new one.
        Dim oldCursor As System.Windows.Forms.Cursor = toolCursor
        If mdiMain.HandToolStripMenuItem.Checked = True Then
            Dim FS As New System.IO.MemoryStream(My.Resources.Resource1.hmove)
            toolCursor = New System.Windows.Forms.Cursor(FS)
            Me.Cursor = toolCursor
        ElseIf mdiMain.PenToolStripMenuItem.Checked = True Or mdiMain.LineToolStripMenuItem.Checked = True Then
            Dim FS As New System.IO.MemoryStream(My.Resources.Resource1.pencil)
            toolCursor = New System.Windows.Forms.Cursor(FS)
            Me.Cursor = toolCursor
        Else
            toolCursor = Nothing
            Me.Cursor = Cursors.Default
        End If
        If Not oldCursor Is Nothing Then oldCursor.Dispose()
    End Sub

    Private Sub Form1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Left drag: each move refreshes preBmp from the canvas and then acts for the checked
        ' tool.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim MX, MYv As Double
            Try

                MX = MP.PixToCX(e.X)
                MYv = MP.PixToCY(e.Y)
                If Not preBmp Is Nothing Then preBmp.Dispose()
                preBmp = MP.Mybmp.Clone
                If mdiMain.LineToolStripMenuItem.Checked Then
                    ' The Line tool redraws the clean image and a rubber-band line; Pts only
                    ' changes on MouseUp.
                    g.DrawImage(preBmp, 0, 0)
                    g.DrawLine(Pens.Blue, MP.CXtoPix(MouseDownX), MP.CYtoPix(MouseDownY), e.X, e.Y)
                End If
                If mdiMain.PenToolStripMenuItem.Checked = True Then
                    g.DrawLine(Pens.Blue, MP.CXtoPix(MouseLastX), MP.CYtoPix(MouseLastY), e.X, e.Y)

                    Dim FillX, FillStartX As Integer
                    Dim FillStartY, FillStopY As Double
                    ' Orders the segment left to right, so the fill loop always counts up.
                    If MouseLastX < MX Then
                        FillStartX = MouseLastX
                        FillX = MX
                        FillStartY = MouseLastY
                        FillStopY = MYv
                    Else
                        FillStartX = MX
                        FillX = MouseLastX
                        FillStartY = MYv
                        FillStopY = MouseLastY
                    End If
                    If FillStartX < EditLeft Then FillStartX = EditLeft
                    If FillX < EditLeft Then FillX = EditLeft
                    If FillStartX > EditLeft + EditWidth Then FillStartX = EditLeft + EditWidth
                    If FillX > EditLeft + EditWidth Then FillX = EditLeft + EditWidth
                    If FillStartY > EditTop Then FillStartY = EditTop
                    If FillStopY > EditTop Then FillStopY = EditTop
                    If FillStartY < (EditTop - EditHeight) Then FillStartY = EditTop - EditHeight
                    If FillStopY < (EditTop - EditHeight) Then FillStopY = EditTop - EditHeight
                    ' Fills the segment by straight-line interpolation; a move within one point
                    ' sets that point only.
                    If (FillStartX <> FillX) Then
                        For i As Integer = FillStartX To FillX
                            PenPts(i) = ((FillStopY - FillStartY) / (FillX - FillStartX)) * (i - FillStartX) + FillStartY
                        Next
                    Else
                        PenPts(FillStartX) = FillStartY
                    End If
                    MouseLastX = MX
                    MouseLastY = MYv
                    ' EndPosition follows the pen to the right but not past the view's right edge.
                    If MouseLastX > EndPosition Then EndPosition = MouseLastX
                    If EndPosition > (EditLeft + EditWidth) Then EndPosition = EditLeft + EditWidth
                End If
                If mdiMain.CursorToolStripMenuItem.Checked = True Then
                    'Draw Queel Rectangle
                    mdiMain.SelectedXLengthToolStripTextBox.Text = FormatNumber(CInt(MX) - CInt(MouseDownX), 0, , , TriState.True)
                    ' Frequency readout scales ExpFreq by 4096 over the dragged length. Example:
                    ' ExpFreq 1000 and a 1024-point drag show 4000.00, and MeasPeriod shows 1000 /
                    ' 4000 = 0.250.
                    Dim CycleLen As Double = CInt(MX) - CInt(MouseDownX)
                    Dim SelFreq As Double = Double.Parse(mdiMain.ExpFreq.Text.ToString)
                    Dim SelCalcFreq As Double = SelFreq * (4096 / Math.Abs(CycleLen))
                    mdiMain.MeasFreq.Text = FormatNumber(SelCalcFreq, 2, , , TriState.True)
                    mdiMain.MeasPeriod.Text = FormatNumber(1000 / SelCalcFreq, 3, , , TriState.True)
                    mdiMain.SelectedYStopToolStripTextBox.Text = FormatNumber(CInt(MYv), 0, , , TriState.True)
                    mdiMain.MeasHi.Text = FormatNumber((CInt(MYv) / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
                    DrawSelection(g, MP.CXtoPix(MouseDownX), MP.CYtoPix(MouseDownY), e.X, e.Y)

                End If

                If mdiMain.HandToolStripMenuItem.Checked = True Then

                    Dim NowX As Double
                    Dim NowY As Double
                    NowX = MP.PixToCX(e.X)
                    NowY = MP.PixToCY(e.Y)
                    ' Pans the view by the distance from the press point, then keeps it inside the
                    ' memory and the level range.
                    EditLeft = EditLeft - (NowX - MouseDownX)
                    If (EditLeft + EditWidth) > DefaultPoints Then EditLeft = DefaultPoints - EditWidth
                    If EditLeft < 0 Then EditLeft = 0
                    EditTop = EditTop - (NowY - MouseDownY)
                    If EditTop > DefaultVpp Then EditTop = DefaultVpp
                    If (EditTop - EditHeight) < (-DefaultVpp) Then EditTop = (-DefaultVpp) + EditHeight
                    RedrawForm()
                End If
            Catch ex As Exception
                ' Any exception during the drag is shown in a message box.
                MsgBox(ex.ToString)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Button release: clamps the point, then commits the Line or Pen stroke or finishes the
    ''' selection, recording an undo step.
    ''' </summary>
    Private Sub Form1_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        MouseUpX = MP.PixToCX(e.X)
        MouseUpY = MP.PixToCY(e.Y)
        If MouseUpX < 0 Then MouseUpX = 0
        ' Levels are kept within ±32767.
        If MouseUpY > 32767 Then MouseUpY = 32767
        If MouseUpY < -32767 Then MouseUpY = -32767
        If mdiMain.LineToolStripMenuItem.Checked Then
            Dim FillX, FillStartX As Integer
            Dim FillStartY, FillStopY As Double
            If MouseDownX < MouseUpX Then
                FillStartX = MouseDownX
                FillX = MouseUpX
                FillStartY = MouseDownY
                FillStopY = MouseUpY
            Else
                FillStartX = MouseUpX
                FillX = MouseDownX
                FillStartY = MouseUpY
                FillStopY = MouseDownY
            End If
            If FillStartX < EditLeft Then FillStartX = EditLeft
            If FillX < EditLeft Then FillX = EditLeft
            If FillStartX > EditLeft + EditWidth Then FillStartX = EditLeft + EditWidth
            If FillX > EditLeft + EditWidth Then FillX = EditLeft + EditWidth
            If FillStartY > EditTop Then FillStartY = EditTop
            If FillStopY > EditTop Then FillStopY = EditTop
            If FillStartY < (EditTop - EditHeight) Then FillStartY = EditTop - EditHeight
            If FillStopY < (EditTop - EditHeight) Then FillStopY = EditTop - EditHeight
            Dim FillData() As Double
            ' A line with the same start and end point writes nothing; the cursor still moves to
            ' its end.
            If FillStartX <> FillX Then
                ReDim FillData(FillX - FillStartX)

                For i As Integer = FillStartX To FillX
                    FillData(i - FillStartX) = ((FillStopY - FillStartY) / (FillX - FillStartX)) * (i - FillStartX) + FillStartY
                Next
                InsertPosition = FillStartX
                FillPointToWaveArray(FillData)
            End If
            InsertPosition = FillX
            SaveToUndo()
            RedrawForm()

        End If
        If mdiMain.PenToolStripMenuItem.Checked = True Then
            ' Commits the pen stroke: raises EndPosition to cover the stroke, bounded by the
            ' view's right edge, and copies points 0 to EndPosition through the range overload,
            ' which also sets InsertPosition and EndPosition.
            InsertPosition = 0
            If EndPosition < MouseUpX Then EndPosition = MouseUpX
            If EndPosition < MouseDownX Then EndPosition = MouseDownX
            If EndPosition > EditLeft + EditWidth Then EndPosition = EditLeft + EditWidth
            ' MouseDown set PenPts to Pts, so this copies the points onto themselves while the
            ' overload does its bookkeeping.
            FillPointToWaveArray(PenPts, 0, EndPosition)
            If EndPosition < MouseUpX Then
                InsertPosition = EndPosition
            Else
                InsertPosition = MouseUpX
            End If
            SaveToUndo()
            RedrawForm()
        End If
        If mdiMain.CursorToolStripMenuItem.Checked = True Then

            ' Orders the selection so the start holds the smaller value on each axis, then clamps
            ' both ends to the view.
            If MouseUpX < SelectStartX Then
                SelectEndX = SelectStartX
                SelectStartX = MouseUpX
            Else
                SelectEndX = MouseUpX
            End If
            If MouseUpY < SelectStartY Then
                SelectEndY = SelectStartY
                SelectStartY = MouseUpY
            Else
                SelectEndY = MouseUpY
            End If

            If SelectStartX < EditLeft Then SelectStartX = EditLeft
            If SelectStartX > EditLeft + EditWidth Then SelectStartX = EditLeft + EditWidth
            If SelectEndX < EditLeft Then SelectEndX = EditLeft
            If SelectEndX > EditLeft + EditWidth Then SelectEndX = EditLeft + EditWidth
            If SelectStartY < EditTop - EditHeight Then SelectStartY = EditTop - EditHeight
            If SelectStartY > EditTop Then SelectStartY = EditTop
            If SelectEndY < EditTop - EditHeight Then SelectEndY = EditTop - EditHeight
            If SelectEndY > EditTop Then SelectEndY = EditTop
            ' A release inside the wave moves the cursor to the selection start; a release past a
            ' non-empty wave moves it just after the wave.
            If CInt(MouseUpX) >= 0 And CInt(MouseUpX) <= EditLeft + EditWidth And CInt(MouseUpX) <= EndPosition Then
                InsertPosition = SelectStartX
            ElseIf CInt(MouseUpX) > EndPosition And EndPosition <> 0 Then
                InsertPosition = EndPosition + 1
            End If
            If InsertPosition < EditLeft Then InsertPosition = EditLeft
            If InsertPosition > UBound(Pts) Then InsertPosition = UBound(Pts)
            ' The cursor may not pass the end of the wave, and an empty wave keeps it at 0.
            If InsertPosition > EndPosition + 1 And EndPosition <> 0 Then
                InsertPosition = EndPosition + 1
            ElseIf EndPosition = 0 Then
                InsertPosition = 0
            End If
            SaveToUndo()
            RedrawPosition()

        End If
    End Sub

    ''' <summary>
    ''' Draws the selection overlay: orders and clamps the pixel rectangle to the view, builds a
    ''' SteelBlue block inside a gray strip as tall as the view, and passes it with MP.Mybmp to
    ''' BlendOperation.BlendImages using ROP_SourceAND. It then draws the canvas and the strip onto
    ''' DestGraphic. Rectangles with no area or reaching past the client area draw nothing.
    ''' </summary>
    Public Sub DrawSelection(ByRef DestGraphic As Graphics, ByVal SelStartPix_X As Integer, ByVal SelStartPix_Y As Integer, ByVal SelEndPix_X As Integer, ByVal SelEndPix_Y As Integer)
        Dim TargetY As Integer
        Dim TargetX As Integer
        Dim Swap As Integer
        If SelEndPix_X < SelStartPix_X Then
            Swap = SelEndPix_X
            SelEndPix_X = SelStartPix_X
            SelStartPix_X = Swap
        End If
        If SelEndPix_Y < SelStartPix_Y Then
            Swap = SelEndPix_Y
            SelEndPix_Y = SelStartPix_Y
            SelStartPix_Y = Swap
        End If
        If MP.PixToCX(SelStartPix_X) < EditLeft Then SelStartPix_X = MP.CXtoPix(EditLeft)
        If MP.PixToCY(SelStartPix_Y) > EditTop Then SelStartPix_Y = MP.CYtoPix(EditTop)
        If MP.PixToCX(SelEndPix_X) > EditLeft + EditWidth Then SelEndPix_X = MP.CXtoPix(EditLeft + EditWidth)
        If MP.PixToCY(SelEndPix_Y) < EditTop - EditHeight Then SelEndPix_Y = MP.CYtoPix(EditTop - EditHeight)

        TargetX = SelEndPix_X - SelStartPix_X
        TargetY = SelEndPix_Y - SelStartPix_Y

        If TargetX > 0 And TargetY > 0 And SelEndPix_Y <= ClientSize.Height And SelEndPix_X <= ClientSize.Width Then
            Dim bmp As New Bitmap(TargetX, TargetY)
            Dim bmpEdit As New Bitmap(TargetX, MP.CHtoPix(EditHeight))
            Dim BlendOperation As New ColorBlending
            Dim BackG As Graphics = Graphics.FromImage(bmp)
            BackG.Clear(Color.SteelBlue)
            Dim EditoG As Graphics = Graphics.FromImage(bmpEdit)
            EditoG.Clear(Color.Gray)
            EditoG.DrawImage(bmp, 0, SelStartPix_Y - MP.CYtoPix(EditTop))
            Call BlendOperation.BlendImages(bmpEdit, 0, 0, bmpEdit.Width, bmpEdit.Height, MP.Mybmp, SelStartPix_X, MP.CYtoPix(EditTop), ColorBlending.BlendOperation.ROP_SourceAND)
            DestGraphic.DrawImage(MP.Mybmp, 0, 0)
            DestGraphic.DrawImage(bmpEdit, SelStartPix_X, MP.CYtoPix(EditTop))
            EditoG.Dispose()
            BackG.Dispose()
            bmpEdit.Dispose()
            bmp.Dispose()
        End If

    End Sub

    Private Sub Form1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        'paint cache, onpaint erase
        e.Graphics.DrawImage(MP.Mybmp, 0, 0)
    End Sub

    ''' <summary>
    ''' Renders the whole view into the MP canvas: background, sub-grid and main grid, the wave as
    ''' steps, blanking outside the grid, axis labels, then the cursor marker. It saves oriBmp
    ''' before the marker and preBmp after it for the partial redraws.
    ''' </summary>
    Public Sub DrawGraphic()

        Dim xString As String
        Dim Ix As Double = 0

        Dim J As Integer
        Dim MyBrush As Brush
        Dim LinePts() As System.Drawing.Point
        Dim pcp, pflo As System.Drawing.Point
        Dim pen1 As New System.Drawing.Pen(Color.Black)
        Dim JMax As Double
        Dim XMin As Double
        Dim TxtSize As Size
        Dim MyFont As Font
        Dim FontSize As Integer = 11
        Dim fs2 As Integer = 11
        Dim FitScalW As Double
        Dim FitScalH As Double
        Dim NY As Double
        ' The font scales with the smaller of the width and height ratios to DefaultFormSize, at
        ' least 4. Example: half width and full height give 11 * 0.5 = 5.5, stored as 6.
        FitScalW = Me.Width / DefaultFormSize.Width
        FitScalH = Me.Height / DefaultFormSize.Height
        If FitScalW <= FitScalH Then
            fs2 = FontSize * FitScalW
        Else
            fs2 = FontSize * FitScalH
        End If
        If fs2 < 4 Then fs2 = 4
        MyFont = New Font("Calibri", fs2)

        ' The upper bound of LinePts is the number of wave segments to draw: visible used points,
        ' one when the wave ends left of the view, or the full width. Example: EditLeft 0, width
        ' 4096 and EndPosition 1000 give 1000.
        If EndPosition > 0 Then
            If (EndPosition - EditLeft < EditWidth) And (EndPosition >= EditLeft) Then
                ReDim LinePts(EndPosition - EditLeft)
            ElseIf EndPosition < EditLeft Then
                ReDim LinePts(0)
            Else
                ReDim LinePts(EditWidth)
            End If
        Else
            ReDim LinePts(EditWidth)
        End If
        ' The canvas is rebuilt whenever the client size differs from it.
        If MP Is Nothing Then
            MP = New MyCanvas(ClientSize.Width, ClientSize.Height, Me.BackColor)
        Else
            If MP.Width <> ClientSize.Width Or MP.Height <> ClientSize.Height Then
                MP.DisposeItem()
                MP = Nothing
                MP = New MyCanvas(ClientSize.Width, ClientSize.Height, Me.BackColor)
            End If

        End If
        MP.MyGraphic.Clear(Me.BackColor)
        ' Scale and offsets leave a margin around the grid, which the labels drawn left of and
        ' below it use.
        MP.CustomHeight = -EditHeight * 1.15  'custom y-adjust size
        MP.CustomWidth = EditWidth * 1.1
        MP.CustomLeft = EditLeft - EditWidth * 0.075
        MP.CustomTop = EditTop + EditHeight * 0.05

        MyBrush = New SolidBrush(GridBackgroundColor)
        NY = MP.CXtoPix(EditLeft)
        NY = MP.CYtoPix(EditTop)
        NY = MP.CWtoPix(EditWidth)
        NY = MP.CHtoPix(EditHeight)

        MP.MyGraphic.FillRectangle(MyBrush, MP.CXtoPix(EditLeft), MP.CYtoPix(EditTop), MP.CWtoPix(EditWidth), MP.CHtoPix(EditHeight))

        pen1.Color = Color.Black
        'Y-Grid draw
        Dim SubYMin As Double = EditTop - EditHeight
        XMin = EditLeft
        EditXDiv = EditWidth / 10
        EditYDiv = EditHeight / 8

        ' Automatic sub-grid spacing is 1/100 of the span rounded to 0.1, or unrounded when that
        ' gives 0. Example: width 4096 gives 40.96, stored as 41.
        If XGridlineAuto Then XSubGridlineSpacing = CInt(Math.Abs(EditWidth / 100) * 10) / 10
        If YGridlineAuto Then YSubGridlineSpacing = CInt(Math.Abs(EditHeight / 80) * 10) / 10
        If XGridlineAuto And XSubGridlineSpacing = 0 Then XSubGridlineSpacing = Math.Abs(EditWidth / 100)
        If YGridlineAuto And YSubGridlineSpacing = 0 Then YSubGridlineSpacing = Math.Abs(EditHeight / 80)
        ' Line counts follow from the spacings; the loops draw one line per step from the bottom
        ' and left edges.
        JMax = Math.Abs(EditWidth / XSubGridlineSpacing)
        Dim NYJmax As Double = Math.Abs(EditHeight / YSubGridlineSpacing)
        Dim Yv As Double
        If DrawSubGrid = True Then
            pen1.Color = GridSecondaryColor
            pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
            pen1.Width = 1
            If YSubGridlineVisible = True Then
                For Ix = 0 To NYJmax
                    Yv = SubYMin + Ix * YSubGridlineSpacing
                    MP.MyGraphic.DrawLine(pen1, MP.CXtoPix(EditLeft), MP.CYtoPix(Yv), MP.CXtoPix(EditWidth + EditLeft), MP.CYtoPix(Yv))
                Next Ix
            End If
            If XSubGridlineVisible = True Then
                For Ix = 0 To JMax
                    XMin = EditLeft + Ix * XSubGridlineSpacing
                    MP.MyGraphic.DrawLine(pen1, MP.CXtoPix(XMin), MP.CYtoPix(EditTop - EditHeight), MP.CXtoPix(XMin), MP.CYtoPix(EditTop))
                Next Ix
            End If
        End If
        pen1.Color = GridPrimaryColor
        pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        pen1.Width = 1

        ' Automatic main spacing splits the view into 10 columns and 8 rows.
        If XGridlineAuto Then XGridlineSpacing = Math.Abs(EditWidth / 10)
        If YGridlineAuto Then YGridlineSpacing = Math.Abs(EditHeight / 8)
        Dim X As Double = EditLeft
        Dim XJmax As Double = Math.Abs(EditWidth / XGridlineSpacing)

        NYJmax = Math.Abs(EditHeight / YGridlineSpacing)

        If YGridlineVisible = True Then
            For Ix = 0 To NYJmax
                Yv = SubYMin + Ix * YGridlineSpacing
                MP.MyGraphic.DrawLine(pen1, MP.CXtoPix(EditLeft), MP.CYtoPix(Yv), MP.CXtoPix(EditWidth + EditLeft), MP.CYtoPix(Yv))
            Next Ix
        End If

        If XGridlineVisible = True Then
            For Ix = 0 To XJmax
                XMin = EditLeft + Ix * XGridlineSpacing
                MP.MyGraphic.DrawLine(pen1, MP.CXtoPix(XMin), MP.CYtoPix(EditTop - EditHeight), MP.CXtoPix(XMin), MP.CYtoPix(EditTop))
            Next Ix
        End If
        MP.MyGraphic.DrawRectangle(pen1, MP.CXtoPix(EditLeft), MP.CYtoPix(EditTop), MP.CWtoPix(EditWidth), MP.CHtoPix(EditHeight))

        pen1.Color = Color.Red
        pen1.Width = 1
        ' Each step draws a horizontal run at Pts(J) to the next point, then a vertical edge to
        ' Pts(J + 1), so the wave shows as a staircase.
        For J = 0 To UBound(LinePts) 'i_initial to final point
            If J <= UBound(LinePts) Then 'before pane

                pflo.X = MP.CXtoPix(J + EditLeft) 'From
                pflo.Y = MP.CYtoPix(Pts(J + EditLeft))

                pcp.X = MP.CXtoPix(J + 1 + EditLeft) 'to
                pcp.Y = pflo.Y
                If UBound(LinePts) >= 1 Then
                    MP.MyGraphic.DrawLine(pen1, pflo, pcp)
                End If
                If J + 1 <= UBound(LinePts) Then 'before pane
                    pflo.X = pcp.X : pflo.Y = pcp.Y
                    pcp.X = MP.CXtoPix(J + 1 + EditLeft) 'From
                    pcp.Y = MP.CYtoPix(Pts(J + 1 + EditLeft))
                    If UBound(LinePts) >= 1 Then
                        MP.MyGraphic.DrawLine(pen1, pflo, pcp)
                    End If
                End If
                If UBound(LinePts) > 0 Then
                    ' Progress bar shows the share of segments drawn.
                    ProgressForm.ProcessProgressBar.Value = 100 * (J / UBound(LinePts))
                End If
            End If
        Next

        MyBrush.Dispose()
        MyBrush = New SolidBrush(Me.BackColor)
        ' Repaints the background above, below and right of the grid, hiding wave strokes for
        ' levels outside the view.
        MP.MyGraphic.FillRectangle(MyBrush, MP.CXtoPix(EditLeft), 0, Me.ClientSize.Width, MP.CYtoPix(EditTop) - 2)
        MP.MyGraphic.FillRectangle(MyBrush, MP.CXtoPix(EditLeft), MP.CYtoPix(EditTop - EditHeight) + 2, Me.ClientSize.Width, Me.ClientSize.Height - MP.CYtoPix(EditTop - EditHeight))
        MP.MyGraphic.FillRectangle(MyBrush, MP.CXtoPix(EditLeft + EditWidth) + 2, MP.CYtoPix(EditTop), Me.ClientSize.Width - MP.CXtoPix(EditWidth + EditLeft), MP.CHtoPix(EditHeight))
        pen1.Color = Color.Black
        pen1.Width = 1


        ' One level label per main row line; the bottom one is raised further so it clears the
        ' point labels below the grid.
        For Ix = 0 To NYJmax  'each yline
            Yv = SubYMin + Ix * EditHeight / NYJmax
            xString = FormatNumber(Yv, 0, , , TriState.True)
            TxtSize = TextRenderer.MeasureText(xString, MyFont)
            If Ix > 0 Then
                MP.MyGraphic.DrawString(xString, MyFont, Brushes.Black, MP.CXtoPix(EditLeft) - TxtSize.Width - 2, CInt(MP.CYtoPix(Yv) - TxtSize.Height * 0.5))
            Else
                MP.MyGraphic.DrawString(xString, MyFont, Brushes.Black, MP.CXtoPix(EditLeft) - TxtSize.Width - 2, CInt(MP.CYtoPix(Yv) - TxtSize.Height * 0.8))
            End If


        Next
        'Now draw grid vertical
        Dim xValue As Double
        X = EditLeft
        ' Point labels for each column line except the last; the final label shows the last
        ' visible point and is pulled left if it would run off the canvas.
        For Ix = 0 To XJmax
            X = EditLeft + Ix * EditWidth / XJmax
            xValue = X
            xString = FormatNumber(xValue, 0, , , TriState.True)
            xString = xString
            TxtSize = TextRenderer.MeasureText(xString, MyFont)
            If Ix < CInt(XJmax) Then MP.MyGraphic.DrawString(xString, MyFont, Brushes.Black, CInt(MP.CXtoPix(X) - TxtSize.Width / 2), MP.CYtoPix(EditTop - EditHeight) + 2)
        Next
        X = EditLeft + EditWidth - 1
        xValue = X
        xString = FormatNumber(xValue, 0, , , TriState.True)
        xString = xString
        TxtSize = TextRenderer.MeasureText(Trim(xString), MyFont)
        If MP.CXtoPix(X) + TxtSize.Width / 2 < MP.Width Then
            MP.MyGraphic.DrawString(xString, MyFont, Brushes.Black, CInt(MP.CXtoPix(X) - TxtSize.Width / 2), MP.CYtoPix(EditTop - EditHeight) + 2)
        Else
            MP.MyGraphic.DrawString(xString, MyFont, Brushes.Black, MP.Width - TxtSize.Width, MP.CYtoPix(EditTop - EditHeight) + 2)
        End If
        If Not oriBmp Is Nothing Then
            oriBmp.Dispose()
            oriBmp = Nothing
        End If
        ' oriBmp is taken before the marker is drawn, so RedrawPosition can draw the marker
        ' elsewhere without a full render.
        oriBmp = MP.Mybmp.Clone
        If InsertPosition <= UBound(Pts) Then
            Dim iy As Double
            iy = Pts(InsertPosition)
            ' The blue cross is drawn only when the cursor point and its level are both in view.
            If InsertPosition >= EditLeft And InsertPosition <= EditLeft + EditWidth And iy >= EditTop - EditHeight And iy <= EditTop Then
                pen1.Width = 3
                pen1.Color = Color.Blue
                MP.MyGraphic.DrawLine(pen1, MP.CXtoPix(InsertPosition) - 7, MP.CYtoPix(iy), MP.CXtoPix(InsertPosition) + 7, MP.CYtoPix(iy))
                MP.MyGraphic.DrawLine(pen1, MP.CXtoPix(InsertPosition), MP.CYtoPix(Pts(InsertPosition)) + 7, MP.CXtoPix(InsertPosition), MP.CYtoPix(iy) - 7)
                pen1.Width = 1
            End If
        End If
        If Not preBmp Is Nothing Then
            preBmp.Dispose()
            preBmp = Nothing
        End If
        preBmp = MP.Mybmp.Clone
        MyFont.Dispose()
        MyBrush.Dispose()
        pen1.Dispose()

    End Sub

    Private Sub Form1_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' With redraw on, a resize to the same canvas size or to zero height only repaints preBmp;
        ' any other size renders again.
        If ResizeRedraw Then
            If MP.Mybmp.Width = ClientSize.Width And MP.Mybmp.Height = ClientSize.Height Then
                MP.MyGraphic.DrawImage(preBmp, 0, 0)
            Else
                If ClientSize.Height = 0 Then
                    MP.MyGraphic.DrawImage(preBmp, 0, 0)
                Else
                    RedrawForm()

                End If
            End If
        End If

    End Sub

    Private Sub Form1_ResizeEnd(sender As Object, e As System.EventArgs) Handles Me.ResizeEnd
        ' Limits the window to at least 160 by 120.
        If Me.Width < 160 Then
            Me.Width = 160
        End If
        If Me.Height < 120 Then
            Me.Height = 120
        End If
    End Sub

    Public Sub ResizeRedrawFlag(flag As Boolean)
        ResizeRedraw = flag
    End Sub
    ''' <summary>
    ''' Full refresh: renders the canvas, draws the selection overlay when asked and one exists,
    ''' writes the selection or view range and the cursor readouts into mdiMain, shows the canvas,
    ''' and sets the edit buttons.
    ''' </summary>
    Public Sub RedrawForm(Optional ByVal HaveDrawSelection As Boolean = True)

        ' ProgressForm is centered over mdiMain and shown while drawing, then closed before the
        ' canvas is drawn on the form.
        ProgressForm.StartPosition = FormStartPosition.Manual
        ProgressForm.Location = New Point(mdiMain.Location.X + (mdiMain.Width - ProgressForm.Width) / 2, mdiMain.Location.Y + (mdiMain.Height - ProgressForm.Height) / 2)
        ProgressForm.Visible = False
        ProgressForm.Show(Me)
        ' Keeps the cursor on a slot the readouts below can index.
        If InsertPosition > (DefaultPoints - 1) Then InsertPosition = DefaultPoints - 1
        DrawGraphic()
        If SelectEndX - SelectStartX > 0 And HaveDrawSelection = True Then
            DrawSelection(MP.MyGraphic, MP.CXtoPix(SelectStartX), MP.CYtoPix(SelectStartY), MP.CXtoPix(SelectEndX), MP.CYtoPix(SelectEndY))
            mdiMain.SelectedXToolStripTextBox.Text = FormatNumber(CInt(SelectStartX), 0, , , TriState.True)
            mdiMain.SelectedXLengthToolStripTextBox.Text = FormatNumber(CInt(SelectEndX) - CInt(SelectStartX), 0, , , TriState.True)
            mdiMain.SelectedYToolStripTextBox.Text = FormatNumber(SelectStartY, 0, , , TriState.True)
            mdiMain.SelectedYStopToolStripTextBox.Text = FormatNumber(SelectEndY, 0, , , TriState.True)
            mdiMain.MeasLow.Text = FormatNumber((SelectStartY / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
            mdiMain.MeasHi.Text = FormatNumber((SelectEndY / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
            mdiMain.ToolStripLabel1.Text = "Selected:" : mdiMain.MeasSelected_ToolStripLabel10.Text = "Selected:"
        Else
            mdiMain.SelectedXToolStripTextBox.Text = FormatNumber(CInt(EditLeft), 0, , , TriState.True)
            mdiMain.SelectedXLengthToolStripTextBox.Text = FormatNumber(CInt(EditWidth), 0, , , TriState.True)
            mdiMain.SelectedYToolStripTextBox.Text = FormatNumber(CInt(EditTop - EditHeight), 0, , , TriState.True)
            mdiMain.SelectedYStopToolStripTextBox.Text = FormatNumber(CInt(EditTop), 0, , , TriState.True)
            mdiMain.MeasLow.Text = FormatNumber((CInt(EditTop - EditHeight) / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
            mdiMain.MeasHi.Text = FormatNumber((CInt(EditTop) / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
            mdiMain.ToolStripLabel1.Text = "Display:" : mdiMain.MeasSelected_ToolStripLabel10.Text = "Display:"
        End If
        mdiMain.GotoCursorToolStripTextBox.Text = FormatNumber(InsertPosition, 0, , , TriState.True)
        ' Phase treats 4096 points as 360 degrees. Example: InsertPosition 1024 shows 90.00.
        mdiMain.CursorPhase.Text = FormatNumber(InsertPosition / 4096 * 360, 2, , , TriState.True)
        mdiMain.CursorVerticalValueToolStripLabel.Text = FormatNumber(Pts(InsertPosition), 0, , , TriState.True)
        mdiMain.CursorVolt.Text = FormatNumber(Pts(InsertPosition) / 32767 * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)

        ' A new Graphics is taken each time, so it matches the form's current size.
        If Not g Is Nothing Then g.Dispose()
        g = Me.CreateGraphics

        ProgressForm.Close()
        g.DrawImage(MP.Mybmp, 0, 0)
        If UndoItems > 0 Then mdiMain.UndoToolStripButton.Enabled = True Else mdiMain.UndoToolStripButton.Enabled = False
        If RedoItems > 0 Then mdiMain.RedoToolStripButton.Enabled = True Else mdiMain.RedoToolStripButton.Enabled = False
        If EndPosition > 0 Then
            mdiMain.ClearToolStripButton.Enabled = True
            mdiMain.ClearAllToolStripMenuItem.Enabled = True
        Else
            mdiMain.ClearToolStripButton.Enabled = False
            mdiMain.ClearAllToolStripMenuItem.Enabled = False
        End If
        ' Cut, copy and the math functions need a selection with width that starts inside the
        ' wave.
        If SelectEndX - SelectStartX > 0 And SelectStartX <= EndPosition Then
            mdiMain.CutToolStripButton.Enabled = True
            mdiMain.CutToolStripMenuItem.Enabled = True
            mdiMain.CopyToolStripMenuItem.Enabled = True
            mdiMain.CopyToolStripButton.Enabled = True
            mdiMain.EableMathFunction(True)
        Else
            mdiMain.CutToolStripButton.Enabled = False
            mdiMain.CutToolStripMenuItem.Enabled = False
            mdiMain.CopyToolStripButton.Enabled = False
            mdiMain.CopyToolStripMenuItem.Enabled = False
            mdiMain.EableMathFunction(False)
        End If
        ' Paste buttons are only enabled here; Form1_Activated disables the toolbar one while
        ' CopyPts is Nothing.
        If Not CopyPts Is Nothing Then
            mdiMain.PasteToolStripButton.Enabled = True
            mdiMain.PasteToolStripMenuItem.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Cheap refresh after the cursor or selection moves: restores oriBmp, draws the marker and
    ''' selection overlay, updates the same readouts and buttons as RedrawForm, and saves a new
    ''' preBmp, without rendering the grid or wave again.
    ''' </summary>
    Public Sub RedrawPosition()
        If InsertPosition > (DefaultPoints - 1) Then InsertPosition = DefaultPoints - 1
        MP.MyGraphic.DrawImage(oriBmp, 0, 0)
        If InsertPosition <= UBound(Pts) Then
            Dim iy As Double
            iy = Pts(InsertPosition)
            If InsertPosition >= EditLeft And InsertPosition <= EditLeft + EditWidth And iy >= EditTop - EditHeight And iy <= EditTop Then
                Dim pen2 As New System.Drawing.Pen(Color.Blue)
                pen2.Width = 3
                MP.MyGraphic.DrawLine(pen2, MP.CXtoPix(InsertPosition) - 7, MP.CYtoPix(iy), MP.CXtoPix(InsertPosition) + 7, MP.CYtoPix(iy))
                MP.MyGraphic.DrawLine(pen2, MP.CXtoPix(InsertPosition), MP.CYtoPix(Pts(InsertPosition)) + 7, MP.CXtoPix(InsertPosition), MP.CYtoPix(iy) - 7)
                pen2.Width = 1
            End If
        End If
        If SelectEndX - SelectStartX > 0 Then
            DrawSelection(MP.MyGraphic, MP.CXtoPix(SelectStartX), MP.CYtoPix(SelectStartY), MP.CXtoPix(SelectEndX), MP.CYtoPix(SelectEndY))
            mdiMain.SelectedXToolStripTextBox.Text = FormatNumber(CInt(SelectStartX), 0, , , TriState.True)
            mdiMain.SelectedXLengthToolStripTextBox.Text = FormatNumber(CInt(SelectEndX) - CInt(SelectStartX), 0, , , TriState.True)
            mdiMain.SelectedYToolStripTextBox.Text = FormatNumber(SelectStartY, 0, , , TriState.True)
            mdiMain.SelectedYStopToolStripTextBox.Text = FormatNumber(SelectEndY, 0, , , TriState.True)
            mdiMain.MeasLow.Text = FormatNumber((SelectStartY / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
            mdiMain.MeasHi.Text = FormatNumber((SelectEndY / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
            mdiMain.ToolStripLabel1.Text = "Selected:" : mdiMain.MeasSelected_ToolStripLabel10.Text = "Selected:"
        Else
            mdiMain.SelectedXToolStripTextBox.Text = FormatNumber(CInt(EditLeft), 0, , , TriState.True)
            mdiMain.SelectedXLengthToolStripTextBox.Text = FormatNumber(CInt(EditWidth), 0, , , TriState.True)
            mdiMain.SelectedYToolStripTextBox.Text = FormatNumber(CInt(EditTop - EditHeight), 0, , , TriState.True)
            mdiMain.SelectedYStopToolStripTextBox.Text = FormatNumber(CInt(EditTop), 0, , , TriState.True)
            mdiMain.MeasLow.Text = FormatNumber((CInt(EditTop - EditHeight) / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
            mdiMain.MeasHi.Text = FormatNumber((CInt(EditTop) / 32767) * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
            mdiMain.ToolStripLabel1.Text = "Display:" : mdiMain.MeasSelected_ToolStripLabel10.Text = "Display:"
        End If
        mdiMain.GotoCursorToolStripTextBox.Text = FormatNumber(InsertPosition, 0, , , TriState.True)
        mdiMain.CursorPhase.Text = FormatNumber(InsertPosition / 4096 * 360, 2, , , TriState.True)

        mdiMain.CursorVerticalValueToolStripLabel.Text = FormatNumber(Pts(InsertPosition), 0, , , TriState.True)
        mdiMain.CursorVolt.Text = FormatNumber(Pts(InsertPosition) / 32767 * CDbl(mdiMain.ExpAmpVpp.Text) / 2, 1, , , TriState.True)
        If Not preBmp Is Nothing Then preBmp.Dispose()
        preBmp = MP.Mybmp.Clone
        g.DrawImage(MP.Mybmp, 0, 0)
        If UndoItems > 0 Then mdiMain.UndoToolStripButton.Enabled = True Else mdiMain.UndoToolStripButton.Enabled = False
        If RedoItems > 0 Then mdiMain.RedoToolStripButton.Enabled = True Else mdiMain.RedoToolStripButton.Enabled = False
        If EndPosition > 0 Then
            mdiMain.ClearToolStripButton.Enabled = True
            mdiMain.ClearAllToolStripMenuItem.Enabled = True
        Else
            mdiMain.ClearToolStripButton.Enabled = False
            mdiMain.ClearAllToolStripMenuItem.Enabled = False
        End If
        If SelectEndX - SelectStartX > 0 And SelectStartX <= EndPosition Then
            mdiMain.CutToolStripButton.Enabled = True
            mdiMain.CutToolStripMenuItem.Enabled = True
            mdiMain.CopyToolStripMenuItem.Enabled = True
            mdiMain.CopyToolStripButton.Enabled = True
            mdiMain.EableMathFunction(True)
        Else
            mdiMain.CutToolStripButton.Enabled = False
            mdiMain.CutToolStripMenuItem.Enabled = False
            mdiMain.CopyToolStripButton.Enabled = False
            mdiMain.CopyToolStripMenuItem.Enabled = False
            mdiMain.EableMathFunction(False)
        End If
        If Not CopyPts Is Nothing Then
            mdiMain.PasteToolStripButton.Enabled = True
            mdiMain.PasteToolStripMenuItem.Enabled = True
        End If

    End Sub

End Class
