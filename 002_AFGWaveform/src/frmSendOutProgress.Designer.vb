<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendOutProgress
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendOutProgress))
        Me.panelSend = New System.Windows.Forms.Panel()
        Me.Selected_Send_ARB = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.nupOutputLength = New System.Windows.Forms.NumericUpDown()
        Me.nupOutputStartpoint = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.nipSendMemory = New System.Windows.Forms.NumericUpDown()
        Me.nupSendLength = New System.Windows.Forms.NumericUpDown()
        Me.nupSendStartpoint = New System.Windows.Forms.NumericUpDown()
        Me.SendChannelComboBox = New System.Windows.Forms.ComboBox()
        Me.lblWait = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnInterrupt = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblProgressMsg = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.panelImport = New System.Windows.Forms.Panel()
        Me.Selected_ARB = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.nupInsertpoint = New System.Windows.Forms.NumericUpDown()
        Me.nupLength = New System.Windows.Forms.NumericUpDown()
        Me.nupStartpoint = New System.Windows.Forms.NumericUpDown()
        Me.ImportChannelComboBox = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnIMCancel = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblReadProgress = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.panelSend.SuspendLayout()
        CType(Me.nupOutputLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupOutputStartpoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nipSendMemory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupSendLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupSendStartpoint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.panelImport.SuspendLayout()
        CType(Me.nupInsertpoint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupStartpoint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelSend
        '
        Me.panelSend.Controls.Add(Me.Selected_Send_ARB)
        Me.panelSend.Controls.Add(Me.Label18)
        Me.panelSend.Controls.Add(Me.nupOutputLength)
        Me.panelSend.Controls.Add(Me.nupOutputStartpoint)
        Me.panelSend.Controls.Add(Me.Label7)
        Me.panelSend.Controls.Add(Me.Label9)
        Me.panelSend.Controls.Add(Me.Label15)
        Me.panelSend.Controls.Add(Me.nipSendMemory)
        Me.panelSend.Controls.Add(Me.nupSendLength)
        Me.panelSend.Controls.Add(Me.nupSendStartpoint)
        Me.panelSend.Controls.Add(Me.SendChannelComboBox)
        Me.panelSend.Controls.Add(Me.lblWait)
        Me.panelSend.Controls.Add(Me.TableLayoutPanel1)
        Me.panelSend.Controls.Add(Me.Label6)
        Me.panelSend.Controls.Add(Me.Label5)
        Me.panelSend.Controls.Add(Me.Label4)
        Me.panelSend.Controls.Add(Me.Label3)
        Me.panelSend.Controls.Add(Me.Label2)
        Me.panelSend.Controls.Add(Me.lblProgressMsg)
        Me.panelSend.Controls.Add(Me.Label1)
        Me.panelSend.Controls.Add(Me.ProgressBar1)
        Me.panelSend.Location = New System.Drawing.Point(22, 16)
        Me.panelSend.Name = "panelSend"
        Me.panelSend.Size = New System.Drawing.Size(420, 303)
        Me.panelSend.TabIndex = 17
        '
        'Selected_Send_ARB
        '
        Me.Selected_Send_ARB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Selected_Send_ARB.FormattingEnabled = True
        Me.Selected_Send_ARB.Items.AddRange(New Object() {"ARB1", "ARB2", "ARB3", "ARB4", "ARB5", "ARB6", "ARB7", "ARB8", "ARB9", "ARB10", "ARB11", "ARB12", "ARB13", "ARB14", "ARB15", "ARB16"})
        Me.Selected_Send_ARB.Location = New System.Drawing.Point(285, 162)
        Me.Selected_Send_ARB.Name = "Selected_Send_ARB"
        Me.Selected_Send_ARB.Size = New System.Drawing.Size(89, 22)
        Me.Selected_Send_ARB.TabIndex = 67
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(234, 165)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(31, 14)
        Me.Label18.TabIndex = 66
        Me.Label18.Text = "ARB:"
        '
        'nupOutputLength
        '
        Me.nupOutputLength.Location = New System.Drawing.Point(285, 124)
        Me.nupOutputLength.Maximum = New Decimal(New Integer() {8386608, 0, 0, 0})
        Me.nupOutputLength.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nupOutputLength.Name = "nupOutputLength"
        Me.nupOutputLength.Size = New System.Drawing.Size(92, 22)
        Me.nupOutputLength.TabIndex = 65
        Me.nupOutputLength.Value = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nupOutputLength.Visible = False
        '
        'nupOutputStartpoint
        '
        Me.nupOutputStartpoint.Location = New System.Drawing.Point(96, 149)
        Me.nupOutputStartpoint.Maximum = New Decimal(New Integer() {1048576, 0, 0, 0})
        Me.nupOutputStartpoint.Name = "nupOutputStartpoint"
        Me.nupOutputStartpoint.Size = New System.Drawing.Size(94, 22)
        Me.nupOutputStartpoint.TabIndex = 64
        Me.nupOutputStartpoint.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 129)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 14)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Output:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(238, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 14)
        Me.Label9.TabIndex = 62
        Me.Label9.Text = "Length:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(20, 153)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 14)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "Start Point:"
        '
        'nipSendMemory
        '
        Me.nipSendMemory.Location = New System.Drawing.Point(96, 93)
        Me.nipSendMemory.Maximum = New Decimal(New Integer() {1048576, 0, 0, 0})
        Me.nipSendMemory.Name = "nipSendMemory"
        Me.nipSendMemory.Size = New System.Drawing.Size(94, 22)
        Me.nipSendMemory.TabIndex = 60
        Me.nipSendMemory.Visible = False
        '
        'nupSendLength
        '
        Me.nupSendLength.BackColor = System.Drawing.SystemColors.Window
        Me.nupSendLength.Location = New System.Drawing.Point(285, 38)
        Me.nupSendLength.Maximum = New Decimal(New Integer() {8386608, 0, 0, 0})
        Me.nupSendLength.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nupSendLength.Name = "nupSendLength"
        Me.nupSendLength.Size = New System.Drawing.Size(92, 22)
        Me.nupSendLength.TabIndex = 59
        Me.nupSendLength.Value = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.nupSendLength.Visible = False
        '
        'nupSendStartpoint
        '
        Me.nupSendStartpoint.Location = New System.Drawing.Point(96, 38)
        Me.nupSendStartpoint.Maximum = New Decimal(New Integer() {1048576, 0, 0, 0})
        Me.nupSendStartpoint.Name = "nupSendStartpoint"
        Me.nupSendStartpoint.Size = New System.Drawing.Size(94, 22)
        Me.nupSendStartpoint.TabIndex = 58
        Me.nupSendStartpoint.Visible = False
        '
        'SendChannelComboBox
        '
        Me.SendChannelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SendChannelComboBox.FormattingEnabled = True
        Me.SendChannelComboBox.Items.AddRange(New Object() {"CH1", "CH2"})
        Me.SendChannelComboBox.Location = New System.Drawing.Point(288, 81)
        Me.SendChannelComboBox.Name = "SendChannelComboBox"
        Me.SendChannelComboBox.Size = New System.Drawing.Size(89, 22)
        Me.SendChannelComboBox.TabIndex = 57
        Me.SendChannelComboBox.Visible = False
        '
        'lblWait
        '
        Me.lblWait.AutoSize = True
        Me.lblWait.ForeColor = System.Drawing.Color.Black
        Me.lblWait.Location = New System.Drawing.Point(235, 84)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(55, 14)
        Me.lblWait.TabIndex = 45
        Me.lblWait.Text = "Channel:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 54.54546!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.45454!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnInterrupt, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSend, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(83, 243)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(264, 44)
        Me.TableLayoutPanel1.TabIndex = 42
        '
        'btnInterrupt
        '
        Me.btnInterrupt.Location = New System.Drawing.Point(89, 3)
        Me.btnInterrupt.Name = "btnInterrupt"
        Me.btnInterrupt.Size = New System.Drawing.Size(66, 35)
        Me.btnInterrupt.TabIndex = 2
        Me.btnInterrupt.Text = "Interrupt"
        Me.btnInterrupt.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(3, 3)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(62, 35)
        Me.btnSend.TabIndex = 3
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(161, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(69, 35)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 14)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = "To Instrument:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 14)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "From Wave:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 14)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Insert Point:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(238, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 14)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Length:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 14)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Start Point:"
        '
        'lblProgressMsg
        '
        Me.lblProgressMsg.AutoSize = True
        Me.lblProgressMsg.Location = New System.Drawing.Point(111, 188)
        Me.lblProgressMsg.Name = "lblProgressMsg"
        Me.lblProgressMsg.Size = New System.Drawing.Size(90, 14)
        Me.lblProgressMsg.TabIndex = 33
        Me.lblProgressMsg.Text = "lblProgressMsg"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 188)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 14)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Progress:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(19, 205)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(370, 24)
        Me.ProgressBar1.TabIndex = 31
        '
        'panelImport
        '
        Me.panelImport.Controls.Add(Me.Selected_ARB)
        Me.panelImport.Controls.Add(Me.Label17)
        Me.panelImport.Controls.Add(Me.nupInsertpoint)
        Me.panelImport.Controls.Add(Me.nupLength)
        Me.panelImport.Controls.Add(Me.nupStartpoint)
        Me.panelImport.Controls.Add(Me.ImportChannelComboBox)
        Me.panelImport.Controls.Add(Me.TableLayoutPanel2)
        Me.panelImport.Controls.Add(Me.Label10)
        Me.panelImport.Controls.Add(Me.Label11)
        Me.panelImport.Controls.Add(Me.Label12)
        Me.panelImport.Controls.Add(Me.Label13)
        Me.panelImport.Controls.Add(Me.Label14)
        Me.panelImport.Controls.Add(Me.lblReadProgress)
        Me.panelImport.Controls.Add(Me.Label16)
        Me.panelImport.Controls.Add(Me.ProgressBar2)
        Me.panelImport.Controls.Add(Me.Label8)
        Me.panelImport.Location = New System.Drawing.Point(22, 16)
        Me.panelImport.Name = "panelImport"
        Me.panelImport.Size = New System.Drawing.Size(420, 303)
        Me.panelImport.TabIndex = 18
        '
        'Selected_ARB
        '
        Me.Selected_ARB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Selected_ARB.FormattingEnabled = True
        Me.Selected_ARB.Items.AddRange(New Object() {"ARB1", "ARB2", "ARB3", "ARB4", "ARB5", "ARB6", "ARB7", "ARB8", "ARB9", "ARB10", "ARB11", "ARB12", "ARB13", "ARB14", "ARB15", "ARB16"})
        Me.Selected_ARB.Location = New System.Drawing.Point(293, 147)
        Me.Selected_ARB.Name = "Selected_ARB"
        Me.Selected_ARB.Size = New System.Drawing.Size(89, 22)
        Me.Selected_ARB.TabIndex = 61
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(242, 150)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(31, 14)
        Me.Label17.TabIndex = 60
        Me.Label17.Text = "ARB:"
        '
        'nupInsertpoint
        '
        Me.nupInsertpoint.Location = New System.Drawing.Point(98, 133)
        Me.nupInsertpoint.Maximum = New Decimal(New Integer() {1048576, 0, 0, 0})
        Me.nupInsertpoint.Name = "nupInsertpoint"
        Me.nupInsertpoint.Size = New System.Drawing.Size(92, 22)
        Me.nupInsertpoint.TabIndex = 59
        '
        'nupLength
        '
        Me.nupLength.Location = New System.Drawing.Point(293, 55)
        Me.nupLength.Maximum = New Decimal(New Integer() {8386608, 0, 0, 0})
        Me.nupLength.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nupLength.Name = "nupLength"
        Me.nupLength.Size = New System.Drawing.Size(92, 22)
        Me.nupLength.TabIndex = 58
        Me.nupLength.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'nupStartpoint
        '
        Me.nupStartpoint.Location = New System.Drawing.Point(98, 55)
        Me.nupStartpoint.Maximum = New Decimal(New Integer() {1048576, 0, 0, 0})
        Me.nupStartpoint.Name = "nupStartpoint"
        Me.nupStartpoint.Size = New System.Drawing.Size(92, 22)
        Me.nupStartpoint.TabIndex = 57
        '
        'ImportChannelComboBox
        '
        Me.ImportChannelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ImportChannelComboBox.FormattingEnabled = True
        Me.ImportChannelComboBox.Items.AddRange(New Object() {"CH1", "CH2"})
        Me.ImportChannelComboBox.Location = New System.Drawing.Point(295, 97)
        Me.ImportChannelComboBox.Name = "ImportChannelComboBox"
        Me.ImportChannelComboBox.Size = New System.Drawing.Size(89, 22)
        Me.ImportChannelComboBox.TabIndex = 56
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 54.54546!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.45454!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 107.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Button1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnImport, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnIMCancel, 2, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(98, 243)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(235, 44)
        Me.TableLayoutPanel2.TabIndex = 54
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(72, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(52, 35)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Interrupt"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(3, 3)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(62, 35)
        Me.btnImport.TabIndex = 3
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnIMCancel
        '
        Me.btnIMCancel.Location = New System.Drawing.Point(130, 3)
        Me.btnIMCancel.Name = "btnIMCancel"
        Me.btnIMCancel.Size = New System.Drawing.Size(69, 35)
        Me.btnIMCancel.TabIndex = 4
        Me.btnIMCancel.Text = "Cancel"
        Me.btnIMCancel.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 112)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 14)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "To Wave:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 14)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "From Instrument:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(20, 134)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 14)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "Insert Point:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(246, 61)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 14)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "Length:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(20, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 14)
        Me.Label14.TabIndex = 46
        Me.Label14.Text = "Start Point:"
        '
        'lblReadProgress
        '
        Me.lblReadProgress.AutoSize = True
        Me.lblReadProgress.Location = New System.Drawing.Point(114, 189)
        Me.lblReadProgress.Name = "lblReadProgress"
        Me.lblReadProgress.Size = New System.Drawing.Size(96, 14)
        Me.lblReadProgress.TabIndex = 45
        Me.lblReadProgress.Text = "lblReadProgress"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(22, 189)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 14)
        Me.Label16.TabIndex = 44
        Me.Label16.Text = "Progress:"
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(22, 206)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(370, 24)
        Me.ProgressBar2.TabIndex = 43
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(240, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 14)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "Channel:"
        '
        'frmSendOutProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 344)
        Me.Controls.Add(Me.panelSend)
        Me.Controls.Add(Me.panelImport)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSendOutProgress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSendOutProgress"
        Me.panelSend.ResumeLayout(False)
        Me.panelSend.PerformLayout()
        CType(Me.nupOutputLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupOutputStartpoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nipSendMemory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupSendLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupSendStartpoint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.panelImport.ResumeLayout(False)
        Me.panelImport.PerformLayout()
        CType(Me.nupInsertpoint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupStartpoint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panelSend As System.Windows.Forms.Panel
    Friend WithEvents panelImport As System.Windows.Forms.Panel
    Friend WithEvents lblWait As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnInterrupt As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblProgressMsg As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Button1 As Button
    Friend WithEvents btnImport As Button
    Friend WithEvents btnIMCancel As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lblReadProgress As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents ProgressBar2 As ProgressBar
    Friend WithEvents ImportChannelComboBox As ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SendChannelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents nupLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents nupStartpoint As System.Windows.Forms.NumericUpDown
    Friend WithEvents nupInsertpoint As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents nupSendLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents nupSendStartpoint As System.Windows.Forms.NumericUpDown
    Friend WithEvents nipSendMemory As System.Windows.Forms.NumericUpDown
    Friend WithEvents nupOutputLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents nupOutputStartpoint As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Selected_ARB As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Selected_Send_ARB As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class
