''' <summary>
''' Shows and edits a connected device's general settings and its three display measurement sources,
''' talking to it through oParent.oConn.sendCmd and getCmd. Each measurement list is held twice: a
''' display-name array and a command-token array kept at matching indexes. Which pair applies
''' depends on oParent.cmbMode.Text: "DC-INT" picks the DC lists, "AC-INT" picks the THD variants
''' for sources 1 and 2, and any text containing "Sync" adds Freq to source 3. On activation the
''' form pauses the parent's TimerQuery, refills the lists and reads the current state with reload.
''' Button1 writes the panel to the device, and closing the form or pressing Button3 restarts the
''' timer.
''' </summary>
Public Class frmMisc
    Public oParent As MainForm1

    ''' <summary>
    ''' Each display array must match its _CMD partner item for item. A combo box's SelectedIndex is
    ''' used directly as an index into the _CMD array, so inserting or reordering an entry in only
    ''' one of them sends the wrong token.
    ''' </summary>
    Dim MeasItems1_AC() As String = {"Vrms", "Vavg", "Vmax", "Vmin", "P", "S", "Q"}
    Dim MeasItems1_AC_CMD() As String = {"VRMS", "VAVG", "VMAX", "VMIN", "RPOW", "SPOW", "QPOW"}
    ''' <summary>
    ''' The THD variants add an eighth entry at index 7. That index is valid only while the mode is
    ''' exactly "AC-INT".
    ''' </summary>
    Dim MeasItems1_AC_THD() As String = {"Vrms", "Vavg", "Vmax", "Vmin", "P", "S", "Q", "THDv"}
    Dim MeasItems1_AC_THD_CMD() As String = {"VRMS", "VAVG", "VMAX", "VMIN", "RPOW", "SPOW", "QPOW", "THDV"}
    Dim MeasItems1_DC() As String = {"Vrms", "Vavg", "Vmax", "Vmin", "P"}
    Dim MeasItems1_DC_CMD() As String = {"VRMS", "VAVG", "VMAX", "VMIN", "RPOW"}
    Dim MeasItems2_AC() As String = {"Irms", "Iavg", "Imax", "Imin", "IpkH", "PF", "CF"}
    Dim MeasItems2_AC_CMD() As String = {"IRMS", "IAVG", "IMAX", "IMIN", "IPKH", "PFAC", "CFAC"}
    Dim MeasItems2_AC_THD() As String = {"Irms", "Iavg", "Imax", "Imin", "IpkH", "PF", "CF", "THDi"}
    Dim MeasItems2_AC_THD_CMD() As String = {"IRMS", "IAVG", "IMAX", "IMIN", "IPKH", "PFAC", "CFAC", "THDI"}
    Dim MeasItems2_DC() As String = {"Irms", "Iavg", "Imax", "Imin", "IpkH"}
    Dim MeasItems2_DC_CMD() As String = {"IRMS", "IAVG", "IMAX", "IMIN", "IPKH"}

    'Measure Names for AC and DC Mode filling
    Dim MeasItems3_AC() As String = {"P", "S", "Q", "IpkH", "PF", "CF"}
    Dim MeasItems3_AC_CMD() As String = {"RPOW", "SPOW", "QPOW", "IPKH", "PFAC", "CFAC"}
    ''' <summary>
    ''' The Sync variant adds Freq at index 6, which is used only when the mode text contains
    ''' "Sync".
    ''' </summary>
    Dim MeasItems3_AC_SYNC() As String = {"P", "S", "Q", "IpkH", "PF", "CF", "Freq"}
    Dim MeasItems3_AC_SYNC_CMD() As String = {"RPOW", "SPOW", "QPOW", "IPKH", "PFAC", "CFAC", "FREQ"}
    Dim MeasItems3_DC() As String = {"P", "IpkH"}
    Dim MeasItems3_DC_CMD() As String = {"RPOW", "IPKH"}
    ''' <summary>
    ''' Refills the three lists for the current mode and applies the caller's indexes, then pushes
    ''' every setting to the device. The parameters are untyped, so each must convert to an integer
    ''' from -1 up to the last index of the list just loaded; -1 clears that selection.
    ''' </summary>
    Public Sub frmMisc_UpdateMeasItems(ByVal item1, ByVal item2, ByVal item3)

        Meas1ComboBox.Items.Clear()
        Meas2ComboBox.Items.Clear()
        Meas3ComboBox.Items.Clear()

        If oParent.cmbMode.Text = "DC-INT" Then
            'EVAL DC MODE...
            Meas1ComboBox.Items.AddRange(MeasItems1_DC)
            Meas2ComboBox.Items.AddRange(MeasItems2_DC)
            Meas3ComboBox.Items.AddRange(MeasItems3_DC)
        Else
            'EVAL AC MODE...
            If oParent.cmbMode.Text = "AC-INT" Then
                Meas1ComboBox.Items.AddRange(MeasItems1_AC_THD)
                Meas2ComboBox.Items.AddRange(MeasItems2_AC_THD)
            Else
                Meas1ComboBox.Items.AddRange(MeasItems1_AC)
                Meas2ComboBox.Items.AddRange(MeasItems2_AC)
            End If
            If oParent.cmbMode.Text.Contains("Sync") Then
                Meas3ComboBox.Items.AddRange(MeasItems3_AC_SYNC)
            Else
                Meas3ComboBox.Items.AddRange(MeasItems3_AC)
            End If

        End If
        Meas1ComboBox.SelectedIndex = item1
        Meas2ComboBox.SelectedIndex = item2
        Meas3ComboBox.SelectedIndex = item3
        ' Sends all five general settings as well, not just the three measurement sources.
        frmMiscPanel_to_ASRupdate()
    End Sub

    ''' <summary>
    ''' Same list refill as frmMisc_UpdateMeasItems, but afterwards the selections are read back
    ''' from the device instead of being written to it.
    ''' </summary>
    Public Sub frmMisc_Query()
        'update Meas Items to start...
        Meas1ComboBox.Items.Clear()
        Meas2ComboBox.Items.Clear()
        Meas3ComboBox.Items.Clear()

        If oParent.cmbMode.Text = "DC-INT" Then
            'EVAL DC MODE...
            Meas1ComboBox.Items.AddRange(MeasItems1_DC)
            Meas2ComboBox.Items.AddRange(MeasItems2_DC)
            Meas3ComboBox.Items.AddRange(MeasItems3_DC)
        Else
            'EVAL AC MODE...
            If oParent.cmbMode.Text = "AC-INT" Then
                Meas1ComboBox.Items.AddRange(MeasItems1_AC_THD)
                Meas2ComboBox.Items.AddRange(MeasItems2_AC_THD)
            Else
                Meas1ComboBox.Items.AddRange(MeasItems1_AC)
                Meas2ComboBox.Items.AddRange(MeasItems2_AC)
            End If
            If oParent.cmbMode.Text.Contains("Sync") Then
                Meas3ComboBox.Items.AddRange(MeasItems3_AC_SYNC)
            Else
                Meas3ComboBox.Items.AddRange(MeasItems3_AC)
            End If

        End If
        reload()
    End Sub

    Private Sub frmMisc_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' Periodic queries are paused while this panel is active, so they do not run between this
        ' form's own commands and replies. FormClosed and Button3 turn them back on.
        oParent.TimerQuery.Enabled = False
        ' The relay setting can be edited only when the parent is not in output mode.
        ComboBox3.Enabled = Not oParent.bOutputMode

        Meas1ComboBox.Items.Clear()
        Meas2ComboBox.Items.Clear()
        Meas3ComboBox.Items.Clear()

        If oParent.cmbMode.Text = "DC-INT" Then
            'EVAL DC MODE...
            Meas1ComboBox.Items.AddRange(MeasItems1_DC)
            Meas2ComboBox.Items.AddRange(MeasItems2_DC)
            Meas3ComboBox.Items.AddRange(MeasItems3_DC)
        Else
            'EVAL AC MODE...
            If oParent.cmbMode.Text = "AC-INT" Then
                Meas1ComboBox.Items.AddRange(MeasItems1_AC_THD)
                Meas2ComboBox.Items.AddRange(MeasItems2_AC_THD)
            Else
                Meas1ComboBox.Items.AddRange(MeasItems1_AC)
                Meas2ComboBox.Items.AddRange(MeasItems2_AC)
            End If
            If oParent.cmbMode.Text.Contains("Sync") Then
                Meas3ComboBox.Items.AddRange(MeasItems3_AC_SYNC)
            Else
                Meas3ComboBox.Items.AddRange(MeasItems3_AC)
            End If

        End If
        reload()
    End Sub

    Private Sub frmMisc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    ''' <summary>
    ''' ComboBox1, 2 and 4 send their visible text, while ComboBox3 and 5 send their position. For
    ''' the last two, the list order must follow the device's numbering.
    ''' </summary>
    Private Sub frmMiscPanel_to_ASRupdate()
        oParent.oConn.sendCmd(":OUTP:PON " & ComboBox1.Text)
        oParent.oConn.sendCmd(":SYST:BEEP:STAT " & ComboBox2.Text)
        oParent.oConn.sendCmd(":OUTP:REL " & ComboBox3.SelectedIndex.ToString)
        oParent.oConn.sendCmd(":FUNC:THD:FORM " & ComboBox4.Text)
        oParent.oConn.sendCmd(":SYST:CONF:EXT " & ComboBox5.SelectedIndex.ToString)

        ' This branch must repeat the mode tests used when filling the lists, or an index maps
        ' into the wrong array. For example, in "DC-INT" a Meas3 index of 1 sends
        ' ":DISP:MEAS:SOUR3 IPKH".
        If oParent.cmbMode.Text = "DC-INT" Then
            ' A source with no selection (-1) is skipped, so it keeps whatever value the device
            ' already holds.
            If Me.Meas1ComboBox.SelectedIndex >= 0 Then oParent.oConn.sendCmd(":DISP:MEAS:SOUR1 " & Me.MeasItems1_DC_CMD(Me.Meas1ComboBox.SelectedIndex))
            If Me.Meas2ComboBox.SelectedIndex >= 0 Then oParent.oConn.sendCmd(":DISP:MEAS:SOUR2 " & Me.MeasItems2_DC_CMD(Me.Meas2ComboBox.SelectedIndex))
            If Me.Meas3ComboBox.SelectedIndex >= 0 Then oParent.oConn.sendCmd(":DISP:MEAS:SOUR3 " & Me.MeasItems3_DC_CMD(Me.Meas3ComboBox.SelectedIndex))
        Else
            'EVAL AC MODE...
            If oParent.cmbMode.Text = "AC-INT" Then
                ' In "AC-INT", a Meas1 index of 7 sends "THDV". The plain AC array has only seven
                ' entries, so that index exists only in this branch.
                If Me.Meas1ComboBox.SelectedIndex >= 0 Then oParent.oConn.sendCmd(":DISP:MEAS:SOUR1 " & Me.MeasItems1_AC_THD_CMD(Me.Meas1ComboBox.SelectedIndex))
                If Me.Meas2ComboBox.SelectedIndex >= 0 Then oParent.oConn.sendCmd(":DISP:MEAS:SOUR2 " & Me.MeasItems2_AC_THD_CMD(Me.Meas2ComboBox.SelectedIndex))
            Else
                If Me.Meas1ComboBox.SelectedIndex >= 0 Then oParent.oConn.sendCmd(":DISP:MEAS:SOUR1 " & Me.MeasItems1_AC_CMD(Me.Meas1ComboBox.SelectedIndex))
                If Me.Meas2ComboBox.SelectedIndex >= 0 Then oParent.oConn.sendCmd(":DISP:MEAS:SOUR2 " & Me.MeasItems2_AC_CMD(Me.Meas2ComboBox.SelectedIndex))
            End If
            If oParent.cmbMode.Text.Contains("Sync") Then
                If Me.Meas3ComboBox.SelectedIndex >= 0 Then oParent.oConn.sendCmd(":DISP:MEAS:SOUR3 " & Me.MeasItems3_AC_SYNC_CMD(Me.Meas3ComboBox.SelectedIndex))
            Else
                If Me.Meas3ComboBox.SelectedIndex >= 0 Then oParent.oConn.sendCmd(":DISP:MEAS:SOUR3 " & Me.MeasItems3_AC_CMD(Me.Meas3ComboBox.SelectedIndex))
            End If
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        frmMiscPanel_to_ASRupdate()
    End Sub

    ''' <summary>
    ''' Reads every panel setting back from the device and turns each reply into a combo box index,
    ''' mirroring frmMiscPanel_to_ASRupdate.
    ''' </summary>
    Private Sub reload()

        ' Reply strings for the THD format, listed in the same order as ComboBox4's items.
        Dim Flux() As String = {"IEC", "CSA"}

        'query all the status of the frmMisc Panel
        Me.ComboBox1.SelectedIndex = Val(oParent.oConn.getCmd(":OUTP:PON?"))
        Me.ComboBox2.SelectedIndex = Val(oParent.oConn.getCmd(":SYST:BEEP:STAT?"))
        Me.ComboBox3.SelectedIndex = Val(oParent.oConn.getCmd(":OUTP:REL?"))
        ' The match is exact and case-sensitive because this reply is not uppercased. A reply
        ' found in neither entry gives -1, which clears the selection.
        Me.ComboBox4.SelectedIndex = Array.IndexOf(Flux, oParent.oConn.getCmd(":FUNC:THD:FORM?"))
        Me.ComboBox5.SelectedIndex = Val(oParent.oConn.getCmd(":SYST:CONF:EXT?"))

        If oParent.cmbMode.Text = "DC-INT" Then
            ' Replies are uppercased before lookup. For example, "vrms" becomes "VRMS", index 0,
            ' and selects "Vrms". A token not in the active array gives -1 and leaves the box
            ' blank.
            Me.Meas1ComboBox.SelectedIndex = Array.IndexOf(MeasItems1_DC_CMD, oParent.oConn.getCmd(":DISP:MEAS:SOUR1?").ToUpper())
            Me.Meas2ComboBox.SelectedIndex = Array.IndexOf(MeasItems2_DC_CMD, oParent.oConn.getCmd(":DISP:MEAS:SOUR2?").ToUpper())
            Me.Meas3ComboBox.SelectedIndex = Array.IndexOf(MeasItems3_DC_CMD, oParent.oConn.getCmd(":DISP:MEAS:SOUR3?").ToUpper())
        Else
            'EVAL AC MODE...
            If oParent.cmbMode.Text = "AC-INT" Then
                Me.Meas1ComboBox.SelectedIndex = Array.IndexOf(MeasItems1_AC_THD_CMD, oParent.oConn.getCmd(":DISP:MEAS:SOUR1?").ToUpper())
                Me.Meas2ComboBox.SelectedIndex = Array.IndexOf(MeasItems2_AC_THD_CMD, oParent.oConn.getCmd(":DISP:MEAS:SOUR2?").ToUpper())
            Else
                Me.Meas1ComboBox.SelectedIndex = Array.IndexOf(MeasItems1_AC_CMD, oParent.oConn.getCmd(":DISP:MEAS:SOUR1?").ToUpper())
                Me.Meas2ComboBox.SelectedIndex = Array.IndexOf(MeasItems2_AC_CMD, oParent.oConn.getCmd(":DISP:MEAS:SOUR2?").ToUpper())
            End If
            If oParent.cmbMode.Text.Contains("Sync") Then
                Me.Meas3ComboBox.SelectedIndex = Array.IndexOf(MeasItems3_AC_SYNC_CMD, oParent.oConn.getCmd(":DISP:MEAS:SOUR3?").ToUpper())
            Else
                Me.Meas3ComboBox.SelectedIndex = Array.IndexOf(MeasItems3_AC_CMD, oParent.oConn.getCmd(":DISP:MEAS:SOUR3?").ToUpper())
            End If
        End If

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        reload()
    End Sub

    ''' <summary>
    ''' Restarts the parent's periodic queries once the form is really closed.
    ''' </summary>
    Private Sub frmMisc_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        oParent.TimerQuery.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides instead of closing, so the instance and its state stay available. Because FormClosed
    ''' does not fire on Hide, the timer is re-enabled here.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        oParent.TimerQuery.Enabled = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Leaves oParent as Nothing. Every handler dereferences oParent, so a caller must assign it
    ''' before the form is activated.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal oVar As MainForm1)

        ' Links the form to its parent so the form can reach the mode box, the timer and the
        ' connection.
        Me.oParent = oVar

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


End Class
