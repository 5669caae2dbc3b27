''' <summary>
''' Numeric spin editor for FlexGrid cells. The grid calls the C1Editor methods when this control is
''' used as a cell editor.
''' </summary>
Public Class MyUpDown
    Inherits NumericUpDown

    Public Sub New()
    End Sub

    ' NOTE: not all flex grid applications use "InitializeEditor". 
    Public Sub C1EditorInitialize(ByVal value As Object, ByVal editorAttributes As System.Collections.IDictionary)
        Me.Value = CDec(Convert.ChangeType(value, GetType(Decimal))) ' use the right type
        Me.Select(0, Int32.MaxValue) ' select all text
    End Sub

    ' NOTE: not all flex grid applications use "UpdateBounds". 
    Public Sub C1EditorUpdateBounds(ByVal rc As Rectangle)
        ' need to specify control bounds to include scroll buttons
        ' also, need to set "FontHeight" to ensure we use all available height
        Me.FontHeight = rc.Height
        Me.Bounds = rc
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' if user hits "enter", leave cell and advance
        If keyData = Keys.Enter Then
            Me.Parent.Focus()
            ' Down is sent only if focus actually reached the grid, so the grid moves to the next
            ' row.
            If Me.Parent.Focused Then
                SendKeys.Send("{Down}")
            End If
            ' Returning True consumes Enter, so the base control does not process it.
            Return True
        End If
        ' process key normally
        Return MyBase.ProcessDialogKey(keyData)
    End Function
End Class
