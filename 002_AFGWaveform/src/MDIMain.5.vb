' Partial code for the MDI main window, covering the cursor-jump toolbar, the choice of instrument
' interface, several menu commands and the switch of all visible captions to simplified Chinese.
' The cursor handlers read an index from the toolbar text box and look up that sample in the Pts
' array of ActiveForm1. They show the raw value and a value scaled by the ExpAmpVpp text. They act
' only while an MDI child is active. The interface menu items keep their check marks in step with
' the SelectedInterface field. The Chinese handler clears languageOK, which the AFG reselection
' prompt later reads to choose its message text.
Option Compare Text
Imports System.Convert

Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form

#Region " Signal Generator "
    Private Sub DigitalRS232ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting the selection before ShowDialog makes the dialog open with that waveform already
        ' chosen, because the same dialog instance is shown afterwards.
        dlgWaveformSetting.cboWaveform.SelectedIndex = 17 'Digital RS232
        ' The dialog is modal and owned by the main window, so the handler returns only after it
        ' closes.
        dlgWaveformSetting.ShowDialog(Me)
    End Sub

    Private Sub GoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoToolStripButton.Click
        ' Without an active child there is no Pts array to look up, so the jump is skipped.
        If ActiveMdiChild Is Nothing Then Exit Sub
        If Not IsNumeric(GotoCursorToolStripTextBox.Text) Then Exit Sub
        ' Str puts a leading space before a non-negative number, so the allowed length is one more
        ' than the digit count. If DefaultPoints held 1000, Str gives " 1000", so input of up to 5
        ' characters is kept and longer text is replaced by DefaultPoints.
        If GotoCursorToolStripTextBox.Text.Length > Str(DefaultPoints).Length Then
            GotoCursorToolStripTextBox.Text = DefaultPoints
        End If
        Dim X As Long
        ' NumberStyles.Any also accepts group separators, a currency symbol and an exponent. CInt
        ' then rounds to even, so "2.5" becomes 2 and "3.5" becomes 4.
        X = CInt(Double.Parse(GotoCursorToolStripTextBox.Text, Globalization.NumberStyles.Any))
        ' The index is clamped to 0..UBound(Pts). The TextChanged handler
        ' below instead ignores indexes outside 0..UBound(Pts).
        If X > UBound(ActiveForm1.Pts) Then
            X = UBound(ActiveForm1.Pts)
        End If
        If X < 0 Then
            X = 0
        End If
        Dim Y As Long

        Y = ActiveForm1.Pts(X)
        ' The raw sample is shown with no decimals and with digit grouping, for example 12345 as
        ' "12,345" under a culture that groups with commas.
        CursorVerticalValueToolStripLabel.Text = FormatNumber(Y, 0, TriState.UseDefault, TriState.UseDefault, TriState.True)
        Dim vX As Double
        vX = ActiveForm1.Pts(X)
        ' Raw sample divided by full scale 32767, then multiplied by the amplitude text, then divided by 2. For a
        ' sample of 32767 and ExpAmpVpp "1": 32767 / 32767 * 1 / 2 = 0.5. A zero amplitude gives
        ' 0 rather than an exception. Non-numeric amplitude text throws
        ' from Double.Parse.
        vX = vX / 32767 * Double.Parse(ExpAmpVpp.Text.ToString) / 2
        ' The scaled value is shown with one decimal place, so 0.5 appears as "0.5".
        CursorVolt.Text = FormatNumber(vX, 1, TriState.UseDefault, TriState.UseDefault, TriState.True)
        ' The undo snapshot is taken before GotoCursor runs, so the state it records is the one
        ' from before the cursor moves.
        ActiveForm1.SaveToUndo()
        ' Both the clamped index and its sample value are passed, so the child places the cursor
        ' where the labels above describe.
        ActiveForm1.GotoCursor(X, Y)
    End Sub

    Private Sub GotoCursorToolStripTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GotoCursorToolStripTextBox.KeyPress
        If ActiveMdiChild Is Nothing Then Exit Sub
        ' Only Enter triggers the jump. Other keys reach the text box as usual, and the
        ' TextChanged handler updates the labels while the user types.
        If e.KeyChar = ControlChars.Cr Then
            ' The Go handler does not read its sender or event arguments, so passing Nothing is
            ' enough to run the same jump as the toolbar button.
            GoToolStripButton_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' This handler only updates the two labels and never moves the cursor or saves undo state.
    ''' That work is left to the Go button or the Enter key.
    ''' </summary>
    Private Sub GotoCursorToolStripTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GotoCursorToolStripTextBox.TextChanged
        If ActiveMdiChild Is Nothing Then Exit Sub
        If IsNumeric(GotoCursorToolStripTextBox.Text) Then
            If GotoCursorToolStripTextBox.Text.Length > Str(DefaultPoints).Length Then
                ' Assigning a different Text raises TextChanged again, so a nested call runs with
                ' the shortened text before this call continues and parses it.
                GotoCursorToolStripTextBox.Text = DefaultPoints
            End If
            Dim N As Long
            N = CInt(Double.Parse(GotoCursorToolStripTextBox.Text, Globalization.NumberStyles.Any))
            If N >= 0 And N <= UBound(ActiveForm1.Pts) Then
                CursorVerticalValueToolStripLabel.Text = FormatNumber(ActiveForm1.Pts(N), 0, TriState.UseDefault, TriState.UseDefault, TriState.True)
                Dim vX As Double
                vX = ActiveForm1.Pts(N)
                ' The sample is divided by 32767, then by the amplitude, then by 2. For a sample
                ' of 32767 and ExpAmpVpp "4": 32767 / 32767 / 4 / 2 = 0.125, shown as "0.1". With
                ' an amplitude of zero, the Double division gives infinity, or NaN for a zero
                ' sample, instead of throwing.
                vX = vX / 32767 / Double.Parse(ExpAmpVpp.Text.ToString) / 2
                CursorVolt.Text = FormatNumber(vX, 1, TriState.UseDefault, TriState.UseDefault, TriState.True)
            End If
        End If
    End Sub

