''' <summary>
''' Waveform math on the selection of the active waveform window. Add, Subtract and Multiply take
''' their second operand, Oper2, from Memory (the copied points) or from Standard (dlgWaveformSetting
''' with this dialog as owner; dlgHarmonic fills it the same way). Absolute, Invert and Mirror act on
''' the selection alone. Math Size stretches Oper2 over the whole selection, otherwise it applies
''' point by point from the selection start. Fit Amp scales a result that leaves ±DefaultVpp back
''' into range, otherwise it is clipped.
''' </summary>
Public Class dlgMath
    Public Oper2() As Double

    Private Sub UpdateButtons()
        Dim TwoOperands As Boolean = cboOperate.SelectedIndex >= 0 And cboOperate.SelectedIndex <= 2
        btnFormMem.Enabled = TwoOperands And Not CopyPts Is Nothing
        btnFromStd.Enabled = TwoOperands
        chkMathSize.Enabled = TwoOperands
        OK_Button.Enabled = cboOperate.SelectedIndex >= 0 And (Not TwoOperands Or Not Oper2 Is Nothing)
    End Sub

    Private Sub dlgMath_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then
            Oper2 = Nothing
            UpdateButtons()
        End If
    End Sub

    Private Sub cboOperate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOperate.SelectedIndexChanged
        UpdateButtons()
    End Sub

    Private Sub btnFormMem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormMem.Click
        Oper2 = CopyPts.Clone
        UpdateButtons()
    End Sub

    Private Sub btnFromStd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFromStd.Click
        dlgWaveformSetting.ShowDialog(Me)
        UpdateButtons()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim F As Form1 = ActiveForm1
        Dim First As Integer = CInt(F.SelectStartX)
        Dim Last As Integer = CInt(F.SelectEndX)
        If Last > F.EndPosition Then Last = F.EndPosition
        If Last >= First Then
            Dim Count As Integer = Last - First + 1
            Dim B() As Double = Oper2
            Dim i As Integer
            If cboOperate.SelectedIndex <= 2 AndAlso chkMathSize.Checked AndAlso B.Length > 1 AndAlso B.Length <> Count Then
                Dim Stretched(Count - 1) As Double
                For i = 0 To Count - 1
                    Dim X As Double = 0
                    If Count > 1 Then X = i * UBound(B) / (Count - 1)
                    Dim j As Integer = Math.Min(Int(X), UBound(B) - 1)
                    Stretched(i) = InterpolateY(j, B(j), j + 1, B(j + 1), X)
                Next
                B = Stretched
            End If
            Dim Result(Count - 1) As Double
            Dim Peak As Double = 0
            For i = 0 To Count - 1
                Dim A As Double = F.Pts(First + i)
                Select Case cboOperate.SelectedIndex
                    Case 0 ' Add
                        If i <= UBound(B) Then A = A + B(i)
                    Case 1 ' Subtract
                        If i <= UBound(B) Then A = A - B(i)
                    Case 2 ' Multiply, full scale times full scale stays full scale
                        If i <= UBound(B) Then A = A * B(i) / DefaultVpp
                    Case 3 ' Absolute
                        A = Math.Abs(A)
                    Case 4 ' Invert
                        A = -A
                    Case 5 ' Mirror
                        A = F.Pts(Last - i)
                End Select
                Result(i) = A
                If Math.Abs(A) > Peak Then Peak = Math.Abs(A)
            Next
            Dim Scale As Double = 1
            If chkFitAmp.Checked And Peak > DefaultVpp Then Scale = DefaultVpp / Peak
            For i = 0 To Count - 1
                F.Pts(First + i) = Math.Max(-DefaultVpp, Math.Min(DefaultVpp, Result(i) * Scale))
            Next
            F.SaveToUndo()
            F.RedrawForm(True)
        End If
        Oper2 = Nothing
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Oper2 = Nothing
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
