Partial Class frmHDF5ImportRegime
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHDF5ImportRegime))
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.gbFlowRegimesInput = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboFirstLast = New System.Windows.Forms.ComboBox()
        Me.chkTimeLinkMultHDFFiles = New System.Windows.Forms.CheckBox()
        Me.chkTransitions = New System.Windows.Forms.CheckBox()
        Me.cmdHDFbrowse = New System.Windows.Forms.Button()
        Me.txtFlowRegimeInputFileName = New System.Windows.Forms.TextBox()
        Me.cmdHDFFileManager = New System.Windows.Forms.Button()
        Me.lblSkipNumberOfSteps = New System.Windows.Forms.Label()
        Me.txtNumberTimeStepToSkip = New System.Windows.Forms.TextBox()
        Me.gbDateAndTime = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.optSpecifyDateTime = New System.Windows.Forms.RadioButton()
        Me.optUseTableInHDF = New System.Windows.Forms.RadioButton()
        Me.txtDateTimeTableName = New System.Windows.Forms.TextBox()
        Me.chkDateTimeEndColRow = New System.Windows.Forms.CheckBox()
        Me.chkDateTimeStartOnColRow = New System.Windows.Forms.CheckBox()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.txtTimeTo = New System.Windows.Forms.TextBox()
        Me.cboInterval = New System.Windows.Forms.ComboBox()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.dtFrom = New System.Windows.Forms.DateTimePicker()
        Me.dtTo = New System.Windows.Forms.DateTimePicker()
        Me.txtDateTimeStartOnColRow = New System.Windows.Forms.TextBox()
        Me.txtDateTimeEndOnColRow = New System.Windows.Forms.TextBox()
        Me.cmdUseTableHDF = New System.Windows.Forms.Button()
        Me.txtTimeFrom = New System.Windows.Forms.TextBox()
        Me.gbTimeSeriesTables = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpTable1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtUnitsTable1 = New System.Windows.Forms.TextBox()
        Me.txtDataTypeTable1 = New System.Windows.Forms.TextBox()
        Me.lblTable1 = New System.Windows.Forms.Label()
        Me.lblData1 = New System.Windows.Forms.Label()
        Me.txtTimeSeriesTableName1 = New System.Windows.Forms.TextBox()
        Me.cmdHDF_TSTable_1 = New System.Windows.Forms.Button()
        Me.tlpTable2 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtDataTypeTable2 = New System.Windows.Forms.TextBox()
        Me.lblTable2 = New System.Windows.Forms.Label()
        Me.lblData2 = New System.Windows.Forms.Label()
        Me.cmdHDF_TSTable_2 = New System.Windows.Forms.Button()
        Me.txtUnitsTable2 = New System.Windows.Forms.TextBox()
        Me.txtTimeSeriesTableName2 = New System.Windows.Forms.TextBox()
        Me.cboTimeSeriesTables = New System.Windows.Forms.ComboBox()
        Me.gbTimeSeriesValues = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.tlpUsAllSelection = New System.Windows.Forms.TableLayoutPanel()
        Me.optTSVSelection = New System.Windows.Forms.RadioButton()
        Me.optTSVUseAll = New System.Windows.Forms.RadioButton()
        Me.lblNumberUseAll = New System.Windows.Forms.Label()
        Me.cmdPicker = New System.Windows.Forms.Button()
        Me.lblNumberSelectionPicker = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.tlpTSVInstPer = New System.Windows.Forms.TableLayoutPanel()
        Me.optTSVInstantaneous = New System.Windows.Forms.RadioButton()
        Me.optTSVPeriodAverage = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tlpTSVColsRows = New System.Windows.Forms.TableLayoutPanel()
        Me.optTSVColumns = New System.Windows.Forms.RadioButton()
        Me.optTSVRows = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboUseDaily = New System.Windows.Forms.ComboBox()
        Me.lblUseDaily = New System.Windows.Forms.Label()
        Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkTSVStartOn = New System.Windows.Forms.CheckBox()
        Me.chkTSVMissingValueScreening = New System.Windows.Forms.CheckBox()
        Me.txtMissingValueList = New System.Windows.Forms.TextBox()
        Me.cmdMissingValueManager = New System.Windows.Forms.Button()
        Me.txtTSVStartOn = New System.Windows.Forms.TextBox()
        Me.gbFlowRegimeNaming = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblIdentifier = New System.Windows.Forms.Label()
        Me.lblPrefix = New System.Windows.Forms.Label()
        Me.txtFlowRegimeNamingIdentifier = New System.Windows.Forms.TextBox()
        Me.txtFlowRegimeNamingPrefix = New System.Windows.Forms.TextBox()
        Me.optFlowRegimeNamingHDFLabel = New System.Windows.Forms.RadioButton()
        Me.lblSuffix = New System.Windows.Forms.Label()
        Me.txtFlowRegimeNamingInteger = New System.Windows.Forms.TextBox()
        Me.optFlowRegimeNamingHDFInteger = New System.Windows.Forms.RadioButton()
        Me.chkLimitArrays = New System.Windows.Forms.CheckBox()
        Me.cmdPickerLimitArrays = New System.Windows.Forms.Button()
        Me.lblLimitArraysCount = New System.Windows.Forms.Label()
        Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.gbActivateAddedFlowRegimes = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkMakeActive = New System.Windows.Forms.CheckBox()
        Me.gbAssociateWithGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.cboExistingGroupsAndNew = New System.Windows.Forms.ComboBox()
        Me.txtGroupName = New System.Windows.Forms.TextBox()
        Me.chkAssociateWithGroup = New System.Windows.Forms.CheckBox()
        Me.gbSetPeriodOfRecord = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblEnding = New System.Windows.Forms.Label()
        Me.dtStart = New System.Windows.Forms.DateTimePicker()
        Me.dtEnd = New System.Windows.Forms.DateTimePicker()
        Me.lblStarting = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.gbFlowRegimesInput.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.gbDateAndTime.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.gbTimeSeriesTables.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.tlpTable1.SuspendLayout()
        Me.tlpTable2.SuspendLayout()
        Me.gbTimeSeriesValues.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.tlpUsAllSelection.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tlpTSVInstPer.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tlpTSVColsRows.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.TableLayoutPanel12.SuspendLayout()
        Me.gbFlowRegimeNaming.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel13.SuspendLayout()
        Me.gbActivateAddedFlowRegimes.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.gbAssociateWithGroup.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.gbSetPeriodOfRecord.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.SuspendLayout()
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
        Me.GroupBox1.Controls.Add(Me.lblDescription)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(482, 38)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(4, 8)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(475, 27)
        Me.lblDescription.TabIndex = 10
        Me.lblDescription.Text = "This feature automates creation of flow regimes.  It works only with time series " &
    "data archived in HDF.  Please use with caution.  It can involve large datasets th" &
    "at are time consuming to compute."
        '
        'gbFlowRegimesInput
        '
        Me.gbFlowRegimesInput.Controls.Add(Me.TableLayoutPanel9)
        Me.gbFlowRegimesInput.Location = New System.Drawing.Point(4, 39)
        Me.gbFlowRegimesInput.Name = "gbFlowRegimesInput"
        Me.gbFlowRegimesInput.Size = New System.Drawing.Size(482, 71)
        Me.gbFlowRegimesInput.TabIndex = 22
        Me.gbFlowRegimesInput.TabStop = False
        Me.gbFlowRegimesInput.Text = "Flow regimes input file(s)"
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 8
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 157.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 78.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.cboFirstLast, 3, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.chkTimeLinkMultHDFFiles, 2, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.chkTransitions, 2, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.cmdHDFbrowse, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.txtFlowRegimeInputFileName, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.cmdHDFFileManager, 5, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.lblSkipNumberOfSteps, 6, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.txtNumberTimeStepToSkip, 4, 1)
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(6, 16)
        Me.TableLayoutPanel9.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 2
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(470, 49)
        Me.TableLayoutPanel9.TabIndex = 1
        '
        'cboFirstLast
        '
        Me.cboFirstLast.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboFirstLast.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFirstLast.FormattingEnabled = True
        Me.cboFirstLast.Location = New System.Drawing.Point(336, 26)
        Me.cboFirstLast.Margin = New System.Windows.Forms.Padding(0)
        Me.cboFirstLast.Name = "cboFirstLast"
        Me.cboFirstLast.Size = New System.Drawing.Size(42, 21)
        Me.cboFirstLast.TabIndex = 6
        '
        'chkTimeLinkMultHDFFiles
        '
        Me.chkTimeLinkMultHDFFiles.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkTimeLinkMultHDFFiles.AutoSize = True
        Me.TableLayoutPanel9.SetColumnSpan(Me.chkTimeLinkMultHDFFiles, 3)
        Me.chkTimeLinkMultHDFFiles.Location = New System.Drawing.Point(229, 5)
        Me.chkTimeLinkMultHDFFiles.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.chkTimeLinkMultHDFFiles.Name = "chkTimeLinkMultHDFFiles"
        Me.chkTimeLinkMultHDFFiles.Size = New System.Drawing.Size(152, 17)
        Me.chkTimeLinkMultHDFFiles.TabIndex = 0
        Me.chkTimeLinkMultHDFFiles.Text = "Time link multiple HDF files"
        Me.chkTimeLinkMultHDFFiles.UseVisualStyleBackColor = True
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
        Me.TableLayoutPanel9.SetColumnSpan(Me.cmdHDFFileManager, 2)
        Me.cmdHDFFileManager.Image = My.Resources.Resources.Expand_large
        Me.cmdHDFFileManager.Location = New System.Drawing.Point(388, 1)
        Me.cmdHDFFileManager.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdHDFFileManager.Name = "cmdHDFFileManager"
        Me.cmdHDFFileManager.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.cmdHDFFileManager.Size = New System.Drawing.Size(28, 21)
        Me.cmdHDFFileManager.TabIndex = 3
        Me.cmdHDFFileManager.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdHDFFileManager.UseVisualStyleBackColor = True
        '
        'lblSkipNumberOfSteps
        '
        Me.lblSkipNumberOfSteps.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSkipNumberOfSteps.AutoSize = True
        Me.lblSkipNumberOfSteps.Location = New System.Drawing.Point(415, 31)
        Me.lblSkipNumberOfSteps.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblSkipNumberOfSteps.Name = "lblSkipNumberOfSteps"
        Me.lblSkipNumberOfSteps.Size = New System.Drawing.Size(54, 13)
        Me.lblSkipNumberOfSteps.TabIndex = 8
        Me.lblSkipNumberOfSteps.Text = "time steps"
        '
        'txtNumberTimeStepToSkip
        '
        Me.txtNumberTimeStepToSkip.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanel9.SetColumnSpan(Me.txtNumberTimeStepToSkip, 2)
        Me.txtNumberTimeStepToSkip.Location = New System.Drawing.Point(383, 26)
        Me.txtNumberTimeStepToSkip.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtNumberTimeStepToSkip.Name = "txtNumberTimeStepToSkip"
        Me.txtNumberTimeStepToSkip.Size = New System.Drawing.Size(27, 20)
        Me.txtNumberTimeStepToSkip.TabIndex = 7
        '
        'gbDateAndTime
        '
        Me.gbDateAndTime.Controls.Add(Me.TableLayoutPanel2)
        Me.gbDateAndTime.Location = New System.Drawing.Point(4, 110)
        Me.gbDateAndTime.Margin = New System.Windows.Forms.Padding(0)
        Me.gbDateAndTime.Name = "gbDateAndTime"
        Me.gbDateAndTime.Size = New System.Drawing.Size(482, 118)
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
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 277.0!))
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
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(459, 93)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'optSpecifyDateTime
        '
        Me.optSpecifyDateTime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optSpecifyDateTime.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.optSpecifyDateTime, 3)
        Me.optSpecifyDateTime.Location = New System.Drawing.Point(3, 1)
        Me.optSpecifyDateTime.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.optSpecifyDateTime.Name = "optSpecifyDateTime"
        Me.optSpecifyDateTime.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.optSpecifyDateTime.Size = New System.Drawing.Size(128, 20)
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
        Me.optUseTableInHDF.Location = New System.Drawing.Point(222, 1)
        Me.optUseTableInHDF.Margin = New System.Windows.Forms.Padding(0)
        Me.optUseTableInHDF.Name = "optUseTableInHDF"
        Me.optUseTableInHDF.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.optUseTableInHDF.Size = New System.Drawing.Size(109, 20)
        Me.optUseTableInHDF.TabIndex = 9
        Me.optUseTableInHDF.TabStop = True
        Me.optUseTableInHDF.Text = "Use table in HDF"
        Me.optUseTableInHDF.UseVisualStyleBackColor = True
        '
        'txtDateTimeTableName
        '
        Me.txtDateTimeTableName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtDateTimeTableName.Location = New System.Drawing.Point(233, 23)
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
        Me.chkDateTimeEndColRow.Location = New System.Drawing.Point(222, 69)
        Me.chkDateTimeEndColRow.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.chkDateTimeEndColRow.Name = "chkDateTimeEndColRow"
        Me.chkDateTimeEndColRow.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.chkDateTimeEndColRow.Size = New System.Drawing.Size(122, 20)
        Me.chkDateTimeEndColRow.TabIndex = 11
        Me.chkDateTimeEndColRow.Text = "End on column/row"
        Me.chkDateTimeEndColRow.UseVisualStyleBackColor = True
        '
        'chkDateTimeStartOnColRow
        '
        Me.chkDateTimeStartOnColRow.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkDateTimeStartOnColRow.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.chkDateTimeStartOnColRow, 3)
        Me.chkDateTimeStartOnColRow.Location = New System.Drawing.Point(222, 45)
        Me.chkDateTimeStartOnColRow.Margin = New System.Windows.Forms.Padding(0)
        Me.chkDateTimeStartOnColRow.Name = "chkDateTimeStartOnColRow"
        Me.chkDateTimeStartOnColRow.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.chkDateTimeStartOnColRow.Size = New System.Drawing.Size(128, 20)
        Me.chkDateTimeStartOnColRow.TabIndex = 10
        Me.chkDateTimeStartOnColRow.Text = "Start on column/row "
        Me.chkDateTimeStartOnColRow.UseVisualStyleBackColor = True
        '
        'lblFrom
        '
        Me.lblFrom.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(3, 25)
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
        Me.lblTo.Location = New System.Drawing.Point(3, 47)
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
        Me.txtTimeTo.Location = New System.Drawing.Point(146, 47)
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
        Me.cboInterval.Location = New System.Drawing.Point(45, 69)
        Me.cboInterval.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.cboInterval.Name = "cboInterval"
        Me.cboInterval.Size = New System.Drawing.Size(83, 21)
        Me.cboInterval.TabIndex = 7
        '
        'lblInterval
        '
        Me.lblInterval.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Location = New System.Drawing.Point(3, 74)
        Me.lblInterval.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblInterval.Size = New System.Drawing.Size(42, 14)
        Me.lblInterval.TabIndex = 8
        Me.lblInterval.Text = "Interval"
        '
        'dtFrom
        '
        Me.dtFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFrom.Location = New System.Drawing.Point(45, 25)
        Me.dtFrom.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.dtFrom.Name = "dtFrom"
        Me.dtFrom.Size = New System.Drawing.Size(95, 20)
        Me.dtFrom.TabIndex = 20
        '
        'dtTo
        '
        Me.dtTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtTo.Location = New System.Drawing.Point(45, 47)
        Me.dtTo.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.dtTo.Name = "dtTo"
        Me.dtTo.Size = New System.Drawing.Size(95, 20)
        Me.dtTo.TabIndex = 21
        '
        'txtDateTimeStartOnColRow
        '
        Me.txtDateTimeStartOnColRow.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtDateTimeStartOnColRow.Location = New System.Drawing.Point(353, 45)
        Me.txtDateTimeStartOnColRow.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtDateTimeStartOnColRow.Name = "txtDateTimeStartOnColRow"
        Me.txtDateTimeStartOnColRow.Size = New System.Drawing.Size(58, 20)
        Me.txtDateTimeStartOnColRow.TabIndex = 14
        Me.txtDateTimeStartOnColRow.Text = "0"
        '
        'txtDateTimeEndOnColRow
        '
        Me.txtDateTimeEndOnColRow.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtDateTimeEndOnColRow.Location = New System.Drawing.Point(353, 69)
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
        Me.cmdUseTableHDF.Location = New System.Drawing.Point(330, 22)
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
        Me.txtTimeFrom.Location = New System.Drawing.Point(146, 25)
        Me.txtTimeFrom.MaxLength = 4
        Me.txtTimeFrom.Name = "txtTimeFrom"
        Me.txtTimeFrom.Size = New System.Drawing.Size(64, 20)
        Me.txtTimeFrom.TabIndex = 5
        '
        'gbTimeSeriesTables
        '
        Me.gbTimeSeriesTables.Controls.Add(Me.TableLayoutPanel3)
        Me.gbTimeSeriesTables.Location = New System.Drawing.Point(4, 227)
        Me.gbTimeSeriesTables.Name = "gbTimeSeriesTables"
        Me.gbTimeSeriesTables.Size = New System.Drawing.Size(482, 98)
        Me.gbTimeSeriesTables.TabIndex = 24
        Me.gbTimeSeriesTables.TabStop = False
        Me.gbTimeSeriesTables.Text = "Time series table(s)"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.36601!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 51.63399!))
        Me.TableLayoutPanel3.Controls.Add(Me.tlpTable1, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.tlpTable2, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.cboTimeSeriesTables, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(10, 16)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(459, 75)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'tlpTable1
        '
        Me.tlpTable1.ColumnCount = 3
        Me.tlpTable1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 56.0!))
        Me.tlpTable1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.tlpTable1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.tlpTable1.Controls.Add(Me.txtUnitsTable1, 2, 1)
        Me.tlpTable1.Controls.Add(Me.txtDataTypeTable1, 1, 1)
        Me.tlpTable1.Controls.Add(Me.lblTable1, 0, 0)
        Me.tlpTable1.Controls.Add(Me.lblData1, 0, 1)
        Me.tlpTable1.Controls.Add(Me.txtTimeSeriesTableName1, 1, 0)
        Me.tlpTable1.Controls.Add(Me.cmdHDF_TSTable_1, 2, 0)
        Me.tlpTable1.Location = New System.Drawing.Point(0, 29)
        Me.tlpTable1.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpTable1.Name = "tlpTable1"
        Me.tlpTable1.RowCount = 2
        Me.tlpTable1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpTable1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpTable1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpTable1.Size = New System.Drawing.Size(207, 46)
        Me.tlpTable1.TabIndex = 3
        '
        'txtUnitsTable1
        '
        Me.txtUnitsTable1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtUnitsTable1.Location = New System.Drawing.Point(152, 24)
        Me.txtUnitsTable1.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.txtUnitsTable1.Name = "txtUnitsTable1"
        Me.txtUnitsTable1.Size = New System.Drawing.Size(31, 20)
        Me.txtUnitsTable1.TabIndex = 5
        '
        'txtDataTypeTable1
        '
        Me.txtDataTypeTable1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtDataTypeTable1.Location = New System.Drawing.Point(56, 24)
        Me.txtDataTypeTable1.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtDataTypeTable1.Name = "txtDataTypeTable1"
        Me.txtDataTypeTable1.Size = New System.Drawing.Size(89, 20)
        Me.txtDataTypeTable1.TabIndex = 4
        '
        'lblTable1
        '
        Me.lblTable1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTable1.AutoSize = True
        Me.lblTable1.Location = New System.Drawing.Point(3, 3)
        Me.lblTable1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblTable1.Name = "lblTable1"
        Me.lblTable1.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblTable1.Size = New System.Drawing.Size(51, 16)
        Me.lblTable1.TabIndex = 0
        Me.lblTable1.Text = "1st Table"
        '
        'lblData1
        '
        Me.lblData1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblData1.AutoSize = True
        Me.lblData1.Location = New System.Drawing.Point(3, 26)
        Me.lblData1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblData1.Name = "lblData1"
        Me.lblData1.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblData1.Size = New System.Drawing.Size(30, 16)
        Me.lblData1.TabIndex = 1
        Me.lblData1.Text = "Data"
        '
        'txtTimeSeriesTableName1
        '
        Me.txtTimeSeriesTableName1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtTimeSeriesTableName1.Location = New System.Drawing.Point(56, 1)
        Me.txtTimeSeriesTableName1.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtTimeSeriesTableName1.Name = "txtTimeSeriesTableName1"
        Me.txtTimeSeriesTableName1.ReadOnly = True
        Me.txtTimeSeriesTableName1.Size = New System.Drawing.Size(89, 20)
        Me.txtTimeSeriesTableName1.TabIndex = 2
        '
        'cmdHDF_TSTable_1
        '
        Me.cmdHDF_TSTable_1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdHDF_TSTable_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHDF_TSTable_1.Location = New System.Drawing.Point(151, 0)
        Me.cmdHDF_TSTable_1.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdHDF_TSTable_1.Name = "cmdHDF_TSTable_1"
        Me.cmdHDF_TSTable_1.Size = New System.Drawing.Size(47, 21)
        Me.cmdHDF_TSTable_1.TabIndex = 6
        Me.cmdHDF_TSTable_1.Text = "...HDF"
        Me.cmdHDF_TSTable_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdHDF_TSTable_1.UseVisualStyleBackColor = True
        '
        'tlpTable2
        '
        Me.tlpTable2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tlpTable2.ColumnCount = 3
        Me.tlpTable2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
        Me.tlpTable2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 93.0!))
        Me.tlpTable2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.tlpTable2.Controls.Add(Me.txtDataTypeTable2, 1, 1)
        Me.tlpTable2.Controls.Add(Me.lblTable2, 0, 0)
        Me.tlpTable2.Controls.Add(Me.lblData2, 0, 1)
        Me.tlpTable2.Controls.Add(Me.cmdHDF_TSTable_2, 2, 0)
        Me.tlpTable2.Controls.Add(Me.txtUnitsTable2, 2, 1)
        Me.tlpTable2.Controls.Add(Me.txtTimeSeriesTableName2, 1, 0)
        Me.tlpTable2.Location = New System.Drawing.Point(221, 29)
        Me.tlpTable2.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpTable2.Name = "tlpTable2"
        Me.tlpTable2.RowCount = 2
        Me.tlpTable2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpTable2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpTable2.Size = New System.Drawing.Size(214, 46)
        Me.tlpTable2.TabIndex = 2
        '
        'txtDataTypeTable2
        '
        Me.txtDataTypeTable2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtDataTypeTable2.Location = New System.Drawing.Point(58, 24)
        Me.txtDataTypeTable2.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtDataTypeTable2.Name = "txtDataTypeTable2"
        Me.txtDataTypeTable2.Size = New System.Drawing.Size(90, 20)
        Me.txtDataTypeTable2.TabIndex = 4
        '
        'lblTable2
        '
        Me.lblTable2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTable2.AutoSize = True
        Me.lblTable2.Location = New System.Drawing.Point(0, 3)
        Me.lblTable2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTable2.Name = "lblTable2"
        Me.lblTable2.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblTable2.Size = New System.Drawing.Size(55, 16)
        Me.lblTable2.TabIndex = 0
        Me.lblTable2.Text = "2nd Table"
        '
        'lblData2
        '
        Me.lblData2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblData2.AutoSize = True
        Me.lblData2.Location = New System.Drawing.Point(0, 26)
        Me.lblData2.Margin = New System.Windows.Forms.Padding(0)
        Me.lblData2.Name = "lblData2"
        Me.lblData2.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblData2.Size = New System.Drawing.Size(30, 16)
        Me.lblData2.TabIndex = 1
        Me.lblData2.Text = "Data"
        '
        'cmdHDF_TSTable_2
        '
        Me.cmdHDF_TSTable_2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdHDF_TSTable_2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHDF_TSTable_2.Location = New System.Drawing.Point(154, 0)
        Me.cmdHDF_TSTable_2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.cmdHDF_TSTable_2.Name = "cmdHDF_TSTable_2"
        Me.cmdHDF_TSTable_2.Size = New System.Drawing.Size(47, 22)
        Me.cmdHDF_TSTable_2.TabIndex = 6
        Me.cmdHDF_TSTable_2.Text = "...HDF"
        Me.cmdHDF_TSTable_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdHDF_TSTable_2.UseVisualStyleBackColor = True
        '
        'txtUnitsTable2
        '
        Me.txtUnitsTable2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtUnitsTable2.Location = New System.Drawing.Point(155, 24)
        Me.txtUnitsTable2.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.txtUnitsTable2.Name = "txtUnitsTable2"
        Me.txtUnitsTable2.Size = New System.Drawing.Size(31, 20)
        Me.txtUnitsTable2.TabIndex = 7
        '
        'txtTimeSeriesTableName2
        '
        Me.txtTimeSeriesTableName2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtTimeSeriesTableName2.Location = New System.Drawing.Point(58, 1)
        Me.txtTimeSeriesTableName2.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtTimeSeriesTableName2.Name = "txtTimeSeriesTableName2"
        Me.txtTimeSeriesTableName2.ReadOnly = True
        Me.txtTimeSeriesTableName2.Size = New System.Drawing.Size(90, 20)
        Me.txtTimeSeriesTableName2.TabIndex = 2
        '
        'cboTimeSeriesTables
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.cboTimeSeriesTables, 2)
        Me.cboTimeSeriesTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTimeSeriesTables.FormattingEnabled = True
        Me.cboTimeSeriesTables.Items.AddRange(New Object() {"Use one variable for both flow regime parts", "Use two variables for the flow regime parts"})
        Me.cboTimeSeriesTables.Location = New System.Drawing.Point(3, 3)
        Me.cboTimeSeriesTables.Name = "cboTimeSeriesTables"
        Me.cboTimeSeriesTables.Size = New System.Drawing.Size(247, 21)
        Me.cboTimeSeriesTables.TabIndex = 4
        '
        'gbTimeSeriesValues
        '
        Me.gbTimeSeriesValues.Controls.Add(Me.TableLayoutPanel4)
        Me.gbTimeSeriesValues.Location = New System.Drawing.Point(4, 325)
        Me.gbTimeSeriesValues.Name = "gbTimeSeriesValues"
        Me.gbTimeSeriesValues.Size = New System.Drawing.Size(482, 132)
        Me.gbTimeSeriesValues.TabIndex = 25
        Me.gbTimeSeriesValues.TabStop = False
        Me.gbTimeSeriesValues.Text = "Time series values"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 117.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 132.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox5, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox4, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox3, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel11, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel12, 1, 1)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(10, 14)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.50505!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 49.49495!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(469, 112)
        Me.TableLayoutPanel4.TabIndex = 1
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.tlpUsAllSelection)
        Me.GroupBox5.Location = New System.Drawing.Point(120, 0)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox5.Size = New System.Drawing.Size(214, 56)
        Me.GroupBox5.TabIndex = 31
        Me.GroupBox5.TabStop = False
        '
        'tlpUsAllSelection
        '
        Me.tlpUsAllSelection.ColumnCount = 4
        Me.tlpUsAllSelection.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 64.0!))
        Me.tlpUsAllSelection.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.tlpUsAllSelection.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 68.0!))
        Me.tlpUsAllSelection.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 85.0!))
        Me.tlpUsAllSelection.Controls.Add(Me.optTSVSelection, 0, 1)
        Me.tlpUsAllSelection.Controls.Add(Me.optTSVUseAll, 0, 0)
        Me.tlpUsAllSelection.Controls.Add(Me.lblNumberUseAll, 1, 0)
        Me.tlpUsAllSelection.Controls.Add(Me.cmdPicker, 2, 1)
        Me.tlpUsAllSelection.Controls.Add(Me.lblNumberSelectionPicker, 3, 1)
        Me.tlpUsAllSelection.Location = New System.Drawing.Point(6, 10)
        Me.tlpUsAllSelection.Name = "tlpUsAllSelection"
        Me.tlpUsAllSelection.RowCount = 2
        Me.tlpUsAllSelection.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.tlpUsAllSelection.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.tlpUsAllSelection.Size = New System.Drawing.Size(205, 44)
        Me.tlpUsAllSelection.TabIndex = 1
        '
        'optTSVSelection
        '
        Me.optTSVSelection.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optTSVSelection.AutoSize = True
        Me.tlpUsAllSelection.SetColumnSpan(Me.optTSVSelection, 2)
        Me.optTSVSelection.Location = New System.Drawing.Point(3, 25)
        Me.optTSVSelection.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.optTSVSelection.Name = "optTSVSelection"
        Me.optTSVSelection.Size = New System.Drawing.Size(69, 17)
        Me.optTSVSelection.TabIndex = 2
        Me.optTSVSelection.TabStop = True
        Me.optTSVSelection.Text = "Selection"
        Me.optTSVSelection.UseVisualStyleBackColor = True
        '
        'optTSVUseAll
        '
        Me.optTSVUseAll.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optTSVUseAll.AutoSize = True
        Me.optTSVUseAll.Location = New System.Drawing.Point(3, 3)
        Me.optTSVUseAll.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.optTSVUseAll.Name = "optTSVUseAll"
        Me.optTSVUseAll.Size = New System.Drawing.Size(57, 17)
        Me.optTSVUseAll.TabIndex = 1
        Me.optTSVUseAll.TabStop = True
        Me.optTSVUseAll.Text = "Use all"
        Me.optTSVUseAll.UseVisualStyleBackColor = True
        '
        'lblNumberUseAll
        '
        Me.lblNumberUseAll.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberUseAll.AutoSize = True
        Me.tlpUsAllSelection.SetColumnSpan(Me.lblNumberUseAll, 3)
        Me.lblNumberUseAll.Location = New System.Drawing.Point(64, 5)
        Me.lblNumberUseAll.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblNumberUseAll.Name = "lblNumberUseAll"
        Me.lblNumberUseAll.Size = New System.Drawing.Size(20, 13)
        Me.lblNumberUseAll.TabIndex = 3
        Me.lblNumberUseAll.Text = "(#)"
        '
        'cmdPicker
        '
        Me.cmdPicker.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdPicker.Location = New System.Drawing.Point(83, 22)
        Me.cmdPicker.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cmdPicker.Name = "cmdPicker"
        Me.cmdPicker.Size = New System.Drawing.Size(62, 21)
        Me.cmdPicker.TabIndex = 4
        Me.cmdPicker.Text = "Picker"
        Me.cmdPicker.UseVisualStyleBackColor = True
        '
        'lblNumberSelectionPicker
        '
        Me.lblNumberSelectionPicker.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberSelectionPicker.AutoSize = True
        Me.lblNumberSelectionPicker.Location = New System.Drawing.Point(148, 27)
        Me.lblNumberSelectionPicker.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblNumberSelectionPicker.Name = "lblNumberSelectionPicker"
        Me.lblNumberSelectionPicker.Size = New System.Drawing.Size(20, 13)
        Me.lblNumberSelectionPicker.TabIndex = 5
        Me.lblNumberSelectionPicker.Text = "(#)"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.tlpTSVInstPer)
        Me.GroupBox4.Location = New System.Drawing.Point(0, 56)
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
        Me.optTSVInstantaneous.Location = New System.Drawing.Point(3, 4)
        Me.optTSVInstantaneous.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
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
        Me.optTSVPeriodAverage.Location = New System.Drawing.Point(3, 26)
        Me.optTSVPeriodAverage.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.optTSVPeriodAverage.Name = "optTSVPeriodAverage"
        Me.optTSVPeriodAverage.Size = New System.Drawing.Size(97, 17)
        Me.optTSVPeriodAverage.TabIndex = 1
        Me.optTSVPeriodAverage.TabStop = True
        Me.optTSVPeriodAverage.Text = "Period average"
        Me.optTSVPeriodAverage.UseVisualStyleBackColor = True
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
        Me.GroupBox3.Size = New System.Drawing.Size(117, 56)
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
        Me.optTSVColumns.Location = New System.Drawing.Point(3, 4)
        Me.optTSVColumns.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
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
        Me.optTSVRows.Location = New System.Drawing.Point(3, 26)
        Me.optTSVRows.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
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
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(340, 6)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 2
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(126, 44)
        Me.TableLayoutPanel11.TabIndex = 5
        '
        'cboUseDaily
        '
        Me.cboUseDaily.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cboUseDaily.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUseDaily.FormattingEnabled = True
        Me.cboUseDaily.Location = New System.Drawing.Point(57, 0)
        Me.cboUseDaily.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cboUseDaily.Name = "cboUseDaily"
        Me.cboUseDaily.Size = New System.Drawing.Size(66, 21)
        Me.cboUseDaily.TabIndex = 4
        '
        'lblUseDaily
        '
        Me.lblUseDaily.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblUseDaily.AutoSize = True
        Me.lblUseDaily.Location = New System.Drawing.Point(4, 6)
        Me.lblUseDaily.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblUseDaily.Name = "lblUseDaily"
        Me.lblUseDaily.Size = New System.Drawing.Size(50, 13)
        Me.lblUseDaily.TabIndex = 3
        Me.lblUseDaily.Text = "Use daily"
        Me.lblUseDaily.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TableLayoutPanel12
        '
        Me.TableLayoutPanel12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanel12.ColumnCount = 3
        Me.TableLayoutPanel4.SetColumnSpan(Me.TableLayoutPanel12, 2)
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 157.0!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 112.0!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 74.0!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel12.Controls.Add(Me.chkTSVStartOn, 0, 0)
        Me.TableLayoutPanel12.Controls.Add(Me.chkTSVMissingValueScreening, 0, 1)
        Me.TableLayoutPanel12.Controls.Add(Me.txtMissingValueList, 1, 1)
        Me.TableLayoutPanel12.Controls.Add(Me.cmdMissingValueManager, 2, 1)
        Me.TableLayoutPanel12.Controls.Add(Me.txtTSVStartOn, 1, 0)
        Me.TableLayoutPanel12.Location = New System.Drawing.Point(125, 63)
        Me.TableLayoutPanel12.Margin = New System.Windows.Forms.Padding(8, 3, 3, 0)
        Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
        Me.TableLayoutPanel12.RowCount = 2
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel12.Size = New System.Drawing.Size(341, 44)
        Me.TableLayoutPanel12.TabIndex = 6
        '
        'chkTSVStartOn
        '
        Me.chkTSVStartOn.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkTSVStartOn.AutoSize = True
        Me.chkTSVStartOn.Location = New System.Drawing.Point(3, 1)
        Me.chkTSVStartOn.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.chkTSVStartOn.Name = "chkTSVStartOn"
        Me.chkTSVStartOn.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.chkTSVStartOn.Size = New System.Drawing.Size(125, 20)
        Me.chkTSVStartOn.TabIndex = 0
        Me.chkTSVStartOn.Text = "Start on column/row"
        Me.chkTSVStartOn.UseVisualStyleBackColor = True
        '
        'chkTSVMissingValueScreening
        '
        Me.chkTSVMissingValueScreening.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkTSVMissingValueScreening.AutoSize = True
        Me.chkTSVMissingValueScreening.Location = New System.Drawing.Point(3, 23)
        Me.chkTSVMissingValueScreening.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.chkTSVMissingValueScreening.Name = "chkTSVMissingValueScreening"
        Me.chkTSVMissingValueScreening.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.chkTSVMissingValueScreening.Size = New System.Drawing.Size(142, 20)
        Me.chkTSVMissingValueScreening.TabIndex = 1
        Me.chkTSVMissingValueScreening.Text = "Missing value screening"
        Me.chkTSVMissingValueScreening.UseVisualStyleBackColor = True
        '
        'txtMissingValueList
        '
        Me.txtMissingValueList.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtMissingValueList.Location = New System.Drawing.Point(160, 23)
        Me.txtMissingValueList.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtMissingValueList.Name = "txtMissingValueList"
        Me.txtMissingValueList.ReadOnly = True
        Me.txtMissingValueList.Size = New System.Drawing.Size(109, 20)
        Me.txtMissingValueList.TabIndex = 7
        '
        'cmdMissingValueManager
        '
        Me.cmdMissingValueManager.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdMissingValueManager.Location = New System.Drawing.Point(273, 22)
        Me.cmdMissingValueManager.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cmdMissingValueManager.Name = "cmdMissingValueManager"
        Me.cmdMissingValueManager.Size = New System.Drawing.Size(67, 21)
        Me.cmdMissingValueManager.TabIndex = 8
        Me.cmdMissingValueManager.Text = "Values"
        Me.cmdMissingValueManager.UseVisualStyleBackColor = True
        '
        'txtTSVStartOn
        '
        Me.txtTSVStartOn.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanel12.SetColumnSpan(Me.txtTSVStartOn, 2)
        Me.txtTSVStartOn.Location = New System.Drawing.Point(160, 1)
        Me.txtTSVStartOn.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtTSVStartOn.Name = "txtTSVStartOn"
        Me.txtTSVStartOn.Size = New System.Drawing.Size(61, 20)
        Me.txtTSVStartOn.TabIndex = 6
        Me.txtTSVStartOn.Text = "0"
        '
        'gbFlowRegimeNaming
        '
        Me.gbFlowRegimeNaming.Controls.Add(Me.TableLayoutPanel5)
        Me.gbFlowRegimeNaming.Location = New System.Drawing.Point(4, 457)
        Me.gbFlowRegimeNaming.Name = "gbFlowRegimeNaming"
        Me.gbFlowRegimeNaming.Size = New System.Drawing.Size(482, 87)
        Me.gbFlowRegimeNaming.TabIndex = 26
        Me.gbFlowRegimeNaming.TabStop = False
        Me.gbFlowRegimeNaming.Text = "Flow regime naming"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 7
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 88.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 68.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 69.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.lblIdentifier, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.lblPrefix, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.txtFlowRegimeNamingIdentifier, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.txtFlowRegimeNamingPrefix, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.optFlowRegimeNamingHDFLabel, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.lblSuffix, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.txtFlowRegimeNamingInteger, 3, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.optFlowRegimeNamingHDFInteger, 2, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.chkLimitArrays, 4, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.cmdPickerLimitArrays, 5, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.lblLimitArraysCount, 6, 1)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(10, 16)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 3
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(462, 63)
        Me.TableLayoutPanel5.TabIndex = 1
        '
        'lblIdentifier
        '
        Me.lblIdentifier.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblIdentifier.AutoSize = True
        Me.lblIdentifier.Location = New System.Drawing.Point(3, 5)
        Me.lblIdentifier.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblIdentifier.Name = "lblIdentifier"
        Me.lblIdentifier.Size = New System.Drawing.Size(47, 13)
        Me.lblIdentifier.TabIndex = 0
        Me.lblIdentifier.Text = "Identifier"
        '
        'lblPrefix
        '
        Me.lblPrefix.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPrefix.AutoSize = True
        Me.lblPrefix.Location = New System.Drawing.Point(3, 26)
        Me.lblPrefix.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Size = New System.Drawing.Size(79, 13)
        Me.lblPrefix.TabIndex = 1
        Me.lblPrefix.Text = "Prefix (optional)"
        '
        'txtFlowRegimeNamingIdentifier
        '
        Me.txtFlowRegimeNamingIdentifier.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.SetColumnSpan(Me.txtFlowRegimeNamingIdentifier, 3)
        Me.txtFlowRegimeNamingIdentifier.Location = New System.Drawing.Point(88, 0)
        Me.txtFlowRegimeNamingIdentifier.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFlowRegimeNamingIdentifier.Name = "txtFlowRegimeNamingIdentifier"
        Me.txtFlowRegimeNamingIdentifier.Size = New System.Drawing.Size(227, 20)
        Me.txtFlowRegimeNamingIdentifier.TabIndex = 5
        '
        'txtFlowRegimeNamingPrefix
        '
        Me.txtFlowRegimeNamingPrefix.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel5.SetColumnSpan(Me.txtFlowRegimeNamingPrefix, 3)
        Me.txtFlowRegimeNamingPrefix.Location = New System.Drawing.Point(88, 21)
        Me.txtFlowRegimeNamingPrefix.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFlowRegimeNamingPrefix.Name = "txtFlowRegimeNamingPrefix"
        Me.txtFlowRegimeNamingPrefix.Size = New System.Drawing.Size(227, 20)
        Me.txtFlowRegimeNamingPrefix.TabIndex = 6
        '
        'optFlowRegimeNamingHDFLabel
        '
        Me.optFlowRegimeNamingHDFLabel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optFlowRegimeNamingHDFLabel.AutoSize = True
        Me.optFlowRegimeNamingHDFLabel.Location = New System.Drawing.Point(91, 45)
        Me.optFlowRegimeNamingHDFLabel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.optFlowRegimeNamingHDFLabel.Name = "optFlowRegimeNamingHDFLabel"
        Me.optFlowRegimeNamingHDFLabel.Size = New System.Drawing.Size(111, 17)
        Me.optFlowRegimeNamingHDFLabel.TabIndex = 8
        Me.optFlowRegimeNamingHDFLabel.TabStop = True
        Me.optFlowRegimeNamingHDFLabel.Text = "HDF label             "
        Me.optFlowRegimeNamingHDFLabel.UseVisualStyleBackColor = True
        '
        'lblSuffix
        '
        Me.lblSuffix.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSuffix.AutoSize = True
        Me.lblSuffix.Location = New System.Drawing.Point(3, 47)
        Me.lblSuffix.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblSuffix.Name = "lblSuffix"
        Me.lblSuffix.Size = New System.Drawing.Size(33, 13)
        Me.lblSuffix.TabIndex = 2
        Me.lblSuffix.Text = "Suffix"
        '
        'txtFlowRegimeNamingInteger
        '
        Me.txtFlowRegimeNamingInteger.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtFlowRegimeNamingInteger.Location = New System.Drawing.Point(276, 42)
        Me.txtFlowRegimeNamingInteger.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFlowRegimeNamingInteger.Name = "txtFlowRegimeNamingInteger"
        Me.txtFlowRegimeNamingInteger.Size = New System.Drawing.Size(39, 20)
        Me.txtFlowRegimeNamingInteger.TabIndex = 9
        Me.txtFlowRegimeNamingInteger.Text = "1"
        '
        'optFlowRegimeNamingHDFInteger
        '
        Me.optFlowRegimeNamingHDFInteger.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.optFlowRegimeNamingHDFInteger.AutoSize = True
        Me.optFlowRegimeNamingHDFInteger.Location = New System.Drawing.Point(211, 45)
        Me.optFlowRegimeNamingHDFInteger.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.optFlowRegimeNamingHDFInteger.Name = "optFlowRegimeNamingHDFInteger"
        Me.optFlowRegimeNamingHDFInteger.Size = New System.Drawing.Size(58, 17)
        Me.optFlowRegimeNamingHDFInteger.TabIndex = 7
        Me.optFlowRegimeNamingHDFInteger.TabStop = True
        Me.optFlowRegimeNamingHDFInteger.Text = "Integer"
        Me.optFlowRegimeNamingHDFInteger.UseVisualStyleBackColor = True
        '
        'chkLimitArrays
        '
        Me.chkLimitArrays.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkLimitArrays.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.chkLimitArrays, 3)
        Me.chkLimitArrays.Location = New System.Drawing.Point(318, 0)
        Me.chkLimitArrays.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.chkLimitArrays.Name = "chkLimitArrays"
        Me.chkLimitArrays.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.chkLimitArrays.Size = New System.Drawing.Size(96, 20)
        Me.chkLimitArrays.TabIndex = 10
        Me.chkLimitArrays.Text = "Limit arrays to:"
        Me.chkLimitArrays.UseVisualStyleBackColor = True
        '
        'cmdPickerLimitArrays
        '
        Me.cmdPickerLimitArrays.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdPickerLimitArrays.Location = New System.Drawing.Point(355, 21)
        Me.cmdPickerLimitArrays.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cmdPickerLimitArrays.Name = "cmdPickerLimitArrays"
        Me.cmdPickerLimitArrays.Size = New System.Drawing.Size(62, 21)
        Me.cmdPickerLimitArrays.TabIndex = 11
        Me.cmdPickerLimitArrays.Text = "Picker"
        Me.cmdPickerLimitArrays.UseVisualStyleBackColor = True
        '
        'lblLimitArraysCount
        '
        Me.lblLimitArraysCount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLimitArraysCount.AutoSize = True
        Me.lblLimitArraysCount.Location = New System.Drawing.Point(421, 26)
        Me.lblLimitArraysCount.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblLimitArraysCount.Name = "lblLimitArraysCount"
        Me.lblLimitArraysCount.Size = New System.Drawing.Size(20, 13)
        Me.lblLimitArraysCount.TabIndex = 12
        Me.lblLimitArraysCount.Text = "(#)"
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
        Me.TableLayoutPanel13.Location = New System.Drawing.Point(228, 697)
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
        'gbActivateAddedFlowRegimes
        '
        Me.gbActivateAddedFlowRegimes.Controls.Add(Me.TableLayoutPanel8)
        Me.gbActivateAddedFlowRegimes.Location = New System.Drawing.Point(4, 596)
        Me.gbActivateAddedFlowRegimes.Name = "gbActivateAddedFlowRegimes"
        Me.gbActivateAddedFlowRegimes.Size = New System.Drawing.Size(482, 50)
        Me.gbActivateAddedFlowRegimes.TabIndex = 30
        Me.gbActivateAddedFlowRegimes.TabStop = False
        Me.gbActivateAddedFlowRegimes.Text = "Activate added flow regimes (optional)"
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 1
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.chkMakeActive, 0, 0)
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(10, 16)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(441, 22)
        Me.TableLayoutPanel8.TabIndex = 18
        '
        'chkMakeActive
        '
        Me.chkMakeActive.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkMakeActive.AutoSize = True
        Me.chkMakeActive.Location = New System.Drawing.Point(3, 2)
        Me.chkMakeActive.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkMakeActive.Name = "chkMakeActive"
        Me.chkMakeActive.Size = New System.Drawing.Size(96, 17)
        Me.chkMakeActive.TabIndex = 19
        Me.chkMakeActive.Text = "Make ""Active"""
        Me.chkMakeActive.UseVisualStyleBackColor = True
        '
        'gbAssociateWithGroup
        '
        Me.gbAssociateWithGroup.Controls.Add(Me.TableLayoutPanel7)
        Me.gbAssociateWithGroup.Location = New System.Drawing.Point(4, 648)
        Me.gbAssociateWithGroup.Name = "gbAssociateWithGroup"
        Me.gbAssociateWithGroup.Size = New System.Drawing.Size(482, 45)
        Me.gbAssociateWithGroup.TabIndex = 29
        Me.gbAssociateWithGroup.TabStop = False
        Me.gbAssociateWithGroup.Text = "Associate with group (optional)"
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 3
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.23077!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.76923!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 337.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.cboExistingGroupsAndNew, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.txtGroupName, 2, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.chkAssociateWithGroup, 0, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(10, 14)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(441, 22)
        Me.TableLayoutPanel7.TabIndex = 17
        '
        'cboExistingGroupsAndNew
        '
        Me.cboExistingGroupsAndNew.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboExistingGroupsAndNew.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExistingGroupsAndNew.FormattingEnabled = True
        Me.cboExistingGroupsAndNew.Location = New System.Drawing.Point(23, 0)
        Me.cboExistingGroupsAndNew.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cboExistingGroupsAndNew.Name = "cboExistingGroupsAndNew"
        Me.cboExistingGroupsAndNew.Size = New System.Drawing.Size(78, 21)
        Me.cboExistingGroupsAndNew.TabIndex = 17
        '
        'txtGroupName
        '
        Me.txtGroupName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtGroupName.Location = New System.Drawing.Point(107, 1)
        Me.txtGroupName.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(180, 20)
        Me.txtGroupName.TabIndex = 18
        '
        'chkAssociateWithGroup
        '
        Me.chkAssociateWithGroup.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkAssociateWithGroup.AutoSize = True
        Me.chkAssociateWithGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAssociateWithGroup.Location = New System.Drawing.Point(3, 4)
        Me.chkAssociateWithGroup.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.chkAssociateWithGroup.Name = "chkAssociateWithGroup"
        Me.chkAssociateWithGroup.Size = New System.Drawing.Size(14, 14)
        Me.chkAssociateWithGroup.TabIndex = 16
        Me.chkAssociateWithGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAssociateWithGroup.UseVisualStyleBackColor = True
        '
        'gbSetPeriodOfRecord
        '
        Me.gbSetPeriodOfRecord.Controls.Add(Me.TableLayoutPanel6)
        Me.gbSetPeriodOfRecord.Location = New System.Drawing.Point(4, 545)
        Me.gbSetPeriodOfRecord.Name = "gbSetPeriodOfRecord"
        Me.gbSetPeriodOfRecord.Size = New System.Drawing.Size(482, 50)
        Me.gbSetPeriodOfRecord.TabIndex = 28
        Me.gbSetPeriodOfRecord.TabStop = False
        Me.gbSetPeriodOfRecord.Text = "Set period of record (optional)"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 4
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 57.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 116.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 203.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.lblEnding, 2, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.dtStart, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.dtEnd, 3, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.lblStarting, 0, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(10, 16)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(441, 24)
        Me.TableLayoutPanel6.TabIndex = 15
        '
        'lblEnding
        '
        Me.lblEnding.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblEnding.AutoSize = True
        Me.lblEnding.Location = New System.Drawing.Point(195, 4)
        Me.lblEnding.Name = "lblEnding"
        Me.lblEnding.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblEnding.Size = New System.Drawing.Size(40, 16)
        Me.lblEnding.TabIndex = 1
        Me.lblEnding.Text = "Ending"
        Me.lblEnding.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtStart
        '
        Me.dtStart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtStart.Checked = False
        Me.dtStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtStart.Location = New System.Drawing.Point(57, 3)
        Me.dtStart.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.dtStart.Name = "dtStart"
        Me.dtStart.ShowCheckBox = True
        Me.dtStart.Size = New System.Drawing.Size(114, 20)
        Me.dtStart.TabIndex = 14
        '
        'dtEnd
        '
        Me.dtEnd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtEnd.Checked = False
        Me.dtEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtEnd.Location = New System.Drawing.Point(238, 3)
        Me.dtEnd.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.dtEnd.Name = "dtEnd"
        Me.dtEnd.ShowCheckBox = True
        Me.dtEnd.Size = New System.Drawing.Size(114, 20)
        Me.dtEnd.TabIndex = 15
        '
        'lblStarting
        '
        Me.lblStarting.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblStarting.AutoSize = True
        Me.lblStarting.Location = New System.Drawing.Point(3, 4)
        Me.lblStarting.Name = "lblStarting"
        Me.lblStarting.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblStarting.Size = New System.Drawing.Size(43, 16)
        Me.lblStarting.TabIndex = 16
        Me.lblStarting.Text = "Starting"
        '
        'frmHDF5ImportRegime
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(489, 735)
        Me.Controls.Add(Me.gbActivateAddedFlowRegimes)
        Me.Controls.Add(Me.TableLayoutPanel13)
        Me.Controls.Add(Me.gbAssociateWithGroup)
        Me.Controls.Add(Me.gbSetPeriodOfRecord)
        Me.Controls.Add(Me.gbFlowRegimeNaming)
        Me.Controls.Add(Me.gbTimeSeriesValues)
        Me.Controls.Add(Me.gbTimeSeriesTables)
        Me.Controls.Add(Me.gbDateAndTime)
        Me.Controls.Add(Me.gbFlowRegimesInput)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHDF5ImportRegime"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Batch Add Flow Regimes from HDF"
        Me.GroupBox1.ResumeLayout(False)
        Me.gbFlowRegimesInput.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.gbDateAndTime.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.gbTimeSeriesTables.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.tlpTable1.ResumeLayout(False)
        Me.tlpTable1.PerformLayout()
        Me.tlpTable2.ResumeLayout(False)
        Me.tlpTable2.PerformLayout()
        Me.gbTimeSeriesValues.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.tlpUsAllSelection.ResumeLayout(False)
        Me.tlpUsAllSelection.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.tlpTSVInstPer.ResumeLayout(False)
        Me.tlpTSVInstPer.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.tlpTSVColsRows.ResumeLayout(False)
        Me.tlpTSVColsRows.PerformLayout()
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.TableLayoutPanel12.ResumeLayout(False)
        Me.TableLayoutPanel12.PerformLayout()
        Me.gbFlowRegimeNaming.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel13.ResumeLayout(False)
        Me.gbActivateAddedFlowRegimes.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.gbAssociateWithGroup.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.gbSetPeriodOfRecord.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
