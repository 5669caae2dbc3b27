' Stand-in for National Instruments Measurement Studio NationalInstruments.UI and
' NationalInstruments.UI.WindowsForms (NumericEdit, Switch), holding only what DALVIREN uses.
' NumericEdit is a NumericUpDown that keeps its own Double value; Switch is a button-style CheckBox.
' Event timing: the Measurement Studio .NET reference is not in the searchable documentation (only the
' older CNi/ActiveX pages, with a "changing" event before and a "changed" event after a change), so the
' rules follow what DALVIREN's own code and comments rely on (MainForm1.21.vb:149 "any change of value,
' including one written by DoQryClipSetting", :278 "Resetting the switch raises StateChanged again",
' MainFormGSC.vb:40, MainForm1.8.vb:87, MainForm1.6.vb:264, FrmGPIBCfg.vb:22):
' - A Value that really changes raises the events, whether set by code or by the user; assigning
'   the value it already has raises nothing (so handlers that set Value again do not loop).
' - NumericEdit: the value is coerced into Range first; then AfterChangeValue, then ValueChanged.
'   Typed text is taken on Enter or on leaving the control; up/down move by CoercionInterval.
' - Switch: StateChanging first (Cancel keeps the old state), then StateChanged after the change.
' - Between BeginInit and EndInit (designer code) values are stored without raising events.

Namespace NationalInstruments.UI

    Public Class Range
        Public ReadOnly Minimum As Double
        Public ReadOnly Maximum As Double
        Public Sub New(ByVal min As Double, ByVal max As Double)
            Minimum = min
            Maximum = max
        End Sub
    End Class

    Public Class NumericFormatMode
        Private ReadOnly sFormat As String
        Private Sub New(ByVal fmt As String)
            sFormat = fmt
        End Sub
        Public Shared Function CreateSimpleDoubleMode(ByVal digits As Integer) As NumericFormatMode
            Return New NumericFormatMode("F" & digits)
        End Function
        Public Shared Function CreateGenericMode(ByVal fmt As String) As NumericFormatMode
            Return New NumericFormatMode(fmt)
        End Function
        Public Function FormatDouble(ByVal value As Double) As String
            Return value.ToString(sFormat)
        End Function
    End Class

    ' Every mode keeps the value inside Range.
    Public Enum NumericOutOfRangeMode
        CoerceToRange = 1
        CoerceValue = 2
        Coerce = 3
    End Enum

    Public Enum SwitchStyle
        HorizontalSlide3D
    End Enum

    Public Class ActionEventArgs
        Inherits EventArgs
    End Class

    Public Class AfterChangeNumericValueEventArgs
        Inherits ActionEventArgs
    End Class

    Public Class ActionCancelEventArgs
        Inherits System.ComponentModel.CancelEventArgs
    End Class

End Namespace

Namespace NationalInstruments.UI.WindowsForms

    Public Class NumericEdit
        Inherits NumericUpDown
        Implements System.ComponentModel.ISupportInitialize

        Private dValue As Double
        Private oRange As New NationalInstruments.UI.Range(Double.MinValue, Double.MaxValue)
        Private oFormat As NationalInstruments.UI.NumericFormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Private bInit As Boolean
        Public OutOfRangeMode As NationalInstruments.UI.NumericOutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Public CoercionInterval As Double = 1
        Public Event AfterChangeValue(ByVal sender As Object, ByVal e As NationalInstruments.UI.AfterChangeNumericValueEventArgs)

        Public Sub New()
            UpdateEditText()
        End Sub

        Public Shadows Property Value() As Double
            Get
                Return dValue
            End Get
            Set(ByVal v As Double)
                v = Math.Min(Math.Max(v, oRange.Minimum), oRange.Maximum)
                If v = dValue Then Return
                dValue = v
                UpdateEditText()
                If bInit Then Return
                RaiseEvent AfterChangeValue(Me, New NationalInstruments.UI.AfterChangeNumericValueEventArgs())
                OnValueChanged(EventArgs.Empty)
            End Set
        End Property

        Public Property Range() As NationalInstruments.UI.Range
            Get
                Return oRange
            End Get
            Set(ByVal r As NationalInstruments.UI.Range)
                oRange = r
                Value = dValue
            End Set
        End Property

        Public Property FormatMode() As NationalInstruments.UI.NumericFormatMode
            Get
                Return oFormat
            End Get
            Set(ByVal f As NationalInstruments.UI.NumericFormatMode)
                oFormat = f
                UpdateEditText()
            End Set
        End Property

        Public Shadows Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            bInit = True
            MyBase.BeginInit()
        End Sub

        Public Shadows Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            MyBase.EndInit()
            bInit = False
            UpdateEditText()
        End Sub

        ' Shows the value in FormatMode (the base constructor calls this and ValidateEditText before
        ' the fields exist).
        Protected Overrides Sub UpdateEditText()
            If oFormat Is Nothing Then Return
            UserEdit = False
            ChangingText = True
            Text = oFormat.FormatDouble(dValue)
            ChangingText = False
        End Sub

        ' Takes typed text; text that is no number shows the kept value again.
        Protected Overrides Sub ValidateEditText()
            Dim d As Double
            If oFormat Is Nothing Then Return
            If UserEdit AndAlso Double.TryParse(Text, d) Then
                UserEdit = False
                Value = d
            End If
            UpdateEditText()
        End Sub

        Public Overrides Sub UpButton()
            ValidateEditText()
            Value = Math.Round(dValue + CoercionInterval, 10)
        End Sub

        Public Overrides Sub DownButton()
            ValidateEditText()
            Value = Math.Round(dValue - CoercionInterval, 10)
        End Sub

        ' Enter or leaving the control takes the typed text.
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Return AndAlso UserEdit Then ValidateEditText()
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If UserEdit Then ValidateEditText()
            MyBase.OnLeave(e)
        End Sub

        ' Mono lays the edit box under the spin buttons, hiding the end of right-aligned text.
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If Controls.Count <> 2 Then Return
            Dim i As Integer = If(TypeOf Controls(0) Is TextBox, 0, 1)
            Controls(i).Width = Math.Min(Controls(i).Width, Controls(1 - i).Left)
        End Sub
    End Class

    Public Class Switch
        Inherits CheckBox
        Implements System.ComponentModel.ISupportInitialize

        Private bInit As Boolean
        Private cOn As Color = Color.Lime
        Private cOff As Color = Color.Gray
        Public SwitchStyle As NationalInstruments.UI.SwitchStyle
        Public CaptionBackColor As Color
        Public CaptionForeColor As Color
        Public Event StateChanging(ByVal sender As Object, ByVal e As NationalInstruments.UI.ActionCancelEventArgs)
        Public Event StateChanged(ByVal sender As Object, ByVal e As NationalInstruments.UI.ActionEventArgs)

        Public Sub New()
            AutoCheck = False
            Appearance = Appearance.Button
            Text = "OFF"
        End Sub

        Public Property Value() As Boolean
            Get
                Return Checked
            End Get
            Set(ByVal v As Boolean)
                If v = Checked Then Return
                If Not bInit Then
                    Dim e As New NationalInstruments.UI.ActionCancelEventArgs()
                    RaiseEvent StateChanging(Me, e)
                    If e.Cancel Then Return
                End If
                Checked = v
                Text = If(v, "ON", "OFF")
                Invalidate()
                If Not bInit Then RaiseEvent StateChanged(Me, New NationalInstruments.UI.ActionEventArgs())
            End Set
        End Property

        Public Property OnColor() As Color
            Get
                Return cOn
            End Get
            Set(ByVal c As Color)
                cOn = c
                Invalidate()
            End Set
        End Property

        Public Property OffColor() As Color
            Get
                Return cOff
            End Get
            Set(ByVal c As Color)
                cOff = c
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            bInit = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            bInit = False
        End Sub

        ' A click (or Space) asks to flip the state, through the same path as code setting Value.
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            Value = Not Value
            MyBase.OnClick(e)
        End Sub

        ' A slide: the lit half (OnColor, right) or the dark half (OffColor, left) with the state text.
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim r As Rectangle = ClientRectangle
            e.Graphics.Clear(BackColor)
            ControlPaint.DrawBorder3D(e.Graphics, r, Border3DStyle.Sunken)
            r.Width \= 2
            If Value Then r.X = r.Width
            Using b As New SolidBrush(If(Value, cOn, cOff))
                e.Graphics.FillRectangle(b, r)
            End Using
            ControlPaint.DrawBorder3D(e.Graphics, r)
            TextRenderer.DrawText(e.Graphics, Text, Font, r, ForeColor)
        End Sub
    End Class

End Namespace
