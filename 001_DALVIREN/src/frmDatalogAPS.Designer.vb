<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDatalogAPS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatalogAPS))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnSaveDataLog = New System.Windows.Forms.Button()
        Me.btnDataLogRun = New System.Windows.Forms.Button()
        Me.btnDataLogStop = New System.Windows.Forms.Button()
        Me.btnDataReload = New System.Windows.Forms.Button()
        Me.PanelOutputRange = New System.Windows.Forms.Panel()
        Me.rdoHarmonic_V = New System.Windows.Forms.RadioButton()
        Me.rdoHarmonic = New System.Windows.Forms.RadioButton()
        Me.rdoNormal = New System.Windows.Forms.RadioButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelIdx = New System.Windows.Forms.Label()
        Me.flexLog1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnlHarmonic = New System.Windows.Forms.Panel()
        Me.rdoHarmCurrVal = New System.Windows.Forms.RadioButton()
        Me.rdoHarmRatio = New System.Windows.Forms.RadioButton()
        Me.PanelOutputRange.SuspendLayout()
        CType(Me.flexLog1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHarmonic.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackgroundImage = CType(resources.GetObject("btnOK.BackgroundImage"), System.Drawing.Image)
        Me.btnOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOK.Font = New System.Drawing.Font("Microsoft JhengHei", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.btnOK.Location = New System.Drawing.Point(826, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(167, 69)
        Me.btnOK.TabIndex = 29
        Me.btnOK.Text = "Exit"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnSaveDataLog
        '
        Me.btnSaveDataLog.Enabled = False
        Me.btnSaveDataLog.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveDataLog.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSaveDataLog.Location = New System.Drawing.Point(19, 7)
        Me.btnSaveDataLog.Name = "btnSaveDataLog"
        Me.btnSaveDataLog.Size = New System.Drawing.Size(81, 52)
        Me.btnSaveDataLog.TabIndex = 192
        Me.btnSaveDataLog.Text = "Save"
        Me.btnSaveDataLog.UseVisualStyleBackColor = True
        '
        'btnDataLogRun
        '
        Me.btnDataLogRun.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDataLogRun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDataLogRun.Location = New System.Drawing.Point(181, 7)
        Me.btnDataLogRun.Name = "btnDataLogRun"
        Me.btnDataLogRun.Size = New System.Drawing.Size(81, 52)
        Me.btnDataLogRun.TabIndex = 193
        Me.btnDataLogRun.Text = "Record"
        Me.btnDataLogRun.UseVisualStyleBackColor = True
        '
        'btnDataLogStop
        '
        Me.btnDataLogStop.Enabled = False
        Me.btnDataLogStop.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDataLogStop.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDataLogStop.Location = New System.Drawing.Point(262, 7)
        Me.btnDataLogStop.Name = "btnDataLogStop"
        Me.btnDataLogStop.Size = New System.Drawing.Size(81, 52)
        Me.btnDataLogStop.TabIndex = 194
        Me.btnDataLogStop.Text = "Stop"
        Me.btnDataLogStop.UseVisualStyleBackColor = True
        '
        'btnDataReload
        '
        Me.btnDataReload.Enabled = False
        Me.btnDataReload.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDataReload.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDataReload.Location = New System.Drawing.Point(100, 7)
        Me.btnDataReload.Name = "btnDataReload"
        Me.btnDataReload.Size = New System.Drawing.Size(81, 52)
        Me.btnDataReload.TabIndex = 195
        Me.btnDataReload.Text = "Reset"
        Me.btnDataReload.UseVisualStyleBackColor = True
        '
        'PanelOutputRange
        '
        Me.PanelOutputRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.PanelOutputRange.BackgroundImage = CType(resources.GetObject("PanelOutputRange.BackgroundImage"), System.Drawing.Image)
        Me.PanelOutputRange.Controls.Add(Me.rdoHarmonic_V)
        Me.PanelOutputRange.Controls.Add(Me.rdoHarmonic)
        Me.PanelOutputRange.Controls.Add(Me.rdoNormal)
        Me.PanelOutputRange.Location = New System.Drawing.Point(364, 1)
        Me.PanelOutputRange.Name = "PanelOutputRange"
        Me.PanelOutputRange.Size = New System.Drawing.Size(117, 61)
        Me.PanelOutputRange.TabIndex = 197
        '
        'rdoHarmonic_V
        '
        Me.rdoHarmonic_V.AutoSize = True
        Me.rdoHarmonic_V.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.rdoHarmonic_V.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoHarmonic_V.Location = New System.Drawing.Point(8, 41)
        Me.rdoHarmonic_V.Name = "rdoHarmonic_V"
        Me.rdoHarmonic_V.Size = New System.Drawing.Size(102, 23)
        Me.rdoHarmonic_V.TabIndex = 3
        Me.rdoHarmonic_V.Text = "Harmonic V"
        Me.rdoHarmonic_V.UseVisualStyleBackColor = False
        '
        'rdoHarmonic
        '
        Me.rdoHarmonic.AutoSize = True
        Me.rdoHarmonic.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.rdoHarmonic.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoHarmonic.Location = New System.Drawing.Point(8, 20)
        Me.rdoHarmonic.Name = "rdoHarmonic"
        Me.rdoHarmonic.Size = New System.Drawing.Size(97, 23)
        Me.rdoHarmonic.TabIndex = 2
        Me.rdoHarmonic.Text = "Harmonic I"
        Me.rdoHarmonic.UseVisualStyleBackColor = False
        '
        'rdoNormal
        '
        Me.rdoNormal.AutoSize = True
        Me.rdoNormal.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.rdoNormal.Checked = True
        Me.rdoNormal.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoNormal.Location = New System.Drawing.Point(8, 0)
        Me.rdoNormal.Name = "rdoNormal"
        Me.rdoNormal.Size = New System.Drawing.Size(74, 23)
        Me.rdoNormal.TabIndex = 1
        Me.rdoNormal.TabStop = True
        Me.rdoNormal.Text = "Normal"
        Me.rdoNormal.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(681, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 22)
        Me.Label1.TabIndex = 202
        Me.Label1.Text = "Index:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelIdx
        '
        Me.LabelIdx.BackColor = System.Drawing.Color.White
        Me.LabelIdx.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelIdx.Location = New System.Drawing.Point(745, 34)
        Me.LabelIdx.Name = "LabelIdx"
        Me.LabelIdx.Size = New System.Drawing.Size(75, 22)
        Me.LabelIdx.TabIndex = 201
        Me.LabelIdx.Text = "0"
        Me.LabelIdx.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'flexLog1
        '
        Me.flexLog1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexLog1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexLog1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexLog1.AutoResize = True
        Me.flexLog1.ColumnInfo = resources.GetString("flexLog1.ColumnInfo")
        Me.flexLog1.Font = New System.Drawing.Font("PMingLiU", 9.0!)
        Me.flexLog1.Location = New System.Drawing.Point(17, 87)
        Me.flexLog1.Name = "flexLog1"
        Me.flexLog1.Rows.Count = 1
        Me.flexLog1.Rows.DefaultSize = 21
        Me.flexLog1.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.flexLog1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.flexLog1.Size = New System.Drawing.Size(977, 586)
        Me.flexLog1.StyleInfo = resources.GetString("flexLog1.StyleInfo")
        Me.flexLog1.TabIndex = 209
        '
        'pnlHarmonic
        '
        Me.pnlHarmonic.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.pnlHarmonic.Controls.Add(Me.rdoHarmCurrVal)
        Me.pnlHarmonic.Controls.Add(Me.rdoHarmRatio)
        Me.pnlHarmonic.Enabled = False
        Me.pnlHarmonic.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlHarmonic.Location = New System.Drawing.Point(505, 1)
        Me.pnlHarmonic.Name = "pnlHarmonic"
        Me.pnlHarmonic.Size = New System.Drawing.Size(75, 55)
        Me.pnlHarmonic.TabIndex = 210
        '
        'rdoHarmCurrVal
        '
        Me.rdoHarmCurrVal.AutoSize = True
        Me.rdoHarmCurrVal.Checked = True
        Me.rdoHarmCurrVal.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoHarmCurrVal.Location = New System.Drawing.Point(3, 5)
        Me.rdoHarmCurrVal.Name = "rdoHarmCurrVal"
        Me.rdoHarmCurrVal.Size = New System.Drawing.Size(63, 23)
        Me.rdoHarmCurrVal.TabIndex = 0
        Me.rdoHarmCurrVal.TabStop = True
        Me.rdoHarmCurrVal.Text = "Value"
        Me.rdoHarmCurrVal.UseVisualStyleBackColor = True
        '
        'rdoHarmRatio
        '
        Me.rdoHarmRatio.AutoSize = True
        Me.rdoHarmRatio.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoHarmRatio.Location = New System.Drawing.Point(3, 30)
        Me.rdoHarmRatio.Name = "rdoHarmRatio"
        Me.rdoHarmRatio.Size = New System.Drawing.Size(61, 23)
        Me.rdoHarmRatio.TabIndex = 1
        Me.rdoHarmRatio.Text = "Ratio"
        Me.rdoHarmRatio.UseVisualStyleBackColor = True
        '
        'frmDatalogAPS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1011, 690)
        Me.ControlBox = False
        Me.Controls.Add(Me.flexLog1)
        Me.Controls.Add(Me.pnlHarmonic)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelIdx)
        Me.Controls.Add(Me.PanelOutputRange)
        Me.Controls.Add(Me.btnSaveDataLog)
        Me.Controls.Add(Me.btnDataLogRun)
        Me.Controls.Add(Me.btnDataLogStop)
        Me.Controls.Add(Me.btnDataReload)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDatalogAPS"
        Me.Text = "DALVIREN Series Data Logging"
        Me.PanelOutputRange.ResumeLayout(False)
        Me.PanelOutputRange.PerformLayout()
        CType(Me.flexLog1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHarmonic.ResumeLayout(False)
        Me.pnlHarmonic.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnSaveDataLog As System.Windows.Forms.Button
    Friend WithEvents btnDataLogRun As System.Windows.Forms.Button
    Friend WithEvents btnDataLogStop As System.Windows.Forms.Button
    Friend WithEvents btnDataReload As System.Windows.Forms.Button
    Friend WithEvents PanelOutputRange As System.Windows.Forms.Panel
    Friend WithEvents rdoHarmonic As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNormal As System.Windows.Forms.RadioButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelIdx As System.Windows.Forms.Label
    Friend WithEvents flexLog1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents pnlHarmonic As System.Windows.Forms.Panel
    Friend WithEvents rdoHarmRatio As System.Windows.Forms.RadioButton
    Friend WithEvents rdoHarmCurrVal As System.Windows.Forms.RadioButton
    Friend WithEvents rdoHarmonic_V As System.Windows.Forms.RadioButton
End Class
