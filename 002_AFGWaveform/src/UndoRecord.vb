''' <summary>
''' One snapshot of a Form1 wave and its view, kept in Form1.UndoArray. The point array is made on
''' first use with DefaultPoints + 1 entries, so unused slots of the ring take no memory.
''' </summary>
Public Class UndoRecord
    Private mWavePoints() As Double
    Public EditHeight, EditLeft, EditTop, EditWidth As Double
    Public EndPosition As Integer
    Public InsertPosition As Integer

    Public Property WavePoints() As Double()
        Get
            If mWavePoints Is Nothing OrElse UBound(mWavePoints) < DefaultPoints Then ReDim Preserve mWavePoints(DefaultPoints)
            Return mWavePoints
        End Get
        Set(ByVal value As Double())
            mWavePoints = value
        End Set
    End Property
End Class
