' This is the main MDI window of a waveform editor. The constructor sets default grid values and
' docks the toolbars. Load creates one editor child and restores saved settings. Each menu or
' toolbar command then acts on the editor held in the shared ActiveForm1 reference. Opening a file
' picks a reader by file extension, then loads the points into a fresh child or pastes them into
' the current one. SetSelectAFG sets the limits used later: SampRateMax, DefaultPoints and
' DefaultVpp feed the open-size check, the scroll clamps and the vertical bounds. Save writes only
' a span of exactly 4096 points, and FormClosing writes the folder and connection settings back.
Option Compare Text
Option Infer On

Imports System.ComponentModel
Imports System.Math
Imports System.Convert
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.IO.Ports

Imports NationalInstruments.Visa
Imports NationalInstruments.NI4882

Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the four toolbars in one row docked at the top. The constructor joins them in order,
    ''' and the two view toggles below rely on this panel being laid out again.
    ''' </summary>
    Dim TopTSPanel As ToolStripPanel = New ToolStripPanel
    Dim SaveFileDialog As New SaveFileDialog
    ''' <summary>
    ''' True selects the English text of each message in this file and False selects the Chinese
    ''' text.
    ''' </summary>
    Public languageOK As Boolean = True
    Public PageMargin As New Printing.Margins
    Public PageLandscape As Boolean = True
    ''' <summary>
    ''' While True, New shows dlgSelectAFG instead of opening an editor. SetSelectAFG resets it to
    ''' False.
    ''' </summary>
    Public modelSelectFlag As Boolean = False

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        XGridlineAuto = True
        YGridlineAuto = True
        XSubGridlineVisible = True
        XGridlineVisible = True
        YSubGridlineVisible = True
        YGridlineVisible = True

        ' Each axis uses a 10:1 major-to-minor ratio: X is 100000 over 10000 and Y is 0.2 over
        ' 0.02. mdiMain_Load replaces every grid value here with the one from My.Settings, so
        ' these defaults hold only until Load runs.
        XGridlineSpacing = 100000
        XSubGridlineSpacing = 10000
        YGridlineSpacing = 0.2
        YSubGridlineSpacing = 0.02

        ' MenuStrip1 is added after the panel, so it sits later in Controls. WinForms docks it
        ' first, which keeps the menu above the toolbar row.
        TopTSPanel.Dock = DockStyle.Top
        TopTSPanel.Join(WaveFormToolsToolStrip)
        TopTSPanel.Join(ToolStrip1)
        TopTSPanel.Join(FileToolStrip)
        TopTSPanel.Join(EditToolStrip)
        Controls.Add(TopTSPanel)
        Controls.Add(MenuStrip1)

    End Sub

    ''' <summary>
    ''' Sets the limits the rest of the window checks against and re-enables the menus and toolbars.
    ''' It must run before OpenFile's size check and before the scroll handlers, which read these
    ''' values.
    ''' </summary>
    Private Sub SetSelectAFG()
        ImportAFGToolStripButton.Visible = False
        ImportAFGToolStripMenuItem.Visible = False
        ' OpenFile multiplies this by 1000000, so files are accepted up to an SRate of 20000000.
        SampRateMax = 20
        DefaultPoints = 4096
        ' ^ returns a Double, so this stores 32767. UpToolStripButton_Click uses it as the top
        ' bound and its negative as the bottom bound.
        DefaultVpp = 2 ^ 15 - 1

        SelectAFG = "AFG-3021/AFG-3031"
        GPIBToolStripMenuItem.Enabled = True
        USBToolStripMenuItem.Enabled = True
        LANToolStripMenuItem.Enabled = True
        dlgOption.GPIBRBtn.Visible = True
        dlgOption.cboGPIBDescript.Visible = True
        dlgOption.LANRBtn.Visible = True
        dlgOption.cboLANText.Visible = True


        SelectChannel = ""

        Text = " Arbitrary Waveform Editing Software (Ver:" & My.Application.Info.Version.ToString & ")"
        modelSelectFlag = False
        MenuStrip1.Enabled = True
        ToolStrip1.Enabled = True
        WaveFormToolsToolStrip.Enabled = True
        FileToolStrip.Enabled = True
        EditToolStrip.Enabled = True

    End Sub

    ''' <summary>
    ''' When no model choice is pending, it applies the model limits, closes the current editor and
    ''' opens a new one. A New therefore replaces the open window instead of adding one.
    ''' </summary>
    Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs) Handles NewToolStripMenuItem.Click, NewToolStripButton.Click
        ' Create a new instance of the form to be created.

        If modelSelectFlag Then
            dlgSelectAFG.Show()
            dlgSelectAFG.Owner = Me
            dlgSelectAFG.Focus()
            Return
        End If
        SetSelectAFG()
        If ActiveMdiChild IsNot Nothing Then ActiveMdiChild.Close()
        ShowNewActiveForm()

    End Sub
    ''' <summary>
    ''' The counter rises once per attempt before Show, so titles run "Wave Form 1", "Wave Form 2"
    ''' and so on. An exception raised after the increment still uses up a number. DoEvents lets the
    ''' new child handle its pending messages before this returns.
    ''' </summary>
    Sub ShowNewActiveForm(Optional ByVal ShowSample As Boolean = True)
        ' Create a new instance of the form to be created.
        Try
            Dim ChildForm As New Form1
            ' Make it a child of this MDI form before showing it.
            ChildForm.MdiParent = Me
            m_ChildFormNumber += 1
            ChildForm.Text = "Wave Form " & CStr(m_ChildFormNumber)
            ChildForm.ShowSampleRae = ShowSample
            ChildForm.Show()
            ChildForm.Focus()
            Application.DoEvents()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the chosen file with the reader matched to its extension. It then either loads the
    ''' points into a new editor or, when the user declines a new window, pastes them into
    ''' ActiveForm1.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        Dim OpenFileDialog As New OpenFileDialog
        Dim CurrentFileName As String, s As String, msg As String
        Dim Pts() As Double

        Try

            ' FileFolder keeps the folder of the last opened file. It is updated below and written
            ' to My.Settings on close.
            OpenFileDialog.InitialDirectory = FileFolder
            OpenFileDialog.Filter = "DALVIREN Waveform (*.ARB)|*.ARB|APS Waveform (*.WDB)|*.WDB|APS Waveform (*.TXT)|*.TXT|APS Waveform (*.CSV)|*.CSV"
            If OpenFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim T_GenWave As Form1

                CurrentFileName = OpenFileDialog.FileName
                FileFolder = My.Computer.FileSystem.GetParentPath(CurrentFileName)

                ' Option Compare Text does not affect String.EndsWith, so these tests ask for
                ' a case-insensitive comparison.
                If CurrentFileName.EndsWith(".CSV", StringComparison.OrdinalIgnoreCase) Then
                    ' Each reader returns False on failure, and the handler then leaves without
                    ' closing or changing any window.
                    If ReadArbFile(CurrentFileName, Pts) = False Then Exit Sub
                    If languageOK = True Then
                        s = "Do you want to open a new window?"
                    Else
                        s = "开启一个新窗口？"
                    End If

                ElseIf CurrentFileName.EndsWith(".TXT", StringComparison.OrdinalIgnoreCase) Then
                    If ReadArbTxtFile(CurrentFileName, Pts) = False Then Exit Sub
                    If languageOK = True Then
                        s = "Do you want to open a new window?"
                    Else
                        s = "开启一个新窗口？"
                    End If
                ElseIf CurrentFileName.EndsWith(".ARB", StringComparison.OrdinalIgnoreCase) Then
                    If Read_DALVIREN_ArbFile(CurrentFileName, Pts) = False Then Exit Sub
                    If languageOK = True Then
                        s = "Do you want to open a new window?"
                    Else
                        s = "开启一个新窗口？"
                    End If
                ElseIf CurrentFileName.EndsWith(".WDB", StringComparison.OrdinalIgnoreCase) Then
                    If Read_APS_ArbFile(CurrentFileName, Pts) = False Then Exit Sub
                    If languageOK = True Then
                        s = "Do you want to open a new window?"
                    Else
                        s = "开启一个新窗口？"
                    End If
                End If

                ' OrElse asks the question only when an editor is open. With no editor open, a new
                ' window is always used.
                If ActiveMdiChild Is Nothing OrElse MsgBox(s, vbYesNo, Nothing) = vbYes Then

                    ' This uses SRate and WaveLength as they stand after the read. With
                    ' SampRateMax 20 and DefaultPoints 4096, a wave of 8192 points or a rate above
                    ' 20000000 is refused, and no window is closed.
                    If SRate > SampRateMax * 1000000 Or WaveLength > DefaultPoints Then
                        If languageOK = True Then
                            msg = "sample rate OR length too long,please select again"
                        Else
                            msg = "采样率或者长度太大，请重新选择"
                        End If

                        MsgBox(msg, vbOKOnly)
                        Exit Sub
                    End If
                    ' Even on the new-window path the current editor is closed first, so only the
                    ' loaded wave stays open.
                    If ActiveMdiChild IsNot Nothing Then ActiveMdiChild.Close()
                    T_GenWave = New Form1


                    ' Make it a child of this MDI form before showing it.
                    T_GenWave.MdiParent = Me
                    m_ChildFormNumber += 1
                    T_GenWave.Text = "Wave Form " & CStr(m_ChildFormNumber)
                    ' A child opened from a file hides the model and sample-rate choices and takes
                    ' its rate from SRate.
                    T_GenWave.ShowSelectAFG = False
                    T_GenWave.ShowSampleRae = False
                    T_GenWave.SampleRate = SRate

                    T_GenWave.Show()
                    ' This replaces the numbered title set above with the file name, and the
                    ' toolbar label shows the same name.
                    T_GenWave.Text = My.Computer.FileSystem.GetName(CurrentFileName)
                    ActiveFormToolStripLabel.Text = T_GenWave.Text
                    ' Example: WaveStart 0 and WaveLength 4096 give EndPosition 4095 and
                    ' InsertPosition 4096. The insert point is then raised to EditLeft if below it
                    ' and cut to 4095. With WaveLength 1, EndPosition is 0 and the insert point is
                    ' forced to 0.
                    T_GenWave.EndPosition = WaveStart + (WaveLength - 1)
                    T_GenWave.InsertPosition = T_GenWave.EndPosition + 1
                    If T_GenWave.InsertPosition < T_GenWave.EditLeft Then T_GenWave.InsertPosition = T_GenWave.EditLeft
                    If T_GenWave.InsertPosition > WaveLength - 1 Then T_GenWave.InsertPosition = WaveLength - 1

                    If T_GenWave.InsertPosition > T_GenWave.EndPosition + 1 And T_GenWave.EndPosition <> 0 Then
                        T_GenWave.InsertPosition = T_GenWave.EndPosition + 1
                    ElseIf T_GenWave.EndPosition = 0 Then
                        T_GenWave.InsertPosition = 0
                    End If
                    ' Exactly Pts.Length values are copied. A destination shorter than that
                    ' throws, and that is reported by the single catch below.
                    Array.Copy(Pts, 0, T_GenWave.Pts, 0, Pts.Length)
                    ' The edit window is at least 8 points wide. A 4096-point wave, with
                    ' EndPosition 4095, gets a width of 4096.
                    If T_GenWave.EndPosition > 8 Then
                        T_GenWave.EditWidth = T_GenWave.EndPosition + 1
                    Else
                        T_GenWave.EditWidth = 8
                    End If

                    ' The view is redrawn and THD computed before SaveToUndo, so the first undo
                    ' entry holds the loaded wave.
                    T_GenWave.RedrawForm(True)

                    T_GenWave.CalcTHD()
                    T_GenWave.SaveToUndo()
                Else
                    ' PasteWave here is not guarded by the rate and length check above.
                    ActiveForm1.PasteWave(Pts, True)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Save, Save As and the Save button all run this handler. It saves the selection when one
    ''' exists and otherwise saves from 0 to EndPosition.
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click, SaveToolStripMenuItem.Click, SaveToolStripButton.Click

        '    ' set default file location
        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "Waveform File (*.ARB)|*.ARB|Waveform File (*.TXT)|*.TXT"
        SaveFileDialog.RestoreDirectory = False
        Dim s As String
        Dim textMessage As String
        Dim SelectedWaveform As Boolean = False
        ' Leaves before touching ActiveForm1 when there is no editor.
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim SelectStart As Long, SelectEnd As Long, aStart As Long
        If ActiveForm1.SelectStartX <> ActiveForm1.SelectEndX Then
            SelectStart = ActiveForm1.SelectStartX
            SelectEnd = ActiveForm1.SelectEndX
            aStart = 0
            SelectedWaveform = True
        Else
            SelectStart = 0
            SelectEnd = ActiveForm1.EndPosition
            aStart = 0
            SelectedWaveform = False
        End If
        ' The span bounds are inclusive, so a difference of 4095 means exactly 4096 points.
        ' Example: a selection from 100 to 4195 is saved, and the message reports start 100 and
        ' length 4096. A shorter or longer span shows the fill message instead and opens no
        ' dialog.
        If SelectEnd - SelectStart = 4095 Then
            If SaveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim CurrentFileName As String = SaveFileDialog.FileName
                FileFolder = My.Computer.FileSystem.GetParentPath(CurrentFileName)
                If CurrentFileName.EndsWith(".ARB", StringComparison.OrdinalIgnoreCase) Then
                    Write_DALVIREN_ArbFile(CurrentFileName, ActiveForm1.Pts, SelectStart, SelectEnd, aStart)
                ElseIf CurrentFileName.EndsWith(".TXT", StringComparison.OrdinalIgnoreCase) Then
                    Write_DALVIREN_ArbTxtFile(CurrentFileName, ActiveForm1.Pts, SelectStart, SelectEnd, aStart)
                End If

                ' After saving, the editor's title and the toolbar label both show the saved file
                ' name.
                ActiveForm1.Text = My.Computer.FileSystem.GetName(CurrentFileName)
                ActiveFormToolStripLabel.Text = ActiveForm1.Text
                If SelectedWaveform Then
                    If languageOK = True Then
                        textMessage = "The selection is saved to """ & CurrentFileName & """." & vbCrLf & "Selection" & vbTab & vbTab & "start:" & SelectStart & vbCrLf _
                        & vbTab & vbTab & "length:" & CStr(SelectEnd - SelectStart + 1) & vbCrLf
                    Else
                        textMessage = "文件保存在""" & CurrentFileName & """." & vbCrLf & "文件" & vbTab & vbTab & "起始点：" & SelectStart & vbCrLf _
                        & vbTab & vbTab & "长度：" & CStr(SelectEnd - SelectStart + 1) & vbCrLf
                    End If

                    MsgBox(textMessage)
                Else
                    If languageOK = True Then
                        s = "The wave is saved to "
                    Else
                        s = "波形保存于："
                    End If

                    MsgBox(s & """" & CurrentFileName & """.")
                End If

            End If
        Else
            If languageOK = True Then
                MsgBox("The waveform length is insufficient, please fill to 4096 points.")
            Else
                MsgBox("波形長度尚不足4096點，請繼續編輯後再存檔")
            End If

        End If


    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Application.Exit raises FormClosing with CloseReason.ApplicationExitCall, which
        ' mdiMain_FormClosing checks for.
        Application.Exit()
    End Sub

    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ToolStrip1.Visible = ToolBarToolStripMenuItem.Checked
        ' Mono unmaps TopTSPanel while its height is 0 (all four toolbars hidden) and maps it again only
        ' when the form's layout next resizes it: without this, a toolbar shown again stays unseen.
        PerformLayout()
    End Sub

    Private Sub ViewToolsToolStripMenuItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaveFormToolsToolStripMenuItem.CheckedChanged
        WaveFormToolsToolStrip.Visible = WaveFormToolsToolStripMenuItem.Checked
        PerformLayout() ' as in ToolBarToolStripMenuItem_Click
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        ' This only shows the strip. The menu item never hides it.
        SelectedToolStrip.Visible = True
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        Dim ChildForm As Form
        ' MdiChildren returns an array snapshot, so closing children inside the loop does not
        ' disturb the iteration.
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub mdiMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click

    End Sub

    ''' <summary>
    ''' Writes the folder and connection settings back to My.Settings. Grid and color values are
    ''' read in Load but are not written here.
    ''' </summary>
    Private Sub mdiMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.ArbFileFolder = FileFolder
        My.Settings.VBCOMPort = VBCOMPortName
        My.Settings.SelectedInterface = SelectedInterface
        My.Settings.NI4882GPIBName = NI4882GPIBDescript
        My.Settings.VISAUSBName = VISAUSBDescript
        My.Settings.VBSOCKETIP = VBSOCKETIP
        My.Settings.VISA_Name = VISA_Name
        ' Closing the main window by any other means also ends the application. The check keeps an
        ' exit that Application.Exit started from calling it again.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    ''' <summary>
    ''' ShowNewForm runs first, so the first editor exists before the saved folder, grid and color
    ''' values below are read.
    ''' </summary>
    Private Sub mdiMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Arbitrary Waveform Editing Software (Ver:" & My.Application.Info.Version.ToString & ")"
        ShowNewForm(Nothing, Nothing)
        FileFolder = My.Settings.ArbFileFolder
        ' Falls back to My Documents when the saved folder no longer exists.
        If Not My.Computer.FileSystem.DirectoryExists(FileFolder) Then
            FileFolder = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If
        XGridlineAuto = My.Settings.XGridlineAuto
        XGridlineVisible = My.Settings.XGridlineVisible
        XSubGridlineVisible = My.Settings.XSubGridlineVisible

        XGridlineSpacing = My.Settings.XGridlineSpacing
        XSubGridlineSpacing = My.Settings.XSubGridlineSpacing

        YGridlineAuto = My.Settings.YGridlineAuto
        YGridlineVisible = My.Settings.YGridlineVisible
        YSubGridlineVisible = My.Settings.YSubGridlineVisible
        YGridlineSpacing = My.Settings.YGridlineSpacing
        YSubGridlineSpacing = My.Settings.YSubGridlineSpacing

        GridBackgroundColor = My.Settings.BackgroundColor
        GridPrimaryColor = My.Settings.PrimaryColor
        GridSecondaryColor = My.Settings.SecondaryColor
        VBCOMPortName = My.Settings.VBCOMPort
        NI4882GPIBDescript = My.Settings.NI4882GPIBName
        VISAUSBDescript = My.Settings.VISAUSBName
        VBSOCKETIP = My.Settings.VBSOCKETIP
        VISA_Name = My.Settings.VISA_Name
        ' Whatever interface was saved, the session always starts on USB.
        SelectedInterface = "USB"
        SetSelectedInterface(SelectedInterface)
    End Sub

    ''' <summary>
    ''' Zooms to the selection only when it has positive width and height. A box dragged
    ''' right-to-left or bottom-up gives a negative difference, so a plain ZoomIn is used instead.
    ''' </summary>
    Private Sub ZoomInToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInToolStripButton.Click, ZoomInToolStripMenuItem.Click
        If ActiveMdiChild Is Nothing Then Exit Sub
        If ActiveForm1.SelectEndX - ActiveForm1.SelectStartX > 0 And ActiveForm1.SelectEndY - ActiveForm1.SelectStartY > 0 Then
            ActiveForm1.ZoomToSelect()
        Else
            ActiveForm1.ZoomIn()
        End If

    End Sub

    Private Sub ZoomToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAllToolStripMenuItem.Click, ViewAllToolStripButton.Click
        If ActiveMdiChild Is Nothing Then Exit Sub
        ActiveForm1.ViewAll()
    End Sub

    Private Sub ZoomOutToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutToolStripButton.Click, ZoomOutToolStripMenuItem.Click
        If ActiveMdiChild Is Nothing Then Exit Sub
        ActiveForm1.ZoomOut()
    End Sub


    ''' <summary>
    ''' Scrolls left by one division, stops at point 0 and resets the window to 10 divisions.
    ''' SaveToUndo makes the view change undoable. Unlike the zoom handlers, this handler sets
    ''' ActiveForm1 again from the active child.
    ''' </summary>
    Private Sub LeftToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftToolStripButton.Click, LeftToolStripMenuItem.Click
        If ActiveMdiChild Is Nothing Then Exit Sub
        If ActiveMdiChild.Name = "Form1" Then
            ActiveForm1 = CType(ActiveMdiChild, Form1)
            ActiveForm1.EditLeft = ActiveForm1.EditLeft - ActiveForm1.EditXDiv

            If ActiveForm1.EditLeft < 0 Then ActiveForm1.EditLeft = 0
            ActiveForm1.EditWidth = ActiveForm1.EditXDiv * 10
            ActiveForm1.SaveToUndo()
            ActiveForm1.RedrawForm(True)

        End If
    End Sub


    Private Sub RightToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightToolStripButton.Click, RightToolStripMenuItem.Click
        If ActiveMdiChild Is Nothing Then Exit Sub
        If ActiveMdiChild.Name = "Form1" Then
            ActiveForm1 = CType(ActiveMdiChild, Form1)

            ActiveForm1.EditLeft = ActiveForm1.EditLeft + ActiveForm1.EditXDiv

            ' Keeps the 10-division window within DefaultPoints. Example: with EditXDiv 100,
            ' EditLeft 3000 moves to 3100, and 3100 plus 1000 exceeds 4096, so EditLeft becomes
            ' 3096.
            If ActiveForm1.EditLeft + 10 * ActiveForm1.EditXDiv > DefaultPoints Then ActiveForm1.EditLeft = DefaultPoints - 10 * ActiveForm1.EditXDiv
            ActiveForm1.EditWidth = ActiveForm1.EditXDiv * 10
            ActiveForm1.SaveToUndo()
            ActiveForm1.RedrawForm(True)
        End If
    End Sub

    Private Sub UpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpToolStripButton.Click, UpToolStripMenuItem.Click
        If ActiveMdiChild Is Nothing Then Exit Sub
        If ActiveMdiChild.Name = "Form1" Then
            ActiveForm1 = CType(ActiveMdiChild, Form1)
            ' Raises the top edge by one division, capped at DefaultVpp. The second test keeps the
            ' bottom edge, 8 divisions lower, at or above -DefaultVpp. Example: EditYDiv 1000 and
            ' EditTop 32000 give 33000, which is cut to 32767, with the bottom at 24767.
            ActiveForm1.EditTop = ActiveForm1.EditTop + ActiveForm1.EditYDiv
            If ActiveForm1.EditTop > DefaultVpp Then ActiveForm1.EditTop = DefaultVpp
            If ActiveForm1.EditTop - 8 * ActiveForm1.EditYDiv < -DefaultVpp Then ActiveForm1.EditTop = ActiveForm1.EditYDiv * 8 - DefaultVpp
            ActiveForm1.EditHeight = ActiveForm1.EditYDiv * 8
            ActiveForm1.SaveToUndo()
            ActiveForm1.RedrawForm(True)
        End If
    End Sub
End Class
