''' <summary>
''' A grid text cell that holds Decimal values and is edited with the control named by EditType;
''' each edit start loads the cell's value into that control, clamped to the range 1 to 1000.
''' </summary>
Public Class NumericUpDownRightCell
    Inherits DataGridViewTextBoxCell
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' The cast depends on the grid having built its editing control from EditType.
        Dim ctl As NumericUpDownRightEditingControl = DirectCast(DataGridView.EditingControl, NumericUpDownRightEditingControl)
        ctl.Minimum = 1
        ctl.Maximum = 1000
        Dim tmp As Decimal = 0

        If Value IsNot Nothing AndAlso Not DBNull.Value.Equals(Value) Then
            If Decimal.TryParse(Value.ToString, tmp) Then
                ' Clamping keeps the value inside the limits just set: 2500 becomes 1000 and 0.5
                ' becomes 1; unparsable text leaves the control as it was.
                ctl.Value = Math.Max(ctl.Minimum, Math.Min(ctl.Maximum, tmp))
            End If
        Else
            ' Empty or DBNull cells start the editor at 1.
            ctl.Value = 1
        End If
    End Sub
    Public Overrides ReadOnly Property EditType() As Type
        Get
            ' Return the type of the editing control that this cell uses.
            Return GetType(NumericUpDownRightEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            ' Return the type of the value that this cell contains.
            Return GetType(Decimal)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' New rows have no value, so editing them starts at 1.
            Return Nothing
        End Get
    End Property
End Class
