Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel1.Controls.Add(ckSummations, 0, 0)
        TableLayoutPanel1.Controls.Add(cbSummations, 1, 1)
        TableLayoutPanel1.Location = New System.Drawing.Point(cGridColPathAStage, 219)
        TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 2
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.81633!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 59.18367!))
        TableLayoutPanel1.Size = New System.Drawing.Size(204, 45)
        TableLayoutPanel1.TabIndex = 176
        '
        'ckSummations
        '
        ckSummations.Anchor = System.Windows.Forms.AnchorStyles.Left
        ckSummations.AutoSize = True
        TableLayoutPanel1.SetColumnSpan(ckSummations, 2)
        ckSummations.Location = New System.Drawing.Point(0, 0)
        ckSummations.Margin = New System.Windows.Forms.Padding(0)
        ckSummations.Name = "ckSummations"
        ckSummations.Size = New System.Drawing.Size(127, cGridColFullPath)
        ckSummations.TabIndex = 0
        ckSummations.Text = "Ecovalue summation:"
        ckSummations.UseVisualStyleBackColor = True
        '
        'cbSummations
        '
        cbSummations.Anchor = System.Windows.Forms.AnchorStyles.Left
        cbSummations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbSummations.FormattingEnabled = True
        listBoxComboBoxHelper1.SetItemData(cbSummations, New Integer() {})
        cbSummations.Location = New System.Drawing.Point(cGridColPathCFlow, 22)
        cbSummations.Margin = New System.Windows.Forms.Padding(1, 3, 0, 0)
        cbSummations.Name = "cbSummations"
        cbSummations.Size = New System.Drawing.Size(186, 21)
        cbSummations.TabIndex = 1
        '
        'TableLayoutPanel2
        '
        TableLayoutPanel2.ColumnCount = 4
        TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 12.0!))
        TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 93.0!))
        TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        TableLayoutPanel2.Controls.Add(ckHandleOutOfRange0Or100, 1, 3)
        TableLayoutPanel2.Controls.Add(TableLayoutPanelLookRanges, 1, 2)
        TableLayoutPanel2.Controls.Add(TableLayoutPanelLookValues, 1, 1)
        TableLayoutPanel2.Controls.Add(ckLookup, 0, 0)
        TableLayoutPanel2.Controls.Add(optLookupFlow, 2, 0)
        TableLayoutPanel2.Controls.Add(optLookupStage, 3, 0)
        TableLayoutPanel2.Location = New System.Drawing.Point(cGridColPathAStage, 19)
        TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        TableLayoutPanel2.Name = "TableLayoutPanel2"
        TableLayoutPanel2.RowCount = 4
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 51.0!))
        TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel2.Size = New System.Drawing.Size(204, 144)
        TableLayoutPanel2.TabIndex = 173
        '
        'ckHandleOutOfRange0Or100
        '
        ckHandleOutOfRange0Or100.AutoSize = True
        TableLayoutPanel2.SetColumnSpan(ckHandleOutOfRange0Or100, 3)
        ckHandleOutOfRange0Or100.Location = New System.Drawing.Point(cGridColPathCFlow, 124)
        ckHandleOutOfRange0Or100.Margin = New System.Windows.Forms.Padding(1, 3, 0, 0)
        ckHandleOutOfRange0Or100.Name = "ckHandleOutOfRange0Or100"
        ckHandleOutOfRange0Or100.Size = New System.Drawing.Size(184, cGridColFullPath)
        ckHandleOutOfRange0Or100.TabIndex = 175
        ckHandleOutOfRange0Or100.Text = "Handle out of range with 0 or 100"
        ckHandleOutOfRange0Or100.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelLookRanges
        '
        TableLayoutPanelLookRanges.ColumnCount = 5
        TableLayoutPanel2.SetColumnSpan(TableLayoutPanelLookRanges, 3)
        TableLayoutPanelLookRanges.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 81.0!))
        TableLayoutPanelLookRanges.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        TableLayoutPanelLookRanges.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        TableLayoutPanelLookRanges.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        TableLayoutPanelLookRanges.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        TableLayoutPanelLookRanges.Controls.Add(cmdLookupTableRanges, 1, 1)
        TableLayoutPanelLookRanges.Controls.Add(txtLookupRangeMin, 1, 0)
        TableLayoutPanelLookRanges.Controls.Add(lblRangeTo, 2, 0)
        TableLayoutPanelLookRanges.Controls.Add(txtLookupRangeMax, 3, 0)
        TableLayoutPanelLookRanges.Controls.Add(lblLookupUnitsRange, 4, 0)
        TableLayoutPanelLookRanges.Controls.Add(optLookupRange, 0, 0)
        TableLayoutPanelLookRanges.Controls.Add(optLookupRangeTable, 0, 1)
        TableLayoutPanelLookRanges.Location = New System.Drawing.Point(cGridColPathFStage, 70)
        TableLayoutPanelLookRanges.Margin = New System.Windows.Forms.Padding(0)
        TableLayoutPanelLookRanges.Name = "TableLayoutPanelLookRanges"
        TableLayoutPanelLookRanges.RowCount = 2
        TableLayoutPanelLookRanges.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanelLookRanges.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanelLookRanges.Size = New System.Drawing.Size(193, 50)
        TableLayoutPanelLookRanges.TabIndex = 174
        '
        'cmdLookupTableRanges
        '
        cmdLookupTableRanges.Anchor = System.Windows.Forms.AnchorStyles.Left
        TableLayoutPanelLookRanges.SetColumnSpan(cmdLookupTableRanges, 4)
        cmdLookupTableRanges.Location = New System.Drawing.Point(81, 26)
        cmdLookupTableRanges.Margin = New System.Windows.Forms.Padding(0)
        cmdLookupTableRanges.Name = "cmdLookupTableRanges"
        cmdLookupTableRanges.Size = New System.Drawing.Size(90, 22)
        cmdLookupTableRanges.TabIndex = 99
        cmdLookupTableRanges.Text = "Flow Regime"
        cmdLookupTableRanges.UseVisualStyleBackColor = True
        '
        'txtLookupRangeMin
        '
        txtLookupRangeMin.Anchor = System.Windows.Forms.AnchorStyles.Left
        txtLookupRangeMin.Location = New System.Drawing.Point(82, 2)
        txtLookupRangeMin.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        txtLookupRangeMin.Name = "txtLookupRangeMin"
        txtLookupRangeMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtLookupRangeMin.Size = New System.Drawing.Size(35, 20)
        txtLookupRangeMin.TabIndex = 100
        txtLookupRangeMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRangeTo
        '
        lblRangeTo.Anchor = System.Windows.Forms.AnchorStyles.None
        lblRangeTo.AutoSize = True
        lblRangeTo.Location = New System.Drawing.Point(119, 6)
        lblRangeTo.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        lblRangeTo.Name = "lblRangeTo"
        lblRangeTo.Size = New System.Drawing.Size(16, cGridColPathCFlow)
        lblRangeTo.TabIndex = 101
        lblRangeTo.Text = "to"
        lblRangeTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLookupRangeMax
        '
        txtLookupRangeMax.Anchor = System.Windows.Forms.AnchorStyles.Left
        txtLookupRangeMax.Location = New System.Drawing.Point(135, 2)
        txtLookupRangeMax.Margin = New System.Windows.Forms.Padding(0)
        txtLookupRangeMax.Name = "txtLookupRangeMax"
        txtLookupRangeMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtLookupRangeMax.Size = New System.Drawing.Size(35, 20)
        txtLookupRangeMax.TabIndex = 102
        txtLookupRangeMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLookupUnitsRange
        '
        lblLookupUnitsRange.Anchor = System.Windows.Forms.AnchorStyles.Left
        lblLookupUnitsRange.AutoSize = True
        lblLookupUnitsRange.Location = New System.Drawing.Point(cStarActive, 6)
        lblLookupUnitsRange.Margin = New System.Windows.Forms.Padding(0)
        lblLookupUnitsRange.Name = "lblLookupUnitsRange"
        lblLookupUnitsRange.Size = New System.Drawing.Size(25, cGridColPathCFlow)
        lblLookupUnitsRange.TabIndex = 103
        lblLookupUnitsRange.Text = "feet"
        lblLookupUnitsRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optLookupRange
        '
        optLookupRange.Anchor = System.Windows.Forms.AnchorStyles.Left
        optLookupRange.AutoSize = True
        optLookupRange.Location = New System.Drawing.Point(1, 4)
        optLookupRange.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        optLookupRange.Name = "optLookupRange"
        optLookupRange.Size = New System.Drawing.Size(57, cGridColFullPath)
        optLookupRange.TabIndex = 97
        optLookupRange.TabStop = True
        optLookupRange.Text = "Range"
        optLookupRange.UseVisualStyleBackColor = True
        '
        'optLookupRangeTable
        '
        optLookupRangeTable.Anchor = System.Windows.Forms.AnchorStyles.Left
        optLookupRangeTable.AutoSize = True
        optLookupRangeTable.Location = New System.Drawing.Point(1, 29)
        optLookupRangeTable.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        optLookupRangeTable.Name = "optLookupRangeTable"
        optLookupRangeTable.Size = New System.Drawing.Size(cGridColWidth, cGridColFullPath)
        optLookupRangeTable.TabIndex = 98
        optLookupRangeTable.TabStop = True
        optLookupRangeTable.Text = "Ranges per"
        optLookupRangeTable.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelLookValues
        '
        TableLayoutPanelLookValues.ColumnCount = 3
        TableLayoutPanel2.SetColumnSpan(TableLayoutPanelLookValues, 3)
        TableLayoutPanelLookValues.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 81.0!))
        TableLayoutPanelLookValues.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        TableLayoutPanelLookValues.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 87.0!))
        TableLayoutPanelLookValues.Controls.Add(optLookupSingleValue, 0, 0)
        TableLayoutPanelLookValues.Controls.Add(cmdLookupTable, 1, 1)
        TableLayoutPanelLookValues.Controls.Add(txtLookup, 1, 0)
        TableLayoutPanelLookValues.Controls.Add(lblLookupUnits, 2, 0)
        TableLayoutPanelLookValues.Controls.Add(optLookupTable, 0, 1)
        TableLayoutPanelLookValues.Location = New System.Drawing.Point(cGridColPathFStage, 20)
        TableLayoutPanelLookValues.Margin = New System.Windows.Forms.Padding(0)
        TableLayoutPanelLookValues.Name = "TableLayoutPanelLookValues"
        TableLayoutPanelLookValues.RowCount = 2
        TableLayoutPanelLookValues.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanelLookValues.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanelLookValues.Size = New System.Drawing.Size(173, 50)
        TableLayoutPanelLookValues.TabIndex = 174
        '
        'optLookupSingleValue
        '
        optLookupSingleValue.Anchor = System.Windows.Forms.AnchorStyles.Left
        optLookupSingleValue.AutoSize = True
        optLookupSingleValue.Checked = True
        optLookupSingleValue.Location = New System.Drawing.Point(1, 4)
        optLookupSingleValue.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        optLookupSingleValue.Name = "optLookupSingleValue"
        optLookupSingleValue.Size = New System.Drawing.Size(52, cGridColFullPath)
        optLookupSingleValue.TabIndex = 92
        optLookupSingleValue.TabStop = True
        optLookupSingleValue.Text = "Value"
        optLookupSingleValue.UseVisualStyleBackColor = True
        '
        'cmdLookupTable
        '
        cmdLookupTable.Anchor = System.Windows.Forms.AnchorStyles.Left
        TableLayoutPanelLookValues.SetColumnSpan(cmdLookupTable, 2)
        cmdLookupTable.Location = New System.Drawing.Point(81, 26)
        cmdLookupTable.Margin = New System.Windows.Forms.Padding(0)
        cmdLookupTable.Name = "cmdLookupTable"
        cmdLookupTable.Size = New System.Drawing.Size(90, 22)
        cmdLookupTable.TabIndex = 96
        cmdLookupTable.Text = "Flow Regime"
        cmdLookupTable.UseVisualStyleBackColor = True
        '
        'txtLookup
        '
        txtLookup.AcceptsReturn = True
        txtLookup.Anchor = System.Windows.Forms.AnchorStyles.Left
        txtLookup.BackColor = System.Drawing.SystemColors.Window
        txtLookup.Cursor = System.Windows.Forms.Cursors.IBeam
        txtLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtLookup.ForeColor = System.Drawing.SystemColors.WindowText
        txtLookup.Location = New System.Drawing.Point(82, 2)
        txtLookup.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        txtLookup.MaxLength = 0
        txtLookup.Name = "txtLookup"
        txtLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtLookup.Size = New System.Drawing.Size(35, 20)
        txtLookup.TabIndex = 93
        '
        'lblLookupUnits
        '
        lblLookupUnits.Anchor = System.Windows.Forms.AnchorStyles.Left
        lblLookupUnits.BackColor = System.Drawing.SystemColors.Control
        lblLookupUnits.Cursor = System.Windows.Forms.Cursors.Default
        lblLookupUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblLookupUnits.ForeColor = System.Drawing.SystemColors.ControlText
        lblLookupUnits.Location = New System.Drawing.Point(117, 5)
        lblLookupUnits.Margin = New System.Windows.Forms.Padding(0)
        lblLookupUnits.Name = "lblLookupUnits"
        lblLookupUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblLookupUnits.Size = New System.Drawing.Size(29, cGridColPathCStage)
        lblLookupUnits.TabIndex = 94
        lblLookupUnits.Text = "feet"
        lblLookupUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optLookupTable
        '
        optLookupTable.Anchor = System.Windows.Forms.AnchorStyles.Left
        optLookupTable.AutoSize = True
        optLookupTable.Location = New System.Drawing.Point(1, 29)
        optLookupTable.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        optLookupTable.Name = "optLookupTable"
        optLookupTable.Size = New System.Drawing.Size(75, cGridColFullPath)
        optLookupTable.TabIndex = 95
        optLookupTable.Text = "Values per"
        optLookupTable.UseVisualStyleBackColor = True
        '
        'ckLookup
        '
        ckLookup.Anchor = System.Windows.Forms.AnchorStyles.Left
        ckLookup.BackColor = System.Drawing.SystemColors.Control
        TableLayoutPanel2.SetColumnSpan(ckLookup, 2)
        ckLookup.Cursor = System.Windows.Forms.Cursors.Default
        ckLookup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ckLookup.ForeColor = System.Drawing.SystemColors.ControlText
        ckLookup.Location = New System.Drawing.Point(0, 2)
        ckLookup.Margin = New System.Windows.Forms.Padding(0)
        ckLookup.Name = "ckLookup"
        ckLookup.RightToLeft = System.Windows.Forms.RightToLeft.No
        ckLookup.Size = New System.Drawing.Size(104, 16)
        ckLookup.TabIndex = 89
        ckLookup.Tag = "3"
        ckLookup.Text = "Reverse &lookup:"
        ckLookup.UseVisualStyleBackColor = False
        '
        'optLookupFlow
        '
        optLookupFlow.Anchor = System.Windows.Forms.AnchorStyles.Left
        optLookupFlow.AutoSize = True
        optLookupFlow.Checked = True
        optLookupFlow.Location = New System.Drawing.Point(105, 1)
        optLookupFlow.Margin = New System.Windows.Forms.Padding(0)
        optLookupFlow.Name = "optLookupFlow"
        optLookupFlow.Size = New System.Drawing.Size(47, cGridColFullPath)
        optLookupFlow.TabIndex = 90
        optLookupFlow.TabStop = True
        optLookupFlow.Text = "Flow"
        optLookupFlow.UseVisualStyleBackColor = True
        '
        'optLookupStage
        '
        optLookupStage.Anchor = System.Windows.Forms.AnchorStyles.Left
        optLookupStage.AutoSize = True
        optLookupStage.Location = New System.Drawing.Point(152, 1)
        optLookupStage.Margin = New System.Windows.Forms.Padding(0)
        optLookupStage.Name = "optLookupStage"
        optLookupStage.Size = New System.Drawing.Size(53, cGridColFullPath)
        optLookupStage.TabIndex = 91
        optLookupStage.Text = "Stage"
        optLookupStage.UseVisualStyleBackColor = True
        '
        'txtCntNumPeaksHigh
        '
        txtCntNumPeaksHigh.AcceptsReturn = True
        txtCntNumPeaksHigh.BackColor = System.Drawing.SystemColors.Window
        txtCntNumPeaksHigh.Cursor = System.Windows.Forms.Cursors.IBeam
        txtCntNumPeaksHigh.Enabled = False
        txtCntNumPeaksHigh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtCntNumPeaksHigh.ForeColor = System.Drawing.SystemColors.WindowText
        txtCntNumPeaksHigh.Location = New System.Drawing.Point(103, 189)
        txtCntNumPeaksHigh.MaxLength = 0
        txtCntNumPeaksHigh.Name = "txtCntNumPeaksHigh"
        txtCntNumPeaksHigh.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtCntNumPeaksHigh.Size = New System.Drawing.Size(47, 20)
        txtCntNumPeaksHigh.TabIndex = 93
        '
        'txtCntNumPeaksBtwLower
        '
        txtCntNumPeaksBtwLower.AcceptsReturn = True
        txtCntNumPeaksBtwLower.BackColor = System.Drawing.SystemColors.Window
        txtCntNumPeaksBtwLower.Cursor = System.Windows.Forms.Cursors.IBeam
        txtCntNumPeaksBtwLower.Enabled = False
        txtCntNumPeaksBtwLower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtCntNumPeaksBtwLower.ForeColor = System.Drawing.SystemColors.WindowText
        txtCntNumPeaksBtwLower.Location = New System.Drawing.Point(24, 189)
        txtCntNumPeaksBtwLower.MaxLength = 0
        txtCntNumPeaksBtwLower.Name = "txtCntNumPeaksBtwLower"
        txtCntNumPeaksBtwLower.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtCntNumPeaksBtwLower.Size = New System.Drawing.Size(47, 20)
        txtCntNumPeaksBtwLower.TabIndex = 91
        '
        'ckCntNumPeaks
        '
        ckCntNumPeaks.BackColor = System.Drawing.SystemColors.Control
        ckCntNumPeaks.Cursor = System.Windows.Forms.Cursors.Default
        ckCntNumPeaks.Enabled = False
        ckCntNumPeaks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ckCntNumPeaks.ForeColor = System.Drawing.SystemColors.ControlText
        ckCntNumPeaks.Location = New System.Drawing.Point(cGridColPathAStage, 168)
        ckCntNumPeaks.Name = "ckCntNumPeaks"
        ckCntNumPeaks.RightToLeft = System.Windows.Forms.RightToLeft.No
        ckCntNumPeaks.Size = New System.Drawing.Size(187, 16)
        ckCntNumPeaks.TabIndex = 90
        ckCntNumPeaks.Tag = "3"
        ckCntNumPeaks.Text = "Count number of peaks between"
        ckCntNumPeaks.UseVisualStyleBackColor = False
        '
        'lblCntNumPeaksUnits
        '
        lblCntNumPeaksUnits.BackColor = System.Drawing.SystemColors.Control
        lblCntNumPeaksUnits.Cursor = System.Windows.Forms.Cursors.Default
        lblCntNumPeaksUnits.Enabled = False
        lblCntNumPeaksUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblCntNumPeaksUnits.ForeColor = System.Drawing.SystemColors.ControlText
        lblCntNumPeaksUnits.Location = New System.Drawing.Point(151, 191)
        lblCntNumPeaksUnits.Name = "lblCntNumPeaksUnits"
        lblCntNumPeaksUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblCntNumPeaksUnits.Size = New System.Drawing.Size(40, cGridColFullPath)
        lblCntNumPeaksUnits.TabIndex = 94
        lblCntNumPeaksUnits.Text = "cfs"
        '
        'lblCntNumOfPeaks_And
        '
        lblCntNumOfPeaks_And.BackColor = System.Drawing.SystemColors.Control
        lblCntNumOfPeaks_And.Cursor = System.Windows.Forms.Cursors.Default
        lblCntNumOfPeaks_And.Enabled = False
        lblCntNumOfPeaks_And.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblCntNumOfPeaks_And.ForeColor = System.Drawing.SystemColors.ControlText
        lblCntNumOfPeaks_And.Location = New System.Drawing.Point(75, 191)
        lblCntNumOfPeaks_And.Name = "lblCntNumOfPeaks_And"
        lblCntNumOfPeaks_And.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblCntNumOfPeaks_And.Size = New System.Drawing.Size(25, cGridColFullPath)
        lblCntNumOfPeaks_And.TabIndex = 92
        lblCntNumOfPeaks_And.Text = "and"
        '
        'TableLayoutPanel4
        '
        TableLayoutPanel4.ColumnCount = 3
        TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 132.0!))
        TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 57.0!))
        TableLayoutPanel4.Controls.Add(chkFlowDurationOption, 0, 0)
        TableLayoutPanel4.Controls.Add(lblFlowDurationOption1, 1, 1)
        TableLayoutPanel4.Controls.Add(txtFlowDurationOption, 2, 1)
        TableLayoutPanel4.Location = New System.Drawing.Point(cGridColPathAStage, 354)
        TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        TableLayoutPanel4.Name = "TableLayoutPanel4"
        TableLayoutPanel4.RowCount = 2
        TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel4.Size = New System.Drawing.Size(205, 43)
        TableLayoutPanel4.TabIndex = 179
        '
        'chkFlowDurationOption
        '
        chkFlowDurationOption.AutoSize = True
        TableLayoutPanel4.SetColumnSpan(chkFlowDurationOption, 3)
        chkFlowDurationOption.Location = New System.Drawing.Point(0, 0)
        chkFlowDurationOption.Margin = New System.Windows.Forms.Padding(0)
        chkFlowDurationOption.Name = "chkFlowDurationOption"
        chkFlowDurationOption.Size = New System.Drawing.Size(174, cGridColFullPath)
        chkFlowDurationOption.TabIndex = 178
        chkFlowDurationOption.Text = "Flow duration: Analyze seasons"
        chkFlowDurationOption.UseVisualStyleBackColor = True
        '
        'lblFlowDurationOption1
        '
        lblFlowDurationOption1.AutoSize = True
        lblFlowDurationOption1.Location = New System.Drawing.Point(16, 21)
        lblFlowDurationOption1.Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        lblFlowDurationOption1.Name = "lblFlowDurationOption1"
        lblFlowDurationOption1.Size = New System.Drawing.Size(124, cGridColPathCFlow)
        lblFlowDurationOption1.TabIndex = 181
        lblFlowDurationOption1.Text = "Return % exceedance of"
        '
        'txtFlowDurationOption
        '
        txtFlowDurationOption.Location = New System.Drawing.Point(148, cGridColPathDStage)
        txtFlowDurationOption.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        txtFlowDurationOption.Name = "txtFlowDurationOption"
        txtFlowDurationOption.Size = New System.Drawing.Size(35, 20)
        txtFlowDurationOption.TabIndex = 179
        '
        'gbGeoQueries
        '
        gbGeoQueries.BackColor = System.Drawing.SystemColors.Control
        gbGeoQueries.Controls.Add(_txtTag_7)
        gbGeoQueries.Controls.Add(_txtTag_6)
        gbGeoQueries.Controls.Add(TableLayoutPanel3)
        gbGeoQueries.Controls.Add(_txtTag_5)
        gbGeoQueries.Controls.Add(_txtTag_4)
        gbGeoQueries.Controls.Add(_txtTag_3)
        gbGeoQueries.Controls.Add(_txtTag_2)
        gbGeoQueries.Controls.Add(_txtTag_1)
        gbGeoQueries.Controls.Add(_txtTag_0)
        gbGeoQueries.Controls.Add(_txtTagLabel_7)
        gbGeoQueries.Controls.Add(_cmdDots_7)
        gbGeoQueries.Controls.Add(_txtTagLabel_6)
        gbGeoQueries.Controls.Add(_cmdDots_6)
        gbGeoQueries.Controls.Add(_txtTagLabel_5)
        gbGeoQueries.Controls.Add(_cmdDots_5)
        gbGeoQueries.Controls.Add(_txtTagLabel_4)
        gbGeoQueries.Controls.Add(_cmdDots_4)
        gbGeoQueries.Controls.Add(_txtTagLabel_3)
        gbGeoQueries.Controls.Add(_cmdDots_3)
        gbGeoQueries.Controls.Add(_txtTagLabel_2)
        gbGeoQueries.Controls.Add(_cmdDots_2)
        gbGeoQueries.Controls.Add(_txtTagLabel_1)
        gbGeoQueries.Controls.Add(_cmdDots_1)
        gbGeoQueries.Controls.Add(_txtTagLabel_0)
        gbGeoQueries.Controls.Add(_cmdDots_0)
        gbGeoQueries.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        gbGeoQueries.ForeColor = System.Drawing.SystemColors.WindowText
        gbGeoQueries.Location = New System.Drawing.Point(234, 0)
        gbGeoQueries.Name = "gbGeoQueries"
        gbGeoQueries.RightToLeft = System.Windows.Forms.RightToLeft.No
        gbGeoQueries.Size = New System.Drawing.Size(230, 424)
        gbGeoQueries.TabIndex = 47
        gbGeoQueries.TabStop = False
        gbGeoQueries.Text = "Geographical queries"
        '
        '_txtTag_7
        '
        _txtTag_7.AcceptsReturn = True
        _txtTag_7.BackColor = System.Drawing.SystemColors.Window
        _txtTag_7.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTag_7.Enabled = False
        _txtTag_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTag_7.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTag_7.Location = New System.Drawing.Point(6, 354)
        _txtTag_7.MaxLength = 0
        _txtTag_7.Name = "_txtTag_7"
        _txtTag_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTag_7.Size = New System.Drawing.Size(93, 20)
        _txtTag_7.TabIndex = 118
        _txtTag_7.TabStop = False
        _txtTag_7.Text = "tag8"
        '
        '_txtTag_6
        '
        _txtTag_6.AcceptsReturn = True
        _txtTag_6.BackColor = System.Drawing.SystemColors.Window
        _txtTag_6.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTag_6.Enabled = False
        _txtTag_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTag_6.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTag_6.Location = New System.Drawing.Point(6, 306)
        _txtTag_6.MaxLength = 0
        _txtTag_6.Name = "_txtTag_6"
        _txtTag_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTag_6.Size = New System.Drawing.Size(93, 20)
        _txtTag_6.TabIndex = 117
        _txtTag_6.TabStop = False
        _txtTag_6.Text = "tag7"
        '
        'TableLayoutPanel3
        '
        TableLayoutPanel3.ColumnCount = 2
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.22388!))
        TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 44.77612!))
        TableLayoutPanel3.Controls.Add(optSustainedHigh, 0, 0)
        TableLayoutPanel3.Controls.Add(optSustainedLow, 0, 1)
        TableLayoutPanel3.Controls.Add(optAvgLow, 1, 1)
        TableLayoutPanel3.Controls.Add(optAvgHigh, 1, 0)
        TableLayoutPanel3.Location = New System.Drawing.Point(6, 377)
        TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        TableLayoutPanel3.Name = "TableLayoutPanel3"
        TableLayoutPanel3.RowCount = 2
        TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanel3.Size = New System.Drawing.Size(197, 43)
        TableLayoutPanel3.TabIndex = 174
        '
        'optSustainedHigh
        '
        optSustainedHigh.Anchor = System.Windows.Forms.AnchorStyles.Left
        optSustainedHigh.BackColor = System.Drawing.SystemColors.Control
        optSustainedHigh.Checked = True
        optSustainedHigh.Cursor = System.Windows.Forms.Cursors.Default
        optSustainedHigh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        optSustainedHigh.ForeColor = System.Drawing.SystemColors.ControlText
        optSustainedHigh.Location = New System.Drawing.Point(0, 0)
        optSustainedHigh.Margin = New System.Windows.Forms.Padding(0)
        optSustainedHigh.Name = "optSustainedHigh"
        optSustainedHigh.RightToLeft = System.Windows.Forms.RightToLeft.No
        optSustainedHigh.Size = New System.Drawing.Size(97, 20)
        optSustainedHigh.TabIndex = 168
        optSustainedHigh.TabStop = True
        optSustainedHigh.Tag = "259"
        optSustainedHigh.Text = "Sustained high"
        optSustainedHigh.UseVisualStyleBackColor = False
        optSustainedHigh.Visible = False
        '
        'optSustainedLow
        '
        optSustainedLow.Anchor = System.Windows.Forms.AnchorStyles.Left
        optSustainedLow.BackColor = System.Drawing.SystemColors.Control
        optSustainedLow.Cursor = System.Windows.Forms.Cursors.Default
        optSustainedLow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        optSustainedLow.ForeColor = System.Drawing.SystemColors.ControlText
        optSustainedLow.Location = New System.Drawing.Point(0, 22)
        optSustainedLow.Margin = New System.Windows.Forms.Padding(0)
        optSustainedLow.Name = "optSustainedLow"
        optSustainedLow.RightToLeft = System.Windows.Forms.RightToLeft.No
        optSustainedLow.Size = New System.Drawing.Size(91, 20)
        optSustainedLow.TabIndex = 169
        optSustainedLow.TabStop = True
        optSustainedLow.Tag = "258"
        optSustainedLow.Text = "Sustained low"
        optSustainedLow.UseVisualStyleBackColor = False
        optSustainedLow.Visible = False
        '
        'optAvgLow
        '
        optAvgLow.Anchor = System.Windows.Forms.AnchorStyles.Left
        optAvgLow.BackColor = System.Drawing.SystemColors.Control
        optAvgLow.Cursor = System.Windows.Forms.Cursors.Default
        optAvgLow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        optAvgLow.ForeColor = System.Drawing.SystemColors.ControlText
        optAvgLow.Location = New System.Drawing.Point(108, 22)
        optAvgLow.Margin = New System.Windows.Forms.Padding(0)
        optAvgLow.Name = "optAvgLow"
        optAvgLow.RightToLeft = System.Windows.Forms.RightToLeft.No
        optAvgLow.Size = New System.Drawing.Size(86, 20)
        optAvgLow.TabIndex = cStarActive
        optAvgLow.TabStop = True
        optAvgLow.Tag = "256"
        optAvgLow.Text = "Average low"
        optAvgLow.UseVisualStyleBackColor = False
        optAvgLow.Visible = False
        '
        'optAvgHigh
        '
        optAvgHigh.Anchor = System.Windows.Forms.AnchorStyles.Left
        optAvgHigh.BackColor = System.Drawing.SystemColors.Control
        optAvgHigh.Cursor = System.Windows.Forms.Cursors.Default
        optAvgHigh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        optAvgHigh.ForeColor = System.Drawing.SystemColors.ControlText
        optAvgHigh.Location = New System.Drawing.Point(108, 0)
        optAvgHigh.Margin = New System.Windows.Forms.Padding(0)
        optAvgHigh.Name = "optAvgHigh"
        optAvgHigh.RightToLeft = System.Windows.Forms.RightToLeft.No
        optAvgHigh.Size = New System.Drawing.Size(89, 20)
        optAvgHigh.TabIndex = 170
        optAvgHigh.TabStop = True
        optAvgHigh.Tag = "257"
        optAvgHigh.Text = "Average high"
        optAvgHigh.UseVisualStyleBackColor = False
        optAvgHigh.Visible = False
        '
        '_txtTag_5
        '
        _txtTag_5.AcceptsReturn = True
        _txtTag_5.BackColor = System.Drawing.SystemColors.Window
        _txtTag_5.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTag_5.Enabled = False
        _txtTag_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTag_5.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTag_5.Location = New System.Drawing.Point(6, 259)
        _txtTag_5.MaxLength = 0
        _txtTag_5.Name = "_txtTag_5"
        _txtTag_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTag_5.Size = New System.Drawing.Size(93, 20)
        _txtTag_5.TabIndex = 116
        _txtTag_5.TabStop = False
        _txtTag_5.Text = "tag6"
        '
        '_txtTag_4
        '
        _txtTag_4.AcceptsReturn = True
        _txtTag_4.BackColor = System.Drawing.SystemColors.Window
        _txtTag_4.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTag_4.Enabled = False
        _txtTag_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTag_4.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTag_4.Location = New System.Drawing.Point(6, 212)
        _txtTag_4.MaxLength = 0
        _txtTag_4.Name = "_txtTag_4"
        _txtTag_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTag_4.Size = New System.Drawing.Size(93, 20)
        _txtTag_4.TabIndex = 115
        _txtTag_4.TabStop = False
        _txtTag_4.Text = "tag5"
        '
        '_txtTag_3
        '
        _txtTag_3.AcceptsReturn = True
        _txtTag_3.BackColor = System.Drawing.SystemColors.Window
        _txtTag_3.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTag_3.Enabled = False
        _txtTag_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTag_3.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTag_3.Location = New System.Drawing.Point(6, 164)
        _txtTag_3.MaxLength = 0
        _txtTag_3.Name = "_txtTag_3"
        _txtTag_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTag_3.Size = New System.Drawing.Size(93, 20)
        _txtTag_3.TabIndex = 114
        _txtTag_3.TabStop = False
        _txtTag_3.Text = "tag4"
        '
        '_txtTag_2
        '
        _txtTag_2.AcceptsReturn = True
        _txtTag_2.BackColor = System.Drawing.SystemColors.Window
        _txtTag_2.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTag_2.Enabled = False
        _txtTag_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTag_2.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTag_2.Location = New System.Drawing.Point(6, 118)
        _txtTag_2.MaxLength = 0
        _txtTag_2.Name = "_txtTag_2"
        _txtTag_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTag_2.Size = New System.Drawing.Size(93, 20)
        _txtTag_2.TabIndex = 113
        _txtTag_2.TabStop = False
        _txtTag_2.Text = "tag3"
        '
        '_txtTag_1
        '
        _txtTag_1.AcceptsReturn = True
        _txtTag_1.BackColor = System.Drawing.SystemColors.Window
        _txtTag_1.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTag_1.Enabled = False
        _txtTag_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTag_1.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTag_1.Location = New System.Drawing.Point(6, 72)
        _txtTag_1.MaxLength = 0
        _txtTag_1.Name = "_txtTag_1"
        _txtTag_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTag_1.Size = New System.Drawing.Size(93, 20)
        _txtTag_1.TabIndex = 112
        _txtTag_1.TabStop = False
        _txtTag_1.Text = "tag2"
        '
        '_txtTag_0
        '
        _txtTag_0.AcceptsReturn = True
        _txtTag_0.BackColor = System.Drawing.SystemColors.Window
        _txtTag_0.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTag_0.Enabled = False
        _txtTag_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTag_0.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTag_0.Location = New System.Drawing.Point(6, 25)
        _txtTag_0.MaxLength = 0
        _txtTag_0.Name = "_txtTag_0"
        _txtTag_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTag_0.Size = New System.Drawing.Size(93, 20)
        _txtTag_0.TabIndex = 111
        _txtTag_0.TabStop = False
        _txtTag_0.Text = "tag1"
        '
        '_txtTagLabel_7
        '
        _txtTagLabel_7.AcceptsReturn = True
        _txtTagLabel_7.BackColor = System.Drawing.SystemColors.Window
        _txtTagLabel_7.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTagLabel_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTagLabel_7.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTagLabel_7.Location = New System.Drawing.Point(103, 354)
        _txtTagLabel_7.MaxLength = 0
        _txtTagLabel_7.Multiline = True
        _txtTagLabel_7.Name = "_txtTagLabel_7"
        _txtTagLabel_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTagLabel_7.Size = New System.Drawing.Size(95, 45)
        _txtTagLabel_7.TabIndex = 110
        _txtTagLabel_7.Text = "Assign valid values"
        '
        '_cmdDots_7
        '
        _cmdDots_7.BackColor = System.Drawing.SystemColors.Control
        _cmdDots_7.Cursor = System.Windows.Forms.Cursors.Default
        _cmdDots_7.FlatStyle = System.Windows.Forms.FlatStyle.System
        _cmdDots_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cmdDots_7.ForeColor = System.Drawing.SystemColors.ControlText
        _cmdDots_7.Location = New System.Drawing.Point(202, 355)
        _cmdDots_7.Name = "_cmdDots_7"
        _cmdDots_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cmdDots_7.Size = New System.Drawing.Size(22, 19)
        _cmdDots_7.TabIndex = 109
        _cmdDots_7.Text = "..."
        _cmdDots_7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        _cmdDots_7.UseVisualStyleBackColor = False
        '
        '_txtTagLabel_6
        '
        _txtTagLabel_6.AcceptsReturn = True
        _txtTagLabel_6.BackColor = System.Drawing.SystemColors.Window
        _txtTagLabel_6.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTagLabel_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTagLabel_6.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTagLabel_6.Location = New System.Drawing.Point(103, 306)
        _txtTagLabel_6.MaxLength = 0
        _txtTagLabel_6.Multiline = True
        _txtTagLabel_6.Name = "_txtTagLabel_6"
        _txtTagLabel_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTagLabel_6.Size = New System.Drawing.Size(95, 45)
        _txtTagLabel_6.TabIndex = 108
        _txtTagLabel_6.Text = "Assign valid values"
        '
        '_cmdDots_6
        '
        _cmdDots_6.BackColor = System.Drawing.SystemColors.Control
        _cmdDots_6.Cursor = System.Windows.Forms.Cursors.Default
        _cmdDots_6.FlatStyle = System.Windows.Forms.FlatStyle.System
        _cmdDots_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cmdDots_6.ForeColor = System.Drawing.SystemColors.ControlText
        _cmdDots_6.Location = New System.Drawing.Point(202, 307)
        _cmdDots_6.Name = "_cmdDots_6"
        _cmdDots_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cmdDots_6.Size = New System.Drawing.Size(22, 19)
        _cmdDots_6.TabIndex = 107
        _cmdDots_6.Text = "..."
        _cmdDots_6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        _cmdDots_6.UseVisualStyleBackColor = False
        '
        '_txtTagLabel_5
        '
        _txtTagLabel_5.AcceptsReturn = True
        _txtTagLabel_5.BackColor = System.Drawing.SystemColors.Window
        _txtTagLabel_5.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTagLabel_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTagLabel_5.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTagLabel_5.Location = New System.Drawing.Point(103, 259)
        _txtTagLabel_5.MaxLength = 0
        _txtTagLabel_5.Multiline = True
        _txtTagLabel_5.Name = "_txtTagLabel_5"
        _txtTagLabel_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTagLabel_5.Size = New System.Drawing.Size(95, 45)
        _txtTagLabel_5.TabIndex = 106
        _txtTagLabel_5.Text = "Assign valid values"
        '
        '_cmdDots_5
        '
        _cmdDots_5.BackColor = System.Drawing.SystemColors.Control
        _cmdDots_5.Cursor = System.Windows.Forms.Cursors.Default
        _cmdDots_5.FlatStyle = System.Windows.Forms.FlatStyle.System
        _cmdDots_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cmdDots_5.ForeColor = System.Drawing.SystemColors.ControlText
        _cmdDots_5.Location = New System.Drawing.Point(202, 260)
        _cmdDots_5.Name = "_cmdDots_5"
        _cmdDots_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cmdDots_5.Size = New System.Drawing.Size(22, 19)
        _cmdDots_5.TabIndex = 105
        _cmdDots_5.Text = "..."
        _cmdDots_5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        _cmdDots_5.UseVisualStyleBackColor = False
        '
        '_txtTagLabel_4
        '
        _txtTagLabel_4.AcceptsReturn = True
        _txtTagLabel_4.BackColor = System.Drawing.SystemColors.Window
        _txtTagLabel_4.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTagLabel_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTagLabel_4.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTagLabel_4.Location = New System.Drawing.Point(103, 212)
        _txtTagLabel_4.MaxLength = 0
        _txtTagLabel_4.Multiline = True
        _txtTagLabel_4.Name = "_txtTagLabel_4"
        _txtTagLabel_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTagLabel_4.Size = New System.Drawing.Size(95, 45)
        _txtTagLabel_4.TabIndex = 104
        _txtTagLabel_4.Text = "Assign valid values"
        '
        '_cmdDots_4
        '
        _cmdDots_4.BackColor = System.Drawing.SystemColors.Control
        _cmdDots_4.Cursor = System.Windows.Forms.Cursors.Default
        _cmdDots_4.FlatStyle = System.Windows.Forms.FlatStyle.System
        _cmdDots_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cmdDots_4.ForeColor = System.Drawing.SystemColors.ControlText
        _cmdDots_4.Location = New System.Drawing.Point(202, 213)
        _cmdDots_4.Name = "_cmdDots_4"
        _cmdDots_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cmdDots_4.Size = New System.Drawing.Size(22, 19)
        _cmdDots_4.TabIndex = 103
        _cmdDots_4.Text = "..."
        _cmdDots_4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        _cmdDots_4.UseVisualStyleBackColor = False
        '
        '_txtTagLabel_3
        '
        _txtTagLabel_3.AcceptsReturn = True
        _txtTagLabel_3.BackColor = System.Drawing.SystemColors.Window
        _txtTagLabel_3.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTagLabel_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTagLabel_3.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTagLabel_3.Location = New System.Drawing.Point(103, 164)
        _txtTagLabel_3.MaxLength = 0
        _txtTagLabel_3.Multiline = True
        _txtTagLabel_3.Name = "_txtTagLabel_3"
        _txtTagLabel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTagLabel_3.Size = New System.Drawing.Size(95, 45)
        _txtTagLabel_3.TabIndex = 102
        _txtTagLabel_3.Text = "Assign valid values"
        '
        '_cmdDots_3
        '
        _cmdDots_3.BackColor = System.Drawing.SystemColors.Control
        _cmdDots_3.Cursor = System.Windows.Forms.Cursors.Default
        _cmdDots_3.FlatStyle = System.Windows.Forms.FlatStyle.System
        _cmdDots_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cmdDots_3.ForeColor = System.Drawing.SystemColors.ControlText
        _cmdDots_3.Location = New System.Drawing.Point(202, 165)
        _cmdDots_3.Name = "_cmdDots_3"
        _cmdDots_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cmdDots_3.Size = New System.Drawing.Size(22, 19)
        _cmdDots_3.TabIndex = 101
        _cmdDots_3.Text = "..."
        _cmdDots_3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        _cmdDots_3.UseVisualStyleBackColor = False
        '
        '_txtTagLabel_2
        '
        _txtTagLabel_2.AcceptsReturn = True
        _txtTagLabel_2.BackColor = System.Drawing.SystemColors.Window
        _txtTagLabel_2.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTagLabel_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTagLabel_2.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTagLabel_2.Location = New System.Drawing.Point(103, 118)
        _txtTagLabel_2.MaxLength = 0
        _txtTagLabel_2.Multiline = True
        _txtTagLabel_2.Name = "_txtTagLabel_2"
        _txtTagLabel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTagLabel_2.Size = New System.Drawing.Size(95, 45)
        _txtTagLabel_2.TabIndex = 100
        _txtTagLabel_2.Text = "Assign valid values"
        '
        '_cmdDots_2
        '
        _cmdDots_2.BackColor = System.Drawing.SystemColors.Control
        _cmdDots_2.Cursor = System.Windows.Forms.Cursors.Default
        _cmdDots_2.FlatStyle = System.Windows.Forms.FlatStyle.System
        _cmdDots_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cmdDots_2.ForeColor = System.Drawing.SystemColors.ControlText
        _cmdDots_2.Location = New System.Drawing.Point(202, 119)
        _cmdDots_2.Name = "_cmdDots_2"
        _cmdDots_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cmdDots_2.Size = New System.Drawing.Size(22, 19)
        _cmdDots_2.TabIndex = 99
        _cmdDots_2.Text = "..."
        _cmdDots_2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        _cmdDots_2.UseVisualStyleBackColor = False
        '
        '_txtTagLabel_1
        '
        _txtTagLabel_1.AcceptsReturn = True
        _txtTagLabel_1.BackColor = System.Drawing.SystemColors.Window
        _txtTagLabel_1.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTagLabel_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTagLabel_1.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTagLabel_1.Location = New System.Drawing.Point(103, 72)
        _txtTagLabel_1.MaxLength = 0
        _txtTagLabel_1.Multiline = True
        _txtTagLabel_1.Name = "_txtTagLabel_1"
        _txtTagLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTagLabel_1.Size = New System.Drawing.Size(95, 45)
        _txtTagLabel_1.TabIndex = 98
        _txtTagLabel_1.Text = "Assign valid values"
        '
        '_cmdDots_1
        '
        _cmdDots_1.BackColor = System.Drawing.SystemColors.Control
        _cmdDots_1.Cursor = System.Windows.Forms.Cursors.Default
        _cmdDots_1.FlatStyle = System.Windows.Forms.FlatStyle.System
        _cmdDots_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cmdDots_1.ForeColor = System.Drawing.SystemColors.ControlText
        _cmdDots_1.Location = New System.Drawing.Point(202, 73)
        _cmdDots_1.Name = "_cmdDots_1"
        _cmdDots_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cmdDots_1.Size = New System.Drawing.Size(22, 19)
        _cmdDots_1.TabIndex = 97
        _cmdDots_1.Text = "..."
        _cmdDots_1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        _cmdDots_1.UseVisualStyleBackColor = False
        '
        '_txtTagLabel_0
        '
        _txtTagLabel_0.AcceptsReturn = True
        _txtTagLabel_0.BackColor = System.Drawing.SystemColors.Window
        _txtTagLabel_0.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtTagLabel_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtTagLabel_0.ForeColor = System.Drawing.SystemColors.WindowText
        _txtTagLabel_0.Location = New System.Drawing.Point(103, 25)
        _txtTagLabel_0.MaxLength = 0
        _txtTagLabel_0.Multiline = True
        _txtTagLabel_0.Name = "_txtTagLabel_0"
        _txtTagLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtTagLabel_0.Size = New System.Drawing.Size(95, 45)
        _txtTagLabel_0.TabIndex = 96
        _txtTagLabel_0.Text = "Assign valid values"
        '
        '_cmdDots_0
        '
        _cmdDots_0.BackColor = System.Drawing.SystemColors.Control
        _cmdDots_0.Cursor = System.Windows.Forms.Cursors.Default
        _cmdDots_0.FlatStyle = System.Windows.Forms.FlatStyle.System
        _cmdDots_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _cmdDots_0.ForeColor = System.Drawing.SystemColors.ControlText
        _cmdDots_0.Location = New System.Drawing.Point(202, 26)
        _cmdDots_0.Name = "_cmdDots_0"
        _cmdDots_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _cmdDots_0.Size = New System.Drawing.Size(22, 19)
        _cmdDots_0.TabIndex = 95
        _cmdDots_0.Text = "..."
    End Sub
#End Region
End Class
