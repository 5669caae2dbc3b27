''' <summary>
''' Chooses the arbitrary waveform number, ARB1 to ARB16: the memory dialog with its own label and
''' range. Cancel leaves WaveformNo as it was set.
''' </summary>
Public Class FrmWaveform
    Inherits FrmMemory

    Public Sub New(ByVal Title As String)
        MyBase.New(Title)
        Label1.Text = "Waveform No."
        rangeMemory.Range = New NationalInstruments.UI.Range(1.0R, 16.0R)
    End Sub

    Public Property WaveformNo As Integer
        Get
            Return MemNo
        End Get
        Set(ByVal value As Integer)
            MemNo = value
            rangeMemory.Value = value
        End Set
    End Property
End Class
