''' <summary>
''' A grid column whose cell template is a NumericUpDownRightCell, set in the constructor, with a
''' setter that rejects unrelated template types.
''' </summary>
Public Class NumericUpDownColumnRight
    Inherits DataGridViewColumn

    Public Sub New()
        MyBase.New(New NumericUpDownRightCell())
    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' A null template is accepted; otherwise the check passes only when the value's type
            ' is NumericUpDownRightCell or one of its base types.
            If (Not value Is Nothing) AndAlso (Not value.GetType().IsAssignableFrom(GetType(NumericUpDownRightCell))) Then
                Throw New InvalidCastException("Must be a NumericUpDown")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property
End Class
