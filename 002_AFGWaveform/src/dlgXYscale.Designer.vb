<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgXYscale
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        X_Unit = New System.Windows.Forms.Label()
        X_UnitComboBox = New System.Windows.Forms.ComboBox()
        X_GroupBox = New System.Windows.Forms.GroupBox()
        Freq = New System.Windows.Forms.Label()
        XYScale_Ok = New System.Windows.Forms.Button()
        Volt = New System.Windows.Forms.Label()
        Y_GroupBox = New System.Windows.Forms.GroupBox()
        Y_Unit = New System.Windows.Forms.Label()
        Y_UnitComboBox = New System.Windows.Forms.ComboBox()
        Button2 = New System.Windows.Forms.Button()
        X_GroupBox.SuspendLayout()
        Y_GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'X_Unit
        '
        X_Unit.AutoSize = True
        X_Unit.Location = New System.Drawing.Point(17, 28)
        X_Unit.Name = "X_Unit"
        X_Unit.Size = New System.Drawing.Size(30, 14)
        X_Unit.TabIndex = 0
        X_Unit.Text = "Unit"
        '
        'X_UnitComboBox
        '
        X_UnitComboBox.FormattingEnabled = True
        X_UnitComboBox.Items.AddRange(New Object() {"Address", "Time"})
        X_UnitComboBox.Location = New System.Drawing.Point(80, 24)
        X_UnitComboBox.Name = "X_UnitComboBox"
        X_UnitComboBox.Size = New System.Drawing.Size(121, 22)
        X_UnitComboBox.TabIndex = 2
        '
        'X_GroupBox
        '
        X_GroupBox.Controls.Add(Freq)
        X_GroupBox.Controls.Add(X_Unit)
        X_GroupBox.Controls.Add(X_UnitComboBox)
        X_GroupBox.Location = New System.Drawing.Point(12, 14)
        X_GroupBox.Name = "X_GroupBox"
        X_GroupBox.Size = New System.Drawing.Size(230, 86)
        X_GroupBox.TabIndex = 3
        X_GroupBox.TabStop = False
        X_GroupBox.Text = "X-axis Unit Setting"
        '
        'Freq
        '
        Freq.AutoSize = True
        Freq.Location = New System.Drawing.Point(17, 55)
        Freq.Name = "Freq"
        Freq.Size = New System.Drawing.Size(62, 14)
        Freq.TabIndex = 3
        Freq.Text = "Frequency"
        '
        'XYScale_Ok
        '
        XYScale_Ok.Location = New System.Drawing.Point(165, 119)
        XYScale_Ok.Name = "XYScale_Ok"
        XYScale_Ok.Size = New System.Drawing.Size(77, 22)
        XYScale_Ok.TabIndex = 4
        XYScale_Ok.Text = "OK"
        XYScale_Ok.UseVisualStyleBackColor = True
        '
        'Volt
        '
        Volt.AutoSize = True
        Volt.Location = New System.Drawing.Point(17, 55)
        Volt.Name = "Volt"
        Volt.Size = New System.Drawing.Size(48, 14)
        Volt.TabIndex = 3
        Volt.Text = "Voltage"
        '
        'Y_GroupBox
        '
        Y_GroupBox.Controls.Add(Volt)
        Y_GroupBox.Controls.Add(Y_Unit)
        Y_GroupBox.Controls.Add(Y_UnitComboBox)
        Y_GroupBox.Location = New System.Drawing.Point(270, 14)
        Y_GroupBox.Name = "Y_GroupBox"
        Y_GroupBox.Size = New System.Drawing.Size(230, 86)
        Y_GroupBox.TabIndex = 4
        Y_GroupBox.TabStop = False
        Y_GroupBox.Text = "Y-axis Unit Setting"
        '
        'Y_Unit
        '
        Y_Unit.AutoSize = True
        Y_Unit.Location = New System.Drawing.Point(17, 28)
        Y_Unit.Name = "Y_Unit"
        Y_Unit.Size = New System.Drawing.Size(30, 14)
        Y_Unit.TabIndex = 0
        Y_Unit.Text = "Unit"
        '
        'Y_UnitComboBox
        '
        Y_UnitComboBox.FormattingEnabled = True
        Y_UnitComboBox.Items.AddRange(New Object() {"Address", "Time"})
        Y_UnitComboBox.Location = New System.Drawing.Point(80, 24)
        Y_UnitComboBox.Name = "Y_UnitComboBox"
        Y_UnitComboBox.Size = New System.Drawing.Size(121, 22)
        Y_UnitComboBox.TabIndex = 2
        '
        'Button2
        '
        Button2.Location = New System.Drawing.Point(260, 119)
        Button2.Name = "Button2"
        Button2.Size = New System.Drawing.Size(77, 22)
        Button2.TabIndex = 4
        Button2.Text = "Cancel"
        Button2.UseVisualStyleBackColor = True
        '
        'dlgXYscale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 149)
        Me.Controls.Add(Y_GroupBox)
        Me.Controls.Add(Button2)
        Me.Controls.Add(XYScale_Ok)
        Me.Controls.Add(X_GroupBox)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "dlgXYscale"
        Me.Text = "dlgXYscale"
        X_GroupBox.ResumeLayout(False)
        X_GroupBox.PerformLayout()
        Y_GroupBox.ResumeLayout(False)
        Y_GroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents X_Unit As System.Windows.Forms.Label
    Friend WithEvents X_UnitComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents X_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Freq As System.Windows.Forms.Label
    Friend WithEvents XYScale_Ok As System.Windows.Forms.Button
    Friend WithEvents Y_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Volt As System.Windows.Forms.Label
    Friend WithEvents Y_Unit As System.Windows.Forms.Label
    Friend WithEvents Y_UnitComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
