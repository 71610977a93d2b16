Partial Class frmHDF5ProcessData
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHDF5ProcessData))
		Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.lblTags = New System.Windows.Forms.Label
		Me.gbFlowRegimeFiles = New System.Windows.Forms.GroupBox
		Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel
		Me.chkTimeLinkMultHDFFiles = New System.Windows.Forms.CheckBox
		Me.cboFirstLast = New System.Windows.Forms.ComboBox
		Me.chkTransitions = New System.Windows.Forms.CheckBox
		Me.cmdHDFbrowse = New System.Windows.Forms.Button
		Me.txtFlowRegimeInputFileName = New System.Windows.Forms.TextBox
		Me.cmdHDFFileManager = New System.Windows.Forms.Button
		Me.lblSkipNumberOfSteps = New System.Windows.Forms.Label
		Me.txtNumberTimeStepToSkip = New System.Windows.Forms.TextBox
		Me.gbDateAndTime = New System.Windows.Forms.GroupBox
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
		Me.optSpecifyDateTime = New System.Windows.Forms.RadioButton
		Me.optUseTableInHDF = New System.Windows.Forms.RadioButton
		Me.txtDateTimeTableName = New System.Windows.Forms.TextBox
		Me.chkDateTimeEndColRow = New System.Windows.Forms.CheckBox
		Me.chkDateTimeStartOnColRow = New System.Windows.Forms.CheckBox
		Me.lblFrom = New System.Windows.Forms.Label
		Me.lblTo = New System.Windows.Forms.Label
		Me.txtTimeTo = New System.Windows.Forms.TextBox
		Me.cboInterval = New System.Windows.Forms.ComboBox
		Me.lblInterval = New System.Windows.Forms.Label
		Me.dtFrom = New System.Windows.Forms.DateTimePicker
		Me.dtTo = New System.Windows.Forms.DateTimePicker
		Me.txtDateTimeStartOnColRow = New System.Windows.Forms.TextBox
		Me.txtDateTimeEndOnColRow = New System.Windows.Forms.TextBox
		Me.cmdUseTableHDF = New System.Windows.Forms.Button
		Me.txtTimeFrom = New System.Windows.Forms.TextBox
		Me.gbTimeSeriesTables = New System.Windows.Forms.GroupBox
		Me.fgTimeSeriesTables = New FlexCell.Grid
		Me.ContextMenuTimeSeriesTable = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.InsertRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.gbTimeSeriesValues = New System.Windows.Forms.GroupBox
		Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.tlpTSVColsRows = New System.Windows.Forms.TableLayoutPanel
		Me.optTSVColumns = New System.Windows.Forms.RadioButton
		Me.optTSVRows = New System.Windows.Forms.RadioButton
		Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel
		Me.cboUseDaily = New System.Windows.Forms.ComboBox
		Me.lblUseDaily = New System.Windows.Forms.Label
		Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel
		Me.chkTSVMissingValueScreening = New System.Windows.Forms.CheckBox
		Me.txtMissingValueList = New System.Windows.Forms.TextBox
		Me.cmdMissingValueManager = New System.Windows.Forms.Button
		Me.GroupBox4 = New System.Windows.Forms.GroupBox
		Me.tlpTSVInstPer = New System.Windows.Forms.TableLayoutPanel
		Me.optTSVInstantaneous = New System.Windows.Forms.RadioButton
		Me.optTSVPeriodAverage = New System.Windows.Forms.RadioButton
		Me.gbFlowRegimeNaming = New System.Windows.Forms.GroupBox
		Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
		Me.cmdOutputFolder = New System.Windows.Forms.Button
		Me.lblHDFOutputFileName = New System.Windows.Forms.Label
		Me.lblDestinationFolder = New System.Windows.Forms.Label
		Me.txtOutputFileName = New System.Windows.Forms.TextBox
		Me.txtOutputFolder = New System.Windows.Forms.TextBox
		Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdApply = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel
		Me.GroupBox1.SuspendLayout()
		Me.gbFlowRegimeFiles.SuspendLayout()
		Me.TableLayoutPanel9.SuspendLayout()
		Me.gbDateAndTime.SuspendLayout()
		Me.TableLayoutPanel2.SuspendLayout()
		Me.gbTimeSeriesTables.SuspendLayout()
		Me.ContextMenuTimeSeriesTable.SuspendLayout()
		Me.gbTimeSeriesValues.SuspendLayout()
		Me.TableLayoutPanel4.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.tlpTSVColsRows.SuspendLayout()
		Me.TableLayoutPanel11.SuspendLayout()
		Me.TableLayoutPanel12.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.tlpTSVInstPer.SuspendLayout()
		Me.gbFlowRegimeNaming.SuspendLayout()
		Me.TableLayoutPanel5.SuspendLayout()
		Me.TableLayoutPanel13.SuspendLayout()
		Me.SuspendLayout()
		'
		'CommonDialog1Open
		'
		'
		'ToolTip1
		'
		Me.ToolTip1.AutoPopDelay = 50000
		Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ToolTip1.InitialDelay = 10
		Me.ToolTip1.ReshowDelay = 1000
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.lblTags)
		Me.GroupBox1.Location = New System.Drawing.Point(4, 0)
		Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(522, 38)
		Me.GroupBox1.TabIndex = 21
		Me.GroupBox1.TabStop = False
		'
		'lblTags
		'
		Me.lblTags.BackColor = System.Drawing.SystemColors.Control
		Me.lblTags.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTags.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTags.Location = New System.Drawing.Point(2, 8)
		Me.lblTags.Margin = New System.Windows.Forms.Padding(0)
		Me.lblTags.Name = "lblTags"
		Me.lblTags.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTags.Size = New System.Drawing.Size(519, 27)
		Me.lblTags.TabIndex = 10
		Me.lblTags.Text = resources.GetString("lblTags.Text")
		'
		'gbFlowRegimeFiles
		'
		Me.gbFlowRegimeFiles.Controls.Add(Me.TableLayoutPanel9)
		Me.gbFlowRegimeFiles.Location = New System.Drawing.Point(4, 39)
		Me.gbFlowRegimeFiles.Name = "gbFlowRegimeFiles"
		Me.gbFlowRegimeFiles.Size = New System.Drawing.Size(521, 71)
		Me.gbFlowRegimeFiles.TabIndex = 22
		Me.gbFlowRegimeFiles.TabStop = False
		Me.gbFlowRegimeFiles.Text = "Flow regimes input file(s)"
		'
		'TableLayoutPanel9
		'
		Me.TableLayoutPanel9.ColumnCount = 6
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 157.0!))
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel9.Controls.Add(Me.chkTimeLinkMultHDFFiles, 2, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.cboFirstLast, 3, 1)
		Me.TableLayoutPanel9.Controls.Add(Me.chkTransitions, 2, 1)
		Me.TableLayoutPanel9.Controls.Add(Me.cmdHDFbrowse, 1, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.txtFlowRegimeInputFileName, 0, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.cmdHDFFileManager, 4, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.lblSkipNumberOfSteps, 5, 1)
		Me.TableLayoutPanel9.Controls.Add(Me.txtNumberTimeStepToSkip, 4, 1)
		Me.TableLayoutPanel9.Location = New System.Drawing.Point(6, 16)
		Me.TableLayoutPanel9.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
		Me.TableLayoutPanel9.RowCount = 2
		Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.TableLayoutPanel9.Size = New System.Drawing.Size(493, 49)
		Me.TableLayoutPanel9.TabIndex = 1
		'
		'chkTimeLinkMultHDFFiles
		'
		Me.chkTimeLinkMultHDFFiles.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.chkTimeLinkMultHDFFiles.AutoSize = True
		Me.TableLayoutPanel9.SetColumnSpan(Me.chkTimeLinkMultHDFFiles, 2)
		Me.chkTimeLinkMultHDFFiles.Location = New System.Drawing.Point(229, 5)
		Me.chkTimeLinkMultHDFFiles.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
		Me.chkTimeLinkMultHDFFiles.Name = "chkTimeLinkMultHDFFiles"
		Me.chkTimeLinkMultHDFFiles.Size = New System.Drawing.Size(152, 17)
		Me.chkTimeLinkMultHDFFiles.TabIndex = 0
		Me.chkTimeLinkMultHDFFiles.Text = "Time link multiple HDF files"
		Me.chkTimeLinkMultHDFFiles.UseVisualStyleBackColor = True
		'
		'cboFirstLast
		'
		Me.cboFirstLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboFirstLast.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboFirstLast.FormattingEnabled = True
		Me.cboFirstLast.Location = New System.Drawing.Point(336, 26)
		Me.cboFirstLast.Margin = New System.Windows.Forms.Padding(0)
		Me.cboFirstLast.Name = "cboFirstLast"
		Me.cboFirstLast.Size = New System.Drawing.Size(54, 21)
		Me.cboFirstLast.TabIndex = 6
		'
		'chkTransitions
		'
		Me.chkTransitions.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.chkTransitions.AutoSize = True
		Me.chkTransitions.Location = New System.Drawing.Point(229, 29)
		Me.chkTransitions.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
		Me.chkTransitions.Name = "chkTransitions"
		Me.chkTransitions.Size = New System.Drawing.Size(104, 17)
		Me.chkTransitions.TabIndex = 5
		Me.chkTransitions.Text = "Transitions: Skip"
		Me.chkTransitions.UseVisualStyleBackColor = True
		'
		'cmdHDFbrowse
		'
		Me.cmdHDFbrowse.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cmdHDFbrowse.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdHDFbrowse.Location = New System.Drawing.Point(157, 1)
		Me.cmdHDFbrowse.Margin = New System.Windows.Forms.Padding(0)
		Me.cmdHDFbrowse.Name = "cmdHDFbrowse"
		Me.cmdHDFbrowse.Size = New System.Drawing.Size(31, 22)
		Me.cmdHDFbrowse.TabIndex = 4
		Me.cmdHDFbrowse.Text = "..."
		Me.cmdHDFbrowse.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdHDFbrowse.UseVisualStyleBackColor = True
		'
		'txtFlowRegimeInputFileName
		'
		Me.txtFlowRegimeInputFileName.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtFlowRegimeInputFileName.Location = New System.Drawing.Point(3, 2)
		Me.txtFlowRegimeInputFileName.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.txtFlowRegimeInputFileName.Name = "txtFlowRegimeInputFileName"
		Me.txtFlowRegimeInputFileName.ReadOnly = True
		Me.txtFlowRegimeInputFileName.Size = New System.Drawing.Size(151, 20)
		Me.txtFlowRegimeInputFileName.TabIndex = 1
		'
		'cmdHDFFileManager
		'
		Me.cmdHDFFileManager.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cmdHDFFileManager.Image = My.Resources.Resources.Expand_large
		Me.cmdHDFFileManager.Location = New System.Drawing.Point(393, 1)
		Me.cmdHDFFileManager.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.cmdHDFFileManager.Name = "cmdHDFFileManager"
		Me.cmdHDFFileManager.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
		Me.cmdHDFFileManager.Size = New System.Drawing.Size(30, 21)
		Me.cmdHDFFileManager.TabIndex = 3
		Me.cmdHDFFileManager.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdHDFFileManager.UseVisualStyleBackColor = True
		'
		'lblSkipNumberOfSteps
		'
		Me.lblSkipNumberOfSteps.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblSkipNumberOfSteps.AutoSize = True
		Me.lblSkipNumberOfSteps.Location = New System.Drawing.Point(426, 30)
		Me.lblSkipNumberOfSteps.Margin = New System.Windows.Forms.Padding(0)
		Me.lblSkipNumberOfSteps.Name = "lblSkipNumberOfSteps"
		Me.lblSkipNumberOfSteps.Size = New System.Drawing.Size(60, 13)
		Me.lblSkipNumberOfSteps.TabIndex = 8
		Me.lblSkipNumberOfSteps.Text = "time step(s)"
		'
		'txtNumberTimeStepToSkip
		'
		Me.txtNumberTimeStepToSkip.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtNumberTimeStepToSkip.Location = New System.Drawing.Point(393, 26)
		Me.txtNumberTimeStepToSkip.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.txtNumberTimeStepToSkip.Name = "txtNumberTimeStepToSkip"
		Me.txtNumberTimeStepToSkip.Size = New System.Drawing.Size(30, 20)
		Me.txtNumberTimeStepToSkip.TabIndex = 7
		'
		'gbDateAndTime
		'
		Me.gbDateAndTime.Controls.Add(Me.TableLayoutPanel2)
		Me.gbDateAndTime.Location = New System.Drawing.Point(4, 110)
		Me.gbDateAndTime.Margin = New System.Windows.Forms.Padding(0)
		Me.gbDateAndTime.Name = "gbDateAndTime"
		Me.gbDateAndTime.Size = New System.Drawing.Size(521, 118)
		Me.gbDateAndTime.TabIndex = 23
		Me.gbDateAndTime.TabStop = False
		Me.gbDateAndTime.Text = "Dates and times (of data to be imported)"
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.ColumnCount = 8
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 98.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 9.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 11.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 94.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 276.0!))
		Me.TableLayoutPanel2.Controls.Add(Me.optSpecifyDateTime, 0, 0)
		Me.TableLayoutPanel2.Controls.Add(Me.optUseTableInHDF, 4, 0)
		Me.TableLayoutPanel2.Controls.Add(Me.txtDateTimeTableName, 5, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.chkDateTimeEndColRow, 4, 3)
		Me.TableLayoutPanel2.Controls.Add(Me.chkDateTimeStartOnColRow, 4, 2)
		Me.TableLayoutPanel2.Controls.Add(Me.lblFrom, 0, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.lblTo, 0, 2)
		Me.TableLayoutPanel2.Controls.Add(Me.txtTimeTo, 2, 2)
		Me.TableLayoutPanel2.Controls.Add(Me.cboInterval, 1, 3)
		Me.TableLayoutPanel2.Controls.Add(Me.lblInterval, 0, 3)
		Me.TableLayoutPanel2.Controls.Add(Me.dtFrom, 1, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.dtTo, 1, 2)
		Me.TableLayoutPanel2.Controls.Add(Me.txtDateTimeStartOnColRow, 7, 2)
		Me.TableLayoutPanel2.Controls.Add(Me.txtDateTimeEndOnColRow, 7, 3)
		Me.TableLayoutPanel2.Controls.Add(Me.cmdUseTableHDF, 6, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.txtTimeFrom, 2, 1)
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(10, 16)
		Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 4
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(459, 99)
		Me.TableLayoutPanel2.TabIndex = 0
		'
		'optSpecifyDateTime
		'
		Me.optSpecifyDateTime.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.optSpecifyDateTime.AutoSize = True
		Me.TableLayoutPanel2.SetColumnSpan(Me.optSpecifyDateTime, 3)
		Me.optSpecifyDateTime.Location = New System.Drawing.Point(3, 5)
		Me.optSpecifyDateTime.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
		Me.optSpecifyDateTime.Name = "optSpecifyDateTime"
		Me.optSpecifyDateTime.Size = New System.Drawing.Size(125, 17)
		Me.optSpecifyDateTime.TabIndex = 0
		Me.optSpecifyDateTime.TabStop = True
		Me.optSpecifyDateTime.Text = "Specify start and end"
		Me.optSpecifyDateTime.UseVisualStyleBackColor = True
		'
		'optUseTableInHDF
		'
		Me.optUseTableInHDF.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.optUseTableInHDF.AutoSize = True
		Me.TableLayoutPanel2.SetColumnSpan(Me.optUseTableInHDF, 3)
		Me.optUseTableInHDF.Location = New System.Drawing.Point(225, 5)
		Me.optUseTableInHDF.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
		Me.optUseTableInHDF.Name = "optUseTableInHDF"
		Me.optUseTableInHDF.Size = New System.Drawing.Size(106, 17)
		Me.optUseTableInHDF.TabIndex = 9
		Me.optUseTableInHDF.TabStop = True
		Me.optUseTableInHDF.Text = "Use table in HDF"
		Me.optUseTableInHDF.UseVisualStyleBackColor = True
		'
		'txtDateTimeTableName
		'
		Me.txtDateTimeTableName.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtDateTimeTableName.Location = New System.Drawing.Point(233, 26)
		Me.txtDateTimeTableName.Margin = New System.Windows.Forms.Padding(0)
		Me.txtDateTimeTableName.Name = "txtDateTimeTableName"
		Me.txtDateTimeTableName.ReadOnly = True
		Me.txtDateTimeTableName.Size = New System.Drawing.Size(90, 20)
		Me.txtDateTimeTableName.TabIndex = 16
		'
		'chkDateTimeEndColRow
		'
		Me.chkDateTimeEndColRow.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.chkDateTimeEndColRow.AutoSize = True
		Me.TableLayoutPanel2.SetColumnSpan(Me.chkDateTimeEndColRow, 3)
		Me.chkDateTimeEndColRow.Location = New System.Drawing.Point(225, 77)
		Me.chkDateTimeEndColRow.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
		Me.chkDateTimeEndColRow.Name = "chkDateTimeEndColRow"
		Me.chkDateTimeEndColRow.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
		Me.chkDateTimeEndColRow.Size = New System.Drawing.Size(119, 20)
		Me.chkDateTimeEndColRow.TabIndex = 11
		Me.chkDateTimeEndColRow.Text = "End on column/row"
		Me.chkDateTimeEndColRow.UseVisualStyleBackColor = True
		'
		'chkDateTimeStartOnColRow
		'
		Me.chkDateTimeStartOnColRow.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.chkDateTimeStartOnColRow.AutoSize = True
		Me.TableLayoutPanel2.SetColumnSpan(Me.chkDateTimeStartOnColRow, 3)
		Me.chkDateTimeStartOnColRow.Location = New System.Drawing.Point(225, 51)
		Me.chkDateTimeStartOnColRow.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
		Me.chkDateTimeStartOnColRow.Name = "chkDateTimeStartOnColRow"
		Me.chkDateTimeStartOnColRow.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
		Me.chkDateTimeStartOnColRow.Size = New System.Drawing.Size(125, 20)
		Me.chkDateTimeStartOnColRow.TabIndex = 10
		Me.chkDateTimeStartOnColRow.Text = "Start on column/row "
		Me.chkDateTimeStartOnColRow.UseVisualStyleBackColor = True
		'
		'lblFrom
		'
		Me.lblFrom.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblFrom.AutoSize = True
		Me.lblFrom.Location = New System.Drawing.Point(3, 28)
		Me.lblFrom.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.lblFrom.Name = "lblFrom"
		Me.lblFrom.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
		Me.lblFrom.Size = New System.Drawing.Size(30, 16)
		Me.lblFrom.TabIndex = 1
		Me.lblFrom.Text = "From"
		'
		'lblTo
		'
		Me.lblTo.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblTo.AutoSize = True
		Me.lblTo.Location = New System.Drawing.Point(3, 52)
		Me.lblTo.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.lblTo.Name = "lblTo"
		Me.lblTo.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
		Me.lblTo.Size = New System.Drawing.Size(20, 16)
		Me.lblTo.TabIndex = 2
		Me.lblTo.Text = "To"
		'
		'txtTimeTo
		'
		Me.txtTimeTo.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtTimeTo.Location = New System.Drawing.Point(146, 51)
		Me.txtTimeTo.MaxLength = 4
		Me.txtTimeTo.Name = "txtTimeTo"
		Me.txtTimeTo.Size = New System.Drawing.Size(64, 20)
		Me.txtTimeTo.TabIndex = 6
		'
		'cboInterval
		'
		Me.cboInterval.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cboInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboInterval.FormattingEnabled = True
		Me.cboInterval.Location = New System.Drawing.Point(45, 75)
		Me.cboInterval.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
		Me.cboInterval.Name = "cboInterval"
		Me.cboInterval.Size = New System.Drawing.Size(83, 21)
		Me.cboInterval.TabIndex = 7
		'
		'lblInterval
		'
		Me.lblInterval.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblInterval.AutoSize = True
		Me.lblInterval.Location = New System.Drawing.Point(3, 79)
		Me.lblInterval.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
		Me.lblInterval.Name = "lblInterval"
		Me.lblInterval.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
		Me.lblInterval.Size = New System.Drawing.Size(42, 16)
		Me.lblInterval.TabIndex = 8
		Me.lblInterval.Text = "Interval"
		'
		'dtFrom
		'
		Me.dtFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtFrom.Location = New System.Drawing.Point(45, 27)
		Me.dtFrom.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
		Me.dtFrom.Name = "dtFrom"
		Me.dtFrom.Size = New System.Drawing.Size(95, 20)
		Me.dtFrom.TabIndex = 20
		'
		'dtTo
		'
		Me.dtTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtTo.Location = New System.Drawing.Point(45, 51)
		Me.dtTo.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
		Me.dtTo.Name = "dtTo"
		Me.dtTo.Size = New System.Drawing.Size(95, 20)
		Me.dtTo.TabIndex = 21
		'
		'txtDateTimeStartOnColRow
		'
		Me.txtDateTimeStartOnColRow.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtDateTimeStartOnColRow.Location = New System.Drawing.Point(354, cGridDefaultRows)
		Me.txtDateTimeStartOnColRow.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.txtDateTimeStartOnColRow.Name = "txtDateTimeStartOnColRow"
		Me.txtDateTimeStartOnColRow.Size = New System.Drawing.Size(58, 20)
		Me.txtDateTimeStartOnColRow.TabIndex = 14
		Me.txtDateTimeStartOnColRow.Text = "0"
		'
		'txtDateTimeEndOnColRow
		'
		Me.txtDateTimeEndOnColRow.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtDateTimeEndOnColRow.Location = New System.Drawing.Point(354, 75)
		Me.txtDateTimeEndOnColRow.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.txtDateTimeEndOnColRow.Name = "txtDateTimeEndOnColRow"
		Me.txtDateTimeEndOnColRow.Size = New System.Drawing.Size(58, 20)
		Me.txtDateTimeEndOnColRow.TabIndex = 15
		Me.txtDateTimeEndOnColRow.Text = "0"
		'
		'cmdUseTableHDF
		'
		Me.cmdUseTableHDF.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.TableLayoutPanel2.SetColumnSpan(Me.cmdUseTableHDF, 2)
		Me.cmdUseTableHDF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdUseTableHDF.Location = New System.Drawing.Point(330, 25)
		Me.cmdUseTableHDF.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.cmdUseTableHDF.Name = "cmdUseTableHDF"
		Me.cmdUseTableHDF.Size = New System.Drawing.Size(47, 22)
		Me.cmdUseTableHDF.TabIndex = 17
		Me.cmdUseTableHDF.Text = "...HDF"
		Me.cmdUseTableHDF.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdUseTableHDF.UseVisualStyleBackColor = True
		'
		'txtTimeFrom
		'
		Me.txtTimeFrom.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtTimeFrom.Location = New System.Drawing.Point(146, 27)
		Me.txtTimeFrom.MaxLength = 4
		Me.txtTimeFrom.Name = "txtTimeFrom"
		Me.txtTimeFrom.Size = New System.Drawing.Size(64, 20)
		Me.txtTimeFrom.TabIndex = 5
		'
		'gbTimeSeriesTables
		'
		Me.gbTimeSeriesTables.Controls.Add(Me.fgTimeSeriesTables)
		Me.gbTimeSeriesTables.Location = New System.Drawing.Point(4, 341)
		Me.gbTimeSeriesTables.Name = "gbTimeSeriesTables"
		Me.gbTimeSeriesTables.Size = New System.Drawing.Size(521, 140)
		Me.gbTimeSeriesTables.TabIndex = 24
		Me.gbTimeSeriesTables.TabStop = False
		Me.gbTimeSeriesTables.Text = "Time series table(s)"
		'
		'fgTimeSeriesTables
		'
		Me.fgTimeSeriesTables.CheckedImage = CType(resources.GetObject("fgTimeSeriesTables.CheckedImage"), System.Drawing.Bitmap)
		Me.fgTimeSeriesTables.ContextMenuStrip = Me.ContextMenuTimeSeriesTable
		Me.fgTimeSeriesTables.EnterKeyMoveTo = FlexCell.MoveToEnum.meMoveDown
		Me.fgTimeSeriesTables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fgTimeSeriesTables.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.fgTimeSeriesTables.Location = New System.Drawing.Point(6, 19)
		Me.fgTimeSeriesTables.Name = "fgTimeSeriesTables"
		Me.fgTimeSeriesTables.Size = New System.Drawing.Size(500, 117)
		Me.fgTimeSeriesTables.TabIndex = 30
		Me.fgTimeSeriesTables.UncheckedImage = CType(resources.GetObject("fgTimeSeriesTables.UncheckedImage"), System.Drawing.Bitmap)
		'
		'ContextMenuTimeSeriesTable
		'
		Me.ContextMenuTimeSeriesTable.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem, Me.InsertRowToolStripMenuItem})
		Me.ContextMenuTimeSeriesTable.Name = "ContextMenuTimeSeriesTable"
		Me.ContextMenuTimeSeriesTable.Size = New System.Drawing.Size(131, 48)
		'
		'DeleteToolStripMenuItem
		'
		Me.DeleteToolStripMenuItem.Image = My.Resources.Resources.Delete_black_32x32
		Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
		Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
		Me.DeleteToolStripMenuItem.Text = "Delete row"
		'
		'InsertRowToolStripMenuItem
		'
		Me.InsertRowToolStripMenuItem.Image = My.Resources.Resources.InsertClause_10553_32
		Me.InsertRowToolStripMenuItem.Name = "InsertRowToolStripMenuItem"
		Me.InsertRowToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
		Me.InsertRowToolStripMenuItem.Text = "Insert row"
		'
		'gbTimeSeriesValues
		'
		Me.gbTimeSeriesValues.Controls.Add(Me.TableLayoutPanel4)
		Me.gbTimeSeriesValues.Location = New System.Drawing.Point(4, 231)
		Me.gbTimeSeriesValues.Name = "gbTimeSeriesValues"
		Me.gbTimeSeriesValues.Size = New System.Drawing.Size(521, 104)
		Me.gbTimeSeriesValues.TabIndex = 25
		Me.gbTimeSeriesValues.TabStop = False
		Me.gbTimeSeriesValues.Text = "Time series values"
		'
		'TableLayoutPanel4
		'
		Me.TableLayoutPanel4.ColumnCount = 3
		Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 111.0!))
		Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 238.0!))
		Me.TableLayoutPanel4.Controls.Add(Me.GroupBox3, 0, 0)
		Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel11, 2, 0)
		Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel12, 0, 1)
		Me.TableLayoutPanel4.Controls.Add(Me.GroupBox4, 1, 0)
		Me.TableLayoutPanel4.Location = New System.Drawing.Point(10, 14)
		Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
		Me.TableLayoutPanel4.RowCount = 2
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
		Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
		Me.TableLayoutPanel4.Size = New System.Drawing.Size(469, 84)
		Me.TableLayoutPanel4.TabIndex = 1
		'
		'GroupBox3
		'
		Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox3.Controls.Add(Me.tlpTSVColsRows)
		Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
		Me.GroupBox3.Margin = New System.Windows.Forms.Padding(0)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
		Me.GroupBox3.Size = New System.Drawing.Size(111, 56)
		Me.GroupBox3.TabIndex = 31
		Me.GroupBox3.TabStop = False
		'
		'tlpTSVColsRows
		'
		Me.tlpTSVColsRows.ColumnCount = 1
		Me.tlpTSVColsRows.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpTSVColsRows.Controls.Add(Me.optTSVColumns, 0, 0)
		Me.tlpTSVColsRows.Controls.Add(Me.optTSVRows, 0, 1)
		Me.tlpTSVColsRows.Location = New System.Drawing.Point(6, 9)
		Me.tlpTSVColsRows.Name = "tlpTSVColsRows"
		Me.tlpTSVColsRows.RowCount = 2
		Me.tlpTSVColsRows.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
		Me.tlpTSVColsRows.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
		Me.tlpTSVColsRows.Size = New System.Drawing.Size(100, 44)
		Me.tlpTSVColsRows.TabIndex = 0
		'
		'optTSVColumns
		'
		Me.optTSVColumns.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.optTSVColumns.AutoSize = True
		Me.optTSVColumns.Location = New System.Drawing.Point(3, 2)
		Me.optTSVColumns.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.optTSVColumns.Name = "optTSVColumns"
		Me.optTSVColumns.Size = New System.Drawing.Size(65, 17)
		Me.optTSVColumns.TabIndex = 0
		Me.optTSVColumns.TabStop = True
		Me.optTSVColumns.Text = "Columns"
		Me.optTSVColumns.UseVisualStyleBackColor = True
		'
		'optTSVRows
		'
		Me.optTSVRows.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.optTSVRows.AutoSize = True
		Me.optTSVRows.Location = New System.Drawing.Point(3, 24)
		Me.optTSVRows.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.optTSVRows.Name = "optTSVRows"
		Me.optTSVRows.Size = New System.Drawing.Size(52, 17)
		Me.optTSVRows.TabIndex = 1
		Me.optTSVRows.TabStop = True
		Me.optTSVRows.Text = "Rows"
		Me.optTSVRows.UseVisualStyleBackColor = True
		'
		'TableLayoutPanel11
		'
		Me.TableLayoutPanel11.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.TableLayoutPanel11.ColumnCount = 2
		Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
		Me.TableLayoutPanel11.Controls.Add(Me.cboUseDaily, 1, 0)
		Me.TableLayoutPanel11.Controls.Add(Me.lblUseDaily, 0, 0)
		Me.TableLayoutPanel11.Location = New System.Drawing.Point(234, 4)
		Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
		Me.TableLayoutPanel11.RowCount = 2
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
		Me.TableLayoutPanel11.Size = New System.Drawing.Size(126, 49)
		Me.TableLayoutPanel11.TabIndex = 5
		'
		'cboUseDaily
		'
		Me.cboUseDaily.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.cboUseDaily.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboUseDaily.FormattingEnabled = True
		Me.cboUseDaily.Location = New System.Drawing.Point(57, 1)
		Me.cboUseDaily.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.cboUseDaily.Name = "cboUseDaily"
		Me.cboUseDaily.Size = New System.Drawing.Size(66, 21)
		Me.cboUseDaily.TabIndex = 4
		'
		'lblUseDaily
		'
		Me.lblUseDaily.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.lblUseDaily.AutoSize = True
		Me.lblUseDaily.Location = New System.Drawing.Point(4, 5)
		Me.lblUseDaily.Margin = New System.Windows.Forms.Padding(0)
		Me.lblUseDaily.Name = "lblUseDaily"
		Me.lblUseDaily.Size = New System.Drawing.Size(cGridDefaultRows, 13)
		Me.lblUseDaily.TabIndex = 3
		Me.lblUseDaily.Text = "Use daily"
		Me.lblUseDaily.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'TableLayoutPanel12
		'
		Me.TableLayoutPanel12.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.TableLayoutPanel12.ColumnCount = 3
		Me.TableLayoutPanel4.SetColumnSpan(Me.TableLayoutPanel12, 3)
		Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 147.0!))
		Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 136.0!))
		Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
		Me.TableLayoutPanel12.Controls.Add(Me.chkTSVMissingValueScreening, 0, 0)
		Me.TableLayoutPanel12.Controls.Add(Me.txtMissingValueList, 1, 0)
		Me.TableLayoutPanel12.Controls.Add(Me.cmdMissingValueManager, 2, 0)
		Me.TableLayoutPanel12.Location = New System.Drawing.Point(5, 61)
		Me.TableLayoutPanel12.Margin = New System.Windows.Forms.Padding(5, 3, 3, 0)
		Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
		Me.TableLayoutPanel12.RowCount = 1
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
		Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
		Me.TableLayoutPanel12.Size = New System.Drawing.Size(355, 22)
		Me.TableLayoutPanel12.TabIndex = 6
		'
		'chkTSVMissingValueScreening
		'
		Me.chkTSVMissingValueScreening.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.chkTSVMissingValueScreening.AutoSize = True
		Me.chkTSVMissingValueScreening.Location = New System.Drawing.Point(3, 2)
		Me.chkTSVMissingValueScreening.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.chkTSVMissingValueScreening.Name = "chkTSVMissingValueScreening"
		Me.chkTSVMissingValueScreening.Size = New System.Drawing.Size(139, 17)
		Me.chkTSVMissingValueScreening.TabIndex = 1
		Me.chkTSVMissingValueScreening.Text = "Missing value screening"
		Me.chkTSVMissingValueScreening.UseVisualStyleBackColor = True
		'
		'txtMissingValueList
		'
		Me.txtMissingValueList.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.txtMissingValueList.Location = New System.Drawing.Point(150, 1)
		Me.txtMissingValueList.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.txtMissingValueList.Name = "txtMissingValueList"
		Me.txtMissingValueList.ReadOnly = True
		Me.txtMissingValueList.Size = New System.Drawing.Size(131, 20)
		Me.txtMissingValueList.TabIndex = 7
		'
		'cmdMissingValueManager
		'
		Me.cmdMissingValueManager.Anchor = System.Windows.Forms.AnchorStyles.Right
		Me.cmdMissingValueManager.Location = New System.Drawing.Point(286, 0)
		Me.cmdMissingValueManager.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.cmdMissingValueManager.Name = "cmdMissingValueManager"
		Me.cmdMissingValueManager.Size = New System.Drawing.Size(66, 21)
		Me.cmdMissingValueManager.TabIndex = 8
		Me.cmdMissingValueManager.Text = "Values"
		Me.cmdMissingValueManager.UseVisualStyleBackColor = True
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.Add(Me.tlpTSVInstPer)
		Me.GroupBox4.Location = New System.Drawing.Point(111, 0)
		Me.GroupBox4.Margin = New System.Windows.Forms.Padding(0)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Padding = New System.Windows.Forms.Padding(0)
		Me.GroupBox4.Size = New System.Drawing.Size(117, 56)
		Me.GroupBox4.TabIndex = 32
		Me.GroupBox4.TabStop = False
		'
		'tlpTSVInstPer
		'
		Me.tlpTSVInstPer.ColumnCount = 1
		Me.tlpTSVInstPer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.tlpTSVInstPer.Controls.Add(Me.optTSVInstantaneous, 0, 0)
		Me.tlpTSVInstPer.Controls.Add(Me.optTSVPeriodAverage, 0, 1)
		Me.tlpTSVInstPer.Location = New System.Drawing.Point(6, 8)
		Me.tlpTSVInstPer.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.tlpTSVInstPer.Name = "tlpTSVInstPer"
		Me.tlpTSVInstPer.RowCount = 2
		Me.tlpTSVInstPer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
		Me.tlpTSVInstPer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
		Me.tlpTSVInstPer.Size = New System.Drawing.Size(105, 44)
		Me.tlpTSVInstPer.TabIndex = 2
		'
		'optTSVInstantaneous
		'
		Me.optTSVInstantaneous.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.optTSVInstantaneous.AutoSize = True
		Me.optTSVInstantaneous.Location = New System.Drawing.Point(3, 2)
		Me.optTSVInstantaneous.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.optTSVInstantaneous.Name = "optTSVInstantaneous"
		Me.optTSVInstantaneous.Size = New System.Drawing.Size(92, 17)
		Me.optTSVInstantaneous.TabIndex = 0
		Me.optTSVInstantaneous.TabStop = True
		Me.optTSVInstantaneous.Text = "Instantaneous"
		Me.optTSVInstantaneous.UseVisualStyleBackColor = True
		'
		'optTSVPeriodAverage
		'
		Me.optTSVPeriodAverage.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.optTSVPeriodAverage.AutoSize = True
		Me.optTSVPeriodAverage.Location = New System.Drawing.Point(3, 24)
		Me.optTSVPeriodAverage.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.optTSVPeriodAverage.Name = "optTSVPeriodAverage"
		Me.optTSVPeriodAverage.Size = New System.Drawing.Size(97, 17)
		Me.optTSVPeriodAverage.TabIndex = 1
		Me.optTSVPeriodAverage.TabStop = True
		Me.optTSVPeriodAverage.Text = "Period average"
		Me.optTSVPeriodAverage.UseVisualStyleBackColor = True
		'
		'gbFlowRegimeNaming
		'
		Me.gbFlowRegimeNaming.Controls.Add(Me.TableLayoutPanel5)
		Me.gbFlowRegimeNaming.Location = New System.Drawing.Point(4, 485)
		Me.gbFlowRegimeNaming.Name = "gbFlowRegimeNaming"
		Me.gbFlowRegimeNaming.Size = New System.Drawing.Size(522, 68)
		Me.gbFlowRegimeNaming.TabIndex = 26
		Me.gbFlowRegimeNaming.TabStop = False
		Me.gbFlowRegimeNaming.Text = "HDF output file"
		'
		'TableLayoutPanel5
		'
		Me.TableLayoutPanel5.ColumnCount = 5
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 109.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 104.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 189.0!))
		Me.TableLayoutPanel5.Controls.Add(Me.cmdOutputFolder, 4, 1)
		Me.TableLayoutPanel5.Controls.Add(Me.lblHDFOutputFileName, 0, 0)
		Me.TableLayoutPanel5.Controls.Add(Me.lblDestinationFolder, 0, 1)
		Me.TableLayoutPanel5.Controls.Add(Me.txtOutputFileName, 1, 0)
		Me.TableLayoutPanel5.Controls.Add(Me.txtOutputFolder, 1, 1)
		Me.TableLayoutPanel5.Location = New System.Drawing.Point(10, 16)
		Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
		Me.TableLayoutPanel5.RowCount = 2
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
		Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
		Me.TableLayoutPanel5.Size = New System.Drawing.Size(441, 43)
		Me.TableLayoutPanel5.TabIndex = 1
		'
		'cmdOutputFolder
		'
		Me.cmdOutputFolder.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cmdOutputFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOutputFolder.Location = New System.Drawing.Point(318, 21)
		Me.cmdOutputFolder.Margin = New System.Windows.Forms.Padding(0)
		Me.cmdOutputFolder.Name = "cmdOutputFolder"
		Me.cmdOutputFolder.Size = New System.Drawing.Size(31, 22)
		Me.cmdOutputFolder.TabIndex = 7
		Me.cmdOutputFolder.Text = "..."
		Me.cmdOutputFolder.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdOutputFolder.UseVisualStyleBackColor = True
		'
		'lblHDFOutputFileName
		'
		Me.lblHDFOutputFileName.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblHDFOutputFileName.AutoSize = True
		Me.lblHDFOutputFileName.Location = New System.Drawing.Point(3, 4)
		Me.lblHDFOutputFileName.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.lblHDFOutputFileName.Name = "lblHDFOutputFileName"
		Me.lblHDFOutputFileName.Size = New System.Drawing.Size(35, 13)
		Me.lblHDFOutputFileName.TabIndex = 0
		Me.lblHDFOutputFileName.Text = "Name"
		'
		'lblDestinationFolder
		'
		Me.lblDestinationFolder.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblDestinationFolder.AutoSize = True
		Me.lblDestinationFolder.Location = New System.Drawing.Point(3, 25)
		Me.lblDestinationFolder.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.lblDestinationFolder.Name = "lblDestinationFolder"
		Me.lblDestinationFolder.Size = New System.Drawing.Size(95, 13)
		Me.lblDestinationFolder.TabIndex = 1
		Me.lblDestinationFolder.Text = "Destination (folder)"
		'
		'txtOutputFileName
		'
		Me.txtOutputFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TableLayoutPanel5.SetColumnSpan(Me.txtOutputFileName, 3)
		Me.txtOutputFileName.Location = New System.Drawing.Point(109, 0)
		Me.txtOutputFileName.Margin = New System.Windows.Forms.Padding(0)
		Me.txtOutputFileName.Name = "txtOutputFileName"
		Me.txtOutputFileName.Size = New System.Drawing.Size(209, 20)
		Me.txtOutputFileName.TabIndex = 5
		'
		'txtOutputFolder
		'
		Me.txtOutputFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TableLayoutPanel5.SetColumnSpan(Me.txtOutputFolder, 3)
		Me.txtOutputFolder.Location = New System.Drawing.Point(109, 22)
		Me.txtOutputFolder.Margin = New System.Windows.Forms.Padding(0)
		Me.txtOutputFolder.Name = "txtOutputFolder"
		Me.txtOutputFolder.ReadOnly = True
		Me.txtOutputFolder.Size = New System.Drawing.Size(209, 20)
		Me.txtOutputFolder.TabIndex = 6
		'
		'TableLayoutPanel13
		'
		Me.TableLayoutPanel13.CausesValidation = False
		Me.TableLayoutPanel13.ColumnCount = 3
		Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
		Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
		Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
		Me.TableLayoutPanel13.Controls.Add(Me.cmdCancel, 0, 0)
		Me.TableLayoutPanel13.Controls.Add(Me.cmdApply, 0, 0)
		Me.TableLayoutPanel13.Controls.Add(Me.cmdOK, 0, 0)
		Me.TableLayoutPanel13.Location = New System.Drawing.Point(268, 559)
		Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
		Me.TableLayoutPanel13.RowCount = 1
		Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel13.Size = New System.Drawing.Size(258, 33)
		Me.TableLayoutPanel13.TabIndex = 27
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
		'TableLayoutPanel7
		'
		Me.TableLayoutPanel7.ColumnCount = 3
		Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.23077!))
		Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.76923!))
		Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 337.0!))
		Me.TableLayoutPanel7.Location = New System.Drawing.Point(10, 14)
		Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
		Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
		Me.TableLayoutPanel7.RowCount = 1
		Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
		Me.TableLayoutPanel7.Size = New System.Drawing.Size(441, 22)
		Me.TableLayoutPanel7.TabIndex = 17
		'
		'frmHDF5ProcessData
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(530, 596)
		Me.Controls.Add(Me.TableLayoutPanel13)
		Me.Controls.Add(Me.gbFlowRegimeNaming)
		Me.Controls.Add(Me.gbTimeSeriesValues)
		Me.Controls.Add(Me.gbTimeSeriesTables)
		Me.Controls.Add(Me.gbDateAndTime)
		Me.Controls.Add(Me.gbFlowRegimeFiles)
		Me.Controls.Add(Me.GroupBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmHDF5ProcessData"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Preprocess Data from HDF"
		Me.GroupBox1.ResumeLayout(False)
		Me.gbFlowRegimeFiles.ResumeLayout(False)
		Me.TableLayoutPanel9.ResumeLayout(False)
		Me.TableLayoutPanel9.PerformLayout()
		Me.gbDateAndTime.ResumeLayout(False)
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.TableLayoutPanel2.PerformLayout()
		Me.gbTimeSeriesTables.ResumeLayout(False)
		Me.ContextMenuTimeSeriesTable.ResumeLayout(False)
		Me.gbTimeSeriesValues.ResumeLayout(False)
		Me.TableLayoutPanel4.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.tlpTSVColsRows.ResumeLayout(False)
		Me.tlpTSVColsRows.PerformLayout()
		Me.TableLayoutPanel11.ResumeLayout(False)
		Me.TableLayoutPanel11.PerformLayout()
		Me.TableLayoutPanel12.ResumeLayout(False)
		Me.TableLayoutPanel12.PerformLayout()
		Me.GroupBox4.ResumeLayout(False)
		Me.tlpTSVInstPer.ResumeLayout(False)
		Me.tlpTSVInstPer.PerformLayout()
		Me.gbFlowRegimeNaming.ResumeLayout(False)
		Me.TableLayoutPanel5.ResumeLayout(False)
		Me.TableLayoutPanel5.PerformLayout()
		Me.TableLayoutPanel13.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
