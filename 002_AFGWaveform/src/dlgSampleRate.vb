' Dialog for choosing the AFG sample rate (value plus unit) and the horizontal edit length, which
' keeps both inputs within limits while they are edited. On OK it converts the rate to samples per
' second, saves the length to settings and pushes both to ActiveForm1 before redrawing it. Option
' Compare Text makes the Select Case string matches case-insensitive.
Option Compare Text
Imports System.Drawing.Printing
Imports Ivi.Visa.Interop
Imports nivisa = NationalInstruments.Visa
Imports NationalInstruments
Imports System
Imports System.Threading.Thread
Imports System.threading.timer

Public Class dlgSampleRate


    Private afgvalue As Integer
    ''' <summary>
    ''' Holds the rate in samples per second after unit conversion in OK_Button_Click.
    ''' </summary>
    Private SampleRate As Double

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        ' Spaces are removed so "k Sa/s" matches "KSA/S"; for example 2.5 in kSa/s gives 2500
        ' Sa/s. Any unrecognised unit text is reset to MSa/s and treated as such.
        Select Case Replace(UCase(cboFreqUnit.Text), " ", "")
            Case "MSA/S"
                SampleRate = nupdnSamplerate.Value * 1000000.0#
            Case "KSA/S"
                SampleRate = nupdnSamplerate.Value * 1000.0#
            Case "SA/S"
                SampleRate = nupdnSamplerate.Value
            Case Else
                cboFreqUnit.Text = "MSA/S"
                SampleRate = nupdnSamplerate.Value * 1000000.0#
        End Select
        ActiveForm1.SampleRate = SampleRate
        My.Settings.StartupHLength = nupdnHLength.Value
        Me.Close()
        ActiveForm1.EditWidth = nupdnHLength.Value
        ActiveForm1.ResizeRedrawFlag(True)
        ' Copies the new width into the first undo entry so it matches the form's current width
        ' before the redraw.
        ActiveForm1.UndoArray(0).EditWidth = ActiveForm1.EditWidth
        ActiveForm1.RedrawForm(True)
    End Sub

    Private Sub dlgSampleRate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboFreqUnit.SelectedIndex = 0
        nupdnHLength.Maximum = DefaultPoints
        nupdnHLength.Minimum = 10
        ' Clamps the stored length to the current 10..DefaultPoints range before it is assigned,
        ' since setting Value outside Minimum..Maximum would fail.
        If My.Settings.StartupHLength > DefaultPoints Then My.Settings.StartupHLength = DefaultPoints
        ' When dlgSelectAFG.selectvalue is 0, any stored length of 4096 or less is raised to 4096.
        If My.Settings.StartupHLength <= 4096 And dlgSelectAFG.selectvalue = 0 Then My.Settings.StartupHLength = 4096
        nupdnHLength.Value = My.Settings.StartupHLength

    End Sub

    Private Sub nupdnSamplerate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nupdnSamplerate.ValueChanged
        Select Case UCase(cboFreqUnit.Text)
            Case "MSA/S"
                ' Limits are SampRateMax expressed in the current unit. Every lower bound equals
                ' 1e-6 Sa/s (1e-12 MSa/s = 1e-9 kSa/s = 1e-6 Sa/s).
                If nupdnSamplerate.Value > SampRateMax Then nupdnSamplerate.Value = SampRateMax
                If nupdnSamplerate.Value < 0.000000000001 Then nupdnSamplerate.Value = 1 / 1000 ^ 4
            Case "KSA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000 Then nupdnSamplerate.Value = SampRateMax * 1000
                If nupdnSamplerate.Value < 0.000000001 Then nupdnSamplerate.Value = 1 / 1000 ^ 3
            Case "SA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000 ^ 2 Then nupdnSamplerate.Value = SampRateMax * 1000 ^ 2
                If nupdnSamplerate.Value < 0.000001 Then nupdnSamplerate.Value = 1 / 1000 ^ 2
        End Select
    End Sub

    Private Sub cboFreqUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFreqUnit.SelectedIndexChanged
        Select Case UCase(cboFreqUnit.Text)
            Case "MSA/S"
                ' Changing the unit does not convert the number, so the same limits are reapplied
                ' in the new unit.
                If nupdnSamplerate.Value > SampRateMax Then nupdnSamplerate.Value = SampRateMax
                If nupdnSamplerate.Value < 0.000000000001 Then nupdnSamplerate.Value = 1 / 1000 ^ 4
            Case "KSA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000 Then nupdnSamplerate.Value = SampRateMax * 1000
                If nupdnSamplerate.Value < 0.000000001 Then nupdnSamplerate.Value = 1 / 1000 ^ 3
            Case "SA/S"
                If nupdnSamplerate.Value > SampRateMax * 1000 ^ 2 Then nupdnSamplerate.Value = SampRateMax * 1000 ^ 2
                If nupdnSamplerate.Value < 0.000001 Then nupdnSamplerate.Value = 1 / 1000 ^ 2
        End Select
    End Sub

    Private Sub nupdnHLength_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nupdnHLength.ValueChanged

        afgvalue = afgselectvalue.selectvalue
        Select Case afgvalue
            Case 1
                ' When afgselectvalue.selectvalue is 1, the length is capped at 4096 points.
                If nupdnHLength.Value > 4096 Then nupdnHLength.Value = 4096
        End Select
    End Sub
End Class
