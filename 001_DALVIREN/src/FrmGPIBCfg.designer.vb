<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGPIBCfg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGPIBCfg))
        Me.rangeBPIBAddr = New NationalInstruments.UI.WindowsForms.NumericEdit
        Me.Label11 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.rdoGPIB = New System.Windows.Forms.RadioButton
        Me.rdoUSB = New System.Windows.Forms.RadioButton
        Me.rdoIP = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.numUsbCommNo = New NationalInstruments.UI.WindowsForms.NumericEdit
        Me.numIP1 = New NationalInstruments.UI.WindowsForms.NumericEdit
        Me.numIP2 = New NationalInstruments.UI.WindowsForms.NumericEdit
        Me.numIP3 = New NationalInstruments.UI.WindowsForms.NumericEdit
        Me.numIP4 = New NationalInstruments.UI.WindowsForms.NumericEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        CType(Me.rangeBPIBAddr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numUsbCommNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numIP1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numIP2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numIP3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numIP4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rangeBPIBAddr
        '
        Me.rangeBPIBAddr.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeBPIBAddr.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(0)
        Me.rangeBPIBAddr.Location = New System.Drawing.Point(178, 38)
        Me.rangeBPIBAddr.Name = "rangeBPIBAddr"
        Me.rangeBPIBAddr.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.rangeBPIBAddr.Range = New NationalInstruments.UI.Range(0, 15)
        Me.rangeBPIBAddr.Size = New System.Drawing.Size(100, 27)
        Me.rangeBPIBAddr.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(111, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 22)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Address"
        '
        'Button2
        '
        Me.Button2.FlatAppearance.BorderSize = 2
        Me.Button2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(251, 178)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(112, 47)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.FlatAppearance.BorderSize = 2
        Me.btnOK.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(98, 178)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(112, 47)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'rdoGPIB
        '
        Me.rdoGPIB.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoGPIB.Location = New System.Drawing.Point(37, 35)
        Me.rdoGPIB.Name = "rdoGPIB"
        Me.rdoGPIB.Size = New System.Drawing.Size(68, 33)
        Me.rdoGPIB.TabIndex = 0
        Me.rdoGPIB.TabStop = True
        Me.rdoGPIB.Text = "GPIB"
        Me.rdoGPIB.UseVisualStyleBackColor = True
        '
        'rdoUSB
        '
        Me.rdoUSB.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rdoUSB.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoUSB.Location = New System.Drawing.Point(37, 82)
        Me.rdoUSB.Name = "rdoUSB"
        Me.rdoUSB.Size = New System.Drawing.Size(68, 23)
        Me.rdoUSB.TabIndex = 2
        Me.rdoUSB.TabStop = True
        Me.rdoUSB.Text = "USB"
        Me.rdoUSB.UseVisualStyleBackColor = True
        '
        'rdoIP
        '
        Me.rdoIP.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoIP.Location = New System.Drawing.Point(37, 120)
        Me.rdoIP.Name = "rdoIP"
        Me.rdoIP.Size = New System.Drawing.Size(66, 23)
        Me.rdoIP.TabIndex = 4
        Me.rdoIP.TabStop = True
        Me.rdoIP.Text = "IP"
        Me.rdoIP.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(109, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 22)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "COM"
        '
        'numUsbCommNo
        '
        Me.numUsbCommNo.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numUsbCommNo.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(0)
        Me.numUsbCommNo.Location = New System.Drawing.Point(178, 80)
        Me.numUsbCommNo.Name = "numUsbCommNo"
        Me.numUsbCommNo.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.numUsbCommNo.Range = New NationalInstruments.UI.Range(1, 30)
        Me.numUsbCommNo.Size = New System.Drawing.Size(100, 27)
        Me.numUsbCommNo.TabIndex = 3
        Me.numUsbCommNo.Value = 1.0R
        '
        'numIP1
        '
        Me.numIP1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numIP1.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(0)
        Me.numIP1.Location = New System.Drawing.Point(109, 118)
        Me.numIP1.Name = "numIP1"
        Me.numIP1.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.numIP1.Range = New NationalInstruments.UI.Range(0, 255)
        Me.numIP1.Size = New System.Drawing.Size(48, 27)
        Me.numIP1.TabIndex = 5
        '
        'numIP2
        '
        Me.numIP2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numIP2.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(0)
        Me.numIP2.Location = New System.Drawing.Point(178, 118)
        Me.numIP2.Name = "numIP2"
        Me.numIP2.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.numIP2.Range = New NationalInstruments.UI.Range(0, 255)
        Me.numIP2.Size = New System.Drawing.Size(48, 27)
        Me.numIP2.TabIndex = 6
        '
        'numIP3
        '
        Me.numIP3.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numIP3.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(0)
        Me.numIP3.Location = New System.Drawing.Point(247, 118)
        Me.numIP3.Name = "numIP3"
        Me.numIP3.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.numIP3.Range = New NationalInstruments.UI.Range(0, 255)
        Me.numIP3.Size = New System.Drawing.Size(48, 27)
        Me.numIP3.TabIndex = 7
        '
        'numIP4
        '
        Me.numIP4.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numIP4.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(0)
        Me.numIP4.Location = New System.Drawing.Point(315, 118)
        Me.numIP4.Name = "numIP4"
        Me.numIP4.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceToRange
        Me.numIP4.Range = New NationalInstruments.UI.Range(0, 255)
        Me.numIP4.Size = New System.Drawing.Size(48, 27)
        Me.numIP4.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(163, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(11, 22)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "."
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(228, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 22)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(298, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(11, 22)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "."
        '
        'FrmGPIBCfg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 239)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.numIP4)
        Me.Controls.Add(Me.numIP3)
        Me.Controls.Add(Me.numIP2)
        Me.Controls.Add(Me.numIP1)
        Me.Controls.Add(Me.numUsbCommNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rdoIP)
        Me.Controls.Add(Me.rdoUSB)
        Me.Controls.Add(Me.rdoGPIB)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.rangeBPIBAddr)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmGPIBCfg"
        Me.Text = "Config"
        Me.TopMost = True
        CType(Me.rangeBPIBAddr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numUsbCommNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numIP1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numIP2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numIP3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numIP4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rangeBPIBAddr As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rdoGPIB As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUSB As System.Windows.Forms.RadioButton
    Friend WithEvents rdoIP As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numUsbCommNo As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents numIP1 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents numIP2 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents numIP3 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents numIP4 As NationalInstruments.UI.WindowsForms.NumericEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
