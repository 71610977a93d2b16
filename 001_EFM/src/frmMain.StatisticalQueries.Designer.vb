Partial Class frmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
		Me._cmdDots_0.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me._cmdDots_0.UseVisualStyleBackColor = False
		Me.gbQueries_0.BackColor = System.Drawing.SystemColors.Control
		Me.gbQueries_0.Controls.Add(Me.optFlowRateOfChange)
		Me.gbQueries_0.Controls.Add(Me.fraTSspecOptionLasso)
		Me.gbQueries_0.Controls.Add(Me.Frame3)
		Me.gbQueries_0.Controls.Add(Me.Frame2)
		Me.gbQueries_0.Controls.Add(Me.txtTSSIndividualWaterYr)
		Me.gbQueries_0.Controls.Add(Me.ckTSSRelationshipDefWaterYr)
		Me.gbQueries_0.Controls.Add(Me.ckTSSIndividualWaterYr)
		Me.gbQueries_0.Controls.Add(Me.txtTSSStartWyRange)
		Me.gbQueries_0.Controls.Add(Me.ckTSSFromWaterYrRange)
		Me.gbQueries_0.Controls.Add(Me.cmbExceedancePct)
		Me.gbQueries_0.Controls.Add(Me.optStageRateOfChange)
		Me.gbQueries_0.Controls.Add(Me.cmbPriorCrit)
		Me.gbQueries_0.Controls.Add(Me.txtTSSEndWyRange)
		Me.gbQueries_0.Controls.Add(Me.chkSeasonWanted)
		Me.gbQueries_0.Controls.Add(Me.txtDuration)
		Me.gbQueries_0.Controls.Add(Me.cmbRateOfChangeDays)
		Me.gbQueries_0.Controls.Add(Me.chkStatisticalQueryWantedDurationOf)
		Me.gbQueries_0.Controls.Add(Me.ckRateOfChange)
		Me.gbQueries_0.Controls.Add(Me.txtRateOfChangeValue)
		Me.gbQueries_0.Controls.Add(Me._txtSeasonLimit_1)
		Me.gbQueries_0.Controls.Add(Me._txtSeasonLimit_2)
		Me.gbQueries_0.Controls.Add(Me.ckTimeSeriesSpecificationsPercentExceedance)
		Me.gbQueries_0.Controls.Add(Me.lblTimeSeriesSpecifications)
		Me.gbQueries_0.Controls.Add(Me._Line3_0)
		Me.gbQueries_0.Controls.Add(Me._Line2_0)
		Me.gbQueries_0.Controls.Add(Me.lblIndividualWaterYr)
		Me.gbQueries_0.Controls.Add(Me.lblTSSWaterYrRangeTo)
		Me.gbQueries_0.Controls.Add(Me.lblPercentExYear)
		Me.gbQueries_0.Controls.Add(Me._lblWaterYearRange_0)
		Me.gbQueries_0.Controls.Add(Me.lblDurationOfDays)
		Me.gbQueries_0.Controls.Add(Me.lblRateOfChangeDays)
		Me.gbQueries_0.Controls.Add(Me.lblRelationshipsFrom)
		Me.gbQueries_0.Controls.Add(Me.lblRelationshipTo)
		Me.gbQueries_0.Controls.Add(Me.lblRateParmFeetPer)
		Me.gbQueries_0.Controls.Add(Me.lblFromSeasonLimit)
		Me.gbQueries_0.Controls.Add(Me.lblToSeasonLimit)
		Me.gbQueries_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.gbQueries_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.gbQueries_0.Location = New System.Drawing.Point(9, 0)
		Me.gbQueries_0.Name = "gbQueries_0"
		Me.gbQueries_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.gbQueries_0.Size = New System.Drawing.Size(220, 424)
		Me.gbQueries_0.TabIndex = 40
		Me.gbQueries_0.TabStop = False
		Me.gbQueries_0.Text = "Statistical queries "
		Me.optFlowRateOfChange.BackColor = System.Drawing.SystemColors.Control
		Me.optFlowRateOfChange.Cursor = System.Windows.Forms.Cursors.Default
		Me.optFlowRateOfChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optFlowRateOfChange.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optFlowRateOfChange.Location = New System.Drawing.Point(164, 197)
		Me.optFlowRateOfChange.Name = "optFlowRateOfChange"
		Me.optFlowRateOfChange.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optFlowRateOfChange.Size = New System.Drawing.Size(50, cGridColPathDStage)
		Me.optFlowRateOfChange.TabIndex = 19
		Me.optFlowRateOfChange.TabStop = True
		Me.optFlowRateOfChange.Tag = "1"
		Me.optFlowRateOfChange.Text = "Flow"
		Me.optFlowRateOfChange.UseVisualStyleBackColor = False
		Me.fraTSspecOptionLasso.BackColor = System.Drawing.SystemColors.Control
		Me.fraTSspecOptionLasso.Controls.Add(Me.optTSSFlowDur)
		Me.fraTSspecOptionLasso.Controls.Add(Me.optTSSFlowFrequ)
		Me.fraTSspecOptionLasso.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraTSspecOptionLasso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraTSspecOptionLasso.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraTSspecOptionLasso.Location = New System.Drawing.Point(25, 301)
		Me.fraTSspecOptionLasso.Name = "fraTSspecOptionLasso"
		Me.fraTSspecOptionLasso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraTSspecOptionLasso.Size = New System.Drawing.Size(188, 19)
		Me.fraTSspecOptionLasso.TabIndex = 86
		Me.optTSSFlowDur.BackColor = System.Drawing.SystemColors.Control
		Me.optTSSFlowDur.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTSSFlowDur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTSSFlowDur.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTSSFlowDur.Location = New System.Drawing.Point(98, 1)
		Me.optTSSFlowDur.Name = "optTSSFlowDur"
		Me.optTSSFlowDur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTSSFlowDur.Size = New System.Drawing.Size(93, 16)
		Me.optTSSFlowDur.TabIndex = 28
		Me.optTSSFlowDur.TabStop = True
		Me.optTSSFlowDur.Text = "Flow duration"
		Me.optTSSFlowDur.UseVisualStyleBackColor = False
		Me.optTSSFlowFrequ.BackColor = System.Drawing.SystemColors.Control
		Me.optTSSFlowFrequ.Checked = True
		Me.optTSSFlowFrequ.Cursor = System.Windows.Forms.Cursors.Default
		Me.optTSSFlowFrequ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optTSSFlowFrequ.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optTSSFlowFrequ.Location = New System.Drawing.Point(1, 1)
		Me.optTSSFlowFrequ.Name = "optTSSFlowFrequ"
		Me.optTSSFlowFrequ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optTSSFlowFrequ.Size = New System.Drawing.Size(98, 16)
		Me.optTSSFlowFrequ.TabIndex = 27
		Me.optTSSFlowFrequ.TabStop = True
		Me.optTSSFlowFrequ.Text = "Flow frequency"
		Me.optTSSFlowFrequ.UseVisualStyleBackColor = False
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.optRateOFChangeRising)
		Me.Frame3.Controls.Add(Me.optRateOFChangeFalling)
		Me.Frame3.Controls.Add(Me.optRateOFChangeAbsolute)
		Me.Frame3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(24, 238)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(184, 21)
		Me.Frame3.TabIndex = 65
		Me.Frame3.Text = "Frame3"
		Me.optRateOFChangeRising.BackColor = System.Drawing.SystemColors.Control
		Me.optRateOFChangeRising.Cursor = System.Windows.Forms.Cursors.Default
		Me.optRateOFChangeRising.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optRateOFChangeRising.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optRateOFChangeRising.Location = New System.Drawing.Point(1, 0)
		Me.optRateOFChangeRising.Name = "optRateOFChangeRising"
		Me.optRateOFChangeRising.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optRateOFChangeRising.Size = New System.Drawing.Size(55, cGridColPathDStage)
		Me.optRateOFChangeRising.TabIndex = 22
		Me.optRateOFChangeRising.TabStop = True
		Me.optRateOFChangeRising.Tag = "1"
		Me.optRateOFChangeRising.Text = "Rising"
		Me.optRateOFChangeRising.UseVisualStyleBackColor = False
		Me.optRateOFChangeFalling.BackColor = System.Drawing.SystemColors.Control
		Me.optRateOFChangeFalling.Checked = True
		Me.optRateOFChangeFalling.Cursor = System.Windows.Forms.Cursors.Default
		Me.optRateOFChangeFalling.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optRateOFChangeFalling.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optRateOFChangeFalling.Location = New System.Drawing.Point(57, 0)
		Me.optRateOFChangeFalling.Name = "optRateOFChangeFalling"
		Me.optRateOFChangeFalling.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optRateOFChangeFalling.Size = New System.Drawing.Size(55, cGridColPathDStage)
		Me.optRateOFChangeFalling.TabIndex = 23
		Me.optRateOFChangeFalling.TabStop = True
		Me.optRateOFChangeFalling.Tag = "-1"
		Me.optRateOFChangeFalling.Text = "Falling"
		Me.optRateOFChangeFalling.UseVisualStyleBackColor = False
		Me.optRateOFChangeAbsolute.BackColor = System.Drawing.SystemColors.Control
		Me.optRateOFChangeAbsolute.Cursor = System.Windows.Forms.Cursors.Default
		Me.optRateOFChangeAbsolute.Enabled = False
		Me.optRateOFChangeAbsolute.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optRateOFChangeAbsolute.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optRateOFChangeAbsolute.Location = New System.Drawing.Point(115, 0)
		Me.optRateOFChangeAbsolute.Name = "optRateOFChangeAbsolute"
		Me.optRateOFChangeAbsolute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optRateOFChangeAbsolute.Size = New System.Drawing.Size(74, cGridColPathDStage)
		Me.optRateOFChangeAbsolute.TabIndex = 24
		Me.optRateOFChangeAbsolute.TabStop = True
		Me.optRateOFChangeAbsolute.Tag = "0"
		Me.optRateOFChangeAbsolute.Text = "Absolute"
		Me.optRateOFChangeAbsolute.UseVisualStyleBackColor = False
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.txtDurationUserDef_1)
		Me.Frame2.Controls.Add(Me.txtDurationUserDef_0)
		Me.Frame2.Controls.Add(Me.cmbDurationValues)
		Me.Frame2.Controls.Add(Me.cmbDuration)
		Me.Frame2.Controls.Add(Me.lblFromComputedValuesSelectThe)
		Me.Frame2.Controls.Add(Me.lblForEachDurationCompute)
		Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(19, 110)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(190, 79)
		Me.Frame2.TabIndex = 64
		Me.txtDurationUserDef_1.AcceptsReturn = True
		Me.txtDurationUserDef_1.BackColor = System.Drawing.SystemColors.Window
		Me.txtDurationUserDef_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDurationUserDef_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDurationUserDef_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDurationUserDef_1.Location = New System.Drawing.Point(123, 55)
		Me.txtDurationUserDef_1.MaxLength = 0
		Me.txtDurationUserDef_1.Name = "txtDurationUserDef_1"
		Me.txtDurationUserDef_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDurationUserDef_1.Size = New System.Drawing.Size(50, 20)
		Me.txtDurationUserDef_1.TabIndex = 16
		Me.txtDurationUserDef_1.Text = "12.3456"
		Me.txtDurationUserDef_0.AcceptsReturn = True
		Me.txtDurationUserDef_0.BackColor = System.Drawing.SystemColors.Window
		Me.txtDurationUserDef_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDurationUserDef_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDurationUserDef_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDurationUserDef_0.Location = New System.Drawing.Point(123, cGridColPathDStage)
		Me.txtDurationUserDef_0.MaxLength = 0
		Me.txtDurationUserDef_0.Name = "txtDurationUserDef_0"
		Me.txtDurationUserDef_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDurationUserDef_0.Size = New System.Drawing.Size(50, 20)
		Me.txtDurationUserDef_0.TabIndex = cGridColPathCStage
		Me.txtDurationUserDef_0.Text = "12.3456"
		Me.cmbDurationValues.BackColor = System.Drawing.SystemColors.Window
		Me.cmbDurationValues.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbDurationValues.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbDurationValues.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbDurationValues.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me.cmbDurationValues, New Integer(){-1, 0, 1, 2, 3, 4})
		Me.cmbDurationValues.Items.AddRange(New Object(){"", "Minimum", "Median", "Maximum", "User Defined %", "Mean"})
		Me.cmbDurationValues.Location = New System.Drawing.Point(6, 55)
		Me.cmbDurationValues.Name = "cmbDurationValues"
		Me.cmbDurationValues.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbDurationValues.Size = New System.Drawing.Size(110, 21)
		Me.cmbDurationValues.TabIndex = cGridColRatingCurve
		Me.cmbDuration.BackColor = System.Drawing.SystemColors.Window
		Me.cmbDuration.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbDuration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbDuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbDuration.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me.cmbDuration, New Integer(){-1, 0, 1, 2, 3, 4})
		Me.cmbDuration.Items.AddRange(New Object(){"", "Minimums", "Medians", "Maximums", "User Defined %s", "Means"})
		Me.cmbDuration.Location = New System.Drawing.Point(6, cGridColPathDStage)
		Me.cmbDuration.Name = "cmbDuration"
		Me.cmbDuration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbDuration.Size = New System.Drawing.Size(110, 21)
		Me.cmbDuration.TabIndex = cGridColPathCFlow
		Me.lblFromComputedValuesSelectThe.BackColor = System.Drawing.SystemColors.Control
		Me.lblFromComputedValuesSelectThe.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFromComputedValuesSelectThe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFromComputedValuesSelectThe.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFromComputedValuesSelectThe.Location = New System.Drawing.Point(3, 42)
		Me.lblFromComputedValuesSelectThe.Name = "lblFromComputedValuesSelectThe"
		Me.lblFromComputedValuesSelectThe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFromComputedValuesSelectThe.Size = New System.Drawing.Size(177, cGridColPathCFlow)
		Me.lblFromComputedValuesSelectThe.TabIndex = 173
		Me.lblFromComputedValuesSelectThe.Text = "From computed values, select the:"
		Me.lblForEachDurationCompute.BackColor = System.Drawing.SystemColors.Control
		Me.lblForEachDurationCompute.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblForEachDurationCompute.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblForEachDurationCompute.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblForEachDurationCompute.Location = New System.Drawing.Point(3, 5)
		Me.lblForEachDurationCompute.Margin = New System.Windows.Forms.Padding(0)
		Me.lblForEachDurationCompute.Name = "lblForEachDurationCompute"
		Me.lblForEachDurationCompute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblForEachDurationCompute.Size = New System.Drawing.Size(160, cGridColPathCStage)
		Me.lblForEachDurationCompute.TabIndex = 172
		Me.lblForEachDurationCompute.Text = "For each duration, compute:"
		Me.lblForEachDurationCompute.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.txtTSSIndividualWaterYr.AcceptsReturn = True
		Me.txtTSSIndividualWaterYr.BackColor = System.Drawing.SystemColors.Window
		Me.txtTSSIndividualWaterYr.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTSSIndividualWaterYr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTSSIndividualWaterYr.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTSSIndividualWaterYr.Location = New System.Drawing.Point(26, 350)
		Me.txtTSSIndividualWaterYr.MaxLength = 0
		Me.txtTSSIndividualWaterYr.Name = "txtTSSIndividualWaterYr"
		Me.txtTSSIndividualWaterYr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTSSIndividualWaterYr.Size = New System.Drawing.Size(34, 20)
		Me.txtTSSIndividualWaterYr.TabIndex = 33
		Me.txtTSSIndividualWaterYr.Text = "1977"
		Me.ckTSSRelationshipDefWaterYr.BackColor = System.Drawing.SystemColors.Control
		Me.ckTSSRelationshipDefWaterYr.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckTSSRelationshipDefWaterYr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckTSSRelationshipDefWaterYr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckTSSRelationshipDefWaterYr.Location = New System.Drawing.Point(cGridColPathAStage, 374)
		Me.ckTSSRelationshipDefWaterYr.Name = "ckTSSRelationshipDefWaterYr"
		Me.ckTSSRelationshipDefWaterYr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckTSSRelationshipDefWaterYr.Size = New System.Drawing.Size(206, 16)
		Me.ckTSSRelationshipDefWaterYr.TabIndex = 34
		Me.ckTSSRelationshipDefWaterYr.Tag = "3"
		Me.ckTSSRelationshipDefWaterYr.Text = "&Relationship-defined water year"
		Me.ckTSSRelationshipDefWaterYr.UseVisualStyleBackColor = False
		Me.ckTSSIndividualWaterYr.BackColor = System.Drawing.SystemColors.Control
		Me.ckTSSIndividualWaterYr.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckTSSIndividualWaterYr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckTSSIndividualWaterYr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckTSSIndividualWaterYr.Location = New System.Drawing.Point(cGridColPathAStage, 351)
		Me.ckTSSIndividualWaterYr.Name = "ckTSSIndividualWaterYr"
		Me.ckTSSIndividualWaterYr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckTSSIndividualWaterYr.Size = New System.Drawing.Size(26, 16)
		Me.ckTSSIndividualWaterYr.TabIndex = 32
		Me.ckTSSIndividualWaterYr.Tag = "2"
		Me.ckTSSIndividualWaterYr.UseVisualStyleBackColor = False
		Me.txtTSSStartWyRange.AcceptsReturn = True
		Me.txtTSSStartWyRange.BackColor = System.Drawing.SystemColors.Window
		Me.txtTSSStartWyRange.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTSSStartWyRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTSSStartWyRange.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTSSStartWyRange.Location = New System.Drawing.Point(27, 322)
		Me.txtTSSStartWyRange.MaxLength = 0
		Me.txtTSSStartWyRange.Name = "txtTSSStartWyRange"
		Me.txtTSSStartWyRange.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTSSStartWyRange.Size = New System.Drawing.Size(33, 20)
		Me.txtTSSStartWyRange.TabIndex = 30
		Me.txtTSSStartWyRange.Text = "1932"
		Me.ckTSSFromWaterYrRange.BackColor = System.Drawing.SystemColors.Control
		Me.ckTSSFromWaterYrRange.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckTSSFromWaterYrRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckTSSFromWaterYrRange.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckTSSFromWaterYrRange.Location = New System.Drawing.Point(cGridColPathAStage, 323)
		Me.ckTSSFromWaterYrRange.Name = "ckTSSFromWaterYrRange"
		Me.ckTSSFromWaterYrRange.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckTSSFromWaterYrRange.Size = New System.Drawing.Size(26, 16)
		Me.ckTSSFromWaterYrRange.TabIndex = 29
		Me.ckTSSFromWaterYrRange.Tag = "1"
		Me.ckTSSFromWaterYrRange.UseVisualStyleBackColor = False
		Me.cmbExceedancePct.BackColor = System.Drawing.SystemColors.Window
		Me.cmbExceedancePct.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbExceedancePct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbExceedancePct.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me.cmbExceedancePct, New Integer(){})
		Me.cmbExceedancePct.Location = New System.Drawing.Point(27, 278)
		Me.cmbExceedancePct.Name = "cmbExceedancePct"
		Me.cmbExceedancePct.Size = New System.Drawing.Size(61, 21)
		Me.cmbExceedancePct.TabIndex = 26
		Me.cmbExceedancePct.Tag = "exceedence probability to use"
		Me.optStageRateOfChange.BackColor = System.Drawing.SystemColors.Control
		Me.optStageRateOfChange.Checked = True
		Me.optStageRateOfChange.Cursor = System.Windows.Forms.Cursors.Default
		Me.optStageRateOfChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optStageRateOfChange.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optStageRateOfChange.Location = New System.Drawing.Point(112, 197)
		Me.optStageRateOfChange.Name = "optStageRateOfChange"
		Me.optStageRateOfChange.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optStageRateOfChange.Size = New System.Drawing.Size(55, cGridColPathDStage)
		Me.optStageRateOfChange.TabIndex = cGridColPathDStage
		Me.optStageRateOfChange.TabStop = True
		Me.optStageRateOfChange.Tag = "2"
		Me.optStageRateOfChange.Text = "Stage"
		Me.optStageRateOfChange.UseVisualStyleBackColor = False
		Me.cmbPriorCrit.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPriorCrit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPriorCrit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPriorCrit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbPriorCrit.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me.cmbPriorCrit, New Integer(){})
		Me.cmbPriorCrit.Location = New System.Drawing.Point(27, 394)
		Me.cmbPriorCrit.Name = "cmbPriorCrit"
		Me.cmbPriorCrit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPriorCrit.Size = New System.Drawing.Size(169, 21)
		Me.cmbPriorCrit.TabIndex = 35
		Me.txtTSSEndWyRange.AcceptsReturn = True
		Me.txtTSSEndWyRange.BackColor = System.Drawing.SystemColors.Window
		Me.txtTSSEndWyRange.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTSSEndWyRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTSSEndWyRange.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTSSEndWyRange.Location = New System.Drawing.Point(81, 322)
		Me.txtTSSEndWyRange.MaxLength = 0
		Me.txtTSSEndWyRange.Name = "txtTSSEndWyRange"
		Me.txtTSSEndWyRange.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTSSEndWyRange.Size = New System.Drawing.Size(32, 20)
		Me.txtTSSEndWyRange.TabIndex = 31
		Me.txtTSSEndWyRange.Text = "1954"
		Me.chkSeasonWanted.BackColor = System.Drawing.SystemColors.Control
		Me.chkSeasonWanted.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSeasonWanted.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSeasonWanted.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSeasonWanted.Location = New System.Drawing.Point(cGridColPathAStage, 24)
		Me.chkSeasonWanted.Name = "chkSeasonWanted"
		Me.chkSeasonWanted.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSeasonWanted.Size = New System.Drawing.Size(189, cGridColFullPath)
		Me.chkSeasonWanted.TabIndex = 59
		Me.chkSeasonWanted.Text = "&Season"
		Me.chkSeasonWanted.UseVisualStyleBackColor = False
		Me.txtDuration.AcceptsReturn = True
		Me.txtDuration.BackColor = System.Drawing.SystemColors.Window
		Me.txtDuration.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDuration.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDuration.Location = New System.Drawing.Point(88, 90)
		Me.txtDuration.MaxLength = 0
		Me.txtDuration.Name = "txtDuration"
		Me.txtDuration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDuration.Size = New System.Drawing.Size(32, 20)
		Me.txtDuration.TabIndex = cGridColPathFStage
		Me.txtDuration.Tag = "number of days the region was inundated"
		Me.txtDuration.Text = "21"
		Me.cmbRateOfChangeDays.BackColor = System.Drawing.SystemColors.Window
		Me.cmbRateOfChangeDays.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbRateOfChangeDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbRateOfChangeDays.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me.cmbRateOfChangeDays, New Integer(){})
		Me.cmbRateOfChangeDays.Location = New System.Drawing.Point(123, 215)
		Me.cmbRateOfChangeDays.Name = "cmbRateOfChangeDays"
		Me.cmbRateOfChangeDays.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbRateOfChangeDays.Size = New System.Drawing.Size(48, 21)
		Me.cmbRateOfChangeDays.TabIndex = 21
		Me.cmbRateOfChangeDays.Tag = "number of days for flood stage recession to use in the analysis"
		Me.chkStatisticalQueryWantedDurationOf.BackColor = System.Drawing.SystemColors.Control
		Me.chkStatisticalQueryWantedDurationOf.Checked = True
		Me.chkStatisticalQueryWantedDurationOf.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkStatisticalQueryWantedDurationOf.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkStatisticalQueryWantedDurationOf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkStatisticalQueryWantedDurationOf.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkStatisticalQueryWantedDurationOf.Location = New System.Drawing.Point(cGridColPathAStage, 92)
		Me.chkStatisticalQueryWantedDurationOf.Name = "chkStatisticalQueryWantedDurationOf"
		Me.chkStatisticalQueryWantedDurationOf.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkStatisticalQueryWantedDurationOf.Size = New System.Drawing.Size(104, cGridColFullPath)
		Me.chkStatisticalQueryWantedDurationOf.TabIndex = cGridColPathBStage
		Me.chkStatisticalQueryWantedDurationOf.Text = "&Duration of"
		Me.chkStatisticalQueryWantedDurationOf.UseVisualStyleBackColor = False
		Me.ckRateOfChange.BackColor = System.Drawing.SystemColors.Control
		Me.ckRateOfChange.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckRateOfChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckRateOfChange.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckRateOfChange.Location = New System.Drawing.Point(cGridColPathAStage, 197)
		Me.ckRateOfChange.Name = "ckRateOfChange"
		Me.ckRateOfChange.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckRateOfChange.Size = New System.Drawing.Size(105, 16)
		Me.ckRateOfChange.TabIndex = cGridColFullPath
		Me.ckRateOfChange.Text = "&Rate of change:"
		Me.ckRateOfChange.UseVisualStyleBackColor = False
		Me.txtRateOfChangeValue.AcceptsReturn = True
		Me.txtRateOfChangeValue.BackColor = System.Drawing.SystemColors.Window
		Me.txtRateOfChangeValue.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRateOfChangeValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtRateOfChangeValue.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRateOfChangeValue.Location = New System.Drawing.Point(26, 216)
		Me.txtRateOfChangeValue.MaxLength = 0
		Me.txtRateOfChangeValue.Name = "txtRateOfChangeValue"
		Me.txtRateOfChangeValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRateOfChangeValue.Size = New System.Drawing.Size(41, 20)
		Me.txtRateOfChangeValue.TabIndex = 20
		Me.txtRateOfChangeValue.Tag = "rate of flood stage recession to use in the analysis"
		Me.txtRateOfChangeValue.Text = ".08"
		Me._txtSeasonLimit_1.AcceptsReturn = True
		Me._txtSeasonLimit_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtSeasonLimit_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtSeasonLimit_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtSeasonLimit_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtSeasonLimit_1.Location = New System.Drawing.Point(68, 42)
		Me._txtSeasonLimit_1.MaxLength = 0
		Me._txtSeasonLimit_1.Name = "_txtSeasonLimit_1"
		Me._txtSeasonLimit_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtSeasonLimit_1.Size = New System.Drawing.Size(52, 20)
		Me._txtSeasonLimit_1.TabIndex = 9
		Me._txtSeasonLimit_1.Tag = "beginning (month and day) of the annual data to analyze"
		Me._txtSeasonLimit_1.Text = "08/15"
		Me._txtSeasonLimit_2.AcceptsReturn = True
		Me._txtSeasonLimit_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtSeasonLimit_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtSeasonLimit_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtSeasonLimit_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._txtSeasonLimit_2.Location = New System.Drawing.Point(68, 64)
		Me._txtSeasonLimit_2.MaxLength = 0
		Me._txtSeasonLimit_2.Name = "_txtSeasonLimit_2"
		Me._txtSeasonLimit_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtSeasonLimit_2.Size = New System.Drawing.Size(52, 20)
		Me._txtSeasonLimit_2.TabIndex = cGridColPathAStage
		Me._txtSeasonLimit_2.Tag = "ending (month and day) of the annual data to analyze"
		Me._txtSeasonLimit_2.Text = "10/15"
		Me.ckTimeSeriesSpecificationsPercentExceedance.BackColor = System.Drawing.SystemColors.Control
		Me.ckTimeSeriesSpecificationsPercentExceedance.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckTimeSeriesSpecificationsPercentExceedance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckTimeSeriesSpecificationsPercentExceedance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckTimeSeriesSpecificationsPercentExceedance.Location = New System.Drawing.Point(cGridColPathAStage, 281)
		Me.ckTimeSeriesSpecificationsPercentExceedance.Name = "ckTimeSeriesSpecificationsPercentExceedance"
		Me.ckTimeSeriesSpecificationsPercentExceedance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckTimeSeriesSpecificationsPercentExceedance.Size = New System.Drawing.Size(26, 16)
		Me.ckTimeSeriesSpecificationsPercentExceedance.TabIndex = 25
		Me.ckTimeSeriesSpecificationsPercentExceedance.Tag = "0"
		Me.ckTimeSeriesSpecificationsPercentExceedance.UseVisualStyleBackColor = False
		Me.lblTimeSeriesSpecifications.BackColor = System.Drawing.SystemColors.Control
		Me.lblTimeSeriesSpecifications.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTimeSeriesSpecifications.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTimeSeriesSpecifications.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTimeSeriesSpecifications.Location = New System.Drawing.Point(6, 259)
		Me.lblTimeSeriesSpecifications.Name = "lblTimeSeriesSpecifications"
		Me.lblTimeSeriesSpecifications.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTimeSeriesSpecifications.Size = New System.Drawing.Size(132, cGridColRatingCurve)
		Me.lblTimeSeriesSpecifications.TabIndex = 128
		Me.lblTimeSeriesSpecifications.Text = "Time series specifications"
		Me._Line3_0.BackColor = System.Drawing.SystemColors.ControlLight
		Me._Line3_0.Enabled = False
		Me._Line3_0.Location = New System.Drawing.Point(145, 267)
		Me._Line3_0.Name = "_Line3_0"
		Me._Line3_0.Size = New System.Drawing.Size(55, 1)
		Me._Line3_0.TabIndex = 129
		Me._Line2_0.BackColor = System.Drawing.SystemColors.ControlDark
		Me._Line2_0.Enabled = False
		Me._Line2_0.Location = New System.Drawing.Point(146, 266)
		Me._Line2_0.Name = "_Line2_0"
		Me._Line2_0.Size = New System.Drawing.Size(54, 1)
		Me._Line2_0.TabIndex = 130
		Me.lblIndividualWaterYr.BackColor = System.Drawing.SystemColors.Control
		Me.lblIndividualWaterYr.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblIndividualWaterYr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblIndividualWaterYr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblIndividualWaterYr.Location = New System.Drawing.Point(70, 354)
		Me.lblIndividualWaterYr.Name = "lblIndividualWaterYr"
		Me.lblIndividualWaterYr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblIndividualWaterYr.Size = New System.Drawing.Size(125, cGridColPathDStage)
		Me.lblIndividualWaterYr.TabIndex = 63
		Me.lblIndividualWaterYr.Text = "&Individual water year"
		Me.lblTSSWaterYrRangeTo.BackColor = System.Drawing.SystemColors.Control
		Me.lblTSSWaterYrRangeTo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTSSWaterYrRangeTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTSSWaterYrRangeTo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTSSWaterYrRangeTo.Location = New System.Drawing.Point(119, 325)
		Me.lblTSSWaterYrRangeTo.Name = "lblTSSWaterYrRangeTo"
		Me.lblTSSWaterYrRangeTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTSSWaterYrRangeTo.Size = New System.Drawing.Size(89, 16)
		Me.lblTSSWaterYrRangeTo.TabIndex = 62
		Me.lblTSSWaterYrRangeTo.Text = "&Water year range"
		Me.lblPercentExYear.BackColor = System.Drawing.SystemColors.Control
		Me.lblPercentExYear.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPercentExYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPercentExYear.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPercentExYear.Location = New System.Drawing.Point(88, 283)
		Me.lblPercentExYear.Name = "lblPercentExYear"
		Me.lblPercentExYear.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPercentExYear.Size = New System.Drawing.Size(129, 16)
		Me.lblPercentExYear.TabIndex = 61
		Me.lblPercentExYear.Text = "% &exceedance (XXX-yr)"
		Me._lblWaterYearRange_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblWaterYearRange_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblWaterYearRange_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._lblWaterYearRange_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblWaterYearRange_0.Location = New System.Drawing.Point(60, 325)
		Me._lblWaterYearRange_0.Name = "_lblWaterYearRange_0"
		Me._lblWaterYearRange_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblWaterYearRange_0.Size = New System.Drawing.Size(23, 16)
		Me._lblWaterYearRange_0.TabIndex = 60
		Me._lblWaterYearRange_0.Text = "to"
		Me._lblWaterYearRange_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblDurationOfDays.BackColor = System.Drawing.SystemColors.Control
		Me.lblDurationOfDays.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDurationOfDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDurationOfDays.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDurationOfDays.Location = New System.Drawing.Point(128, 93)
		Me.lblDurationOfDays.Name = "lblDurationOfDays"
		Me.lblDurationOfDays.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDurationOfDays.Size = New System.Drawing.Size(31, cGridColFullPath)
		Me.lblDurationOfDays.TabIndex = 44
		Me.lblDurationOfDays.Text = "days"
		Me.lblRateOfChangeDays.BackColor = System.Drawing.SystemColors.Control
		Me.lblRateOfChangeDays.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRateOfChangeDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRateOfChangeDays.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRateOfChangeDays.Location = New System.Drawing.Point(175, 219)
		Me.lblRateOfChangeDays.Name = "lblRateOfChangeDays"
		Me.lblRateOfChangeDays.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRateOfChangeDays.Size = New System.Drawing.Size(32, cGridColFullPath)
		Me.lblRateOfChangeDays.TabIndex = 52
		Me.lblRateOfChangeDays.Text = "days"
		Me.lblRelationshipsFrom.BackColor = System.Drawing.SystemColors.Control
		Me.lblRelationshipsFrom.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRelationshipsFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRelationshipsFrom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRelationshipsFrom.Location = New System.Drawing.Point(28, 45)
		Me.lblRelationshipsFrom.Name = "lblRelationshipsFrom"
		Me.lblRelationshipsFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRelationshipsFrom.Size = New System.Drawing.Size(57, cGridColFullPath)
		Me.lblRelationshipsFrom.TabIndex = 46
		Me.lblRelationshipsFrom.Text = "From:"
		Me.lblRelationshipTo.BackColor = System.Drawing.SystemColors.Control
		Me.lblRelationshipTo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRelationshipTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRelationshipTo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRelationshipTo.Location = New System.Drawing.Point(27, 67)
		Me.lblRelationshipTo.Name = "lblRelationshipTo"
		Me.lblRelationshipTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRelationshipTo.Size = New System.Drawing.Size(41, cGridColFullPath)
		Me.lblRelationshipTo.TabIndex = 45
		Me.lblRelationshipTo.Text = "To:"
		Me.lblRateParmFeetPer.BackColor = System.Drawing.SystemColors.Control
		Me.lblRateParmFeetPer.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRateParmFeetPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRateParmFeetPer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRateParmFeetPer.Location = New System.Drawing.Point(73, 219)
		Me.lblRateParmFeetPer.Name = "lblRateParmFeetPer"
		Me.lblRateParmFeetPer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRateParmFeetPer.Size = New System.Drawing.Size(45, cGridColFullPath)
		Me.lblRateParmFeetPer.TabIndex = 43
		Me.lblRateParmFeetPer.Text = "feet per"
		Me.lblFromSeasonLimit.BackColor = System.Drawing.SystemColors.Control
		Me.lblFromSeasonLimit.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFromSeasonLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFromSeasonLimit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFromSeasonLimit.Location = New System.Drawing.Point(129, 45)
		Me.lblFromSeasonLimit.Name = "lblFromSeasonLimit"
		Me.lblFromSeasonLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFromSeasonLimit.Size = New System.Drawing.Size(53, cGridColRatingCurve)
		Me.lblFromSeasonLimit.TabIndex = 42
		Me.lblFromSeasonLimit.Text = "(m/d)"
		Me.lblToSeasonLimit.BackColor = System.Drawing.SystemColors.Control
		Me.lblToSeasonLimit.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblToSeasonLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblToSeasonLimit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblToSeasonLimit.Location = New System.Drawing.Point(129, 67)
		Me.lblToSeasonLimit.Name = "lblToSeasonLimit"
		Me.lblToSeasonLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblToSeasonLimit.Size = New System.Drawing.Size(42, cGridColFullPath)
		Me.lblToSeasonLimit.TabIndex = 41
		Me.lblToSeasonLimit.Text = "(m/d)"
		Me.fraOptions.BackColor = System.Drawing.SystemColors.Control
		Me.fraOptions.Controls.Add(Me.chkActive)
		Me.fraOptions.Controls.Add(Me.ckWriteComputationArrays)
		Me.fraOptions.Controls.Add(Me.optHypoTrackValuePos)
		Me.fraOptions.Controls.Add(Me.ckHypoThesisTracking)
		Me.fraOptions.Controls.Add(Me.ckOptionsConfTrack)
		Me.fraOptions.Controls.Add(Me.optHypoTrackValueNeg)
		Me.fraOptions.Controls.Add(Me._optHypoTrackValue_2)
		Me.fraOptions.Controls.Add(Me.cmdHypoCurveEdit)
		Me.fraOptions.Controls.Add(Me.ckIndexA)
		Me.fraOptions.Controls.Add(Me.ckIndexB)
		Me.fraOptions.Controls.Add(Me.ckIndexC)
		Me.fraOptions.Controls.Add(Me.ckIndexD)
		Me.fraOptions.Controls.Add(Me.cmdIndex)
		Me.fraOptions.Controls.Add(Me.ckIndexE)
		Me.fraOptions.Controls.Add(Me.lblOptionsEcoHealth)
		Me.fraOptions.Controls.Add(Me._lblStar_1)
		Me.fraOptions.Controls.Add(Me._lblStar_2)
		Me.fraOptions.Controls.Add(Me._lblStar_3)
		Me.fraOptions.Controls.Add(Me._lblStar_4)
		Me.fraOptions.Controls.Add(Me._lblStar_5)
		Me.fraOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraOptions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraOptions.Location = New System.Drawing.Point(428, 3)
		Me.fraOptions.Name = "fraOptions"
		Me.fraOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraOptions.Size = New System.Drawing.Size(246, 133)
		Me.fraOptions.TabIndex = 66
		Me.fraOptions.TabStop = False
		Me.fraOptions.Text = "Options"
		Me.chkActive.AutoSize = True
		Me.chkActive.Location = New System.Drawing.Point(167, cGridColFullPath)
		Me.chkActive.Name = "chkActive"
		Me.chkActive.Size = New System.Drawing.Size(56, cGridColFullPath)
		Me.chkActive.TabIndex = cGridColWidth
		Me.chkActive.Text = "Active"
		Me.chkActive.UseVisualStyleBackColor = True
		Me.ckWriteComputationArrays.BackColor = System.Drawing.SystemColors.Control
		Me.ckWriteComputationArrays.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckWriteComputationArrays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckWriteComputationArrays.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckWriteComputationArrays.Location = New System.Drawing.Point(cGridColPathBStage, cGridColFullPath)
		Me.ckWriteComputationArrays.Name = "ckWriteComputationArrays"
		Me.ckWriteComputationArrays.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckWriteComputationArrays.Size = New System.Drawing.Size(148, 19)
		Me.ckWriteComputationArrays.TabIndex = 79
		Me.ckWriteComputationArrays.Text = "&Write computation arrays"
		Me.ckWriteComputationArrays.UseVisualStyleBackColor = False
		Me.cmdHypoCurveEdit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdHypoCurveEdit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHypoCurveEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdHypoCurveEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdHypoCurveEdit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHypoCurveEdit.Location = New System.Drawing.Point(113, 63)
		Me.cmdHypoCurveEdit.Name = "cmdHypoCurveEdit"
		Me.cmdHypoCurveEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdHypoCurveEdit.Size = New System.Drawing.Size(46, 20)
		Me.cmdHypoCurveEdit.TabIndex = 73
		Me.cmdHypoCurveEdit.Text = "Curve"
		Me.cmdHypoCurveEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdHypoCurveEdit.UseVisualStyleBackColor = False
		Me.ckIndexA.BackColor = System.Drawing.SystemColors.Control
		Me.ckIndexA.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckIndexA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckIndexA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckIndexA.Location = New System.Drawing.Point(77, 106)
		Me.ckIndexA.Name = "ckIndexA"
		Me.ckIndexA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckIndexA.Size = New System.Drawing.Size(28, cGridColFullPath)
		Me.ckIndexA.TabIndex = 72
		Me.ckIndexA.Text = "A"
		Me.ckIndexA.UseVisualStyleBackColor = False
		Me.ckIndexB.BackColor = System.Drawing.SystemColors.Control
		Me.ckIndexB.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckIndexB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckIndexB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckIndexB.Location = New System.Drawing.Point(109, 106)
		Me.ckIndexB.Name = "ckIndexB"
		Me.ckIndexB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckIndexB.Size = New System.Drawing.Size(28, cGridColFullPath)
		Me.ckIndexB.TabIndex = 71
		Me.ckIndexB.Text = "B"
		Me.ckIndexB.UseVisualStyleBackColor = False
		Me.ckIndexC.BackColor = System.Drawing.SystemColors.Control
		Me.ckIndexC.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckIndexC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckIndexC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckIndexC.Location = New System.Drawing.Point(141, 106)
		Me.ckIndexC.Name = "ckIndexC"
		Me.ckIndexC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckIndexC.Size = New System.Drawing.Size(28, cGridColFullPath)
		Me.ckIndexC.TabIndex = 70
		Me.ckIndexC.Text = "C"
		Me.ckIndexC.UseVisualStyleBackColor = False
		Me.ckIndexD.BackColor = System.Drawing.SystemColors.Control
		Me.ckIndexD.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckIndexD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckIndexD.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckIndexD.Location = New System.Drawing.Point(173, 106)
		Me.ckIndexD.Name = "ckIndexD"
		Me.ckIndexD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckIndexD.Size = New System.Drawing.Size(28, cGridColFullPath)
		Me.ckIndexD.TabIndex = 69
		Me.ckIndexD.Text = "D"
		Me.ckIndexD.UseVisualStyleBackColor = False
		Me.cmdIndex.BackColor = System.Drawing.SystemColors.Control
		Me.cmdIndex.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdIndex.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdIndex.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdIndex.Location = New System.Drawing.Point(28, 104)
		Me.cmdIndex.Name = "cmdIndex"
		Me.cmdIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdIndex.Size = New System.Drawing.Size(41, 20)
		Me.cmdIndex.TabIndex = 68
		Me.cmdIndex.Text = "Index"
		Me.cmdIndex.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.cmdIndex.UseVisualStyleBackColor = False
		Me.ckIndexE.BackColor = System.Drawing.SystemColors.Control
		Me.ckIndexE.Cursor = System.Windows.Forms.Cursors.Default
		Me.ckIndexE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ckIndexE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ckIndexE.Location = New System.Drawing.Point(205, 106)
		Me.ckIndexE.Name = "ckIndexE"
		Me.ckIndexE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ckIndexE.Size = New System.Drawing.Size(27, cGridColFullPath)
		Me.ckIndexE.TabIndex = 67
		Me.ckIndexE.Text = "E"
		Me.ckIndexE.UseVisualStyleBackColor = False
		Me.lblOptionsEcoHealth.BackColor = System.Drawing.SystemColors.Control
		Me.lblOptionsEcoHealth.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOptionsEcoHealth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOptionsEcoHealth.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOptionsEcoHealth.Location = New System.Drawing.Point(165, 64)
		Me.lblOptionsEcoHealth.Name = "lblOptionsEcoHealth"
		Me.lblOptionsEcoHealth.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOptionsEcoHealth.Size = New System.Drawing.Size(59, cGridColRatingCurve)
		Me.lblOptionsEcoHealth.TabIndex = 85
		Me.lblOptionsEcoHealth.Text = "eco-health"
		Me._lblStar_1.BackColor = System.Drawing.Color.Transparent
		Me._lblStar_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStar_1.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
End Sub
#End Region 
End Class
