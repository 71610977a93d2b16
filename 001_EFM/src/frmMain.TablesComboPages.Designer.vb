Partial Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me._lblStar_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStar_1.Location = New System.Drawing.Point(132, 83)
		Me._lblStar_1.Name = "_lblStar_1"
		Me._lblStar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStar_1.Size = New System.Drawing.Size(20, 21)
		Me._lblStar_1.TabIndex = 84
		Me._lblStar_1.Text = "«"
		Me._lblStar_2.BackColor = System.Drawing.Color.Transparent
		Me._lblStar_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStar_2.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._lblStar_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStar_2.Location = New System.Drawing.Point(147, 83)
		Me._lblStar_2.Name = "_lblStar_2"
		Me._lblStar_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStar_2.Size = New System.Drawing.Size(20, 21)
		Me._lblStar_2.TabIndex = 83
		Me._lblStar_2.Text = "«"
		Me._lblStar_3.BackColor = System.Drawing.Color.Transparent
		Me._lblStar_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStar_3.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._lblStar_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStar_3.Location = New System.Drawing.Point(163, 83)
		Me._lblStar_3.Name = "_lblStar_3"
		Me._lblStar_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStar_3.Size = New System.Drawing.Size(20, 21)
		Me._lblStar_3.TabIndex = 82
		Me._lblStar_3.Text = "«"
		Me._lblStar_4.BackColor = System.Drawing.Color.Transparent
		Me._lblStar_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStar_4.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._lblStar_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStar_4.Location = New System.Drawing.Point(178, 83)
		Me._lblStar_4.Name = "_lblStar_4"
		Me._lblStar_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStar_4.Size = New System.Drawing.Size(20, 21)
		Me._lblStar_4.TabIndex = 81
		Me._lblStar_4.Text = "«"
		Me._lblStar_5.BackColor = System.Drawing.Color.Transparent
		Me._lblStar_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblStar_5.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._lblStar_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblStar_5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._lblStar_5.Location = New System.Drawing.Point(195, 83)
		Me._lblStar_5.Name = "_lblStar_5"
		Me._lblStar_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblStar_5.Size = New System.Drawing.Size(20, 21)
		Me._lblStar_5.TabIndex = frmMain.cGridColWidth
		Me._lblStar_5.Text = "«"
		Me._SSTab1_TabPage2.Controls.Add(Me.txtLoadTest)
		Me._SSTab1_TabPage2.Controls.Add(Me.brwReports)
		Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 4)
		Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
		Me._SSTab1_TabPage2.Size = New System.Drawing.Size(722, 590)
		Me._SSTab1_TabPage2.TabIndex = 2
		Me._SSTab1_TabPage2.Text = "Tables"
		Me.txtLoadTest.Location = New System.Drawing.Point(459, 4)
		Me.txtLoadTest.Name = "txtLoadTest"
		Me.txtLoadTest.Size = New System.Drawing.Size(75, 23)
		Me.txtLoadTest.TabIndex = 39
		Me.txtLoadTest.Text = "LoadTest"
		Me.txtLoadTest.UseVisualStyleBackColor = True
		Me.txtLoadTest.Visible = False
		Me.brwReports.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
		Me.brwReports.ContextMenuStrip = Me.ContextMenuBrowser
		Me.brwReports.IsWebBrowserContextMenuEnabled = False
		Me.brwReports.Location = New System.Drawing.Point(cGridColPathAStage, 25)
		Me.brwReports.Name = "brwReports"
		Me.brwReports.Size = New System.Drawing.Size(692, 554)
		Me.brwReports.TabIndex = 38
		Me.ContextMenuBrowser.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItemBrowser, Me.SelectAllToolStripMenuItemBrowser, Me.ToolStripSeparator10, Me.PrintToolStripMenuItemBrowser, Me.PrintPreviewToolStripMenuItemBrowser, Me.RefreshResultsToolStripMenuItemBrowser})
		Me.ContextMenuBrowser.Name = "ContextMenuStrip1"
		Me.ContextMenuBrowser.ShowImageMargin = False
		Me.ContextMenuBrowser.Size = New System.Drawing.Size(128, 120)
		Me.CopyToolStripMenuItemBrowser.Name = "CopyToolStripMenuItemBrowser"
		Me.CopyToolStripMenuItemBrowser.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
		Me.CopyToolStripMenuItemBrowser.ShowShortcutKeys = False
		Me.CopyToolStripMenuItemBrowser.Size = New System.Drawing.Size(127, 22)
		Me.CopyToolStripMenuItemBrowser.Text = "Copy"
		Me.SelectAllToolStripMenuItemBrowser.Name = "SelectAllToolStripMenuItemBrowser"
		Me.SelectAllToolStripMenuItemBrowser.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
		Me.SelectAllToolStripMenuItemBrowser.ShowShortcutKeys = False
		Me.SelectAllToolStripMenuItemBrowser.Size = New System.Drawing.Size(127, 22)
		Me.SelectAllToolStripMenuItemBrowser.Text = "Select All"
		Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
		Me.ToolStripSeparator10.Size = New System.Drawing.Size(124, 6)
		Me.PrintToolStripMenuItemBrowser.Name = "PrintToolStripMenuItemBrowser"
		Me.PrintToolStripMenuItemBrowser.Size = New System.Drawing.Size(127, 22)
		Me.PrintToolStripMenuItemBrowser.Text = "Print..."
		Me.PrintPreviewToolStripMenuItemBrowser.Name = "PrintPreviewToolStripMenuItemBrowser"
		Me.PrintPreviewToolStripMenuItemBrowser.Size = New System.Drawing.Size(127, 22)
		Me.PrintPreviewToolStripMenuItemBrowser.Text = "Print preview..."
		Me.RefreshResultsToolStripMenuItemBrowser.Name = "RefreshResultsToolStripMenuItemBrowser"
		Me.RefreshResultsToolStripMenuItemBrowser.Size = New System.Drawing.Size(127, 22)
		Me.RefreshResultsToolStripMenuItemBrowser.Text = "Refresh results"
		Me._SSTab1_TabPage3.Controls.Add(Me.fraBoundingBox24)
		Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 4)
		Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
		Me._SSTab1_TabPage3.Size = New System.Drawing.Size(722, 590)
		Me._SSTab1_TabPage3.TabIndex = 3
		Me._SSTab1_TabPage3.Text = "Combo Relationships"
		Me.fraBoundingBox24.BackColor = System.Drawing.SystemColors.Control
		Me.fraBoundingBox24.Controls.Add(Me.fraCombo)
		Me.fraBoundingBox24.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraBoundingBox24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraBoundingBox24.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraBoundingBox24.Location = New System.Drawing.Point(0, 2)
		Me.fraBoundingBox24.Name = "fraBoundingBox24"
		Me.fraBoundingBox24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraBoundingBox24.Size = New System.Drawing.Size(752, 580)
		Me.fraBoundingBox24.TabIndex = 129
		Me.fraBoundingBox24.Text = "Frame2"
		Me.fraCombo.BackColor = System.Drawing.SystemColors.Control
		Me.fraCombo.Controls.Add(Me._cboAction_10)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_10)
		Me.fraCombo.Controls.Add(Me._cboAction_11)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_11)
		Me.fraCombo.Controls.Add(Me._cboAction_12)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_12)
		Me.fraCombo.Controls.Add(Me._cboAction_13)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_13)
		Me.fraCombo.Controls.Add(Me._cboAction_14)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_14)
		Me.fraCombo.Controls.Add(Me._cboAction_5)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_5)
		Me.fraCombo.Controls.Add(Me._cboAction_6)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_6)
		Me.fraCombo.Controls.Add(Me._cboAction_7)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_7)
		Me.fraCombo.Controls.Add(Me._cboAction_8)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_8)
		Me.fraCombo.Controls.Add(Me._cboAction_9)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_9)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_4)
		Me.fraCombo.Controls.Add(Me._cboAction_4)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_3)
		Me.fraCombo.Controls.Add(Me._cboAction_3)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_2)
		Me.fraCombo.Controls.Add(Me._cboAction_2)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_1)
		Me.fraCombo.Controls.Add(Me._cboAction_1)
		Me.fraCombo.Controls.Add(Me._cboConnectedLayer_0)
		Me.fraCombo.Controls.Add(Me._cboAction_0)
		Me.fraCombo.Controls.Add(Me._cboPrimaryLayer_0)
		Me.fraCombo.Controls.Add(Me.cboCombo)
		Me.fraCombo.Controls.Add(Me.lblConnectedLayer)
		Me.fraCombo.Controls.Add(Me.lblAction)
		Me.fraCombo.Controls.Add(Me.lblPrimaryLayer)
		Me.fraCombo.Controls.Add(Me.lblCombo)
		Me.fraCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraCombo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraCombo.Location = New System.Drawing.Point(6, 6)
		Me.fraCombo.Name = "fraCombo"
		Me.fraCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraCombo.Size = New System.Drawing.Size(668, 562)
		Me.fraCombo.TabIndex = 130
		Me.fraCombo.TabStop = False
		Me.fraCombo.Text = "Combo Relationships"
		Me._cboAction_10.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_10, New Integer() {})
		Me._cboAction_10.Location = New System.Drawing.Point(366, 346)
		Me._cboAction_10.Name = "_cboAction_10"
		Me._cboAction_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_10.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_10.TabIndex = 162
		Me._cboConnectedLayer_10.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_10, New Integer() {})
		Me._cboConnectedLayer_10.Location = New System.Drawing.Point(445, 346)
		Me._cboConnectedLayer_10.Name = "_cboConnectedLayer_10"
		Me._cboConnectedLayer_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_10.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_10.TabIndex = 161
		Me._cboAction_11.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_11, New Integer() {})
		Me._cboAction_11.Location = New System.Drawing.Point(366, 371)
		Me._cboAction_11.Name = "_cboAction_11"
		Me._cboAction_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_11.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_11.TabIndex = 160
		Me._cboConnectedLayer_11.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_11, New Integer() {})
		Me._cboConnectedLayer_11.Location = New System.Drawing.Point(445, 370)
		Me._cboConnectedLayer_11.Name = "_cboConnectedLayer_11"
		Me._cboConnectedLayer_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_11.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_11.TabIndex = 159
		Me._cboAction_12.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_12, New Integer() {})
		Me._cboAction_12.Location = New System.Drawing.Point(366, 395)
		Me._cboAction_12.Name = "_cboAction_12"
		Me._cboAction_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_12.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_12.TabIndex = 158
		Me._cboConnectedLayer_12.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_12, New Integer() {})
		Me._cboConnectedLayer_12.Location = New System.Drawing.Point(445, 395)
		Me._cboConnectedLayer_12.Name = "_cboConnectedLayer_12"
		Me._cboConnectedLayer_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_12.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_12.TabIndex = 157
		Me._cboAction_13.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_13, New Integer() {})
		Me._cboAction_13.Location = New System.Drawing.Point(366, 420)
		Me._cboAction_13.Name = "_cboAction_13"
		Me._cboAction_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_13.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_13.TabIndex = 156
		Me._cboConnectedLayer_13.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_13, New Integer() {})
		Me._cboConnectedLayer_13.Location = New System.Drawing.Point(445, 420)
		Me._cboConnectedLayer_13.Name = "_cboConnectedLayer_13"
		Me._cboConnectedLayer_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_13.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_13.TabIndex = 155
		Me._cboAction_14.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_14, New Integer() {})
		Me._cboAction_14.Location = New System.Drawing.Point(366, 445)
		Me._cboAction_14.Name = "_cboAction_14"
		Me._cboAction_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_14.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_14.TabIndex = 154
		Me._cboConnectedLayer_14.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_14, New Integer() {})
		Me._cboConnectedLayer_14.Location = New System.Drawing.Point(445, 445)
		Me._cboConnectedLayer_14.Name = "_cboConnectedLayer_14"
		Me._cboConnectedLayer_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_14.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_14.TabIndex = 153
		Me._cboAction_5.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_5, New Integer() {})
		Me._cboAction_5.Location = New System.Drawing.Point(366, 224)
		Me._cboAction_5.Name = "_cboAction_5"
		Me._cboAction_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_5.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_5.TabIndex = 152
		Me._cboConnectedLayer_5.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_5, New Integer() {})
		Me._cboConnectedLayer_5.Location = New System.Drawing.Point(445, 224)
		Me._cboConnectedLayer_5.Name = "_cboConnectedLayer_5"
		Me._cboConnectedLayer_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_5.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_5.TabIndex = 151
		Me._cboAction_6.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_6, New Integer() {})
		Me._cboAction_6.Location = New System.Drawing.Point(366, 248)
		Me._cboAction_6.Name = "_cboAction_6"
		Me._cboAction_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_6.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_6.TabIndex = 150
		Me._cboConnectedLayer_6.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_6, New Integer() {})
		Me._cboConnectedLayer_6.Location = New System.Drawing.Point(445, 248)
		Me._cboConnectedLayer_6.Name = "_cboConnectedLayer_6"
		Me._cboConnectedLayer_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_6.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_6.TabIndex = 149
		Me._cboAction_7.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_7, New Integer() {})
		Me._cboAction_7.Location = New System.Drawing.Point(366, 273)
		Me._cboAction_7.Name = "_cboAction_7"
		Me._cboAction_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_7.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_7.TabIndex = 148
		Me._cboConnectedLayer_7.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_7, New Integer() {})
		Me._cboConnectedLayer_7.Location = New System.Drawing.Point(445, 273)
		Me._cboConnectedLayer_7.Name = "_cboConnectedLayer_7"
		Me._cboConnectedLayer_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_7.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_7.TabIndex = 147
		Me._cboAction_8.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_8, New Integer() {})
		Me._cboAction_8.Location = New System.Drawing.Point(366, 297)
		Me._cboAction_8.Name = "_cboAction_8"
		Me._cboAction_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_8.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_8.TabIndex = 146
		Me._cboConnectedLayer_8.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_8, New Integer() {})
		Me._cboConnectedLayer_8.Location = New System.Drawing.Point(445, 297)
		Me._cboConnectedLayer_8.Name = "_cboConnectedLayer_8"
		Me._cboConnectedLayer_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_8.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_8.TabIndex = 145
		Me._cboAction_9.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_9, New Integer() {})
		Me._cboAction_9.Location = New System.Drawing.Point(366, 322)
		Me._cboAction_9.Name = "_cboAction_9"
		Me._cboAction_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_9.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_9.TabIndex = 144
		Me._cboConnectedLayer_9.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_9, New Integer() {})
		Me._cboConnectedLayer_9.Location = New System.Drawing.Point(445, 322)
		Me._cboConnectedLayer_9.Name = "_cboConnectedLayer_9"
		Me._cboConnectedLayer_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_9.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_9.TabIndex = 143
		Me._cboConnectedLayer_4.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_4, New Integer() {})
		Me._cboConnectedLayer_4.Location = New System.Drawing.Point(445, 199)
		Me._cboConnectedLayer_4.Name = "_cboConnectedLayer_4"
		Me._cboConnectedLayer_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_4.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_4.TabIndex = 142
		Me._cboAction_4.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_4, New Integer() {})
		Me._cboAction_4.Location = New System.Drawing.Point(366, 199)
		Me._cboAction_4.Name = "_cboAction_4"
		Me._cboAction_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_4.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_4.TabIndex = 141
		Me._cboConnectedLayer_3.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_3, New Integer() {})
		Me._cboConnectedLayer_3.Location = New System.Drawing.Point(445, 175)
		Me._cboConnectedLayer_3.Name = "_cboConnectedLayer_3"
		Me._cboConnectedLayer_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_3.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_3.TabIndex = 140
		Me._cboAction_3.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_3, New Integer() {})
		Me._cboAction_3.Location = New System.Drawing.Point(366, 175)
		Me._cboAction_3.Name = "_cboAction_3"
		Me._cboAction_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_3.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_3.TabIndex = 139
		Me._cboConnectedLayer_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_2, New Integer() {})
		Me._cboConnectedLayer_2.Location = New System.Drawing.Point(445, 150)
		Me._cboConnectedLayer_2.Name = "_cboConnectedLayer_2"
		Me._cboConnectedLayer_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_2.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_2.TabIndex = 138
		Me._cboAction_2.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_2, New Integer() {})
		Me._cboAction_2.Location = New System.Drawing.Point(366, 150)
		Me._cboAction_2.Name = "_cboAction_2"
		Me._cboAction_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_2.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_2.TabIndex = 137
		Me._cboConnectedLayer_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_1, New Integer() {})
		Me._cboConnectedLayer_1.Location = New System.Drawing.Point(445, 126)
		Me._cboConnectedLayer_1.Name = "_cboConnectedLayer_1"
		Me._cboConnectedLayer_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_1.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_1.TabIndex = 136
		Me._cboAction_1.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_1, New Integer() {})
		Me._cboAction_1.Location = New System.Drawing.Point(366, 126)
		Me._cboAction_1.Name = "_cboAction_1"
		Me._cboAction_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_1.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_1.TabIndex = 135
		Me._cboConnectedLayer_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboConnectedLayer_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboConnectedLayer_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboConnectedLayer_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboConnectedLayer_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboConnectedLayer_0, New Integer() {})
		Me._cboConnectedLayer_0.Location = New System.Drawing.Point(445, 101)
		Me._cboConnectedLayer_0.Name = "_cboConnectedLayer_0"
		Me._cboConnectedLayer_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboConnectedLayer_0.Size = New System.Drawing.Size(209, 21)
		Me._cboConnectedLayer_0.TabIndex = 134
		Me._cboAction_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboAction_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboAction_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboAction_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboAction_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboAction_0, New Integer() {})
		Me._cboAction_0.Location = New System.Drawing.Point(366, 101)
		Me._cboAction_0.Name = "_cboAction_0"
		Me._cboAction_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboAction_0.Size = New System.Drawing.Size(70, 21)
		Me._cboAction_0.TabIndex = 133
		Me._cboPrimaryLayer_0.BackColor = System.Drawing.SystemColors.Window
		Me._cboPrimaryLayer_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cboPrimaryLayer_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cboPrimaryLayer_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cboPrimaryLayer_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me._cboPrimaryLayer_0, New Integer() {})
		Me._cboPrimaryLayer_0.Location = New System.Drawing.Point(150, 101)
		Me._cboPrimaryLayer_0.Name = "_cboPrimaryLayer_0"
		Me._cboPrimaryLayer_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cboPrimaryLayer_0.Size = New System.Drawing.Size(209, 21)
		Me._cboPrimaryLayer_0.TabIndex = 132
		Me.cboCombo.BackColor = System.Drawing.SystemColors.Window
		Me.cboCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cboCombo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listBoxComboBoxHelper1.SetItemData(Me.cboCombo, New Integer() {})
		Me.cboCombo.Location = New System.Drawing.Point(150, 40)
		Me.cboCombo.Name = "cboCombo"
		Me.cboCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboCombo.Size = New System.Drawing.Size(237, 21)
		Me.cboCombo.TabIndex = 131
		Me.lblConnectedLayer.BackColor = System.Drawing.SystemColors.Control
		Me.lblConnectedLayer.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblConnectedLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblConnectedLayer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblConnectedLayer.Location = New System.Drawing.Point(444, 83)
		Me.lblConnectedLayer.Name = "lblConnectedLayer"
		Me.lblConnectedLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblConnectedLayer.Size = New System.Drawing.Size(117, cGridColPathCStage)
		Me.lblConnectedLayer.TabIndex = 166
		Me.lblConnectedLayer.Text = "Connected layer(s)"
		Me.lblAction.BackColor = System.Drawing.SystemColors.Control
		Me.lblAction.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAction.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAction.Location = New System.Drawing.Point(377, 83)
		Me.lblAction.Name = "lblAction"
		Me.lblAction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAction.Size = New System.Drawing.Size(44, cGridColPathCStage)
		Me.lblAction.TabIndex = 165
		Me.lblAction.Text = "Action"
		Me.lblPrimaryLayer.BackColor = System.Drawing.SystemColors.Control
		Me.lblPrimaryLayer.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPrimaryLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPrimaryLayer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPrimaryLayer.Location = New System.Drawing.Point(149, 83)
		Me.lblPrimaryLayer.Name = "lblPrimaryLayer"
		Me.lblPrimaryLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPrimaryLayer.Size = New System.Drawing.Size(102, cGridColPathCStage)
		Me.lblPrimaryLayer.TabIndex = 164
		Me.lblPrimaryLayer.Text = "Primary layer"
		Me.lblCombo.BackColor = System.Drawing.SystemColors.Control
		Me.lblCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCombo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCombo.Location = New System.Drawing.Point(6, 43)
		Me.lblCombo.Name = "lblCombo"
		Me.lblCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCombo.Size = New System.Drawing.Size(137, cGridColPathDStage)
		Me.lblCombo.TabIndex = 163
		Me.lblCombo.Text = "Combo relationship name:"
		Me.lblCombo.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
		Me.ImageList1.Images.SetKeyName(0, "efm_arrays_background")
		Me.ImageList1.Images.SetKeyName(1, "efm_stats_background")
		Me.ImageList1.Images.SetKeyName(2, "efm_report_background")
		Me.fraIntroHelp.BackColor = System.Drawing.Color.Transparent
		Me.fraIntroHelp.Controls.Add(Me.Line1)
		Me.fraIntroHelp.Controls.Add(Me.lblFromtheFileMenu)
		Me.fraIntroHelp.Controls.Add(Me.lblGettingStarted)
		Me.fraIntroHelp.Controls.Add(Me.shpBorder)
		Me.fraIntroHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraIntroHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraIntroHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraIntroHelp.Location = New System.Drawing.Point(24, 40)
		Me.fraIntroHelp.Name = "fraIntroHelp"
		Me.fraIntroHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraIntroHelp.Size = New System.Drawing.Size(225, 137)
		Me.fraIntroHelp.TabIndex = 49
		Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
		Me.Line1.Enabled = False
		Me.Line1.Location = New System.Drawing.Point(0, 24)
		Me.Line1.Name = "Line1"
		Me.Line1.Size = New System.Drawing.Size(224, 1)
		Me.Line1.TabIndex = 0
		Me.lblFromtheFileMenu.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.lblFromtheFileMenu.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFromtheFileMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFromtheFileMenu.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFromtheFileMenu.Location = New System.Drawing.Point(16, 32)
		Me.lblFromtheFileMenu.Name = "lblFromtheFileMenu"
		Me.lblFromtheFileMenu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFromtheFileMenu.Size = New System.Drawing.Size(177, 65)
		Me.lblFromtheFileMenu.TabIndex = 51
		Me.lblFromtheFileMenu.Text = "From the File menu, choose Open to work on an existing model, or choose New to be" & "gin working on a new model."
		Me.lblGettingStarted.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.lblGettingStarted.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblGettingStarted.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGettingStarted.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblGettingStarted.Location = New System.Drawing.Point(16, 8)
		Me.lblGettingStarted.Name = "lblGettingStarted"
		Me.lblGettingStarted.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblGettingStarted.Size = New System.Drawing.Size(153, cGridColFullPath)
		Me.lblGettingStarted.TabIndex = 50
		Me.lblGettingStarted.Text = "Getting started"
		Me.shpBorder.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.shpBorder.BackStyle = 0
		Me.shpBorder.BorderColor = System.Drawing.SystemColors.WindowText
		Me.shpBorder.BorderStyle = 1
		Me.shpBorder.BorderWidth = 1
		Me.shpBorder.Enabled = False
		Me.shpBorder.FillColor = System.Drawing.SystemColors.ButtonFace
		Me.shpBorder.FillStyle = 0
		Me.shpBorder.Location = New System.Drawing.Point(0, 0)
		Me.shpBorder.Name = "shpBorder"
		Me.shpBorder.RoundPercent = cGridColRatingCurve
		Me.shpBorder.Shape = 4
		Me.shpBorder.Size = New System.Drawing.Size(225, 113)
		Me.shpBorder.TabIndex = 52
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.Gray
		Me.ClientSize = New System.Drawing.Size(730, 660)
		Me.Controls.Add(Me.SSTab1)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.fraIntroHelp)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(136, 164)
		Me.Name = "frmMain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "EFM"
		Me.contextMenuStripGrid.ResumeLayout(False)
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.SSTab1.ResumeLayout(False)
		Me._SSTab1_TabPage0.ResumeLayout(False)
		Me.fraBoundingBox2.ResumeLayout(False)
		Me.gbFlowRegime.ResumeLayout(False)
		Me.gbModelInformation.ResumeLayout(False)
		Me.gbModelInformation.PerformLayout()
		Me._SSTab1_TabPage1.ResumeLayout(False)
		Me._SSTab1_TabPage1.PerformLayout()
		Me.fraBoundingBox.ResumeLayout(False)
		Me.gbOtherQueries.ResumeLayout(False)
		Me.gbOtherQueries.PerformLayout()
		Me.gbCompoundFlowRegimes.ResumeLayout(False)
		Me.tblForCompoundFlowRegimes.ResumeLayout(False)
		Me.tblForCompoundFlowRegimes.PerformLayout()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.TableLayoutPanel1.PerformLayout()
		Me.TableLayoutPanel2.ResumeLayout(False)
		Me.TableLayoutPanel2.PerformLayout()
		Me.TableLayoutPanelLookRanges.ResumeLayout(False)
		Me.TableLayoutPanelLookRanges.PerformLayout()
		Me.TableLayoutPanelLookValues.ResumeLayout(False)
		Me.TableLayoutPanelLookValues.PerformLayout()
		Me.TableLayoutPanel4.ResumeLayout(False)
		Me.TableLayoutPanel4.PerformLayout()
		Me.gbGeoQueries.ResumeLayout(False)
		Me.gbGeoQueries.PerformLayout()
		Me.TableLayoutPanel3.ResumeLayout(False)
		Me.gbQueries_0.ResumeLayout(False)
		Me.gbQueries_0.PerformLayout()
		Me.fraTSspecOptionLasso.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.fraOptions.ResumeLayout(False)
		Me.fraOptions.PerformLayout()
		Me._SSTab1_TabPage2.ResumeLayout(False)
		Me.ContextMenuBrowser.ResumeLayout(False)
		Me._SSTab1_TabPage3.ResumeLayout(False)
		Me.fraBoundingBox24.ResumeLayout(False)
		Me.fraCombo.ResumeLayout(False)
		Me.fraIntroHelp.ResumeLayout(False)
		CType(Me.listBoxComboBoxHelper1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
