Partial Class MainForm1
    Inherits System.Windows.Forms.Form

    'NOTE: 最新 Designer 更新。本檔案中包含所有 Designer 設定。您不需加以修改。
    '注意: 下列程序是 Windows Form 設計工具所需的
    '可以使用 Windows Form 設計工具進行修改。請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm1))
        Init_OffPha_EnCheckBox_sim.Location = New System.Drawing.Point(178, 514)
        Init_OffPha_EnCheckBox_sim.Name = "Init_OffPha_EnCheckBox_sim"
        Init_OffPha_EnCheckBox_sim.Size = New System.Drawing.Size(15, 14)
        Init_OffPha_EnCheckBox_sim.TabIndex = 119
        Init_OffPha_EnCheckBox_sim.UseVisualStyleBackColor = True
        '
        'Init_OnPha_EnCheckBox_sim
        '
        Init_OnPha_EnCheckBox_sim.AutoSize = True
        Init_OnPha_EnCheckBox_sim.Location = New System.Drawing.Point(178, 482)
        Init_OnPha_EnCheckBox_sim.Name = "Init_OnPha_EnCheckBox_sim"
        Init_OnPha_EnCheckBox_sim.Size = New System.Drawing.Size(15, 14)
        Init_OnPha_EnCheckBox_sim.TabIndex = 111
        Init_OnPha_EnCheckBox_sim.UseVisualStyleBackColor = True
        '
        'chkRepeat
        '
        chkRepeat.AutoSize = True
        chkRepeat.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chkRepeat.Location = New System.Drawing.Point(854, 333)
        chkRepeat.Name = "chkRepeat"
        chkRepeat.Size = New System.Drawing.Size(141, 27)
        chkRepeat.TabIndex = 133
        chkRepeat.Text = "Repeat [times]"
        chkRepeat.UseVisualStyleBackColor = True
        '
        'Norm2_Freq_sim
        '
        Norm2_Freq_sim.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Norm2_Freq_sim.BorderStyle = System.Windows.Forms.BorderStyle.None
        Norm2_Freq_sim.Enabled = False
        Norm2_Freq_sim.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Norm2_Freq_sim.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Norm2_Freq_sim.Location = New System.Drawing.Point(753, 406)
        Norm2_Freq_sim.Margin = New System.Windows.Forms.Padding(2)
        Norm2_Freq_sim.Name = "Norm2_Freq_sim"
        Norm2_Freq_sim.ReadOnly = True
        Norm2_Freq_sim.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Norm2_Freq_sim.Size = New System.Drawing.Size(91, 23)
        Norm2_Freq_sim.TabIndex = 235
        '
        'Norm2_Volt_sim
        '
        Norm2_Volt_sim.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Norm2_Volt_sim.BorderStyle = System.Windows.Forms.BorderStyle.None
        Norm2_Volt_sim.Enabled = False
        Norm2_Volt_sim.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Norm2_Volt_sim.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Norm2_Volt_sim.Location = New System.Drawing.Point(753, 370)
        Norm2_Volt_sim.Margin = New System.Windows.Forms.Padding(2)
        Norm2_Volt_sim.Name = "Norm2_Volt_sim"
        Norm2_Volt_sim.ReadOnly = True
        Norm2_Volt_sim.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Norm2_Volt_sim.Size = New System.Drawing.Size(91, 23)
        Norm2_Volt_sim.TabIndex = 234
        '
        'TextBox10
        '
        TextBox10.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox10.Enabled = False
        TextBox10.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox10.Location = New System.Drawing.Point(638, 511)
        TextBox10.Margin = New System.Windows.Forms.Padding(2)
        TextBox10.Name = "TextBox10"
        TextBox10.ReadOnly = True
        TextBox10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextBox10.Size = New System.Drawing.Size(91, 23)
        TextBox10.TabIndex = 233
        '
        'TextBox9
        '
        TextBox9.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox9.Enabled = False
        TextBox9.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox9.Location = New System.Drawing.Point(638, 476)
        TextBox9.Margin = New System.Windows.Forms.Padding(2)
        TextBox9.Name = "TextBox9"
        TextBox9.ReadOnly = True
        TextBox9.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextBox9.Size = New System.Drawing.Size(91, 23)
        TextBox9.TabIndex = 232
        '
        'TextBox8
        '
        TextBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox8.Enabled = False
        TextBox8.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox8.Location = New System.Drawing.Point(638, 406)
        TextBox8.Margin = New System.Windows.Forms.Padding(2)
        TextBox8.Name = "TextBox8"
        TextBox8.ReadOnly = True
        TextBox8.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextBox8.Size = New System.Drawing.Size(91, 23)
        TextBox8.TabIndex = 231
        '
        'TextBox7
        '
        TextBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox7.Enabled = False
        TextBox7.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox7.Location = New System.Drawing.Point(638, 370)
        TextBox7.Margin = New System.Windows.Forms.Padding(2)
        TextBox7.Name = "TextBox7"
        TextBox7.ReadOnly = True
        TextBox7.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextBox7.Size = New System.Drawing.Size(91, 23)
        TextBox7.TabIndex = 230
        '
        'TextBox6
        '
        TextBox6.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox6.Enabled = False
        TextBox6.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox6.Location = New System.Drawing.Point(408, 511)
        TextBox6.Margin = New System.Windows.Forms.Padding(2)
        TextBox6.Name = "TextBox6"
        TextBox6.ReadOnly = True
        TextBox6.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextBox6.Size = New System.Drawing.Size(91, 23)
        TextBox6.TabIndex = 229
        '
        'TextBox5
        '
        TextBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox5.Enabled = False
        TextBox5.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox5.Location = New System.Drawing.Point(408, 476)
        TextBox5.Margin = New System.Windows.Forms.Padding(2)
        TextBox5.Name = "TextBox5"
        TextBox5.ReadOnly = True
        TextBox5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextBox5.Size = New System.Drawing.Size(91, 23)
        TextBox5.TabIndex = 228
        '
        'TextBox3
        '
        TextBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox3.Enabled = False
        TextBox3.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox3.Location = New System.Drawing.Point(408, 406)
        TextBox3.Margin = New System.Windows.Forms.Padding(2)
        TextBox3.Name = "TextBox3"
        TextBox3.ReadOnly = True
        TextBox3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextBox3.Size = New System.Drawing.Size(91, 23)
        TextBox3.TabIndex = 227
        '
        'TextBox2
        '
        TextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox2.Enabled = False
        TextBox2.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox2.Location = New System.Drawing.Point(408, 374)
        TextBox2.Margin = New System.Windows.Forms.Padding(2)
        TextBox2.Name = "TextBox2"
        TextBox2.ReadOnly = True
        TextBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextBox2.Size = New System.Drawing.Size(91, 23)
        TextBox2.TabIndex = 226
        '
        'TextBox1
        '
        TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox1.Enabled = False
        TextBox1.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        TextBox1.Location = New System.Drawing.Point(178, 441)
        TextBox1.Margin = New System.Windows.Forms.Padding(2)
        TextBox1.Name = "TextBox1"
        TextBox1.ReadOnly = True
        TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextBox1.Size = New System.Drawing.Size(91, 23)
        TextBox1.TabIndex = 225
        '
        'lblOutputRangeSim
        '
        lblOutputRangeSim.BackColor = System.Drawing.Color.White
        lblOutputRangeSim.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblOutputRangeSim.ForeColor = System.Drawing.Color.Black
        lblOutputRangeSim.Location = New System.Drawing.Point(626, 60)
        lblOutputRangeSim.Name = "lblOutputRangeSim"
        lblOutputRangeSim.Size = New System.Drawing.Size(89, 23)
        lblOutputRangeSim.TabIndex = 223
        lblOutputRangeSim.Text = "(HI) 200"
        '
        'lblOutputModeSim
        '
        lblOutputModeSim.AutoSize = True
        lblOutputModeSim.BackColor = System.Drawing.Color.White
        lblOutputModeSim.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblOutputModeSim.ForeColor = System.Drawing.Color.Black
        lblOutputModeSim.Location = New System.Drawing.Point(387, 60)
        lblOutputModeSim.Name = "lblOutputModeSim"
        lblOutputModeSim.Size = New System.Drawing.Size(86, 23)
        lblOutputModeSim.TabIndex = 222
        lblOutputModeSim.Text = "ACDC-INT"
        '
        'Label64
        '
        Label64.AutoSize = True
        Label64.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label64.Location = New System.Drawing.Point(513, 60)
        Label64.Name = "Label64"
        Label64.Size = New System.Drawing.Size(116, 23)
        Label64.TabIndex = 221
        Label64.Text = "Output Range"
        '
        'Label63
        '
        Label63.AutoSize = True
        Label63.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label63.Location = New System.Drawing.Point(272, 60)
        Label63.Name = "Label63"
        Label63.Size = New System.Drawing.Size(114, 23)
        Label63.TabIndex = 220
        Label63.Text = "Output Mode"
        '
        'Label60
        '
        Label60.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label60.Location = New System.Drawing.Point(851, 494)
        Label60.Name = "Label60"
        Label60.Size = New System.Drawing.Size(40, 23)
        Label60.TabIndex = 217
        Label60.Text = "Edit"
        '
        'Label61
        '
        Label61.AutoSize = True
        Label61.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label61.Location = New System.Drawing.Point(934, 553)
        Label61.Name = "Label61"
        Label61.Size = New System.Drawing.Size(62, 21)
        Label61.TabIndex = 216
        Label61.Text = "Control"
        '
        'Switch1
        '
        Switch1.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Switch1.Location = New System.Drawing.Point(891, 511)
        Switch1.Name = "Switch1"
        Switch1.OffColor = System.Drawing.SystemColors.ControlDarkDark
        Switch1.OnColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Switch1.Size = New System.Drawing.Size(58, 40)
        Switch1.SwitchStyle = NationalInstruments.UI.SwitchStyle.HorizontalSlide3D
        Switch1.TabIndex = 135
        '
        'Norm2_Code_sim
        '
        Norm2_Code_sim.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Norm2_Code_sim.FormattingEnabled = True
        Norm2_Code_sim.Items.AddRange(New Object() {"LL", "LH", "HL", "HH"})
        Norm2_Code_sim.Location = New System.Drawing.Point(753, 544)
        Norm2_Code_sim.Margin = New System.Windows.Forms.Padding(2)
        Norm2_Code_sim.Name = "Norm2_Code_sim"
        Norm2_Code_sim.Size = New System.Drawing.Size(92, 30)
        Norm2_Code_sim.TabIndex = 132
        Norm2_Code_sim.Text = "LL"
        '
        'Trans2_Code_sim
        '
        Trans2_Code_sim.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Trans2_Code_sim.FormattingEnabled = True
        Trans2_Code_sim.Items.AddRange(New Object() {"LL", "LH", "HL", "HH"})
        Trans2_Code_sim.Location = New System.Drawing.Point(638, 544)
        Trans2_Code_sim.Margin = New System.Windows.Forms.Padding(2)
        Trans2_Code_sim.Name = "Trans2_Code_sim"
        Trans2_Code_sim.Size = New System.Drawing.Size(92, 30)
        Trans2_Code_sim.TabIndex = 131
        Trans2_Code_sim.Text = "LH"
        '
        'Abnorm_Code_sim
        '
        Abnorm_Code_sim.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Abnorm_Code_sim.FormattingEnabled = True
        Abnorm_Code_sim.Items.AddRange(New Object() {"LL", "LH", "HL", "HH"})
        Abnorm_Code_sim.Location = New System.Drawing.Point(523, 544)
        Abnorm_Code_sim.Margin = New System.Windows.Forms.Padding(2)
        Abnorm_Code_sim.Name = "Abnorm_Code_sim"
        Abnorm_Code_sim.Size = New System.Drawing.Size(92, 30)
        Abnorm_Code_sim.TabIndex = 130
        Abnorm_Code_sim.Text = "HH"
        '
        'Trans1_Code_sim
        '
        Trans1_Code_sim.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Trans1_Code_sim.FormattingEnabled = True
        Trans1_Code_sim.Items.AddRange(New Object() {"LL", "LH", "HL", "HH"})
        Trans1_Code_sim.Location = New System.Drawing.Point(408, 544)
        Trans1_Code_sim.Margin = New System.Windows.Forms.Padding(2)
        Trans1_Code_sim.Name = "Trans1_Code_sim"
        Trans1_Code_sim.Size = New System.Drawing.Size(92, 30)
        Trans1_Code_sim.TabIndex = 129
        Trans1_Code_sim.Text = "HL"
        '
        'Norm1_Code_sim
        '
        Norm1_Code_sim.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Norm1_Code_sim.FormattingEnabled = True
        Norm1_Code_sim.Items.AddRange(New Object() {"LL", "LH", "HL", "HH"})
        Norm1_Code_sim.Location = New System.Drawing.Point(293, 544)
        Norm1_Code_sim.Margin = New System.Windows.Forms.Padding(2)
        Norm1_Code_sim.Name = "Norm1_Code_sim"
        Norm1_Code_sim.Size = New System.Drawing.Size(92, 30)
        Norm1_Code_sim.TabIndex = 128
        Norm1_Code_sim.Text = "LH"
        '
        'Init_Code_sim
        '
        Init_Code_sim.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Init_Code_sim.FormattingEnabled = True
        Init_Code_sim.Items.AddRange(New Object() {"LL", "LH", "HL", "HH"})
        Init_Code_sim.Location = New System.Drawing.Point(178, 544)
        Init_Code_sim.Margin = New System.Windows.Forms.Padding(2)
        Init_Code_sim.Name = "Init_Code_sim"
        Init_Code_sim.Size = New System.Drawing.Size(92, 30)
        Init_Code_sim.TabIndex = 127
        Init_Code_sim.Text = "LL"
        '
        'Label44
        '
        Label44.AutoSize = True
        Label44.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label44.ForeColor = System.Drawing.Color.White
        Label44.Location = New System.Drawing.Point(77, 544)
        Label44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label44.Name = "Label44"
        Label44.Size = New System.Drawing.Size(89, 23)
        Label44.TabIndex = 51
        Label44.Text = "Sync Code"
        '
        'Label45
        '
        Label45.AutoSize = True
        Label45.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label45.ForeColor = System.Drawing.Color.White
        Label45.Location = New System.Drawing.Point(40, 509)
        Label45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(131, 23)
        Label45.TabIndex = 50
        Label45.Text = "StopPhase[deg]"
        '
        'Label47
        '
        Label47.AutoSize = True
        Label47.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label47.ForeColor = System.Drawing.Color.White
        Label47.Location = New System.Drawing.Point(38, 474)
        Label47.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label47.Name = "Label47"
        Label47.Size = New System.Drawing.Size(133, 23)
        Label47.TabIndex = 49
        Label47.Text = "StartPhase[deg]"
        '
        'Label51
        '
        Label51.AutoSize = True
        Label51.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label51.ForeColor = System.Drawing.Color.White
        Label51.Location = New System.Drawing.Point(100, 438)
        Label51.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label51.Name = "Label51"
        Label51.Size = New System.Drawing.Size(67, 23)
        Label51.TabIndex = 48
        Label51.Text = "Time[s]"
        '
        'Label52
        '
        Label52.AutoSize = True
        Label52.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label52.ForeColor = System.Drawing.Color.White
        Label52.Location = New System.Drawing.Point(92, 403)
        Label52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label52.Name = "Label52"
        Label52.Size = New System.Drawing.Size(77, 23)
        Label52.TabIndex = 47
        Label52.Text = "Freq[Hz]"
        '
        'Label53
        '
        Label53.AutoSize = True
        Label53.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label53.ForeColor = System.Drawing.Color.White
        Label53.Location = New System.Drawing.Point(76, 368)
        Label53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label53.Name = "Label53"
        Label53.Size = New System.Drawing.Size(95, 23)
        Label53.TabIndex = 46
        Label53.Text = "ACV[Vrms]"
        '
        'Label54
        '
        Label54.BackColor = System.Drawing.Color.FromArgb(CType(CType(118, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(185, Byte), Integer))
        Label54.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label54.ForeColor = System.Drawing.Color.White
        Label54.Location = New System.Drawing.Point(753, 333)
        Label54.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label54.Name = "Label54"
        Label54.Size = New System.Drawing.Size(91, 29)
        Label54.TabIndex = 45
        Label54.Text = "Normal2"
        Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label55
        '
        Label55.BackColor = System.Drawing.Color.FromArgb(CType(CType(172, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(254, Byte), Integer))
        Label55.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label55.ForeColor = System.Drawing.Color.White
        Label55.Location = New System.Drawing.Point(638, 333)
        Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(91, 29)
        Label55.TabIndex = 44
        Label55.Text = "Trans2"
        Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Label56.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label56.ForeColor = System.Drawing.Color.White
        Label56.Location = New System.Drawing.Point(523, 333)
        Label56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(91, 29)
        Label56.TabIndex = 43
        Label56.Text = "Abnormal"
        Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label57
        '
        Label57.BackColor = System.Drawing.Color.FromArgb(CType(CType(118, Byte), Integer), CType(CType(177, Byte), Integer), CType(CType(185, Byte), Integer))
        Label57.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label57.ForeColor = System.Drawing.Color.White
        Label57.Location = New System.Drawing.Point(408, 333)
        Label57.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label57.Name = "Label57"
        Label57.Size = New System.Drawing.Size(91, 29)
        Label57.TabIndex = 42
        Label57.Text = "Trans1"
        Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Label58.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(52, Byte), Integer))
        Label58.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label58.ForeColor = System.Drawing.Color.White
        Label58.Location = New System.Drawing.Point(293, 333)
        Label58.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(91, 29)
        Label58.TabIndex = 41
        Label58.Text = "Normal1"
        Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label59
        '
        Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(0, Byte), Integer))
        Label59.Font = New System.Drawing.Font("Calibri", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label59.ForeColor = System.Drawing.Color.White
        Label59.Location = New System.Drawing.Point(178, 333)
        Label59.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Label59.Name = "Label59"
        Label59.Size = New System.Drawing.Size(91, 29)
        Label59.TabIndex = 40
        Label59.Text = "Initial"
        Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip2
        '
        ToolStrip2.AutoSize = False
        ToolStrip2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(212, Byte), Integer))
        ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        ToolStrip2.ImageScalingSize = New System.Drawing.Size(60, 60)
        ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {ToolStripButton7, ToolStripButton8, ToolStripButton9, ToolStripButton11, ToolStripButton10, ToolStripButton12})
        ToolStrip2.Location = New System.Drawing.Point(-4, 0)
        ToolStrip2.Name = "ToolStrip2"
        ToolStrip2.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        ToolStrip2.Size = New System.Drawing.Size(1011, 54)
        ToolStrip2.Stretch = True
        ToolStrip2.TabIndex = 236
        ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripButton7
        '
        ToolStripButton7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ToolStripButton7.Image = CType(My.Resources.Resources._0_081, System.Drawing.Image)
        ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        ToolStripButton7.Name = "ToolStripButton7"
        ToolStripButton7.Size = New System.Drawing.Size(64, 51)
        ToolStripButton7.Text = "ToolStripButton1"
        ToolStripButton7.ToolTipText = "File Open"
        '
        'ToolStripButton8
        '
        ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        ToolStripButton8.Name = "ToolStripButton8"
        ToolStripButton8.Size = New System.Drawing.Size(64, 51)
        ToolStripButton8.Text = "ToolStripButton2"
        ToolStripButton8.ToolTipText = "File Save"
        '
        'ToolStripButton9
        '
        ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        ToolStripButton9.Name = "ToolStripButton9"
        ToolStripButton9.Size = New System.Drawing.Size(64, 51)
        ToolStripButton9.Text = "ToolStripButton3"
        ToolStripButton9.ToolTipText = "Download from DALVIREN"
        '
        'ToolStripButton11
        '
        ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ToolStripButton11.Enabled = False
        ToolStripButton11.Image = CType(My.Resources.Resources.clr_all, System.Drawing.Image)
        ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        ToolStripButton11.Name = "ToolStripButton11"
        ToolStripButton11.Size = New System.Drawing.Size(64, 51)
        ToolStripButton11.Text = "ToolStripButton5"
        ToolStripButton11.ToolTipText = "Clear to Default"
        ToolStripButton11.Visible = False
        '
        'ToolStripButton10
        '
        ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ToolStripButton10.Enabled = False
        ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        ToolStripButton10.Name = "ToolStripButton10"
        ToolStripButton10.Size = New System.Drawing.Size(64, 51)
        ToolStripButton10.Text = "ToolStripButton4"
        ToolStripButton10.ToolTipText = "Upload to DALVIREN"
        ToolStripButton10.Visible = False
        '
        'ToolStripButton12
        '
        ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        ToolStripButton12.Name = "ToolStripButton12"
        ToolStripButton12.Size = New System.Drawing.Size(64, 51)
        ToolStripButton12.Text = "ToolStripButton6"
        ToolStripButton12.ToolTipText = "Edit Wave Form"
        ToolStripButton12.Visible = False
        '
        'Mask_0_End
        '
        Mask_0_End.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Mask_0_End.Location = New System.Drawing.Point(883, 311)
        Mask_0_End.Name = "Mask_0_End"
        Mask_0_End.Size = New System.Drawing.Size(49, 18)
        Mask_0_End.TabIndex = 267
        Mask_0_End.Visible = False
        '
        'Mask_5
        '
        Mask_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Mask_5.Location = New System.Drawing.Point(731, 311)
        Mask_5.Name = "Mask_5"
        Mask_5.Size = New System.Drawing.Size(149, 18)
        Mask_5.TabIndex = 271
        Mask_5.Visible = False
        '
        'Mask_3
        '
        Mask_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Mask_3.Location = New System.Drawing.Point(433, 311)
        Mask_3.Name = "Mask_3"
        Mask_3.Size = New System.Drawing.Size(149, 18)
        Mask_3.TabIndex = 269
        Mask_3.Visible = False
        '
        'Mask_2
        '
        Mask_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Mask_2.Location = New System.Drawing.Point(288, 311)
        Mask_2.Name = "Mask_2"
        Mask_2.Size = New System.Drawing.Size(142, 18)
        Mask_2.TabIndex = 268
        Mask_2.Visible = False
        '
        'Mask_1
        '
        Mask_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Mask_1.Location = New System.Drawing.Point(133, 311)
        Mask_1.Name = "Mask_1"
        Mask_1.Size = New System.Drawing.Size(152, 18)
        Mask_1.TabIndex = 267
        Mask_1.Visible = False
        '
        'Mask_0
        '
        Mask_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Mask_0.Location = New System.Drawing.Point(81, 311)
        Mask_0.Name = "Mask_0"
        Mask_0.Size = New System.Drawing.Size(48, 18)
        Mask_0.TabIndex = 266
        Mask_0.Visible = False
        '
        'Mask_4
        '
        Mask_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Mask_4.Location = New System.Drawing.Point(586, 311)
        Mask_4.Name = "Mask_4"
        Mask_4.Size = New System.Drawing.Size(141, 18)
        Mask_4.TabIndex = 270
        Mask_4.Visible = False
        '
        'Sim_Mask_Panel_Edit
        '
        Sim_Mask_Panel_Edit.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(38, Byte), Integer))
        Sim_Mask_Panel_Edit.Location = New System.Drawing.Point(33, 368)
        Sim_Mask_Panel_Edit.Name = "Sim_Mask_Panel_Edit"
        Sim_Mask_Panel_Edit.Size = New System.Drawing.Size(813, 207)
        Sim_Mask_Panel_Edit.TabIndex = 272
        Sim_Mask_Panel_Edit.Visible = False
        '
        'PictureBox1
        '
        PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        PictureBox1.Location = New System.Drawing.Point(80, 90)
        PictureBox1.Margin = New System.Windows.Forms.Padding(2)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New System.Drawing.Size(853, 239)
        PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        PictureBox1.TabIndex = 224
        PictureBox1.TabStop = False
        '
        'Label39
        '
        Label39.AutoSize = True
        Label39.Font = New System.Drawing.Font("Calibri", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label39.Location = New System.Drawing.Point(840, 6)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(59, 21)
        Label39.TabIndex = 215
        Label39.Text = "Branch"
        Label39.Visible = False
        '
        'swOutput
        '
        swOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        swOutput.Location = New System.Drawing.Point(902, 24)
        swOutput.Name = "swOutput"
        swOutput.OffColor = System.Drawing.SystemColors.ControlDarkDark
        swOutput.OnColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        swOutput.Size = New System.Drawing.Size(87, 43)
        swOutput.SwitchStyle = NationalInstruments.UI.SwitchStyle.HorizontalSlide3D
        swOutput.TabIndex = 222
        '
        'Label12
        '
        Label12.Font = New System.Drawing.Font("Calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label12.Location = New System.Drawing.Point(912, 0)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(77, 27)
        Label12.TabIndex = 38
        Label12.Text = "Output"
        '
        'Label49
        '
        Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label49.Location = New System.Drawing.Point(661, 691)
        Label49.Name = "Label49"
        Label49.Size = New System.Drawing.Size(159, 23)
        Label49.TabIndex = 26
        Label49.Text = "Elapsed Time"
        Label49.Visible = False
        '
        'Label48
        '
        Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label48.Location = New System.Drawing.Point(472, 692)
        Label48.Name = "Label48"
        Label48.Size = New System.Drawing.Size(159, 23)
        Label48.TabIndex = 25
        Label48.Text = "Edit Mode"
        Label48.Visible = False
        '
        'lblConnected
        '
        lblConnected.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblConnected.Location = New System.Drawing.Point(269, 692)
        lblConnected.Name = "lblConnected"
        lblConnected.Size = New System.Drawing.Size(206, 23)
        lblConnected.TabIndex = 24
        lblConnected.Text = "Conntected Type: VISA"
        lblConnected.Visible = False
        '
        'Label46
        '
        Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label46.Location = New System.Drawing.Point(15, 693)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(238, 23)
        Label46.TabIndex = 23
        Label46.Text = "Conntected Model: DPO15S(E)"
        Label46.Visible = False
        '
        'Panel7
        '
        Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Panel7.Controls.Add(swOutput)
        Panel7.Controls.Add(LabelSenWar)
        Panel7.Controls.Add(LabelIpk2)
        Panel7.Controls.Add(LabelFreq)
        Panel7.Controls.Add(LabelOH)
        Panel7.Controls.Add(LabelIrms2)
        Panel7.Controls.Add(LabelSenErr)
        Panel7.Controls.Add(LabelFAN)
        Panel7.Controls.Add(LabelWatt)
        Panel7.Controls.Add(LabelIStartup)
        Panel7.Controls.Add(LabelLine)
        Panel7.Controls.Add(LabelShort)
        Panel7.Controls.Add(LabelOP)
        Panel7.Controls.Add(LabelOCPK)
        Panel7.Controls.Add(LabelCal)
        Panel7.Controls.Add(LabelOCRMS)
        Panel7.Controls.Add(LabelOV)
        Panel7.Controls.Add(Label12)
        Panel7.Controls.Add(btnProgJump0)
        Panel7.Controls.Add(btnProgJump1)
        Panel7.Controls.Add(Label39)
        Panel7.Controls.Add(btnProgPaused)
        Panel7.Controls.Add(btnProgStopSeq)
        Panel7.Controls.Add(btnProgRun)
        Panel7.Controls.Add(btnSimulateRun)
        Panel7.Controls.Add(btnSet)
        Panel7.Controls.Add(btnSimulateStop)
        Panel7.Controls.Add(btnReload)
        Panel7.Controls.Add(btnSimulatePause)
        Panel7.Location = New System.Drawing.Point(0, 623)
        Panel7.Name = "Panel7"
        Panel7.Size = New System.Drawing.Size(992, 65)
        Panel7.TabIndex = 10
        '
        'LabelSenWar
        '
        LabelSenWar.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelSenWar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelSenWar.ForeColor = System.Drawing.Color.White
        LabelSenWar.Location = New System.Drawing.Point(558, 34)
        LabelSenWar.Name = "LabelSenWar"
        LabelSenWar.Size = New System.Drawing.Size(69, 23)
        LabelSenWar.TabIndex = 223
        LabelSenWar.Text = "Sen War"
        LabelSenWar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelSenWar, "Sensing：Remote Sensing Voltage Out of Range")
        '
        'LabelIpk2
        '
        LabelIpk2.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelIpk2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelIpk2.ForeColor = System.Drawing.Color.White
        LabelIpk2.Location = New System.Drawing.Point(481, 34)
        LabelIpk2.Name = "LabelIpk2"
        LabelIpk2.Size = New System.Drawing.Size(69, 23)
        LabelIpk2.TabIndex = 222
        LabelIpk2.Text = "Ipk"
        LabelIpk2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelIpk2, "Current Limiter [PEAK] Operation")
        '
        'LabelFreq
        '
        LabelFreq.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelFreq.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelFreq.ForeColor = System.Drawing.Color.White
        LabelFreq.Location = New System.Drawing.Point(173, 34)
        LabelFreq.Name = "LabelFreq"
        LabelFreq.Size = New System.Drawing.Size(69, 23)
        LabelFreq.TabIndex = 221
        LabelFreq.Text = "Freq"
        LabelFreq.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelFreq, "Out of Sync-Frequency")
        '
        'LabelOH
        '
        LabelOH.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelOH.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelOH.ForeColor = System.Drawing.Color.White
        LabelOH.Location = New System.Drawing.Point(173, 6)
        LabelOH.Name = "LabelOH"
        LabelOH.Size = New System.Drawing.Size(69, 23)
        LabelOH.TabIndex = 220
        LabelOH.Text = "OH"
        LabelOH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelOH, "Overheat")
        '
        'LabelIrms2
        '
        LabelIrms2.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelIrms2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelIrms2.ForeColor = System.Drawing.Color.White
        LabelIrms2.Location = New System.Drawing.Point(404, 34)
        LabelIrms2.Name = "LabelIrms2"
        LabelIrms2.Size = New System.Drawing.Size(69, 23)
        LabelIrms2.TabIndex = 219
        LabelIrms2.Text = "Irms"
        LabelIrms2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelIrms2, "Current Limiter [RMS] Operation")
        '
        'LabelSenErr
        '
        LabelSenErr.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelSenErr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelSenErr.ForeColor = System.Drawing.Color.White
        LabelSenErr.Location = New System.Drawing.Point(250, 34)
        LabelSenErr.Name = "LabelSenErr"
        LabelSenErr.Size = New System.Drawing.Size(69, 23)
        LabelSenErr.TabIndex = 218
        LabelSenErr.Text = "Sen Err"
        LabelSenErr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelSenErr, "Sensing Voltage Error")
        '
        'LabelFAN
        '
        LabelFAN.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelFAN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelFAN.ForeColor = System.Drawing.Color.White
        LabelFAN.Location = New System.Drawing.Point(404, 6)
        LabelFAN.Name = "LabelFAN"
        LabelFAN.Size = New System.Drawing.Size(69, 23)
        LabelFAN.TabIndex = 217
        LabelFAN.Text = "FAN"
        LabelFAN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelFAN, "Fan Failure")
        '
        'LabelWatt
        '
        LabelWatt.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(30, Byte), Integer))
        LabelWatt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelWatt.ForeColor = System.Drawing.Color.White
        LabelWatt.Location = New System.Drawing.Point(327, 34)
        LabelWatt.Name = "LabelWatt"
        LabelWatt.Size = New System.Drawing.Size(69, 23)
        LabelWatt.TabIndex = 216
        LabelWatt.Text = "Watt"
        LabelWatt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelWatt, "Power Limiter Operation")
        '
        'LabelIStartup
        '
        LabelIStartup.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelIStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelIStartup.ForeColor = System.Drawing.Color.White
        LabelIStartup.Location = New System.Drawing.Point(87, 34)
        LabelIStartup.Name = "LabelIStartup"
        LabelIStartup.Size = New System.Drawing.Size(78, 23)
        LabelIStartup.TabIndex = 215
        LabelIStartup.Text = "Startup"
        LabelIStartup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelIStartup, "Startup Anomaly")
        '
        'LabelLine
        '
        LabelLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelLine.ForeColor = System.Drawing.Color.White
        LabelLine.Location = New System.Drawing.Point(10, 35)
        LabelLine.Name = "LabelLine"
        LabelLine.Size = New System.Drawing.Size(69, 23)
        LabelLine.TabIndex = 214
        LabelLine.Text = "Line"
        LabelLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelLine, "Power Input Anomaly")
        '
        'LabelShort
        '
        LabelShort.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelShort.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelShort.ForeColor = System.Drawing.Color.White
        LabelShort.Location = New System.Drawing.Point(250, 6)
        LabelShort.Name = "LabelShort"
        LabelShort.Size = New System.Drawing.Size(69, 23)
        LabelShort.TabIndex = 213
        LabelShort.Text = "Short"
        LabelShort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelShort, "Output Short")
        '
        'LabelOP
        '
        LabelOP.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelOP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelOP.ForeColor = System.Drawing.Color.White
        LabelOP.Location = New System.Drawing.Point(558, 6)
        LabelOP.Name = "LabelOP"
        LabelOP.Size = New System.Drawing.Size(69, 23)
        LabelOP.TabIndex = 212
        LabelOP.Text = "OP"
        LabelOP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelOP, "Output Over-Power")
        '
        'LabelOCPK
        '
        LabelOCPK.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelOCPK.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LabelOCPK.ForeColor = System.Drawing.Color.White
        LabelOCPK.Location = New System.Drawing.Point(327, 6)
        LabelOCPK.Name = "LabelOCPK"
        LabelOCPK.Size = New System.Drawing.Size(69, 23)
        LabelOCPK.TabIndex = 211
        LabelOCPK.Text = "OC PK"
        LabelOCPK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(LabelOCPK, "Output Overcurrent [PEAK]")
        '
        'LabelCal
        '
        LabelCal.BackColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer), CType(CType(179, Byte), Integer))
        LabelCal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class
