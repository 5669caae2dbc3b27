' A modal model picker that locks the main window's menus and toolbars on load. On OK it maps the
' chosen generator model to shared settings and re-enables them. The OK handler writes the
' module-level values SampRateMax, DefaultPoints, DefaultVpp, SelectAFG and SelectChannel, plus
' this form's selectvalue. It also sets which connection menu items on mdiMain and which controls
' on dlgOption are usable, retitles mdiMain, calls ShowNewActiveForm and closes. Other code
' reaches selectvalue through afgselectvalue, which the handler points at this instance. Option
' Compare Text makes the string matches in the Select Case case-insensitive.
Option Compare Text

Public Class dlgSelectAFG


    ''' <summary>
    ''' Set only by the OK handler: 0 for the three AFG-3000 cases and the fallback, 1 for AFG-2225,
    ''' and 2 for every MFG case, which the existing note does not list.
    ''' </summary>
    Public selectvalue As Integer 'seq=0, pattern=1
    ''' <summary>
    ''' Disables the five mdiMain menu and tool strips so no other command runs until a model is
    ''' chosen; only the OK handler turns them back on.
    ''' </summary>
    Private Sub dlgSelectAFG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mdiMain.MenuStrip1.Enabled = False
        mdiMain.ToolStrip1.Enabled = False
        mdiMain.WaveFormToolsToolStrip.Enabled = False
        mdiMain.FileToolStrip.Enabled = False
        mdiMain.EditToolStrip.Enabled = False
        ' Preselects the first list entry so that, unless the list is empty, the OK handler sees a
        ' model name even if the user changes nothing.
        AFGmodelComboBox.SelectedIndex = 0
    End Sub

    Private Sub dlgSelectAFG_UnLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub dlg_AFG_Select_OK_Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlg_AFG_Select_OK_Btn.Click
        ' Each Case assigns the same set of globals, so a new model must set all of them; anything
        ' it leaves out keeps the value from an earlier selection. For example,
        ' "AFG-3051/AFG-3081" gives 200 MHz, 1048576 points, 32767, GPIB and USB without LAN, and
        ' an empty channel prefix.
        Try
            'Option: AFG-3021/AFG-3031 or AFG-3022/AFG-3032or AFG-3051/AFG-3081,AFG-2225,AFG-2000 Series
            Select Case UCase(AFGmodelComboBox.Text)
                Case "AFG-3021/AFG-3031"
                    ' Only the AFG-3000 cases set Enabled as well as Visible on the import
                    ' controls, so picking one of them after a model that hid the controls
                    ' restores both properties.
                    mdiMain.ImportAFGToolStripButton.Enabled = True
                    mdiMain.ImportAFGToolStripMenuItem.Enabled = True
                    mdiMain.ImportAFGToolStripButton.Visible = True
                    mdiMain.ImportAFGToolStripMenuItem.Visible = True
                    SampRateMax = 250 'MHz
                    selectvalue = 0
                    DefaultPoints = 4096
                    DefaultVpp = 32767
                    SelectAFG = "AFG-3021/AFG-3031"
                    mdiMain.GPIBToolStripMenuItem.Enabled = True
                    mdiMain.USBToolStripMenuItem.Enabled = True
                    mdiMain.LANToolStripMenuItem.Enabled = True
                    dlgOption.GPIBRBtn.Visible = True
                    dlgOption.cboGPIBDescript.Visible = True
                    dlgOption.LANRBtn.Visible = True
                    dlgOption.cboLANText.Visible = True
                    SelectChannel = ""
                Case "AFG-3022/AFG-3032"
                    mdiMain.ImportAFGToolStripButton.Enabled = True
                    mdiMain.ImportAFGToolStripMenuItem.Enabled = True
                    mdiMain.ImportAFGToolStripButton.Visible = True
                    mdiMain.ImportAFGToolStripMenuItem.Visible = True
                    SampRateMax = 250 'MHz
                    selectvalue = 0
                    DefaultPoints = 8388608 '=2^23
                    DefaultVpp = 32767
                    SelectAFG = "AFG-3022/AFG-3032"
                    mdiMain.GPIBToolStripMenuItem.Enabled = True
                    mdiMain.USBToolStripMenuItem.Enabled = True
                    mdiMain.LANToolStripMenuItem.Enabled = True
                    dlgOption.GPIBRBtn.Visible = True
                    dlgOption.cboGPIBDescript.Visible = True
                    dlgOption.LANRBtn.Visible = True
                    dlgOption.cboLANText.Visible = True
                    ' The channel prefix is "SOUR1:" for this pair, for AFG-2225 and for the MFG
                    ' cases other than the MFG-2110/2120/2130M group; the remaining cases leave it
                    ' empty.
                    SelectChannel = "SOUR1:"

                    'therer are two channel ,so dlgMaxEditLength.show
                    dlgMaxEditLength.StartPosition = FormStartPosition.CenterParent 'center
                    ' ShowDialog blocks, so the caption update, menu re-enabling and Close below
                    ' wait until dlgMaxEditLength is dismissed; only this model pair takes this
                    ' extra step.
                    dlgMaxEditLength.ShowDialog()
                    dlgMaxEditLength.Focus()
                Case "AFG-3051/AFG-3081"
                    mdiMain.ImportAFGToolStripButton.Enabled = True
                    mdiMain.ImportAFGToolStripMenuItem.Enabled = True
                    mdiMain.ImportAFGToolStripButton.Visible = True
                    mdiMain.ImportAFGToolStripMenuItem.Visible = True
                    SampRateMax = 200 'MHz
                    selectvalue = 0
                    DefaultPoints = 1048576 '=2^20
                    DefaultVpp = 32767
                    SelectAFG = "AFG-3051/AFG-3081"
                    mdiMain.GPIBToolStripMenuItem.Enabled = True
                    mdiMain.USBToolStripMenuItem.Enabled = True
                    ' LAN is switched off for this pair while GPIB and USB stay on; USB is enabled
                    ' in every case.
                    mdiMain.LANToolStripMenuItem.Enabled = False
                    ' Each branch shows the dlgOption connection controls of the interfaces it
                    ' enables and hides the others.
                    dlgOption.GPIBRBtn.Visible = True
                    dlgOption.cboGPIBDescript.Visible = True
                    dlgOption.LANRBtn.Visible = False
                    dlgOption.cboLANText.Visible = False
                    SelectChannel = ""

                Case "AFG-2225"
                    ' These branches hide the import controls, and the AFG-3000 branches make
                    ' them visible again.
                    mdiMain.ImportAFGToolStripButton.Visible = False
                    mdiMain.ImportAFGToolStripMenuItem.Visible = False
                    ' AFG-2225 is the only case with selectvalue 1 and DefaultVpp 511; like the
                    ' fallback it uses 20 MHz and 4096 points (2^12).
                    SampRateMax = 20 'MHz
                    selectvalue = 1
                    DefaultPoints = 4096
                    DefaultVpp = 511
                    SelectAFG = "AFG-2225"
                    mdiMain.GPIBToolStripMenuItem.Enabled = False
                    mdiMain.USBToolStripMenuItem.Enabled = True
                    mdiMain.LANToolStripMenuItem.Enabled = False
                    dlgOption.GPIBRBtn.Visible = False
                    dlgOption.cboGPIBDescript.Visible = False
                    dlgOption.LANRBtn.Visible = False
                    dlgOption.cboLANText.Visible = False
                    SelectChannel = "SOUR1:"

                Case "MFG-2110/MFG-2120/MFG-2120MA/MFG-2130M"
                    mdiMain.ImportAFGToolStripButton.Visible = False
                    mdiMain.ImportAFGToolStripMenuItem.Visible = False
                    SampRateMax = 200 'MHz
                    selectvalue = 2
                    ' All four MFG cases share 200 MHz, 16384 points (2^14) and 8191; they differ
                    ' only in the SelectAFG tag, the channel prefix and whether LAN is offered.
                    DefaultPoints = 16384
                    DefaultVpp = 8191
                    ' SelectAFG gets a tag rather than the list text, so the pairs with and
                    ' without RF are told apart by the "_withRF" or "_withoutRF" suffix.
                    SelectAFG = "MFG-2100_withoutRF"
                    mdiMain.GPIBToolStripMenuItem.Enabled = False
                    mdiMain.USBToolStripMenuItem.Enabled = True
                    mdiMain.LANToolStripMenuItem.Enabled = False
                    dlgOption.GPIBRBtn.Visible = False
                    dlgOption.cboGPIBDescript.Visible = False
                    dlgOption.LANRBtn.Visible = False
                    dlgOption.cboLANText.Visible = False
                    SelectChannel = ""

                Case "MFG-2160MF/MFG-2160MR"
                    mdiMain.ImportAFGToolStripButton.Visible = False
                    mdiMain.ImportAFGToolStripMenuItem.Visible = False
                    SampRateMax = 200 'MHz
                    selectvalue = 2
                    DefaultPoints = 16384
                    DefaultVpp = 8191
                    SelectAFG = "MFG-2100_withRF"
                    mdiMain.GPIBToolStripMenuItem.Enabled = False
                    mdiMain.USBToolStripMenuItem.Enabled = True
                    mdiMain.LANToolStripMenuItem.Enabled = False
                    dlgOption.GPIBRBtn.Visible = False
                    dlgOption.cboGPIBDescript.Visible = False
                    dlgOption.LANRBtn.Visible = False
                    dlgOption.cboLANText.Visible = False
                    SelectChannel = "SOUR1:"

                Case "MFG-2230M/MFG-2260M"
                    mdiMain.ImportAFGToolStripButton.Visible = False
                    mdiMain.ImportAFGToolStripMenuItem.Visible = False
                    SampRateMax = 200 'MHz
                    selectvalue = 2
                    DefaultPoints = 16384
                    DefaultVpp = 8191
                    SelectAFG = "MFG-2200_withoutRF"
                    mdiMain.GPIBToolStripMenuItem.Enabled = False
                    mdiMain.USBToolStripMenuItem.Enabled = True
                    ' The two MFG-2200 groups are the only MFG cases that enable LAN, and they
                    ' also show the LAN controls in dlgOption.
                    mdiMain.LANToolStripMenuItem.Enabled = True
                    dlgOption.GPIBRBtn.Visible = False
                    dlgOption.cboGPIBDescript.Visible = False
                    dlgOption.LANRBtn.Visible = True
                    dlgOption.cboLANText.Visible = True
                    SelectChannel = "SOUR1:"

                Case "MFG-2260MFA/MFG-2260MRA"
                    mdiMain.ImportAFGToolStripButton.Visible = False
                    mdiMain.ImportAFGToolStripMenuItem.Visible = False
                    SampRateMax = 200 'MHz
                    selectvalue = 2
                    DefaultPoints = 16384
                    DefaultVpp = 8191
                    SelectAFG = "MFG-2200_withRF"
                    mdiMain.GPIBToolStripMenuItem.Enabled = False
                    mdiMain.USBToolStripMenuItem.Enabled = True
                    mdiMain.LANToolStripMenuItem.Enabled = True
                    dlgOption.GPIBRBtn.Visible = False
                    dlgOption.cboGPIBDescript.Visible = False
                    dlgOption.LANRBtn.Visible = True
                    dlgOption.cboLANText.Visible = True
                    SelectChannel = "SOUR1:"

                ' Reached by any text not matched above, including the AFG-2000 series named in
                ' the option note. It keeps the AFG-3021 values for selectvalue, points, Vpp and
                ' channel prefix, but uses 20 MHz, offers USB only and hides the import controls.
                Case Else
                    mdiMain.ImportAFGToolStripButton.Visible = False
                    mdiMain.ImportAFGToolStripMenuItem.Visible = False
                    SampRateMax = 20 'MHz
                    selectvalue = 0
                    DefaultPoints = 4096
                    DefaultVpp = 32767
                    SelectAFG = "AFG-2000/AFG-2100 Series"
                    mdiMain.GPIBToolStripMenuItem.Enabled = False
                    mdiMain.USBToolStripMenuItem.Enabled = True
                    mdiMain.LANToolStripMenuItem.Enabled = False
                    dlgOption.GPIBRBtn.Visible = False
                    dlgOption.cboGPIBDescript.Visible = False
                    dlgOption.LANRBtn.Visible = False
                    dlgOption.cboLANText.Visible = False
                    SelectChannel = ""

            End Select

            'adding afg model name into the caption
            mdiMain.Text = UCase(AFGmodelComboBox.Text) & " Arbitrary Waveform Editing Software (Ver:" & My.Application.Info.Version.ToString & ")"
            ' Points the shared afgselectvalue at this form so other code can read selectvalue
            ' through it after Close.
            afgselectvalue = Me
            ' Cleared before ShowNewActiveForm(True) is called, so that call already sees the flag
            ' off.
            mdiMain.modelSelectFlag = False
            mdiMain.ShowNewActiveForm(True)
            ' Re-enables the strips disabled in Load; this is reached only when nothing above has
            ' thrown.
            mdiMain.MenuStrip1.Enabled = True
            mdiMain.ToolStrip1.Enabled = True
            mdiMain.WaveFormToolsToolStrip.Enabled = True
            mdiMain.FileToolStrip.Enabled = True
            mdiMain.EditToolStrip.Enabled = True
            Me.Close()
        Catch ex As Exception
            ' On any exception the remaining steps are skipped. After the message with the full
            ' exception text, the strips stay disabled and the dialog stays open.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
End Class
