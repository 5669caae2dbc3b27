Partial Class MainForm1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
     Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm1))
        Me.rangeFreqHigh.TabIndex = 220
        Me.rangeFreqHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.rangeCurrentApkHigh.BackColor = System.Drawing.Color.White
        Me.rangeCurrentApkHigh.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeCurrentApkHigh.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.rangeCurrentApkHigh.Location = New System.Drawing.Point(388, 109)
        Me.rangeCurrentApkHigh.Name = "rangeCurrentApkHigh"
        Me.rangeCurrentApkHigh.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeCurrentApkHigh.Size = New System.Drawing.Size(85, 27)
        Me.rangeCurrentApkHigh.TabIndex = 215
        Me.rangeCurrentApkHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.rangeVoltRms.BackColor = System.Drawing.Color.White
        Me.rangeVoltRms.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeVoltRms.Location = New System.Drawing.Point(246, 176)
        Me.rangeVoltRms.Name = "rangeVoltRms"
        Me.rangeVoltRms.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeVoltRms.Size = New System.Drawing.Size(85, 27)
        Me.rangeVoltRms.TabIndex = 216
        Me.rangeVoltRms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.rangeVoltVpkHigh.BackColor = System.Drawing.Color.White
        Me.rangeVoltVpkHigh.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeVoltVpkHigh.Location = New System.Drawing.Point(388, 249)
        Me.rangeVoltVpkHigh.Name = "rangeVoltVpkHigh"
        Me.rangeVoltVpkHigh.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeVoltVpkHigh.Size = New System.Drawing.Size(85, 27)
        Me.rangeVoltVpkHigh.TabIndex = 218
        Me.rangeVoltVpkHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label19.BackColor = System.Drawing.Color.Gray
        Me.Label19.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(246, 84)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(85, 23)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "Lower"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelUnit2.BackColor = System.Drawing.Color.White
        Me.LabelUnit2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUnit2.Location = New System.Drawing.Point(331, 178)
        Me.LabelUnit2.Name = "LabelUnit2"
        Me.LabelUnit2.Size = New System.Drawing.Size(59, 23)
        Me.LabelUnit2.TabIndex = 35
        Me.LabelUnit2.Text = "[Vrms]"
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(331, 111)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 23)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "[Apk]"
        Me.AC_Label.BackColor = System.Drawing.Color.White
        Me.AC_Label.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AC_Label.Location = New System.Drawing.Point(189, 178)
        Me.AC_Label.Name = "AC_Label"
        Me.AC_Label.Size = New System.Drawing.Size(62, 23)
        Me.AC_Label.TabIndex = 36
        Me.AC_Label.Text = "RMS"
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(189, 111)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 23)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Peak"
        Me.Label28.BackColor = System.Drawing.Color.White
        Me.Label28.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(331, 251)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 23)
        Me.Label28.TabIndex = 31
        Me.Label28.Text = "[Vpk]"
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(331, 36)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(67, 23)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "[Arms]"
        Me.Label20.BackColor = System.Drawing.Color.Gray
        Me.Label20.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(388, 84)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(85, 23)
        Me.Label20.TabIndex = 21
        Me.Label20.Text = "Upper"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTurnOffTimeRMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtTurnOffTimeRMS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTurnOffTimeRMS.Location = New System.Drawing.Point(487, 349)
        Me.txtTurnOffTimeRMS.Name = "txtTurnOffTimeRMS"
        Me.txtTurnOffTimeRMS.Size = New System.Drawing.Size(51, 35)
        Me.txtTurnOffTimeRMS.TabIndex = 30
        Me.txtTurnOffTimeRMS.Text = "0"
        Me.txtTurnOffTimeRMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTurnOffTimeRMS.Visible = False
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(425, 366)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(62, 23)
        Me.Label24.TabIndex = 28
        Me.Label24.Text = "Time [s]"
        Me.Label24.Visible = False
        Me.chkTurnOffTimeRMS.AutoSize = True
        Me.chkTurnOffTimeRMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTurnOffTimeRMS.Location = New System.Drawing.Point(358, 349)
        Me.chkTurnOffTimeRMS.Name = "chkTurnOffTimeRMS"
        Me.chkTurnOffTimeRMS.Size = New System.Drawing.Size(124, 20)
        Me.chkTurnOffTimeRMS.TabIndex = 27
        Me.chkTurnOffTimeRMS.Text = "Output Turn OFF"
        Me.chkTurnOffTimeRMS.UseVisualStyleBackColor = True
        Me.chkTurnOffTimeRMS.Visible = False
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(77, 368)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(52, 23)
        Me.Label23.TabIndex = 26
        Me.Label23.Text = "Time [s]"
        Me.Label23.Visible = False
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(194, 36)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(62, 23)
        Me.Label21.TabIndex = 23
        Me.Label21.Text = "RMS"
        Me.ACDC_Label.BackColor = System.Drawing.Color.White
        Me.ACDC_Label.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ACDC_Label.Location = New System.Drawing.Point(189, 251)
        Me.ACDC_Label.Name = "ACDC_Label"
        Me.ACDC_Label.Size = New System.Drawing.Size(48, 23)
        Me.ACDC_Label.TabIndex = 32
        Me.ACDC_Label.Text = "Peak"
        Me.txtTurnOffTimePk.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtTurnOffTimePk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTurnOffTimePk.Location = New System.Drawing.Point(131, 351)
        Me.txtTurnOffTimePk.Name = "txtTurnOffTimePk"
        Me.txtTurnOffTimePk.Size = New System.Drawing.Size(55, 35)
        Me.txtTurnOffTimePk.TabIndex = 49
        Me.txtTurnOffTimePk.Text = "0"
        Me.txtTurnOffTimePk.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTurnOffTimePk.Visible = False
        Me.chkTurnOffTimePk.AutoSize = True
        Me.chkTurnOffTimePk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTurnOffTimePk.Location = New System.Drawing.Point(9, 351)
        Me.chkTurnOffTimePk.Name = "chkTurnOffTimePk"
        Me.chkTurnOffTimePk.Size = New System.Drawing.Size(124, 20)
        Me.chkTurnOffTimePk.TabIndex = 25
        Me.chkTurnOffTimePk.Text = "Output Turn OFF"
        Me.chkTurnOffTimePk.UseVisualStyleBackColor = True
        Me.chkTurnOffTimePk.Visible = False
        Me.PanelOutputSetting.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.PanelOutputSetting.BackgroundImage = My.Resources.Resources._0_141
        Me.PanelOutputSetting.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelOutputSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOutputSetting.Controls.Add(Me.Label10)
        Me.PanelOutputSetting.Controls.Add(Me.Label68)
        Me.PanelOutputSetting.Controls.Add(Me.Label67)
        Me.PanelOutputSetting.Controls.Add(Me.Label43)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetStopPhs)
        Me.PanelOutputSetting.Controls.Add(Me.Label31)
        Me.PanelOutputSetting.Controls.Add(Me.Label25)
        Me.PanelOutputSetting.Controls.Add(Me.cmbSIG)
        Me.PanelOutputSetting.Controls.Add(Me.rangeGain)
        Me.PanelOutputSetting.Controls.Add(Me.Label42)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetVoltDCV)
        Me.PanelOutputSetting.Controls.Add(Me.LabelUnit1)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetVolt)
        Me.PanelOutputSetting.Controls.Add(Me.Label17)
        Me.PanelOutputSetting.Controls.Add(Me.Label16)
        Me.PanelOutputSetting.Controls.Add(Me.Label15)
        Me.PanelOutputSetting.Controls.Add(Me.cmbWaveform)
        Me.PanelOutputSetting.Controls.Add(Me.Label4)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetStartPhs)
        Me.PanelOutputSetting.Controls.Add(Me.rangeOutputSetFrq)
        Me.PanelOutputSetting.Controls.Add(Me.txtOutputSetACV)
        Me.PanelOutputSetting.Controls.Add(Me.TextBox4)
        Me.PanelOutputSetting.Controls.Add(Me.txtOutputSetFrq)
        Me.PanelOutputSetting.Controls.Add(Me.Label13)
        Me.PanelOutputSetting.Controls.Add(Me.Label14)
        Me.PanelOutputSetting.Controls.Add(Me.Label11)
        Me.PanelOutputSetting.Controls.Add(Me.Label3)
        Me.PanelOutputSetting.Controls.Add(Me.txtSendBuffer)
        Me.PanelOutputSetting.Controls.Add(Me.CheckOffPhase)
        Me.PanelOutputSetting.Controls.Add(Me.CheckOnPhase)
        Me.PanelOutputSetting.Controls.Add(Me.GroupClip)
        Me.PanelOutputSetting.Controls.Add(Me.btnClipOpen)
        Me.PanelOutputSetting.Location = New System.Drawing.Point(3, 148)
        Me.PanelOutputSetting.Name = "PanelOutputSetting"
        Me.PanelOutputSetting.Size = New System.Drawing.Size(421, 429)
        Me.PanelOutputSetting.TabIndex = 6
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(29, 356)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 23)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Wave"
        Me.Label68.BackColor = System.Drawing.Color.White
        Me.Label68.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(200, 300)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(59, 23)
        Me.Label68.TabIndex = 56
        Me.Label68.Text = "[deg]"
        Me.Label67.BackColor = System.Drawing.Color.White
        Me.Label67.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(200, 244)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(59, 23)
        Me.Label67.TabIndex = 53
        Me.Label67.Text = "[deg]"
        Me.Label43.BackColor = System.Drawing.Color.White
        Me.Label43.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(271, 188)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(36, 23)
        Me.Label43.TabIndex = 45
        Me.Label43.Text = "SIG"
        Me.rangeOutputSetStopPhs.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetStopPhs.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetStopPhs.Location = New System.Drawing.Point(98, 291)
        Me.rangeOutputSetStopPhs.Name = "rangeOutputSetStopPhs"
        Me.rangeOutputSetStopPhs.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeOutputSetStopPhs.Range = New NationalInstruments.UI.Range(0.0R, 359.9R)
        Me.rangeOutputSetStopPhs.Size = New System.Drawing.Size(100, 40)
        Me.rangeOutputSetStopPhs.TabIndex = 207
        Me.rangeOutputSetStopPhs.Tag = "Fixed or Free"
        Me.rangeOutputSetStopPhs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label31.BackColor = System.Drawing.Color.White
        Me.Label31.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(200, 188)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(59, 23)
        Me.Label31.TabIndex = 52
        Me.Label31.Text = "[Hz]"
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(200, 132)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(59, 23)
        Me.Label25.TabIndex = 51
        Me.Label25.Text = "[V]"
        Me.cmbSIG.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSIG.FormattingEnabled = True
        Me.cmbSIG.Items.AddRange(New Object() {"LINE", "EXT"})
        Me.cmbSIG.Location = New System.Drawing.Point(312, 181)
        Me.cmbSIG.Name = "cmbSIG"
        Me.cmbSIG.Size = New System.Drawing.Size(99, 37)
        Me.cmbSIG.TabIndex = 210
        Me.rangeGain.BackColor = System.Drawing.Color.White
        Me.rangeGain.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeGain.Location = New System.Drawing.Point(312, 67)
        Me.rangeGain.Name = "rangeGain"
        Me.rangeGain.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeGain.Size = New System.Drawing.Size(99, 40)
        Me.rangeGain.TabIndex = 209
        Me.rangeGain.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label42.BackColor = System.Drawing.Color.White
        Me.Label42.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(271, 76)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(54, 23)
        Me.Label42.TabIndex = 43
        Me.Label42.Text = "Gain"
        Me.rangeOutputSetVoltDCV.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetVoltDCV.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetVoltDCV.Location = New System.Drawing.Point(98, 123)
        Me.rangeOutputSetVoltDCV.Name = "rangeOutputSetVoltDCV"
        Me.rangeOutputSetVoltDCV.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeOutputSetVoltDCV.Size = New System.Drawing.Size(100, 40)
        Me.rangeOutputSetVoltDCV.TabIndex = 202
        Me.rangeOutputSetVoltDCV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LabelUnit1.BackColor = System.Drawing.Color.White
        Me.LabelUnit1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUnit1.Location = New System.Drawing.Point(200, 76)
        Me.LabelUnit1.Name = "LabelUnit1"
        Me.LabelUnit1.Size = New System.Drawing.Size(59, 23)
        Me.LabelUnit1.TabIndex = 39
        Me.LabelUnit1.Text = "[Vrms]"
        Me.rangeOutputSetVolt.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetVolt.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetVolt.Location = New System.Drawing.Point(99, 67)
        Me.rangeOutputSetVolt.Name = "rangeOutputSetVolt"
        Me.rangeOutputSetVolt.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeOutputSetVolt.Size = New System.Drawing.Size(99, 40)
        Me.rangeOutputSetVolt.TabIndex = 201
        Me.rangeOutputSetVolt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label17.BackColor = System.Drawing.Color.Gray
        Me.Label17.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(99, 36)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(99, 23)
        Me.Label17.TabIndex = 17
        Me.Label17.Text = "L1"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.Visible = False
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(29, 128)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 31)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "DCV"
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(29, 72)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 31)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "ACV"
        Me.cmbWaveform.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbWaveform.FormattingEnabled = True
        Me.cmbWaveform.Location = New System.Drawing.Point(97, 347)
        Me.cmbWaveform.Name = "cmbWaveform"
        Me.cmbWaveform.Size = New System.Drawing.Size(101, 41)
        Me.cmbWaveform.TabIndex = 208
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(29, 298)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 27)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Off Phase"
        Me.rangeOutputSetStartPhs.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetStartPhs.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetStartPhs.Location = New System.Drawing.Point(98, 235)
        Me.rangeOutputSetStartPhs.Name = "rangeOutputSetStartPhs"
        Me.rangeOutputSetStartPhs.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeOutputSetStartPhs.Range = New NationalInstruments.UI.Range(0.0R, 359.9R)
        Me.rangeOutputSetStartPhs.Size = New System.Drawing.Size(100, 40)
        Me.rangeOutputSetStartPhs.TabIndex = 205
        Me.rangeOutputSetStartPhs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.rangeOutputSetFrq.BackColor = System.Drawing.Color.White
        Me.rangeOutputSetFrq.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeOutputSetFrq.FormatMode = NationalInstruments.UI.NumericFormatMode.CreateSimpleDoubleMode(2)
        Me.rangeOutputSetFrq.Location = New System.Drawing.Point(96, 179)
        Me.rangeOutputSetFrq.Name = "rangeOutputSetFrq"
        Me.rangeOutputSetFrq.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeOutputSetFrq.Size = New System.Drawing.Size(102, 40)
        Me.rangeOutputSetFrq.TabIndex = 203
        Me.rangeOutputSetFrq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOutputSetACV.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtOutputSetACV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOutputSetACV.Location = New System.Drawing.Point(263, 320)
        Me.txtOutputSetACV.Name = "txtOutputSetACV"
        Me.txtOutputSetACV.ReadOnly = True
        Me.txtOutputSetACV.Size = New System.Drawing.Size(100, 35)
        Me.txtOutputSetACV.TabIndex = 14
        Me.txtOutputSetACV.Text = "100.0"
        Me.txtOutputSetACV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOutputSetACV.Visible = False
        Me.TextBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Location = New System.Drawing.Point(310, 339)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(90, 35)
        Me.TextBox4.TabIndex = 10
        Me.TextBox4.Text = "100.0"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox4.Visible = False
        Me.txtOutputSetFrq.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtOutputSetFrq.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOutputSetFrq.Location = New System.Drawing.Point(263, 279)
        Me.txtOutputSetFrq.Name = "txtOutputSetFrq"
        Me.txtOutputSetFrq.Size = New System.Drawing.Size(100, 35)
        Me.txtOutputSetFrq.TabIndex = 7
        Me.txtOutputSetFrq.Text = "100.0"
        Me.txtOutputSetFrq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOutputSetFrq.Visible = False
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(31, 307)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 23)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Wave"
        Me.Label13.Visible = False
        Me.Label14.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(332, 247)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 23)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Feq[Hz]"
        Me.Label14.Visible = False
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(29, 243)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 25)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "On Phase"
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(29, 188)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 23)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Freq"
        Me.txtSendBuffer.Location = New System.Drawing.Point(300, 22)
        Me.txtSendBuffer.Name = "txtSendBuffer"
        Me.txtSendBuffer.Size = New System.Drawing.Size(100, 35)
        Me.txtSendBuffer.TabIndex = 30
        Me.txtSendBuffer.Visible = False
        Me.CheckOffPhase.BackColor = System.Drawing.Color.White
        Me.CheckOffPhase.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOffPhase.Location = New System.Drawing.Point(13, 286)
        Me.CheckOffPhase.Name = "CheckOffPhase"
        Me.CheckOffPhase.Size = New System.Drawing.Size(110, 50)
        Me.CheckOffPhase.TabIndex = 206
        Me.CheckOffPhase.Tag = "Fixed or Free"
        Me.CheckOffPhase.UseVisualStyleBackColor = False
        Me.CheckOnPhase.BackColor = System.Drawing.Color.White
        Me.CheckOnPhase.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOnPhase.Location = New System.Drawing.Point(13, 232)
        Me.CheckOnPhase.Name = "CheckOnPhase"
        Me.CheckOnPhase.Size = New System.Drawing.Size(110, 47)
        Me.CheckOnPhase.TabIndex = 204
        Me.CheckOnPhase.UseVisualStyleBackColor = False
        Me.GroupClip.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GroupClip.Controls.Add(Me.rangeCrestFactor)
        Me.GroupClip.Controls.Add(Me.rangeClipRate)
        Me.GroupClip.Controls.Add(Me.btnClipClose)
        Me.GroupClip.Controls.Add(Me.cmbClipType)
        Me.GroupClip.Controls.Add(Me.Label37)
        Me.GroupClip.Controls.Add(Me.Label36)
        Me.GroupClip.Controls.Add(Me.Label35)
        Me.GroupClip.Controls.Add(Me.txtOutputWave)
        Me.GroupClip.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupClip.Location = New System.Drawing.Point(116, 206)
        Me.GroupClip.Name = "GroupClip"
        Me.GroupClip.Size = New System.Drawing.Size(234, 180)
        Me.GroupClip.TabIndex = 41
        Me.GroupClip.TabStop = False
        Me.GroupClip.Text = "Clip Setting"
        Me.GroupClip.Visible = False
        Me.rangeCrestFactor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rangeCrestFactor.CoercionInterval = 0.01R
        Me.rangeCrestFactor.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeCrestFactor.Location = New System.Drawing.Point(140, 95)
        Me.rangeCrestFactor.Name = "rangeCrestFactor"
        Me.rangeCrestFactor.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeCrestFactor.Range = New NationalInstruments.UI.Range(1.1R, 1.41R)
        Me.rangeCrestFactor.Size = New System.Drawing.Size(74, 31)
        Me.rangeCrestFactor.TabIndex = 55
        Me.rangeCrestFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.rangeCrestFactor.Value = 1.1R
        Me.rangeClipRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rangeClipRate.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangeClipRate.Location = New System.Drawing.Point(141, 60)
        Me.rangeClipRate.Name = "rangeClipRate"
        Me.rangeClipRate.OutOfRangeMode = NationalInstruments.UI.NumericOutOfRangeMode.CoerceValue
        Me.rangeClipRate.Range = New NationalInstruments.UI.Range(40.0R, 100.0R)
        Me.rangeClipRate.Size = New System.Drawing.Size(74, 31)
        Me.rangeClipRate.TabIndex = 54
        Me.rangeClipRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.rangeClipRate.Value = 40.0R
        Me.btnClipClose.Location = New System.Drawing.Point(56, 138)
        Me.btnClipClose.Name = "btnClipClose"
        Me.btnClipClose.Size = New System.Drawing.Size(97, 34)
        Me.btnClipClose.TabIndex = 53
        Me.btnClipClose.Text = "Close"
        Me.btnClipClose.UseVisualStyleBackColor = True
        Me.cmbClipType.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbClipType.FormattingEnabled = True
        Me.cmbClipType.Items.AddRange(New Object() {"CFAC", "Clip"})
        Me.cmbClipType.Location = New System.Drawing.Point(139, 23)
        Me.cmbClipType.Name = "cmbClipType"
        Me.cmbClipType.Size = New System.Drawing.Size(75, 31)
        Me.cmbClipType.TabIndex = 39
        Me.cmbClipType.Text = "CFAC"
        Me.Label37.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(17, 97)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(116, 23)
        Me.Label37.TabIndex = 7
        Me.Label37.Text = "CrestFactor"
        Me.Label36.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(17, 64)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(118, 23)
        Me.Label36.TabIndex = 6
        Me.Label36.Text = "Clip Rate    %"
        Me.Label35.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(17, 31)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(116, 23)
        Me.Label35.TabIndex = 5
        Me.Label35.Text = "Clip Type"
        Me.txtOutputWave.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtOutputWave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOutputWave.Location = New System.Drawing.Point(123, 166)
        Me.txtOutputWave.Name = "txtOutputWave"
        Me.txtOutputWave.ReadOnly = True
        Me.txtOutputWave.Size = New System.Drawing.Size(100, 33)
        Me.txtOutputWave.TabIndex = 35
        Me.txtOutputWave.Text = "SIN"
        Me.txtOutputWave.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOutputWave.Visible = False
        Me.btnClipOpen.Enabled = False
        Me.btnClipOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClipOpen.Location = New System.Drawing.Point(66, 351)
        Me.btnClipOpen.Name = "btnClipOpen"
        Me.btnClipOpen.Size = New System.Drawing.Size(50, 24)
        Me.btnClipOpen.TabIndex = 40
        Me.btnClipOpen.Text = "clip..."
        Me.btnClipOpen.UseVisualStyleBackColor = True
        Me.btnClipOpen.Visible = False
        Me.PanelOutputRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.PanelOutputRange.Controls.Add(Me.rdoOutRange200)
        Me.PanelOutputRange.Controls.Add(Me.rdoOutRange100)
        Me.PanelOutputRange.Controls.Add(Me.rdoOutRangeAuto)
        Me.PanelOutputRange.Controls.Add(Me.rdoOutRange600)
        Me.PanelOutputRange.Controls.Add(Me.lblOutputRange)
        Me.PanelOutputRange.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelOutputRange.Location = New System.Drawing.Point(258, 97)
        Me.PanelOutputRange.Name = "PanelOutputRange"
        Me.PanelOutputRange.Size = New System.Drawing.Size(345, 48)
        Me.PanelOutputRange.TabIndex = 3
        Me.rdoOutRange200.AutoSize = True
        Me.rdoOutRange200.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOutRange200.Location = New System.Drawing.Point(263, 14)
        Me.rdoOutRange200.Name = "rdoOutRange200"
        Me.rdoOutRange200.Size = New System.Drawing.Size(69, 27)
        Me.rdoOutRange200.TabIndex = 2
        Me.rdoOutRange200.TabStop = True
        Me.rdoOutRange200.Text = "200V"
        Me.ToolTip1.SetToolTip(Me.rdoOutRange200, "Max current is optima for 200V")
        Me.rdoOutRange200.UseVisualStyleBackColor = True
        Me.rdoOutRange100.AutoSize = True
        Me.rdoOutRange100.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOutRange100.Location = New System.Drawing.Point(191, 14)
        Me.rdoOutRange100.Name = "rdoOutRange100"
        Me.rdoOutRange100.Size = New System.Drawing.Size(69, 27)
        Me.rdoOutRange100.TabIndex = 1
        Me.rdoOutRange100.TabStop = True
        Me.rdoOutRange100.Text = "100V"
        Me.ToolTip1.SetToolTip(Me.rdoOutRange100, "Max current is optima for 100V")
        Me.rdoOutRange100.UseVisualStyleBackColor = True
        Me.rdoOutRangeAuto.AutoSize = True
        Me.rdoOutRangeAuto.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOutRangeAuto.Location = New System.Drawing.Point(121, 14)
        Me.rdoOutRangeAuto.Name = "rdoOutRangeAuto"
        Me.rdoOutRangeAuto.Size = New System.Drawing.Size(72, 27)
        Me.rdoOutRangeAuto.TabIndex = 4
        Me.rdoOutRangeAuto.TabStop = True
        Me.rdoOutRangeAuto.Text = "AUTO"
        Me.ToolTip1.SetToolTip(Me.rdoOutRangeAuto, "Sequence, Simulate no function.")
        Me.rdoOutRangeAuto.UseVisualStyleBackColor = True
        Me.rdoOutRange600.AutoSize = True
        Me.rdoOutRange600.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoOutRange600.Location = New System.Drawing.Point(196, 18)
        Me.rdoOutRange600.Name = "rdoOutRange600"
        Me.rdoOutRange600.Size = New System.Drawing.Size(69, 27)
        Me.rdoOutRange600.TabIndex = 3
        Me.rdoOutRange600.TabStop = True
        Me.rdoOutRange600.Text = "600V"
        Me.rdoOutRange600.UseVisualStyleBackColor = True
        Me.rdoOutRange600.Visible = False
        Me.lblOutputRange.AutoSize = True
        Me.lblOutputRange.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputRange.Location = New System.Drawing.Point(1, 15)
        Me.lblOutputRange.Name = "lblOutputRange"
        Me.lblOutputRange.Size = New System.Drawing.Size(116, 23)
        Me.lblOutputRange.TabIndex = 0
        Me.lblOutputRange.Text = "Output Range"
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Panel1.Controls.Add(Me.cmbMode)
        Me.Panel1.Controls.Add(Me.lblOutputMode)
        Me.Panel1.Controls.Add(Me.lblOutMode)
        Me.Panel1.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(3, 97)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(250, 48)
        Me.Panel1.TabIndex = 2
        Me.cmbMode.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMode.FormattingEnabled = True
        Me.cmbMode.Location = New System.Drawing.Point(116, 12)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Size = New System.Drawing.Size(129, 31)
        Me.cmbMode.TabIndex = 2
        Me.lblOutputMode.AutoSize = True
        Me.lblOutputMode.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputMode.Location = New System.Drawing.Point(149, 21)
        Me.lblOutputMode.Name = "lblOutputMode"
        Me.lblOutputMode.Size = New System.Drawing.Size(64, 23)
        Me.lblOutputMode.TabIndex = 1
        Me.lblOutputMode.Text = "AC-INT"
        Me.lblOutMode.AutoSize = True
        Me.lblOutMode.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutMode.Location = New System.Drawing.Point(3, 15)
        Me.lblOutMode.Name = "lblOutMode"
        Me.lblOutMode.Size = New System.Drawing.Size(114, 23)
        Me.lblOutMode.TabIndex = 0
        Me.lblOutMode.Text = "Output Mode"
        Me.ToolStripBar1.AutoSize = False
        Me.ToolStripBar1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        Me.ToolStripBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripBar1.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripBar1.ImageScalingSize = New System.Drawing.Size(60, 60)
        Me.ToolStripBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbFileExp, Me.tsbFileImp, Me.tsbMemExp, Me.tsbMemImp, Me.tsbLogging, Me.tsbEditWaveform})
        Me.ToolStripBar1.Location = New System.Drawing.Point(3, 40)
        Me.ToolStripBar1.Name = "ToolStripBar1"
        Me.ToolStripBar1.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ToolStripBar1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripBar1.Size = New System.Drawing.Size(1000, 54)
        Me.ToolStripBar1.Stretch = True
        Me.ToolStripBar1.TabIndex = 1
        Me.ToolStripBar1.Text = "ToolStrip1"
        Me.tsbFileExp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tsbFileExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileExp.Image = My.Resources.Resources._0_081
        Me.tsbFileExp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileExp.Name = "tsbFileExp"
        Me.tsbFileExp.Size = New System.Drawing.Size(64, 51)
        Me.tsbFileExp.Text = "ToolStripButton1"
        Me.tsbFileExp.ToolTipText = "File Open"
        Me.tsbFileImp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFileImp.Image = CType(resources.GetObject("tsbFileImp.Image"), System.Drawing.Image)
        Me.tsbFileImp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFileImp.Name = "tsbFileImp"
        Me.tsbFileImp.Size = New System.Drawing.Size(64, 51)
        Me.tsbFileImp.Text = "ToolStripButton2"
        Me.tsbFileImp.ToolTipText = "File Save"
        Me.tsbMemExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMemExp.Image = CType(resources.GetObject("tsbMemExp.Image"), System.Drawing.Image)
        Me.tsbMemExp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMemExp.Name = "tsbMemExp"
        Me.tsbMemExp.Size = New System.Drawing.Size(64, 51)
        Me.tsbMemExp.Text = "ToolStripButton3"
        Me.tsbMemExp.ToolTipText = "Memory Recall"
        Me.tsbMemImp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMemImp.Image = CType(resources.GetObject("tsbMemImp.Image"), System.Drawing.Image)
        Me.tsbMemImp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMemImp.Name = "tsbMemImp"
        Me.tsbMemImp.Size = New System.Drawing.Size(64, 51)
        Me.tsbMemImp.Text = "ToolStripButton4"
        Me.tsbMemImp.ToolTipText = "Memory Save"
        Me.tsbLogging.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLogging.Image = CType(resources.GetObject("tsbLogging.Image"), System.Drawing.Image)
        Me.tsbLogging.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLogging.Name = "tsbLogging"
        Me.tsbLogging.Size = New System.Drawing.Size(64, 51)
        Me.tsbLogging.Text = "ToolStripButton5"
        Me.tsbLogging.ToolTipText = "Data Logging"
        Me.tsbEditWaveform.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEditWaveform.Image = CType(resources.GetObject("tsbEditWaveform.Image"), System.Drawing.Image)
        Me.tsbEditWaveform.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditWaveform.Name = "tsbEditWaveform"
        Me.tsbEditWaveform.Size = New System.Drawing.Size(64, 51)
        Me.tsbEditWaveform.Text = "ToolStripButton6"
        Me.tsbEditWaveform.ToolTipText = "Edit ARB Waveform"
        Me.ChkSlew.AutoSize = True
        Me.ChkSlew.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSlew.Location = New System.Drawing.Point(822, 62)
        Me.ChkSlew.Name = "ChkSlew"
        Me.ChkSlew.Size = New System.Drawing.Size(70, 28)
        Me.ChkSlew.TabIndex = 55
        Me.ChkSlew.Text = "Slew"
        Me.ChkSlew.UseVisualStyleBackColor = True
        Me.ChkSlew.Visible = False
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(612, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Memory No"
        Me.Label2.Visible = False
        Me.txtMemoryNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtMemoryNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMemoryNo.Location = New System.Drawing.Point(715, 57)
        Me.txtMemoryNo.Name = "txtMemoryNo"
        Me.txtMemoryNo.ReadOnly = True
        Me.txtMemoryNo.Size = New System.Drawing.Size(55, 35)
        Me.txtMemoryNo.TabIndex = 50
        Me.txtMemoryNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMemoryNo.Visible = False
        Me.TabPage2.Controls.Add(Me.Label72)
        Me.TabPage2.Controls.Add(Me.cmbRangeSeq)
        Me.TabPage2.Controls.Add(Me.cmbModeSeq)
        Me.TabPage2.Controls.Add(Me.ToolStrip1)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Controls.Add(Me.Label69)
        Me.TabPage2.Controls.Add(Me.Label38)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 38)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
    End Sub
End Class
