<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSelectAFG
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
        Me.dlg_AFG_Select_OK_Btn = New System.Windows.Forms.Button()
        Me.AFGmodelComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'dlg_AFG_Select_OK_Btn
        '
        Me.dlg_AFG_Select_OK_Btn.Location = New System.Drawing.Point(157, 72)
        Me.dlg_AFG_Select_OK_Btn.Name = "dlg_AFG_Select_OK_Btn"
        Me.dlg_AFG_Select_OK_Btn.Size = New System.Drawing.Size(78, 24)
        Me.dlg_AFG_Select_OK_Btn.TabIndex = 0
        Me.dlg_AFG_Select_OK_Btn.Text = "OK"
        Me.dlg_AFG_Select_OK_Btn.UseVisualStyleBackColor = True
        '
        'AFGmodelComboBox
        '
        Me.AFGmodelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AFGmodelComboBox.FormattingEnabled = True
        Me.AFGmodelComboBox.Items.AddRange(New Object() {"AFG-3021/AFG-3031", "AFG-3022/AFG-3032", "AFG-3051/AFG-3081", "AFG-2225", "AFG-2000/AFG-2100 Series", "MFG-2110/MFG-2120/MFG-2120MA/MFG-2130M", "MFG-2160MF/MFG-2160MR", "MFG-2230M/MFG-2260M", "MFG-2260MFA/MFG-2260MRA"})
        Me.AFGmodelComboBox.Location = New System.Drawing.Point(97, 31)
        Me.AFGmodelComboBox.Name = "AFGmodelComboBox"
        Me.AFGmodelComboBox.Size = New System.Drawing.Size(262, 22)
        Me.AFGmodelComboBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select:"
        '
        'dlgSelectAFG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(399, 110)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AFGmodelComboBox)
        Me.Controls.Add(Me.dlg_AFG_Select_OK_Btn)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSelectAFG"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dlg_AFG_Select_OK_Btn As System.Windows.Forms.Button
    Friend WithEvents AFGmodelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
