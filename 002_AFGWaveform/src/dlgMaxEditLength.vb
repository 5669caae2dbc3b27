''' <summary>
''' Chooses the edit length for a model whose memory (DefaultPoints) is larger than one window
''' should hold: powers of two from 4096 up to DefaultPoints. OK sets DefaultPoints; Cancel keeps it.
''' </summary>
Public Class dlgMaxEditLength

    Private Sub dlgMaxEditLength_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        cboLength.Items.Clear()
        Dim Length As Integer = 4096
        Do While Length <= DefaultPoints
            cboLength.Items.Add(Length)
            If Length = DefaultPoints Then cboLength.SelectedIndex = cboLength.Items.Count - 1
            Length = Length * 2
        Loop
        If cboLength.SelectedIndex < 0 And cboLength.Items.Count > 0 Then cboLength.SelectedIndex = 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If cboLength.SelectedIndex >= 0 Then DefaultPoints = CInt(cboLength.SelectedItem)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
