<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgMath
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboOperate = New System.Windows.Forms.ComboBox()
        Me.chkMathSize = New System.Windows.Forms.CheckBox()
        Me.chkFitAmp = New System.Windows.Forms.CheckBox()
        Me.btnFormMem = New System.Windows.Forms.Button()
        Me.btnFromStd = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(90, 112)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 31)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 24)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 24)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Operate:"
        '
        'cboOperate
        '
        Me.cboOperate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperate.Items.AddRange(New Object() {"Add", "Subtract", "Multiply", "Absolute", "Invert", "Mirror"})
        Me.cboOperate.Location = New System.Drawing.Point(90, 12)
        Me.cboOperate.Name = "cboOperate"
        Me.cboOperate.Size = New System.Drawing.Size(146, 22)
        Me.cboOperate.TabIndex = 1
        '
        'chkMathSize
        '
        Me.chkMathSize.AutoSize = True
        Me.chkMathSize.Location = New System.Drawing.Point(15, 46)
        Me.chkMathSize.Name = "chkMathSize"
        Me.chkMathSize.TabIndex = 2
        Me.chkMathSize.Text = "Math Size"
        '
        'chkFitAmp
        '
        Me.chkFitAmp.AutoSize = True
        Me.chkFitAmp.Location = New System.Drawing.Point(130, 46)
        Me.chkFitAmp.Name = "chkFitAmp"
        Me.chkFitAmp.TabIndex = 3
        Me.chkFitAmp.Text = "Fit Amp"
        '
        'btnFormMem
        '
        Me.btnFormMem.Location = New System.Drawing.Point(15, 76)
        Me.btnFormMem.Name = "btnFormMem"
        Me.btnFormMem.Size = New System.Drawing.Size(100, 24)
        Me.btnFormMem.TabIndex = 4
        Me.btnFormMem.Text = "Memory"
        '
        'btnFromStd
        '
        Me.btnFromStd.Location = New System.Drawing.Point(130, 76)
        Me.btnFromStd.Name = "btnFromStd"
        Me.btnFromStd.Size = New System.Drawing.Size(100, 24)
        Me.btnFromStd.TabIndex = 5
        Me.btnFromStd.Text = "Standard"
        '
        'dlgMath
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(248, 155)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboOperate)
        Me.Controls.Add(Me.chkMathSize)
        Me.Controls.Add(Me.chkFitAmp)
        Me.Controls.Add(Me.btnFormMem)
        Me.Controls.Add(Me.btnFromStd)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgMath"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Waveform Math"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboOperate As System.Windows.Forms.ComboBox
    Friend WithEvents chkMathSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkFitAmp As System.Windows.Forms.CheckBox
    Friend WithEvents btnFormMem As System.Windows.Forms.Button
    Friend WithEvents btnFromStd As System.Windows.Forms.Button

End Class
