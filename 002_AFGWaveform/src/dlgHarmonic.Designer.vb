<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgHarmonic
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.picPreviewWaveform = New System.Windows.Forms.PictureBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Harmonic_File = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Harmonic_File_Open = New System.Windows.Forms.Button
        Me.Harmonic_File_Save = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Harmonic_EditTab = New System.Windows.Forms.DataGridView
        Me.Order = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContentPercent = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Phase = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        CType(Me.picPreviewWaveform, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Harmonic_File.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.Harmonic_EditTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picPreviewWaveform
        '
        Me.picPreviewWaveform.Location = New System.Drawing.Point(2, 19)
        Me.picPreviewWaveform.Name = "picPreviewWaveform"
        Me.picPreviewWaveform.Size = New System.Drawing.Size(788, 433)
        Me.picPreviewWaveform.TabIndex = 0
        Me.picPreviewWaveform.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(535, 597)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(243, 31)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(148, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.Location = New System.Drawing.Point(27, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'Harmonic_File
        '
        Me.Harmonic_File.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Harmonic_File.Controls.Add(Me.TableLayoutPanel2)
        Me.Harmonic_File.Location = New System.Drawing.Point(331, 458)
        Me.Harmonic_File.Name = "Harmonic_File"
        Me.Harmonic_File.Size = New System.Drawing.Size(310, 62)
        Me.Harmonic_File.TabIndex = 4
        Me.Harmonic_File.TabStop = False
        Me.Harmonic_File.Text = "File"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Harmonic_File_Open, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Harmonic_File_Save, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(42, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(262, 40)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'Harmonic_File_Open
        '
        Me.Harmonic_File_Open.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Harmonic_File_Open.Location = New System.Drawing.Point(32, 8)
        Me.Harmonic_File_Open.Name = "Harmonic_File_Open"
        Me.Harmonic_File_Open.Size = New System.Drawing.Size(67, 24)
        Me.Harmonic_File_Open.TabIndex = 0
        Me.Harmonic_File_Open.Text = "Open..."
        '
        'Harmonic_File_Save
        '
        Me.Harmonic_File_Save.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Harmonic_File_Save.DialogResult = System.Windows.Forms.DialogResult.None
        Me.Harmonic_File_Save.Location = New System.Drawing.Point(163, 8)
        Me.Harmonic_File_Save.Name = "Harmonic_File_Save"
        Me.Harmonic_File_Save.Size = New System.Drawing.Size(67, 24)
        Me.Harmonic_File_Save.TabIndex = 1
        Me.Harmonic_File_Save.Text = "Save..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-1, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Preview:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 458)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 14)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Harmonic:"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Index"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DataGridViewTextBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomRight
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = Nothing
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn2.HeaderText = "[%] of Fund."
        Me.DataGridViewTextBoxColumn2.MaxInputLength = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn3.HeaderText = "Phase[deg]"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'Harmonic_EditTab
        '
        Me.Harmonic_EditTab.AllowUserToResizeColumns = False
        Me.Harmonic_EditTab.AllowUserToResizeRows = False
        Me.Harmonic_EditTab.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Harmonic_EditTab.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.Harmonic_EditTab.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Order, Me.ContentPercent, Me.Phase})
        Me.Harmonic_EditTab.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.Harmonic_EditTab.Location = New System.Drawing.Point(12, 473)
        Me.Harmonic_EditTab.Name = "Harmonic_EditTab"
        Me.Harmonic_EditTab.RowTemplate.Height = 24
        Me.Harmonic_EditTab.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Harmonic_EditTab.Size = New System.Drawing.Size(269, 155)
        Me.Harmonic_EditTab.TabIndex = 8
        '
        'Order
        '
        DataGridViewCellStyle3.Format = "N0"
        Me.Order.DefaultCellStyle = DataGridViewCellStyle3
        Me.Order.HeaderText = "Order"
        Me.Order.MaxInputLength = 3
        Me.Order.Name = "Order"
        Me.Order.ReadOnly = True
        Me.Order.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Order.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Order.Width = 50
        '
        'ContentPercent
        '
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.ContentPercent.DefaultCellStyle = DataGridViewCellStyle4
        Me.ContentPercent.HeaderText = "Content [%]"
        Me.ContentPercent.MaxInputLength = 7
        Me.ContentPercent.Name = "ContentPercent"
        Me.ContentPercent.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ContentPercent.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ContentPercent.Width = 80
        '
        'Phase
        '
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Phase.DefaultCellStyle = DataGridViewCellStyle5
        Me.Phase.HeaderText = "Phase [deg]"
        Me.Phase.MaxInputLength = 6
        Me.Phase.Name = "Phase"
        Me.Phase.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Phase.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Phase.Width = 80
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(426, 620)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(8, 8)
        Me.ProgressBar1.TabIndex = 9
        '
        'dlgHarmonic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(790, 633)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Harmonic_EditTab)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Harmonic_File)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.picPreviewWaveform)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "dlgHarmonic"
        Me.ShowIcon = False
        Me.Text = "Harmonic Synthesizer"
        CType(Me.picPreviewWaveform, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Harmonic_File.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.Harmonic_EditTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picPreviewWaveform As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Harmonic_File As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Harmonic_File_Open As System.Windows.Forms.Button
    Friend WithEvents Harmonic_File_Save As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Harmonic_EditTab As System.Windows.Forms.DataGridView
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Order As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContentPercent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Phase As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