#End Region

#Region " Symbol "
    Private Sub GPIBToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPIBToolStripMenuItem.Click
        SetSelectedInterface("GPIB")
    End Sub
    Private Sub LANToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LANToolStripMenuItem.Click
        SetSelectedInterface("LAN")
    End Sub

    Private Sub USBToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles USBToolStripMenuItem.Click
        SetSelectedInterface("USB")
    End Sub
    ''' <summary>
    ''' Option Compare Text makes the Case comparisons case-insensitive. "VISA" is stored as "USB".
    ''' Any other string leaves both the check marks and SelectedInterface unchanged, so at most one
    ''' of the three items is checked after a recognised call.
    ''' </summary>
    Private Sub SetSelectedInterface(ByVal sInterface As String)
        Select Case UCase(sInterface)
            Case "LAN"
                GPIBToolStripMenuItem.Checked = False
                LANToolStripMenuItem.Checked = True
                USBToolStripMenuItem.Checked = False
                SelectedInterface = "LAN"
            Case "GPIB"
                GPIBToolStripMenuItem.Checked = True
                LANToolStripMenuItem.Checked = False
                USBToolStripMenuItem.Checked = False
                SelectedInterface = "GPIB"
            Case "USB", "VISA"
                GPIBToolStripMenuItem.Checked = False
                LANToolStripMenuItem.Checked = False
                USBToolStripMenuItem.Checked = True
                SelectedInterface = "USB"
        End Select
    End Sub

    Private Sub ResponseWithGDSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResponseWithGDSToolStripMenuItem.Click
        ' Show leaves an already open window where it is, and Focus then brings it to the front.
        frmGDS.Show()
        frmGDS.Focus()
    End Sub

    ''' <summary>
    ''' The toolbar button and the Options menu item share this handler. The dialog opens modally
    ''' with no owner passed.
    ''' </summary>
    Private Sub SetupToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupToolStripButton.Click, OptionsToolStripMenuItem.Click
        dlgOption.ShowDialog()
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        ' The help file is given by a bare file name, not a full path.
        System.Windows.Forms.Help.ShowHelp(Me, "dalvirenHelp.chm")
    End Sub
    ''' <summary>
    ''' Both branches set the same 19 controls: five tool strips and fourteen menus or menu items. A
    ''' control added to one branch must also be added to the other. The Exit item, the Windows and
    ''' Help menus and the File menu header itself are not touched here, so they stay usable while
    ''' the rest is disabled.
    ''' </summary>
    Public Sub GDSNoUseFunEnable(ByVal FEnable As Boolean)
        If FEnable Then
            ToolStrip1.Enabled = True
            WaveFormToolsToolStrip.Enabled = True
            FileToolStrip.Enabled = True
            EditToolStrip.Enabled = True
            SelectedToolStrip.Enabled = True

            SetupToolStripMenuItem.Enabled = True
            ToolStripMenuItem1.Enabled = True
            ViewMenu.Enabled = True
            WaveformMenu.Enabled = True
            EditMenu.Enabled = True
            NewToolStripMenuItem.Enabled = True
            OpenToolStripMenuItem.Enabled = True
            SaveToolStripMenuItem.Enabled = True
            SaveAsToolStripMenuItem.Enabled = True
            ImportAFGToolStripMenuItem.Enabled = True
            SendOutToolStripMenuItem.Enabled = True
            PrintToolStripMenuItem.Enabled = True
            PrintPreviewToolStripMenuItem.Enabled = True
            PrintSetupToolStripMenuItem.Enabled = True
        Else
            ToolStrip1.Enabled = False
            WaveFormToolsToolStrip.Enabled = False
            FileToolStrip.Enabled = False
            EditToolStrip.Enabled = False
            SelectedToolStrip.Enabled = False
            SetupToolStripMenuItem.Enabled = False
            ToolStripMenuItem1.Enabled = False
            ViewMenu.Enabled = False
            WaveformMenu.Enabled = False
            EditMenu.Enabled = False
            NewToolStripMenuItem.Enabled = False
            OpenToolStripMenuItem.Enabled = False
            SaveToolStripMenuItem.Enabled = False
            SaveAsToolStripMenuItem.Enabled = False
            ImportAFGToolStripMenuItem.Enabled = False
            SendOutToolStripMenuItem.Enabled = False
            PrintToolStripMenuItem.Enabled = False
            PrintPreviewToolStripMenuItem.Enabled = False
            PrintSetupToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub XYScaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dlgXYscale.ShowDialog()

    End Sub

    Private Sub SelectAFGToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strQuit As String
        ' languageOK is true for English. The Chinese menu handler below sets it to false, which
        ' selects the Chinese prompt.
        If languageOK = True Then

            strQuit = "Change it will be closing all FORM!"

        Else
            strQuit = " 切换AFG将关闭所有窗口！"

        End If

        ' Declining the prompt leaves every open child and the child counter untouched.
        If MsgBox(strQuit, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            For Each ChildForm As Form In Me.MdiChildren
                ChildForm.Close()
            Next
            ' The counter is reset only after each child has been closed.
            m_ChildFormNumber = 0
            ' The selection dialog is shown modelessly, so this handler returns before a model is
            ' chosen.
            dlgSelectAFG.Show()
        End If
 
    End Sub
#End Region

#Region " Language "

    Private Sub ChinesesimpleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChinesesimpleToolStripMenuItem.Click
        ' The flag is cleared first, so later prompts built from languageOK use Chinese even if a
        ' caption assignment below throws.
        languageOK = False
        '首先翻译主要菜单的内容，易于使人用此选择是否正确 
        'FileMenu 
        FileMenu.Text = "文件(&F)"
        ' The & markers keep the same access-key letters as the English captions, so keyboard
        ' shortcuts through menus still work.
        NewToolStripMenuItem.Text = "新建(&N)"
        OpenToolStripMenuItem.Text = "打开(&O)"
        SaveToolStripMenuItem.Text = "保存(&S)"
        SaveAsToolStripMenuItem.Text = "另存为(&A)"
        ImportAFGToolStripMenuItem.Text = "接收波形"
        SendOutToolStripMenuItem.Text = "发送波形"
        PrintToolStripMenuItem.Text = "打印(&P)"
        PrintPreviewToolStripMenuItem.Text = "打印预览(&V)"
        PrintSetupToolStripMenuItem.Text = "页面设置"
        ExitToolStripMenuItem.Text = "退出(&X)"

        'Edit 
        EditMenu.Text = "编辑(&E)"
        UndoToolStripMenuItem.Text = "撤销(&U)"
        RedoToolStripMenuItem.Text = "重复(&R)"
        CutToolStripMenuItem.Text = "剪切(&T)"
        CopyToolStripMenuItem.Text = "复制(&C)"
        PasteToolStripMenuItem.Text = "粘贴(&P)"
        CursorToolStripMenuItem.Text = "游标"
        ClearAllToolStripMenuItem.Text = "清除"
        SelectAllToolStripMenuItem.Text = "全选(&A)"
        LineToolStripMenuItem.Text = "直线"
        PenToolStripMenuItem.Text = "手绘"

        'Waveform 
        WaveformMenu.Text = "波形(&R)"

        'View 
        ViewMenu.Text = "视图"
        FileToolStripMenuItem.Text = "文件工具栏"
        EditToolStripMenuItem.Text = "编辑工具栏"
        ToolBarToolStripMenuItem.Text = "视图工具栏"
        WaveFormToolsToolStripMenuItem.Text = "波形工具栏"
        StatusBarToolStripMenuItem.Text = "状态工具栏"
        ZoomInToolStripMenuItem.Text = "放大"
        ZoomOutToolStripMenuItem.Text = "缩小"
        ViewSelectedToolStripMenuItem.Text = "视图选择"
        ViewAllToolStripMenuItem.Text = "全部视图 "
        LeftToolStripMenuItem.Text = "左移"
        RightToolStripMenuItem.Text = "右移"
        UpToolStripMenuItem.Text = "上移"
        DownToolStripMenuItem.Text = "下移"
        HandToolStripMenuItem.Text = "手移"
        GridlinesToolStripMenuItem.Text = "网格"

        'Arithmetic 
        ToolStripMenuItem1.Text = "数学"
        AddToolStripMenuItem.Text = "加法"
        SubtractToolStripMenuItem.Text = "减法"
        MultiplyToolStripMenuItem.Text = "乘法"
        AbsoluteToolStripMenuItem.Text = "绝对值"
        InvertToolStripMenuItem.Text = "转化"
        MirrorToolStripMenuItem.Text = "镜像"
        ExpandToFitToolStripMenuItem.Text = "展开"

        'SetupToolStripMenuItem 
        SetupToolStripMenuItem.Text = "安装(&S)"
        ConfigIOToolStripMenuItem.Text = "I/O配置"
        ApplicatiToolStripMenuItem.Text = "应用(&A)"
        ResponseWithGDSToolStripMenuItem.Text = "响应(GDS)"
        OptionsToolStripMenuItem.Text = "操作"
        LangrageToolStripMenuItem.Text = "语言"
        EnglishToolStripMenuItem.Text = "英语"
        ChinesesimpleToolStripMenuItem.Text = "汉语(简体)"
        ' The traditional Chinese item keeps an English caption in this handler.
        ChinesefanToolStripMenuItem.Text = "Chinese(Traditional)"

        'WindowsMenu 
        WindowsMenu.Text = "窗口(&W)"
        CascadeToolStripMenuItem.Text = "层叠(&C)"
        TileVerticalToolStripMenuItem.Text = "垂直(&V)"
        TileHorizontalToolStripMenuItem.Text = "水平(&H)"
        CloseAllToolStripMenuItem.Text = "关闭窗口(&L)"
        ArrangeIconsToolStripMenuItem.Text = "整理图标(&A)"

        'HelpMenu 
        HelpMenu.Text = "帮助(&H)"
        ContentsToolStripMenuItem.Text = "目录"
        IndexToolStripMenuItem.Text = "索引(&I)"
        SearchToolStripMenuItem.Text = "查找(&S)"
        AboutToolStripMenuItem.Text = "关于(&A)"


        ' Toolbar buttons display icons, so their tooltip text is changed rather than their Text.
        ZoomInToolStripButton.ToolTipText = "放大"
        ZoomOutToolStripButton.ToolTipText = "缩小"
        ViewAllToolStripButton.ToolTipText = "全部视图"
        LeftToolStripButton.ToolTipText = "左移"
        RightToolStripButton.ToolTipText = "右移"
        UpToolStripButton.ToolTipText = "上移"
        DownToolStripButton.ToolTipText = "下移"


        HandToolStripButton.ToolTipText = "手移"
        PenToolStripButton.ToolTipText = "手绘"
        LineToolStripButton.ToolTipText = "直线"
        SendToAFGToolStripButton.ToolTipText = "发送波形"
        ImportAFGToolStripButton.ToolTipText = "接收波形"
        SetupToolStripButton.ToolTipText = "安装"

        NewToolStripButton.ToolTipText = "新建"
        OpenToolStripButton.ToolTipText = "打开"
        SaveToolStripButton.ToolTipText = "保存"
        PrintToolStripButton.ToolTipText = "打印"
        CutToolStripButton.ToolTipText = "剪切"
        CopyToolStripButton.ToolTipText = "复制"

        PasteToolStripButton.ToolTipText = "粘贴"
        UndoToolStripButton.ToolTipText = "撤销"
        RedoToolStripButton.ToolTipText = "重复"
        CursorToolStripButton.ToolTipText = "游标"
        ClearToolStripButton.ToolTipText = "清除"


        ToolStripLabel6.Text = "当前窗口:"
        ToolStripLabel2.Text = "水平起始点:"
        ToolStripLabel4.Text = "点数:"
        ToolStripLabel3.Text = "垂直 低:"
        ToolStripLabel5.Text = "高:"
        ViewToSelectedToolStripButton.Text = "视窗"

        SelectToolStripButton.Text = "全选:"
        ToolStripLabel7.Text = "游标坐标:"

        ' The dialogs are changed through their shared instances, so the new captions show the
        ' next time each dialog is opened through that same instance.
        dlgGridlines.Text = "网格"
        dlgGridlines.GroupBox1.Text = "X轴"
        dlgGridlines.chkGridXAuto.Text = "自动设置"
        dlgGridlines.chkPrimaryX.Text = "主要间距"
        dlgGridlines.chkSecondaryX.Text = "次要间距"
        dlgGridlines.GroupBox2.Text = "Y轴"
        dlgGridlines.chkGridYAuto.Text = "自动设置"
        dlgGridlines.chkPrimaryY.Text = "主要间距"
        dlgGridlines.chkSecondaryY.Text = "次要间距"
        dlgGridlines.GroupBox3.Text = "颜色"
        dlgGridlines.Label3.Text = "主要网格"
        dlgGridlines.Label6.Text = "次要网格"
        dlgGridlines.Label8.Text = "背景"
        dlgGridlines.OK_Button.Text = "是"
        dlgGridlines.Cancel_Button.Text = "取消"
        dlgGridlines.btnDefault.Text = "默认"

        'dlgMath.vb[Design]
        dlgMath.Text = "波形函数"
        dlgMath.Label2.Text = "操作"
        dlgMath.chkMathSize.Text = "函数大小"
        dlgMath.chkFitAmp.Text = "放大器"
        dlgMath.btnFormMem.Text = "存储"
        dlgMath.btnFromStd.Text = "标准"
        dlgMath.OK_Button.Text = "是"
        dlgMath.Cancel_Button.Text = "取消"

        'dlgOption.vb[Design] 
        dlgOption.Text = "选项"
        dlgOption.grpAFGInterface.Text = "A.F.G 接口"
        dlgOption.COMRBtn.Text = "COM/USB 接口:"
        dlgOption.GPIBRBtn.Text = "GPIB 地址:"
        dlgOption.USBRBtn.Text = "USB 选项:"
        dlgOption.OK_Button.Text = "是"
        dlgOption.Cancel_Button.Text = "取消"

        'dlgSampleRate.vb[Design] 
        dlgSampleRate.Text = "起始参数"
        dlgSampleRate.Label1.Text = "采样率:"
        dlgSampleRate.Label2.Text = "水平长度:"
        dlgSampleRate.OK_Button.Text = "是"

        'dlgSelectAFG.vb[Design] 
        dlgSelectAFG.Text = "选择AFG"
        dlgSelectAFG.Label1.Text = "选择型号："
        dlgSelectAFG.dlg_AFG_Select_OK_Btn.Text = "是"

        'dlgSetDUTSampleRate.vb[Design] 
        dlgSetDUTSampleRate.Text = "仪器采样率"
        dlgSetDUTSampleRate.Label1.Text = "采样率："
        dlgSetDUTSampleRate.OK_Button.Text = "是"
        dlgSetDUTSampleRate.Cancel_Button.Text = "取消"

        ' dlgWaveformSetting.vb[Design] 
        dlgWaveformSetting.lblWaveform.Text = "波形："
        dlgWaveformSetting.GroupBox1.Text = "参数"
        dlgWaveformSetting.grpDigitalSignal.Text = " 数字信号参数"
        dlgWaveformSetting.Label1.Text = "点数："
        dlgWaveformSetting.Label5.Text = "点参数："
        dlgWaveformSetting.lblPeriod.Text = "周期(us)："
        dlgWaveformSetting.Label4.Text = "数元周期(us)："
        dlgWaveformSetting.lblFreq.Text = "频率(Hz)："
        dlgWaveformSetting.Label6.Text = "波特率："
        dlgWaveformSetting.lblLevel.Text = "高度(高)："
        dlgWaveformSetting.lblBaudRate.Text = "波特率："
        dlgWaveformSetting.lblParity.Text = "奇偶校验："
        dlgWaveformSetting.lblOffset.Text = "高度(低)："
        dlgWaveformSetting.lblStopBit.Text = "停止位："
        dlgWaveformSetting.lblCF.Text = "中心频率："
        dlgWaveformSetting.lblCycle.Text = "个数："
        dlgWaveformSetting.lblPhase.Text = "相位(Deg)："
        dlgWaveformSetting.Label3.Text = "位数："
        dlgWaveformSetting.lblDuty.Text = "占空比："
        dlgWaveformSetting.Label2.Text = "二进制数据："
        dlgWaveformSetting.chkDistribution.Text = "分布"
        dlgWaveformSetting.lblPreview.Text = "预览："
        dlgWaveformSetting.btnOK.Text = "是"
        dlgWaveformSetting.btnCancel.Text = "取消"

        'frmSendOutProgress.vb[Design] 
        frmSendOutProgress.Label11.Text = "AFG："
        frmSendOutProgress.Label14.Text = "起始点："
        frmSendOutProgress.Label13.Text = "长度："
        frmSendOutProgress.Label10.Text = "界面："
        frmSendOutProgress.Label12.Text = "插入点："
        frmSendOutProgress.Label16.Text = "进度："
        ' The two progress labels are cleared rather than translated, since they hold status text
        ' written while a transfer is running.
        frmSendOutProgress.lblReadProgress.Text = ""
        ' The frmSendOutProgress captions come in two sets of labels and buttons: one set for
        ' reading a waveform, with the Read button, and one for sending, with the Send button.
        ' Both sets are renamed here.
        frmSendOutProgress.btnImport.Text = "读取"
        frmSendOutProgress.Button1.Text = "中断"
        frmSendOutProgress.btnIMCancel.Text = "取消"
        frmSendOutProgress.Label5.Text = "界面："
        frmSendOutProgress.Label2.Text = "插入点："
        frmSendOutProgress.Label3.Text = "长度："
        frmSendOutProgress.Label6.Text = "AFG："
        frmSendOutProgress.Label4.Text = "存储地址："
        frmSendOutProgress.Label1.Text = "进度："
        frmSendOutProgress.lblProgressMsg.Text = ""
        frmSendOutProgress.btnSend.Text = "发送"
        frmSendOutProgress.btnInterrupt.Text = "中断"
        frmSendOutProgress.btnCancel.Text = "取消"
    End Sub

#End Region

End Class
