Partial Class frmBatchRecalculate
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchRecalculate))
        Me.lblTags = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.optSelectFromDSSFile = New System.Windows.Forms.RadioButton()
        Me.cmdbrowse = New System.Windows.Forms.Button()
        Me.txtFlowRegimesInputFile = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyPathnameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.optPrefixSuffix = New System.Windows.Forms.RadioButton()
        Me.txtPathnamePartsPrefix3 = New System.Windows.Forms.TextBox()
        Me.txtPathnamePartsSuffix3 = New System.Windows.Forms.TextBox()
        Me.lblSuffixInteger = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboOutputDSSPathnameParts2x1 = New System.Windows.Forms.ComboBox()
        Me.optOutputDSSPathnamePartsx2 = New System.Windows.Forms.RadioButton()
        Me.cboOutputDSSPathnameParts2x2 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPrefixDSSPathnamePart5 = New System.Windows.Forms.TextBox()
        Me.optPrefixDSSPathPart2 = New System.Windows.Forms.RadioButton()
        Me.lblDSSPathnameParts5 = New System.Windows.Forms.Label()
        Me.cboOutputDSSPathnamePart5x1 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboOutputDSSPathnamePart5x2 = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboOutputDSSPathnamePart1 = New System.Windows.Forms.ComboBox()
        Me.optOutputDSSPathnamePart = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPrefixDSSPathnamePart4 = New System.Windows.Forms.TextBox()
        Me.optPrefixDSSPathPart = New System.Windows.Forms.RadioButton()
        Me.lblHECDSSPathnamePartOutput = New System.Windows.Forms.Label()
        Me.cboOutputDSSPathnamePart4 = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gbFlowInputFile = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.optUseFirstRecord = New System.Windows.Forms.RadioButton()
        Me.optSecondRecord = New System.Windows.Forms.RadioButton()
        Me.gbSelectDataType = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.optReplaceDataPerTable = New System.Windows.Forms.RadioButton()
        Me.cmdExpanceTable = New System.Windows.Forms.Button()
        Me.lblReplaceDataPerTableNumberOf = New System.Windows.Forms.Label()
        Me.GbReplaceDataPerTable = New System.Windows.Forms.GroupBox()
        Me.fgPathnames = New FlexCell.Grid()
        Me.gbReplaceDataPer = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanelSelectFromDSSFile = New System.Windows.Forms.TableLayoutPanel()
        Me.optSelectFromDSSFileSelectData = New System.Windows.Forms.RadioButton()
        Me.optCycleThrough = New System.Windows.Forms.RadioButton()
        Me.cboCycleThrough = New System.Windows.Forms.ComboBox()
        Me.cboCycleThroughPathnamePartsByPart = New System.Windows.Forms.ComboBox()
        Me.cmdPicker = New System.Windows.Forms.Button()
        Me.lblSelectionFromCycleThrough = New System.Windows.Forms.Label()
        Me.lblSelectionFromSelectData = New System.Windows.Forms.Label()
        Me.gbSetPeriodOfRecord = New System.Windows.Forms.GroupBox()
        Me.gbActivateAddedFlowRegimes = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtOutputFolder = New System.Windows.Forms.TextBox()
        Me.cmdOutPutFolder = New System.Windows.Forms.Button()
        Me.lblDestination = New System.Windows.Forms.Label()
        Me.txtSubFolder = New System.Windows.Forms.TextBox()
        Me.lblSubFolder = New System.Windows.Forms.Label()
        Me.chkComputeArrays = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblOutputNamePreview = New System.Windows.Forms.Label()
        Me.lblOutputPreview = New System.Windows.Forms.Label()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbFlowInputFile.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.gbSelectDataType.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GbReplaceDataPerTable.SuspendLayout()
        Me.gbReplaceDataPer.SuspendLayout()
        Me.TableLayoutPanelSelectFromDSSFile.SuspendLayout()
        Me.gbSetPeriodOfRecord.SuspendLayout()
        Me.gbActivateAddedFlowRegimes.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTags
        '
        Me.lblTags.BackColor = System.Drawing.SystemColors.Control
        Me.lblTags.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTags.Location = New System.Drawing.Point(6, 12)
        Me.lblTags.Name = "lblTags"
        Me.lblTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTags.Size = New System.Drawing.Size(563, 44)
        Me.lblTags.TabIndex = 9
        Me.lblTags.Text = resources.GetString("lblTags.Text")
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 143.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 370.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.optSelectFromDSSFile, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdbrowse, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFlowRegimesInputFile, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(15, 13)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(544, 31)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'optSelectFromDSSFile
        '
        Me.optSelectFromDSSFile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optSelectFromDSSFile.AutoSize = True
        Me.optSelectFromDSSFile.Checked = True
        Me.optSelectFromDSSFile.Location = New System.Drawing.Point(0, 7)
        Me.optSelectFromDSSFile.Margin = New System.Windows.Forms.Padding(0)
        Me.optSelectFromDSSFile.Name = "optSelectFromDSSFile"
        Me.optSelectFromDSSFile.Size = New System.Drawing.Size(136, 17)
        Me.optSelectFromDSSFile.TabIndex = 0
        Me.optSelectFromDSSFile.TabStop = True
        Me.optSelectFromDSSFile.Text = "Selection from DSS file:"
        Me.optSelectFromDSSFile.UseVisualStyleBackColor = True
        '
        'cmdbrowse
        '
        Me.cmdbrowse.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdbrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdbrowse.Location = New System.Drawing.Point(516, 4)
        Me.cmdbrowse.Name = "cmdbrowse"
        Me.cmdbrowse.Size = New System.Drawing.Size(25, 23)
        Me.cmdbrowse.TabIndex = 1
        Me.cmdbrowse.Text = "..."
        Me.cmdbrowse.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdbrowse.UseVisualStyleBackColor = True
        '
        'txtFlowRegimesInputFile
        '
        Me.txtFlowRegimesInputFile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtFlowRegimesInputFile.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtFlowRegimesInputFile.Location = New System.Drawing.Point(146, 5)
        Me.txtFlowRegimesInputFile.Name = "txtFlowRegimesInputFile"
        Me.txtFlowRegimesInputFile.ReadOnly = True
        Me.txtFlowRegimesInputFile.Size = New System.Drawing.Size(364, 20)
        Me.txtFlowRegimesInputFile.TabIndex = 1
        Me.txtFlowRegimesInputFile.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyPathnameToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(164, 26)
        '
        'CopyPathnameToolStripMenuItem
        '
        Me.CopyPathnameToolStripMenuItem.Name = "CopyPathnameToolStripMenuItem"
        Me.CopyPathnameToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.CopyPathnameToolStripMenuItem.Text = "Copy folder path"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 4
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 126.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 189.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.optPrefixSuffix, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.txtPathnamePartsPrefix3, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.txtPathnamePartsSuffix3, 3, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.lblSuffixInteger, 2, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 67)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(540, 31)
        Me.TableLayoutPanel5.TabIndex = 2
        '
        'optPrefixSuffix
        '
        Me.optPrefixSuffix.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optPrefixSuffix.AutoSize = True
        Me.optPrefixSuffix.Location = New System.Drawing.Point(3, 7)
        Me.optPrefixSuffix.Name = "optPrefixSuffix"
        Me.optPrefixSuffix.Size = New System.Drawing.Size(51, 17)
        Me.optPrefixSuffix.TabIndex = 5
        Me.optPrefixSuffix.TabStop = True
        Me.optPrefixSuffix.Text = "Prefix"
        Me.optPrefixSuffix.UseVisualStyleBackColor = True
        '
        'txtPathnamePartsPrefix3
        '
        Me.txtPathnamePartsPrefix3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPathnamePartsPrefix3.Location = New System.Drawing.Point(63, 5)
        Me.txtPathnamePartsPrefix3.Name = "txtPathnamePartsPrefix3"
        Me.txtPathnamePartsPrefix3.Size = New System.Drawing.Size(159, 20)
        Me.txtPathnamePartsPrefix3.TabIndex = 6
        '
        'txtPathnamePartsSuffix3
        '
        Me.txtPathnamePartsSuffix3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPathnamePartsSuffix3.Location = New System.Drawing.Point(351, 5)
        Me.txtPathnamePartsSuffix3.Margin = New System.Windows.Forms.Padding(0)
        Me.txtPathnamePartsSuffix3.Name = "txtPathnamePartsSuffix3"
        Me.txtPathnamePartsSuffix3.Size = New System.Drawing.Size(66, 20)
        Me.txtPathnamePartsSuffix3.TabIndex = 7
        Me.txtPathnamePartsSuffix3.Text = "1"
        '
        'lblSuffixInteger
        '
        Me.lblSuffixInteger.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSuffixInteger.AutoSize = True
        Me.lblSuffixInteger.Location = New System.Drawing.Point(225, 9)
        Me.lblSuffixInteger.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSuffixInteger.Name = "lblSuffixInteger"
        Me.lblSuffixInteger.Size = New System.Drawing.Size(83, 13)
        Me.lblSuffixInteger.TabIndex = 4
        Me.lblSuffixInteger.Text = "- Suffix  (integer)"
        Me.lblSuffixInteger.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel11)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel10)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel3)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel5)
        Me.Panel1.Location = New System.Drawing.Point(7, 14)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(549, 160)
        Me.Panel1.TabIndex = 0
        '
        'TableLayoutPanel11
        '
        Me.TableLayoutPanel11.ColumnCount = 4
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 138.0!))
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 322.0!))
        Me.TableLayoutPanel11.Controls.Add(Me.cboOutputDSSPathnameParts2x1, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.optOutputDSSPathnamePartsx2, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.cboOutputDSSPathnameParts2x2, 3, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(3, 36)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 1
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(540, 31)
        Me.TableLayoutPanel11.TabIndex = 1
        '
        'cboOutputDSSPathnameParts2x1
        '
        Me.cboOutputDSSPathnameParts2x1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboOutputDSSPathnameParts2x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputDSSPathnameParts2x1.FormattingEnabled = True
        Me.cboOutputDSSPathnameParts2x1.Location = New System.Drawing.Point(138, 5)
        Me.cboOutputDSSPathnameParts2x1.Margin = New System.Windows.Forms.Padding(0)
        Me.cboOutputDSSPathnameParts2x1.Name = "cboOutputDSSPathnameParts2x1"
        Me.cboOutputDSSPathnameParts2x1.Size = New System.Drawing.Size(65, 21)
        Me.cboOutputDSSPathnameParts2x1.TabIndex = 3
        '
        'optOutputDSSPathnamePartsx2
        '
        Me.optOutputDSSPathnamePartsx2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optOutputDSSPathnamePartsx2.AutoSize = True
        Me.optOutputDSSPathnamePartsx2.Location = New System.Drawing.Point(3, 7)
        Me.optOutputDSSPathnamePartsx2.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.optOutputDSSPathnamePartsx2.Name = "optOutputDSSPathnamePartsx2"
        Me.optOutputDSSPathnamePartsx2.Size = New System.Drawing.Size(128, 17)
        Me.optOutputDSSPathnamePartsx2.TabIndex = 2
        Me.optOutputDSSPathnamePartsx2.TabStop = True
        Me.optOutputDSSPathnamePartsx2.Text = "DSS Pathname Parts:"
        Me.optOutputDSSPathnamePartsx2.UseVisualStyleBackColor = True
        '
        'cboOutputDSSPathnameParts2x2
        '
        Me.cboOutputDSSPathnameParts2x2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboOutputDSSPathnameParts2x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputDSSPathnameParts2x2.FormattingEnabled = True
        Me.cboOutputDSSPathnameParts2x2.Location = New System.Drawing.Point(219, 5)
        Me.cboOutputDSSPathnameParts2x2.Margin = New System.Windows.Forms.Padding(0)
        Me.cboOutputDSSPathnameParts2x2.Name = "cboOutputDSSPathnameParts2x2"
        Me.cboOutputDSSPathnameParts2x2.Size = New System.Drawing.Size(65, 21)
        Me.cboOutputDSSPathnameParts2x2.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(203, 0)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 31)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "-"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.ColumnCount = 6
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 126.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 136.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.txtPrefixDSSPathnamePart5, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.optPrefixDSSPathPart2, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.lblDSSPathnameParts5, 2, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.cboOutputDSSPathnamePart5x1, 3, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label4, 4, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.cboOutputDSSPathnamePart5x2, 5, 0)
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(3, 129)
        Me.TableLayoutPanel10.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 1
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(540, 31)
        Me.TableLayoutPanel10.TabIndex = 4
        '
        'txtPrefixDSSPathnamePart5
        '
        Me.txtPrefixDSSPathnamePart5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPrefixDSSPathnamePart5.Location = New System.Drawing.Point(63, 5)
        Me.txtPrefixDSSPathnamePart5.Name = "txtPrefixDSSPathnamePart5"
        Me.txtPrefixDSSPathnamePart5.Size = New System.Drawing.Size(159, 20)
        Me.txtPrefixDSSPathnamePart5.TabIndex = 1
        '
        'optPrefixDSSPathPart2
        '
        Me.optPrefixDSSPathPart2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optPrefixDSSPathPart2.AutoSize = True
        Me.optPrefixDSSPathPart2.Location = New System.Drawing.Point(3, 7)
        Me.optPrefixDSSPathPart2.Name = "optPrefixDSSPathPart2"
        Me.optPrefixDSSPathPart2.Size = New System.Drawing.Size(51, 17)
        Me.optPrefixDSSPathPart2.TabIndex = 11
        Me.optPrefixDSSPathPart2.TabStop = True
        Me.optPrefixDSSPathPart2.Text = "Prefix"
        Me.optPrefixDSSPathPart2.UseVisualStyleBackColor = True
        '
        'lblDSSPathnameParts5
        '
        Me.lblDSSPathnameParts5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDSSPathnameParts5.AutoSize = True
        Me.lblDSSPathnameParts5.Location = New System.Drawing.Point(225, 9)
        Me.lblDSSPathnameParts5.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDSSPathnameParts5.Name = "lblDSSPathnameParts5"
        Me.lblDSSPathnameParts5.Size = New System.Drawing.Size(116, 13)
        Me.lblDSSPathnameParts5.TabIndex = 15
        Me.lblDSSPathnameParts5.Text = "- DSS Pathname Parts:"
        Me.lblDSSPathnameParts5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboOutputDSSPathnamePart5x1
        '
        Me.cboOutputDSSPathnamePart5x1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboOutputDSSPathnamePart5x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputDSSPathnamePart5x1.FormattingEnabled = True
        Me.cboOutputDSSPathnamePart5x1.Location = New System.Drawing.Point(351, 5)
        Me.cboOutputDSSPathnamePart5x1.Margin = New System.Windows.Forms.Padding(0)
        Me.cboOutputDSSPathnamePart5x1.Name = "cboOutputDSSPathnamePart5x1"
        Me.cboOutputDSSPathnamePart5x1.Size = New System.Drawing.Size(66, 21)
        Me.cboOutputDSSPathnamePart5x1.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(420, 0)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 31)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "-"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboOutputDSSPathnamePart5x2
        '
        Me.cboOutputDSSPathnamePart5x2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboOutputDSSPathnamePart5x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputDSSPathnamePart5x2.FormattingEnabled = True
        Me.cboOutputDSSPathnamePart5x2.Location = New System.Drawing.Point(436, 5)
        Me.cboOutputDSSPathnamePart5x2.Margin = New System.Windows.Forms.Padding(0)
        Me.cboOutputDSSPathnamePart5x2.Name = "cboOutputDSSPathnamePart5x2"
        Me.cboOutputDSSPathnamePart5x2.Size = New System.Drawing.Size(66, 21)
        Me.cboOutputDSSPathnamePart5x2.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 138.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 402.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cboOutputDSSPathnamePart1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.optOutputDSSPathnamePart, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 5)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(540, 31)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'cboOutputDSSPathnamePart1
        '
        Me.cboOutputDSSPathnamePart1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboOutputDSSPathnamePart1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputDSSPathnamePart1.FormattingEnabled = True
        Me.cboOutputDSSPathnamePart1.Location = New System.Drawing.Point(138, 5)
        Me.cboOutputDSSPathnamePart1.Margin = New System.Windows.Forms.Padding(0)
        Me.cboOutputDSSPathnamePart1.Name = "cboOutputDSSPathnamePart1"
        Me.cboOutputDSSPathnamePart1.Size = New System.Drawing.Size(65, 21)
        Me.cboOutputDSSPathnamePart1.TabIndex = 1
        '
        'optOutputDSSPathnamePart
        '
        Me.optOutputDSSPathnamePart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optOutputDSSPathnamePart.AutoSize = True
        Me.optOutputDSSPathnamePart.Checked = True
        Me.optOutputDSSPathnamePart.Location = New System.Drawing.Point(3, 7)
        Me.optOutputDSSPathnamePart.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.optOutputDSSPathnamePart.Name = "optOutputDSSPathnamePart"
        Me.optOutputDSSPathnamePart.Size = New System.Drawing.Size(123, 17)
        Me.optOutputDSSPathnamePart.TabIndex = 0
        Me.optOutputDSSPathnamePart.TabStop = True
        Me.optOutputDSSPathnamePart.Text = "DSS Pathname Part:"
        Me.optOutputDSSPathnamePart.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 4
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 126.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 189.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.txtPrefixDSSPathnamePart4, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.optPrefixDSSPathPart, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblHECDSSPathnamePartOutput, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cboOutputDSSPathnamePart4, 3, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 98)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(540, 31)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'txtPrefixDSSPathnamePart4
        '
        Me.txtPrefixDSSPathnamePart4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPrefixDSSPathnamePart4.Location = New System.Drawing.Point(63, 5)
        Me.txtPrefixDSSPathnamePart4.Name = "txtPrefixDSSPathnamePart4"
        Me.txtPrefixDSSPathnamePart4.Size = New System.Drawing.Size(159, 20)
        Me.txtPrefixDSSPathnamePart4.TabIndex = 9
        '
        'optPrefixDSSPathPart
        '
        Me.optPrefixDSSPathPart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optPrefixDSSPathPart.AutoSize = True
        Me.optPrefixDSSPathPart.Location = New System.Drawing.Point(3, 7)
        Me.optPrefixDSSPathPart.Name = "optPrefixDSSPathPart"
        Me.optPrefixDSSPathPart.Size = New System.Drawing.Size(51, 17)
        Me.optPrefixDSSPathPart.TabIndex = 8
        Me.optPrefixDSSPathPart.TabStop = True
        Me.optPrefixDSSPathPart.Text = "Prefix"
        Me.optPrefixDSSPathPart.UseVisualStyleBackColor = True
        '
        'lblHECDSSPathnamePartOutput
        '
        Me.lblHECDSSPathnamePartOutput.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHECDSSPathnamePartOutput.AutoSize = True
        Me.lblHECDSSPathnamePartOutput.Location = New System.Drawing.Point(225, 9)
        Me.lblHECDSSPathnamePartOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHECDSSPathnamePartOutput.Name = "lblHECDSSPathnamePartOutput"
        Me.lblHECDSSPathnamePartOutput.Size = New System.Drawing.Size(111, 13)
        Me.lblHECDSSPathnamePartOutput.TabIndex = 15
        Me.lblHECDSSPathnamePartOutput.Text = "- DSS Pathname Part:"
        Me.lblHECDSSPathnamePartOutput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboOutputDSSPathnamePart4
        '
        Me.cboOutputDSSPathnamePart4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboOutputDSSPathnamePart4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputDSSPathnamePart4.FormattingEnabled = True
        Me.cboOutputDSSPathnamePart4.Location = New System.Drawing.Point(351, 5)
        Me.cboOutputDSSPathnamePart4.Margin = New System.Windows.Forms.Padding(0)
        Me.cboOutputDSSPathnamePart4.Name = "cboOutputDSSPathnamePart4"
        Me.cboOutputDSSPathnamePart4.Size = New System.Drawing.Size(66, 21)
        Me.cboOutputDSSPathnamePart4.TabIndex = 10
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.CausesValidation = False
        Me.TableLayoutPanel9.ColumnCount = 3
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.cmdCancel, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.cmdApply, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.cmdOK, 0, 0)
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(325, 649)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(258, 33)
        Me.TableLayoutPanel9.TabIndex = 19
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(171, 5)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(77, 23)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdApply
        '
        Me.cmdApply.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(87, 5)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(77, 23)
        Me.cmdApply.TabIndex = 29
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(3, 5)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(77, 23)
        Me.cmdOK.TabIndex = 28
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTags)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(575, 60)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        '
        'gbFlowInputFile
        '
        Me.gbFlowInputFile.Controls.Add(Me.TableLayoutPanel8)
        Me.gbFlowInputFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbFlowInputFile.Location = New System.Drawing.Point(7, 73)
        Me.gbFlowInputFile.Name = "gbFlowInputFile"
        Me.gbFlowInputFile.Size = New System.Drawing.Size(575, 50)
        Me.gbFlowInputFile.TabIndex = 0
        Me.gbFlowInputFile.TabStop = False
        Me.gbFlowInputFile.Text = "Specify the data to be replaced"
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 143.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 407.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.optUseFirstRecord, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.optSecondRecord, 1, 0)
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(15, 14)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(550, 31)
        Me.TableLayoutPanel8.TabIndex = 1
        '
        'optUseFirstRecord
        '
        Me.optUseFirstRecord.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optUseFirstRecord.AutoSize = True
        Me.optUseFirstRecord.Checked = True
        Me.optUseFirstRecord.Location = New System.Drawing.Point(0, 7)
        Me.optUseFirstRecord.Margin = New System.Windows.Forms.Padding(0)
        Me.optUseFirstRecord.Name = "optUseFirstRecord"
        Me.optUseFirstRecord.Size = New System.Drawing.Size(77, 17)
        Me.optUseFirstRecord.TabIndex = 0
        Me.optUseFirstRecord.TabStop = True
        Me.optUseFirstRecord.Text = "First record"
        Me.optUseFirstRecord.UseVisualStyleBackColor = True
        '
        'optSecondRecord
        '
        Me.optSecondRecord.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optSecondRecord.AutoSize = True
        Me.optSecondRecord.Location = New System.Drawing.Point(146, 7)
        Me.optSecondRecord.Name = "optSecondRecord"
        Me.optSecondRecord.Size = New System.Drawing.Size(95, 17)
        Me.optSecondRecord.TabIndex = 1
        Me.optSecondRecord.TabStop = True
        Me.optSecondRecord.Text = "Second record"
        Me.optSecondRecord.UseVisualStyleBackColor = True
        '
        'gbSelectDataType
        '
        Me.gbSelectDataType.Controls.Add(Me.TableLayoutPanel4)
        Me.gbSelectDataType.Controls.Add(Me.GbReplaceDataPerTable)
        Me.gbSelectDataType.Controls.Add(Me.TableLayoutPanel1)
        Me.gbSelectDataType.Controls.Add(Me.gbReplaceDataPer)
        Me.gbSelectDataType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbSelectDataType.Location = New System.Drawing.Point(7, 129)
        Me.gbSelectDataType.Name = "gbSelectDataType"
        Me.gbSelectDataType.Size = New System.Drawing.Size(575, 250)
        Me.gbSelectDataType.TabIndex = 1
        Me.gbSelectDataType.TabStop = False
        Me.gbSelectDataType.Text = "Replace data per"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 459.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.optReplaceDataPerTable, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cmdExpanceTable, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lblReplaceDataPerTableNumberOf, 2, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(15, 110)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(547, 22)
        Me.TableLayoutPanel4.TabIndex = 3
        '
        'optReplaceDataPerTable
        '
        Me.optReplaceDataPerTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.optReplaceDataPerTable.AutoSize = True
        Me.optReplaceDataPerTable.Location = New System.Drawing.Point(0, 5)
        Me.optReplaceDataPerTable.Margin = New System.Windows.Forms.Padding(0)
        Me.optReplaceDataPerTable.Name = "optReplaceDataPerTable"
        Me.optReplaceDataPerTable.Size = New System.Drawing.Size(52, 17)
        Me.optReplaceDataPerTable.TabIndex = 0
        Me.optReplaceDataPerTable.TabStop = True
        Me.optReplaceDataPerTable.Text = "Table"
        Me.optReplaceDataPerTable.UseVisualStyleBackColor = True
        '
        'cmdExpanceTable
        '
        Me.cmdExpanceTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdExpanceTable.Image = My.Resources.Resources.Expand_large
        Me.cmdExpanceTable.Location = New System.Drawing.Point(61, 4)
        Me.cmdExpanceTable.Name = "cmdExpanceTable"
        Me.cmdExpanceTable.Size = New System.Drawing.Size(24, 15)
        Me.cmdExpanceTable.TabIndex = 1
        Me.cmdExpanceTable.UseVisualStyleBackColor = True
        '
        'lblReplaceDataPerTableNumberOf
        '
        Me.lblReplaceDataPerTableNumberOf.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblReplaceDataPerTableNumberOf.AutoSize = True
        Me.lblReplaceDataPerTableNumberOf.Location = New System.Drawing.Point(91, 4)
        Me.lblReplaceDataPerTableNumberOf.Name = "lblReplaceDataPerTableNumberOf"
        Me.lblReplaceDataPerTableNumberOf.Size = New System.Drawing.Size(14, 13)
        Me.lblReplaceDataPerTableNumberOf.TabIndex = 2
        Me.lblReplaceDataPerTableNumberOf.Text = "#"
        Me.lblReplaceDataPerTableNumberOf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GbReplaceDataPerTable
        '
        Me.GbReplaceDataPerTable.Controls.Add(Me.fgPathnames)
        Me.GbReplaceDataPerTable.Location = New System.Drawing.Point(9, 115)
        Me.GbReplaceDataPerTable.Name = "GbReplaceDataPerTable"
        Me.GbReplaceDataPerTable.Size = New System.Drawing.Size(559, 129)
        Me.GbReplaceDataPerTable.TabIndex = 11
        Me.GbReplaceDataPerTable.TabStop = False
        '
        'fgPathnames
        '
        Me.fgPathnames.CheckedImage = CType(resources.GetObject("fgPathnames.CheckedImage"), System.Drawing.Bitmap)
        Me.fgPathnames.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.fgPathnames.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgPathnames.Location = New System.Drawing.Point(6, 19)
        Me.fgPathnames.Name = "fgPathnames"
        Me.fgPathnames.Size = New System.Drawing.Size(547, 101)
        Me.fgPathnames.TabIndex = 0
        Me.fgPathnames.TabStop = False
        Me.fgPathnames.UncheckedImage = CType(resources.GetObject("fgPathnames.UncheckedImage"), System.Drawing.Bitmap)
        '
        'gbReplaceDataPer
        '
        Me.gbReplaceDataPer.Controls.Add(Me.TableLayoutPanelSelectFromDSSFile)
        Me.gbReplaceDataPer.Location = New System.Drawing.Point(9, 23)
        Me.gbReplaceDataPer.Name = "gbReplaceDataPer"
        Me.gbReplaceDataPer.Size = New System.Drawing.Size(559, 86)
        Me.gbReplaceDataPer.TabIndex = 0
        Me.gbReplaceDataPer.TabStop = False
        '
        'TableLayoutPanelSelectFromDSSFile
        '
        Me.TableLayoutPanelSelectFromDSSFile.ColumnCount = 5
        Me.TableLayoutPanelSelectFromDSSFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanelSelectFromDSSFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.TableLayoutPanelSelectFromDSSFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanelSelectFromDSSFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 195.0!))
        Me.TableLayoutPanelSelectFromDSSFile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.TableLayoutPanelSelectFromDSSFile.Controls.Add(Me.optSelectFromDSSFileSelectData, 0, 1)
        Me.TableLayoutPanelSelectFromDSSFile.Controls.Add(Me.optCycleThrough, 0, 0)
        Me.TableLayoutPanelSelectFromDSSFile.Controls.Add(Me.cboCycleThrough, 1, 0)
        Me.TableLayoutPanelSelectFromDSSFile.Controls.Add(Me.cboCycleThroughPathnamePartsByPart, 2, 0)
        Me.TableLayoutPanelSelectFromDSSFile.Controls.Add(Me.cmdPicker, 1, 1)
        Me.TableLayoutPanelSelectFromDSSFile.Controls.Add(Me.lblSelectionFromCycleThrough, 4, 0)
        Me.TableLayoutPanelSelectFromDSSFile.Controls.Add(Me.lblSelectionFromSelectData, 4, 1)
        Me.TableLayoutPanelSelectFromDSSFile.Location = New System.Drawing.Point(25, 20)
        Me.TableLayoutPanelSelectFromDSSFile.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanelSelectFromDSSFile.Name = "TableLayoutPanelSelectFromDSSFile"
        Me.TableLayoutPanelSelectFromDSSFile.RowCount = 2
        Me.TableLayoutPanelSelectFromDSSFile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelSelectFromDSSFile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelSelectFromDSSFile.Size = New System.Drawing.Size(525, 62)
        Me.TableLayoutPanelSelectFromDSSFile.TabIndex = 2
        '
        'optSelectFromDSSFileSelectData
        '
        Me.optSelectFromDSSFileSelectData.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optSelectFromDSSFileSelectData.AutoSize = True
        Me.optSelectFromDSSFileSelectData.Location = New System.Drawing.Point(0, 38)
        Me.optSelectFromDSSFileSelectData.Margin = New System.Windows.Forms.Padding(0)
        Me.optSelectFromDSSFileSelectData.Name = "optSelectFromDSSFileSelectData"
        Me.optSelectFromDSSFileSelectData.Size = New System.Drawing.Size(82, 17)
        Me.optSelectFromDSSFileSelectData.TabIndex = 3
        Me.optSelectFromDSSFileSelectData.TabStop = True
        Me.optSelectFromDSSFileSelectData.Text = "Select data:"
        Me.optSelectFromDSSFileSelectData.UseVisualStyleBackColor = True
        '
        'optCycleThrough
        '
        Me.optCycleThrough.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optCycleThrough.AutoSize = True
        Me.optCycleThrough.Checked = True
        Me.optCycleThrough.Location = New System.Drawing.Point(0, 7)
        Me.optCycleThrough.Margin = New System.Windows.Forms.Padding(0)
        Me.optCycleThrough.Name = "optCycleThrough"
        Me.optCycleThrough.Size = New System.Drawing.Size(93, 17)
        Me.optCycleThrough.TabIndex = 0
        Me.optCycleThrough.TabStop = True
        Me.optCycleThrough.Text = "Cycle through:"
        Me.optCycleThrough.UseVisualStyleBackColor = True
        '
        'cboCycleThrough
        '
        Me.cboCycleThrough.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboCycleThrough.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCycleThrough.FormattingEnabled = True
        Me.cboCycleThrough.Location = New System.Drawing.Point(cGridColWidth, 5)
        Me.cboCycleThrough.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.cboCycleThrough.Name = "cboCycleThrough"
        Me.cboCycleThrough.Size = New System.Drawing.Size(65, 21)
        Me.cboCycleThrough.TabIndex = 1
        '
        'cboCycleThroughPathnamePartsByPart
        '
        Me.cboCycleThroughPathnamePartsByPart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanelSelectFromDSSFile.SetColumnSpan(Me.cboCycleThroughPathnamePartsByPart, 2)
        Me.cboCycleThroughPathnamePartsByPart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCycleThroughPathnamePartsByPart.FormattingEnabled = True
        Me.cboCycleThroughPathnamePartsByPart.Location = New System.Drawing.Point(171, 5)
        Me.cboCycleThroughPathnamePartsByPart.Name = "cboCycleThroughPathnamePartsByPart"
        Me.cboCycleThroughPathnamePartsByPart.Size = New System.Drawing.Size(259, 21)
        Me.cboCycleThroughPathnamePartsByPart.TabIndex = 2
        '
        'cmdPicker
        '
        Me.cmdPicker.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanelSelectFromDSSFile.SetColumnSpan(Me.cmdPicker, 2)
        Me.cmdPicker.Location = New System.Drawing.Point(99, 36)
        Me.cmdPicker.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.cmdPicker.Name = "cmdPicker"
        Me.cmdPicker.Size = New System.Drawing.Size(136, 21)
        Me.cmdPicker.TabIndex = 4
        Me.cmdPicker.Text = "Pick Pathnames"
        Me.cmdPicker.UseVisualStyleBackColor = True
        '
        'lblSelectionFromCycleThrough
        '
        Me.lblSelectionFromCycleThrough.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSelectionFromCycleThrough.AutoSize = True
        Me.lblSelectionFromCycleThrough.Location = New System.Drawing.Point(436, 9)
        Me.lblSelectionFromCycleThrough.Name = "lblSelectionFromCycleThrough"
        Me.lblSelectionFromCycleThrough.Size = New System.Drawing.Size(14, 13)
        Me.lblSelectionFromCycleThrough.TabIndex = 5
        Me.lblSelectionFromCycleThrough.Text = "#"
        '
        'lblSelectionFromSelectData
        '
        Me.lblSelectionFromSelectData.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSelectionFromSelectData.AutoSize = True
        Me.lblSelectionFromSelectData.Location = New System.Drawing.Point(436, 40)
        Me.lblSelectionFromSelectData.Name = "lblSelectionFromSelectData"
        Me.lblSelectionFromSelectData.Size = New System.Drawing.Size(14, 13)
        Me.lblSelectionFromSelectData.TabIndex = 6
        Me.lblSelectionFromSelectData.Text = "#"
        '
        'gbSetPeriodOfRecord
        '
        Me.gbSetPeriodOfRecord.Controls.Add(Me.gbActivateAddedFlowRegimes)
        Me.gbSetPeriodOfRecord.Controls.Add(Me.TableLayoutPanel6)
        Me.gbSetPeriodOfRecord.Controls.Add(Me.TableLayoutPanel7)
        Me.gbSetPeriodOfRecord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbSetPeriodOfRecord.Location = New System.Drawing.Point(7, 385)
        Me.gbSetPeriodOfRecord.Name = "gbSetPeriodOfRecord"
        Me.gbSetPeriodOfRecord.Size = New System.Drawing.Size(575, 262)
        Me.gbSetPeriodOfRecord.TabIndex = 2
        Me.gbSetPeriodOfRecord.TabStop = False
        Me.gbSetPeriodOfRecord.Text = "Output"
        '
        'gbActivateAddedFlowRegimes
        '
        Me.gbActivateAddedFlowRegimes.Controls.Add(Me.Panel1)
        Me.gbActivateAddedFlowRegimes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbActivateAddedFlowRegimes.Location = New System.Drawing.Point(9, 45)
        Me.gbActivateAddedFlowRegimes.Name = "gbActivateAddedFlowRegimes"
        Me.gbActivateAddedFlowRegimes.Size = New System.Drawing.Size(560, 180)
        Me.gbActivateAddedFlowRegimes.TabIndex = 1
        Me.gbActivateAddedFlowRegimes.TabStop = False
        Me.gbActivateAddedFlowRegimes.Text = "Name"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 6
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 145.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 68.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.txtOutputFolder, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.cmdOutPutFolder, 2, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.lblDestination, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.txtSubFolder, 4, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.lblSubFolder, 3, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.chkComputeArrays, 5, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(9, 14)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(557, 31)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtOutputFolder.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtOutputFolder.Location = New System.Drawing.Point(73, 5)
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.ReadOnly = True
        Me.txtOutputFolder.Size = New System.Drawing.Size(138, 20)
        Me.txtOutputFolder.TabIndex = 1
        Me.txtOutputFolder.TabStop = False
        '
        'cmdOutPutFolder
        '
        Me.cmdOutPutFolder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdOutPutFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOutPutFolder.Location = New System.Drawing.Point(218, 4)
        Me.cmdOutPutFolder.Name = "cmdOutPutFolder"
        Me.cmdOutPutFolder.Size = New System.Drawing.Size(25, 23)
        Me.cmdOutPutFolder.TabIndex = 1
        Me.cmdOutPutFolder.Text = "..."
        Me.cmdOutPutFolder.UseVisualStyleBackColor = True
        '
        'lblDestination
        '
        Me.lblDestination.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(3, 9)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(63, 13)
        Me.lblDestination.TabIndex = 0
        Me.lblDestination.Text = "Destination:"
        '
        'txtSubFolder
        '
        Me.txtSubFolder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSubFolder.Location = New System.Drawing.Point(317, 5)
        Me.txtSubFolder.Name = "txtSubFolder"
        Me.txtSubFolder.Size = New System.Drawing.Size(96, 20)
        Me.txtSubFolder.TabIndex = 2
        '
        'lblSubFolder
        '
        Me.lblSubFolder.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSubFolder.AutoSize = True
        Me.lblSubFolder.Location = New System.Drawing.Point(259, 9)
        Me.lblSubFolder.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSubFolder.Name = "lblSubFolder"
        Me.lblSubFolder.Size = New System.Drawing.Size(55, 13)
        Me.lblSubFolder.TabIndex = 3
        Me.lblSubFolder.Text = "Subfolder:"
        '
        'chkComputeArrays
        '
        Me.chkComputeArrays.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.chkComputeArrays.AutoSize = True
        Me.chkComputeArrays.Location = New System.Drawing.Point(455, 0)
        Me.chkComputeArrays.Margin = New System.Windows.Forms.Padding(0)
        Me.chkComputeArrays.Name = "chkComputeArrays"
        Me.chkComputeArrays.Size = New System.Drawing.Size(102, 30)
        Me.chkComputeArrays.TabIndex = 12
        Me.chkComputeArrays.Text = "Compute arrays " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(export to DSS)"
        Me.chkComputeArrays.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 122.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 437.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.lblOutputNamePreview, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.lblOutputPreview, 1, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(9, 227)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(559, 31)
        Me.TableLayoutPanel7.TabIndex = 27
        '
        'lblOutputNamePreview
        '
        Me.lblOutputNamePreview.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblOutputNamePreview.AutoSize = True
        Me.lblOutputNamePreview.Location = New System.Drawing.Point(3, 9)
        Me.lblOutputNamePreview.Name = "lblOutputNamePreview"
        Me.lblOutputNamePreview.Size = New System.Drawing.Size(111, 13)
        Me.lblOutputNamePreview.TabIndex = 2
        Me.lblOutputNamePreview.Text = "Output name preview:"
        '
        'lblOutputPreview
        '
        Me.lblOutputPreview.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblOutputPreview.AutoSize = True
        Me.lblOutputPreview.Location = New System.Drawing.Point(125, 9)
        Me.lblOutputPreview.Name = "lblOutputPreview"
        Me.lblOutputPreview.Size = New System.Drawing.Size(79, 13)
        Me.lblOutputPreview.TabIndex = 1
        Me.lblOutputPreview.Text = "Output preview"
        Me.lblOutputPreview.UseMnemonic = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 50000
        Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolTip1.InitialDelay = 10
        Me.ToolTip1.ReshowDelay = 1000
        '
        'frmBatchRecalculate
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(589, 695)
        Me.Controls.Add(Me.gbSetPeriodOfRecord)
        Me.Controls.Add(Me.gbSelectDataType)
        Me.Controls.Add(Me.gbFlowInputFile)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel9)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBatchRecalculate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Batch Recalculate"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.gbFlowInputFile.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.gbSelectDataType.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.GbReplaceDataPerTable.ResumeLayout(False)
        Me.gbReplaceDataPer.ResumeLayout(False)
        Me.TableLayoutPanelSelectFromDSSFile.ResumeLayout(False)
        Me.TableLayoutPanelSelectFromDSSFile.PerformLayout()
        Me.gbSetPeriodOfRecord.ResumeLayout(False)
        Me.gbActivateAddedFlowRegimes.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
