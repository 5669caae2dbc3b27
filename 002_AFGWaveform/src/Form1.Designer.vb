<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MeasLabel = New System.Windows.Forms.Label()
        Me.UpdateWaveformMeasurement = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'MeasLabel
        '
        Me.MeasLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MeasLabel.AutoSize = True
        Me.MeasLabel.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MeasLabel.Location = New System.Drawing.Point(651, 9)
        Me.MeasLabel.Name = "MeasLabel"
        Me.MeasLabel.Size = New System.Drawing.Size(204, 18)
        Me.MeasLabel.TabIndex = 0
        Me.MeasLabel.Text = "IEC THD: __ [%], CSA THD: __ [%]"
        Me.MeasLabel.Visible = False
        '
        'UpdateWaveformMeasurement
        '
        Me.UpdateWaveformMeasurement.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpdateWaveformMeasurement.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpdateWaveformMeasurement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.UpdateWaveformMeasurement.Location = New System.Drawing.Point(876, 3)
        Me.UpdateWaveformMeasurement.Name = "UpdateWaveformMeasurement"
        Me.UpdateWaveformMeasurement.Size = New System.Drawing.Size(66, 31)
        Me.UpdateWaveformMeasurement.TabIndex = 1
        Me.UpdateWaveformMeasurement.Text = "Update"
        Me.UpdateWaveformMeasurement.UseVisualStyleBackColor = True
        Me.UpdateWaveformMeasurement.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(948, 658)
        Me.Controls.Add(Me.UpdateWaveformMeasurement)
        Me.Controls.Add(Me.MeasLabel)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MeasLabel As System.Windows.Forms.Label
    Friend WithEvents UpdateWaveformMeasurement As System.Windows.Forms.Button

End Class
