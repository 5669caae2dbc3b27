<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGDS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGDS))
        Me.picWave = New System.Windows.Forms.PictureBox()
        Me.btnCapture = New System.Windows.Forms.Button()
        Me.btnInsert = New System.Windows.Forms.Button()
        Me.chkConnect = New System.Windows.Forms.CheckBox()
        Me.cboChannel = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.cboPort = New System.Windows.Forms.ComboBox()
        Me.WaveformParamaterListbox = New System.Windows.Forms.ListBox()
        Me.Harmonic_File = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.GDS3K_File_Open = New System.Windows.Forms.Button()
        CType(Me.picWave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Harmonic_File.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'picWave
        '
        Me.picWave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.picWave.Location = New System.Drawing.Point(0, 1)
        Me.picWave.Name = "picWave"
        Me.picWave.Size = New System.Drawing.Size(668, 643)
        Me.picWave.TabIndex = 0
        Me.picWave.TabStop = False
        '
        'btnCapture
        '
        Me.btnCapture.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCapture.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCapture.Location = New System.Drawing.Point(690, 537)
        Me.btnCapture.Name = "btnCapture"
        Me.btnCapture.Size = New System.Drawing.Size(158, 48)
        Me.btnCapture.TabIndex = 7
        Me.btnCapture.Text = "Capture"
        Me.btnCapture.UseVisualStyleBackColor = True
        '
        'btnInsert
        '
        Me.btnInsert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInsert.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInsert.Location = New System.Drawing.Point(690, 589)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(158, 48)
        Me.btnInsert.TabIndex = 8
        Me.btnInsert.Text = "Insert"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'chkConnect
        '
        Me.chkConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkConnect.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkConnect.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConnect.Location = New System.Drawing.Point(690, 484)
        Me.chkConnect.Name = "chkConnect"
        Me.chkConnect.Size = New System.Drawing.Size(158, 48)
        Me.chkConnect.TabIndex = 10
        Me.chkConnect.Text = "Connect"
        Me.chkConnect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkConnect.UseVisualStyleBackColor = True
        '
        'cboChannel
        '
        Me.cboChannel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboChannel.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboChannel.FormattingEnabled = True
        Me.cboChannel.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cboChannel.Location = New System.Drawing.Point(690, 69)
        Me.cboChannel.Name = "cboChannel"
        Me.cboChannel.Size = New System.Drawing.Size(158, 22)
        Me.cboChannel.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(690, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 14)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Channel:"
        '
        'lblPort
        '
        Me.lblPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPort.AutoSize = True
        Me.lblPort.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPort.Location = New System.Drawing.Point(690, 7)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(31, 14)
        Me.lblPort.TabIndex = 15
        Me.lblPort.Text = "Port:"
        '
        'cboPort
        '
        Me.cboPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPort.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPort.FormattingEnabled = True
        Me.cboPort.Location = New System.Drawing.Point(690, 24)
        Me.cboPort.Name = "cboPort"
        Me.cboPort.Size = New System.Drawing.Size(158, 22)
        Me.cboPort.TabIndex = 16
        '
        'WaveformParamaterListbox
        '
        Me.WaveformParamaterListbox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WaveformParamaterListbox.FormattingEnabled = True
        Me.WaveformParamaterListbox.ItemHeight = 14
        Me.WaveformParamaterListbox.Location = New System.Drawing.Point(674, 103)
        Me.WaveformParamaterListbox.Name = "WaveformParamaterListbox"
        Me.WaveformParamaterListbox.Size = New System.Drawing.Size(174, 298)
        Me.WaveformParamaterListbox.TabIndex = 17
        '
        'Harmonic_File
        '
        Me.Harmonic_File.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Harmonic_File.Controls.Add(Me.TableLayoutPanel2)
        Me.Harmonic_File.Location = New System.Drawing.Point(690, 408)
        Me.Harmonic_File.Name = "Harmonic_File"
        Me.Harmonic_File.Size = New System.Drawing.Size(158, 72)
        Me.Harmonic_File.TabIndex = 18
        Me.Harmonic_File.TabStop = False
        Me.Harmonic_File.Text = "File"
        Me.Harmonic_File.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.GDS3K_File_Open, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(31, 19)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(118, 47)
        Me.TableLayoutPanel2.TabIndex = 1
        Me.TableLayoutPanel2.Visible = False
        '
        'GDS3K_File_Open
        '
        Me.GDS3K_File_Open.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GDS3K_File_Open.Location = New System.Drawing.Point(24, 9)
        Me.GDS3K_File_Open.Name = "GDS3K_File_Open"
        Me.GDS3K_File_Open.Size = New System.Drawing.Size(69, 28)
        Me.GDS3K_File_Open.TabIndex = 0
        Me.GDS3K_File_Open.Text = "Open..."
        Me.GDS3K_File_Open.Visible = False
        '
        'frmGDS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(851, 646)
        Me.Controls.Add(Me.Harmonic_File)
        Me.Controls.Add(Me.WaveformParamaterListbox)
        Me.Controls.Add(Me.cboPort)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboChannel)
        Me.Controls.Add(Me.chkConnect)
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.btnCapture)
        Me.Controls.Add(Me.picWave)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGDS"
        Me.ShowIcon = False
        Me.Text = "GDS Waveform"
        CType(Me.picWave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Harmonic_File.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picWave As System.Windows.Forms.PictureBox
    Friend WithEvents btnCapture As System.Windows.Forms.Button
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents chkConnect As System.Windows.Forms.CheckBox
    Friend WithEvents cboChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents cboPort As System.Windows.Forms.ComboBox
    Friend WithEvents WaveformParamaterListbox As System.Windows.Forms.ListBox
    Friend WithEvents Harmonic_File As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GDS3K_File_Open As System.Windows.Forms.Button
End Class
