<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOption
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.grpAFGInterface = New System.Windows.Forms.GroupBox()
        Me.LANRBtn = New System.Windows.Forms.RadioButton()
        Me.USBRBtn = New System.Windows.Forms.RadioButton()
        Me.GPIBRBtn = New System.Windows.Forms.RadioButton()
        Me.COMRBtn = New System.Windows.Forms.RadioButton()
        Me.cboUSBDescript = New System.Windows.Forms.ComboBox()
        Me.cboGPIBDescript = New System.Windows.Forms.ComboBox()
        Me.cboComPort = New System.Windows.Forms.ComboBox()
        Me.cboLANText = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpAFGInterface.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(243, 142)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 31)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 24)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'grpAFGInterface
        '
        Me.grpAFGInterface.Controls.Add(Me.cboLANText)
        Me.grpAFGInterface.Controls.Add(Me.LANRBtn)
        Me.grpAFGInterface.Controls.Add(Me.USBRBtn)
        Me.grpAFGInterface.Controls.Add(Me.GPIBRBtn)
        Me.grpAFGInterface.Controls.Add(Me.COMRBtn)
        Me.grpAFGInterface.Controls.Add(Me.cboUSBDescript)
        Me.grpAFGInterface.Controls.Add(Me.cboGPIBDescript)
        Me.grpAFGInterface.Controls.Add(Me.cboComPort)
        Me.grpAFGInterface.Location = New System.Drawing.Point(3, 3)
        Me.grpAFGInterface.Name = "grpAFGInterface"
        Me.grpAFGInterface.Size = New System.Drawing.Size(383, 126)
        Me.grpAFGInterface.TabIndex = 1
        Me.grpAFGInterface.TabStop = False
        Me.grpAFGInterface.Text = "Interface"
        '
        'LANRBtn
        '
        Me.LANRBtn.AutoSize = True
        Me.LANRBtn.Location = New System.Drawing.Point(15, 91)
        Me.LANRBtn.Name = "LANRBtn"
        Me.LANRBtn.Size = New System.Drawing.Size(95, 18)
        Me.LANRBtn.TabIndex = 10
        Me.LANRBtn.TabStop = True
        Me.LANRBtn.Text = "LAN Address:"
        Me.LANRBtn.UseVisualStyleBackColor = True
        '
        'USBRBtn
        '
        Me.USBRBtn.AutoSize = True
        Me.USBRBtn.Location = New System.Drawing.Point(14, 136)
        Me.USBRBtn.Name = "USBRBtn"
        Me.USBRBtn.Size = New System.Drawing.Size(97, 18)
        Me.USBRBtn.TabIndex = 8
        Me.USBRBtn.TabStop = True
        Me.USBRBtn.Text = "USB Descript:"
        Me.USBRBtn.UseVisualStyleBackColor = True
        Me.USBRBtn.Visible = False
        '
        'GPIBRBtn
        '
        Me.GPIBRBtn.AutoSize = True
        Me.GPIBRBtn.Location = New System.Drawing.Point(14, 57)
        Me.GPIBRBtn.Name = "GPIBRBtn"
        Me.GPIBRBtn.Size = New System.Drawing.Size(100, 18)
        Me.GPIBRBtn.TabIndex = 7
        Me.GPIBRBtn.TabStop = True
        Me.GPIBRBtn.Text = "GPIB Address:"
        Me.GPIBRBtn.UseVisualStyleBackColor = True
        '
        'COMRBtn
        '
        Me.COMRBtn.AutoSize = True
        Me.COMRBtn.Location = New System.Drawing.Point(14, 23)
        Me.COMRBtn.Name = "COMRBtn"
        Me.COMRBtn.Size = New System.Drawing.Size(102, 18)
        Me.COMRBtn.TabIndex = 6
        Me.COMRBtn.TabStop = True
        Me.COMRBtn.Text = "COM/USB Port:"
        Me.COMRBtn.UseVisualStyleBackColor = True
        '
        'cboUSBDescript
        '
        Me.cboUSBDescript.FormattingEnabled = True
        Me.cboUSBDescript.Location = New System.Drawing.Point(106, 136)
        Me.cboUSBDescript.Name = "cboUSBDescript"
        Me.cboUSBDescript.Size = New System.Drawing.Size(242, 22)
        Me.cboUSBDescript.TabIndex = 5
        Me.cboUSBDescript.Visible = False
        '
        'cboGPIBDescript
        '
        Me.cboGPIBDescript.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGPIBDescript.FormattingEnabled = True
        Me.cboGPIBDescript.Location = New System.Drawing.Point(129, 57)
        Me.cboGPIBDescript.Name = "cboGPIBDescript"
        Me.cboGPIBDescript.Size = New System.Drawing.Size(219, 22)
        Me.cboGPIBDescript.TabIndex = 3
        '
        'cboComPort
        '
        Me.cboComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComPort.FormattingEnabled = True
        Me.cboComPort.Location = New System.Drawing.Point(129, 23)
        Me.cboComPort.Name = "cboComPort"
        Me.cboComPort.Size = New System.Drawing.Size(219, 22)
        Me.cboComPort.TabIndex = 1
        '
        'cboLANText
        '
        Me.cboLANText.Location = New System.Drawing.Point(129, 91)
        Me.cboLANText.Name = "cboLANText"
        Me.cboLANText.Size = New System.Drawing.Size(100, 22)
        Me.cboLANText.TabIndex = 11
        Me.cboLANText.Text = "192.168.1.1"
        '
        'dlgOption
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(401, 187)
        Me.Controls.Add(Me.grpAFGInterface)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpAFGInterface.ResumeLayout(False)
        Me.grpAFGInterface.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents grpAFGInterface As System.Windows.Forms.GroupBox
    Friend WithEvents cboComPort As System.Windows.Forms.ComboBox
    Friend WithEvents cboGPIBDescript As System.Windows.Forms.ComboBox
    Friend WithEvents cboUSBDescript As System.Windows.Forms.ComboBox
    Friend WithEvents COMRBtn As System.Windows.Forms.RadioButton
    Friend WithEvents USBRBtn As System.Windows.Forms.RadioButton
    Friend WithEvents GPIBRBtn As System.Windows.Forms.RadioButton
    Friend WithEvents LANRBtn As System.Windows.Forms.RadioButton
    Friend WithEvents cboLANText As System.Windows.Forms.TextBox

End Class
