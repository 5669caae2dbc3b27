Imports NationalInstruments.UI.WindowsForms
Imports NationalInstruments.UI
Partial Class MainForm1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm1))
        Me.LabelCal.ForeColor = System.Drawing.Color.White
        Me.LabelCal.Location = New System.Drawing.Point(481, 6)
        Me.LabelCal.Name = "LabelCal"
        Me.LabelCal.Size = New System.Drawing.Size(69, 23)
        Me.LabelCal.TabIndex = 210
        Me.LabelCal.Text = "Cal"
        Me.LabelCal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.LabelCal, "Calibration Data Error")
        Me.LabelOCRMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.LabelOCRMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOCRMS.ForeColor = System.Drawing.Color.White
        Me.LabelOCRMS.Location = New System.Drawing.Point(87, 6)
        Me.LabelOCRMS.Name = "LabelOCRMS"
        Me.LabelOCRMS.Size = New System.Drawing.Size(78, 23)
        Me.LabelOCRMS.TabIndex = 209
        Me.LabelOCRMS.Text = "OC RMS"
        Me.LabelOCRMS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.LabelOCRMS, "Output Overcurrent [RMS]")
        Me.LabelOV.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.LabelOV.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOV.ForeColor = System.Drawing.Color.White
        Me.LabelOV.Location = New System.Drawing.Point(10, 6)
        Me.LabelOV.Name = "LabelOV"
        Me.LabelOV.Size = New System.Drawing.Size(69, 23)
        Me.LabelOV.TabIndex = 208
        Me.LabelOV.Text = "OV"
        Me.LabelOV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.LabelOV, "Output Overvoltage")
        Me.btnProgJump0.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProgJump0.Image = CType(resources.GetObject("btnProgJump0.Image"), System.Drawing.Image)
        Me.btnProgJump0.Location = New System.Drawing.Point(842, 27)
        Me.btnProgJump0.Name = "btnProgJump0"
        Me.btnProgJump0.Size = New System.Drawing.Size(24, 25)
        Me.btnProgJump0.TabIndex = 204
        Me.btnProgJump0.TabStop = False
        Me.btnProgJump0.Text = "1"
        Me.btnProgJump0.UseVisualStyleBackColor = True
        Me.btnProgJump0.Visible = False
        '
        'btnProgJump1
        '
        Me.btnProgJump1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProgJump1.Image = CType(resources.GetObject("btnProgJump1.Image"), System.Drawing.Image)
        Me.btnProgJump1.Location = New System.Drawing.Point(872, 27)
        Me.btnProgJump1.Name = "btnProgJump1"
        Me.btnProgJump1.Size = New System.Drawing.Size(24, 25)
        Me.btnProgJump1.TabIndex = 205
        Me.btnProgJump1.TabStop = False
        Me.btnProgJump1.Text = "2"
        Me.btnProgJump1.UseVisualStyleBackColor = True
        Me.btnProgJump1.Visible = False
        '
        'btnProgPaused
        '
        Me.btnProgPaused.BackColor = System.Drawing.Color.Transparent
        Me.btnProgPaused.BackgroundImage = CType(resources.GetObject("btnProgPaused.BackgroundImage"), System.Drawing.Image)
        Me.btnProgPaused.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnProgPaused.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProgPaused.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnProgPaused.Location = New System.Drawing.Point(775, 6)
        Me.btnProgPaused.Name = "btnProgPaused"
        Me.btnProgPaused.Size = New System.Drawing.Size(64, 52)
        Me.btnProgPaused.TabIndex = 202
        Me.btnProgPaused.TabStop = False
        Me.btnProgPaused.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProgPaused.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnProgPaused.UseVisualStyleBackColor = False
        Me.btnProgPaused.Visible = False
        '
        'btnProgStopSeq
        '
        Me.btnProgStopSeq.BackColor = System.Drawing.Color.Transparent
        Me.btnProgStopSeq.BackgroundImage = CType(resources.GetObject("btnProgStopSeq.BackgroundImage"), System.Drawing.Image)
        Me.btnProgStopSeq.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnProgStopSeq.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProgStopSeq.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnProgStopSeq.Location = New System.Drawing.Point(703, 6)
        Me.btnProgStopSeq.Name = "btnProgStopSeq"
        Me.btnProgStopSeq.Size = New System.Drawing.Size(64, 52)
        Me.btnProgStopSeq.TabIndex = 203
        Me.btnProgStopSeq.TabStop = False
        Me.btnProgStopSeq.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProgStopSeq.UseVisualStyleBackColor = False
        Me.btnProgStopSeq.Visible = False
        '
        'btnProgRun
        '
        Me.btnProgRun.BackColor = System.Drawing.Color.Transparent
        Me.btnProgRun.BackgroundImage = CType(resources.GetObject("btnProgRun.BackgroundImage"), System.Drawing.Image)
        Me.btnProgRun.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnProgRun.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProgRun.Location = New System.Drawing.Point(634, 6)
        Me.btnProgRun.Name = "btnProgRun"
        Me.btnProgRun.Size = New System.Drawing.Size(64, 52)
        Me.btnProgRun.TabIndex = 201
        Me.btnProgRun.TabStop = False
        Me.btnProgRun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProgRun.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnProgRun.UseVisualStyleBackColor = False
        Me.btnProgRun.Visible = False
        '
        'btnSimulateRun
        '
        Me.btnSimulateRun.BackColor = System.Drawing.Color.Transparent
        Me.btnSimulateRun.BackgroundImage = CType(resources.GetObject("btnSimulateRun.BackgroundImage"), System.Drawing.Image)
        Me.btnSimulateRun.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSimulateRun.Font = New System.Drawing.Font("Calibri", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSimulateRun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSimulateRun.Location = New System.Drawing.Point(634, 6)
        Me.btnSimulateRun.Name = "btnSimulateRun"
        Me.btnSimulateRun.Size = New System.Drawing.Size(64, 52)
        Me.btnSimulateRun.TabIndex = 204
        Me.btnSimulateRun.TabStop = False
        Me.btnSimulateRun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSimulateRun.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSimulateRun.UseVisualStyleBackColor = False
        Me.btnSimulateRun.Visible = False
        '
        'btnSet
        '
        Me.btnSet.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSet.Image = CType(resources.GetObject("btnSet.Image"), System.Drawing.Image)
        Me.btnSet.Location = New System.Drawing.Point(656, 11)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(85, 42)
        Me.btnSet.TabIndex = 221
        Me.btnSet.Text = "Set"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'btnSimulateStop
        '
        Me.btnSimulateStop.BackColor = System.Drawing.Color.Transparent
        Me.btnSimulateStop.BackgroundImage = CType(resources.GetObject("btnSimulateStop.BackgroundImage"), System.Drawing.Image)
        Me.btnSimulateStop.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSimulateStop.Font = New System.Drawing.Font("Calibri", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSimulateStop.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSimulateStop.Location = New System.Drawing.Point(703, 6)
        Me.btnSimulateStop.Name = "btnSimulateStop"
        Me.btnSimulateStop.Size = New System.Drawing.Size(64, 52)
        Me.btnSimulateStop.TabIndex = 206
        Me.btnSimulateStop.TabStop = False
        Me.btnSimulateStop.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSimulateStop.UseVisualStyleBackColor = False
        Me.btnSimulateStop.Visible = False
        '
        'btnReload
        '
        Me.btnReload.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReload.Image = CType(resources.GetObject("btnReload.Image"), System.Drawing.Image)
        Me.btnReload.Location = New System.Drawing.Point(760, 11)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(90, 42)
        Me.btnReload.TabIndex = 8
        Me.btnReload.Text = "Reload"
        Me.btnReload.UseVisualStyleBackColor = True
        '
        'btnSimulatePause
        '
        Me.btnSimulatePause.BackgroundImage = CType(resources.GetObject("btnSimulatePause.BackgroundImage"), System.Drawing.Image)
        Me.btnSimulatePause.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSimulatePause.Font = New System.Drawing.Font("Calibri", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSimulatePause.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSimulatePause.Location = New System.Drawing.Point(775, 6)
        Me.btnSimulatePause.Name = "btnSimulatePause"
        Me.btnSimulatePause.Size = New System.Drawing.Size(64, 52)
        Me.btnSimulatePause.TabIndex = 205
        Me.btnSimulatePause.TabStop = False
        Me.btnSimulatePause.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSimulatePause.UseVisualStyleBackColor = True
        Me.btnSimulatePause.Visible = False
        '
        'TimerQuery
        '
        Me.TimerQuery.Interval = 1500
        '
        'miniToolStrip
        '
        Me.miniToolStrip.AutoSize = False
        Me.miniToolStrip.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.miniToolStrip.CanOverflow = False
        Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.miniToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.miniToolStrip.ImageScalingSize = New System.Drawing.Size(60, 60)
        Me.miniToolStrip.Location = New System.Drawing.Point(393, 24)
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.Padding = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.miniToolStrip.Size = New System.Drawing.Size(1339, 68)
        Me.miniToolStrip.Stretch = True
        Me.miniToolStrip.TabIndex = 236
        '
        'TextBoxTipconnect
        '
        Me.TextBoxTipconnect.BackColor = System.Drawing.Color.Gainsboro
        Me.TextBoxTipconnect.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxTipconnect.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxTipconnect.ForeColor = System.Drawing.Color.Red
        Me.TextBoxTipconnect.Location = New System.Drawing.Point(596, 6)
        Me.TextBoxTipconnect.Name = "TextBoxTipconnect"
        Me.TextBoxTipconnect.Size = New System.Drawing.Size(260, 24)
        Me.TextBoxTipconnect.TabIndex = 27
        '
        'btnConnCfg
        '
        Me.btnConnCfg.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnConnCfg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnConnCfg.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConnCfg.Image = My.Resources.Resources._1028_按鍵01
        Me.btnConnCfg.Location = New System.Drawing.Point(857, 1)
        Me.btnConnCfg.Name = "btnConnCfg"
        Me.btnConnCfg.Size = New System.Drawing.Size(147, 34)
        Me.btnConnCfg.TabIndex = 1
        Me.btnConnCfg.Text = "System Setting"
        Me.btnConnCfg.UseVisualStyleBackColor = True
        '
        'MainForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1011, 690)
        Me.Controls.Add(Me.TextBoxTipconnect)
        Me.Controls.Add(Me.btnConnCfg)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.lblConnected)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainForm1"
        Me.Text = "Control Software for DALVIREN Series"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PanelRmtSensing.ResumeLayout(False)
        Me.PanelRmtSensing.PerformLayout()
        CType(Me.SwitchInit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelAuto.ResumeLayout(False)
        Me.PanelAuto.PerformLayout()
        Me.PanelCVFRange.ResumeLayout(False)
        Me.PanelCVFRange.PerformLayout()
        CType(Me.rangeFreqLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeVoltVpkLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeCurrentApkLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeCurrentRms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeFreqHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeCurrentApkHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeVoltRms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeVoltVpkHigh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOutputSetting.ResumeLayout(False)
        Me.PanelOutputSetting.PerformLayout()
        CType(Me.rangeOutputSetStopPhs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeOutputSetVoltDCV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeOutputSetVolt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeOutputSetStartPhs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeOutputSetFrq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupClip.ResumeLayout(False)
        Me.GroupClip.PerformLayout()
        CType(Me.rangeCrestFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rangeClipRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOutputRange.ResumeLayout(False)
        Me.PanelOutputRange.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStripBar1.ResumeLayout(False)
        Me.ToolStripBar1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.NumericEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.swControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexSPAR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexCPAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.Repeat_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Abnorm_Freq_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Abnorm_Volt_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Norm2_Time_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Trans2_Time_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Abnorm_Time_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Trans1_Time_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Norm2_OffPha_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Norm2_OnPha_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Abnorm_OffPha_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Abnorm_OnPha_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Norm1_OffPha_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Norm1_OnPha_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Norm1_Time_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Norm1_Freq_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Norm1_Volt_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Init_OffPha_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Init_OnPha_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Init_Freq_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Init_Volt_sim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Switch1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.swOutput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
