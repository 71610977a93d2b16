<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmManageGroups
#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Public ToolTipMain As System.Windows.Forms.ToolTip
    Public WithEvents cmdRename As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents lblProjectTags As System.Windows.Forms.Label
    Public WithEvents gbProjectTags As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSelectTags As System.Windows.Forms.Button
    Public WithEvents fgTags As FlexCell.Grid
	Public WithEvents gbActivate As System.Windows.Forms.GroupBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManageGroups))
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSelectTags = New System.Windows.Forms.Button
        Me.gbProjectTags = New System.Windows.Forms.GroupBox
        Me.cmdRename = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblProjectTags = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.gbActivate = New System.Windows.Forms.GroupBox
        Me.fgTags = New FlexCell.Grid
        Me.gbProjectTags.SuspendLayout()
        Me.gbActivate.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSelectTags
        '
        Me.cmdSelectTags.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectTags.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectTags.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSelectTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectTags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectTags.Location = New System.Drawing.Point(392, 30)
        Me.cmdSelectTags.Name = "cmdSelectTags"
        Me.cmdSelectTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectTags.Size = New System.Drawing.Size(88, 35)
        Me.cmdSelectTags.TabIndex = 5
        Me.cmdSelectTags.Text = "Select flows..."
        Me.cmdSelectTags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.cmdSelectTags, "Select tags for highlighted relationship")
        Me.cmdSelectTags.UseVisualStyleBackColor = False
        '
        'gbProjectTags
        '
        Me.gbProjectTags.BackColor = System.Drawing.SystemColors.Control
        Me.gbProjectTags.Controls.Add(Me.cmdRename)
        Me.gbProjectTags.Controls.Add(Me.cmdDelete)
        Me.gbProjectTags.Controls.Add(Me.cmdAdd)
        Me.gbProjectTags.Controls.Add(Me.lblDescription)
        Me.gbProjectTags.Controls.Add(Me.lblProjectTags)
        Me.gbProjectTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbProjectTags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbProjectTags.Location = New System.Drawing.Point(7, 12)
        Me.gbProjectTags.Name = "gbProjectTags"
        Me.gbProjectTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbProjectTags.Size = New System.Drawing.Size(487, 150)
        Me.gbProjectTags.TabIndex = 6
        Me.gbProjectTags.TabStop = False
        Me.gbProjectTags.Text = "Groups"
        '
        'cmdRename
        '
        Me.cmdRename.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRename.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRename.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRename.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRename.Location = New System.Drawing.Point(390, 88)
        Me.cmdRename.Name = "cmdRename"
        Me.cmdRename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRename.Size = New System.Drawing.Size(91, 23)
        Me.cmdRename.TabIndex = 11
        Me.cmdRename.Text = "Rename group..."
        Me.cmdRename.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdRename.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Location = New System.Drawing.Point(390, 115)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(91, 23)
        Me.cmdDelete.TabIndex = 10
        Me.cmdDelete.Text = "Delete group..."
        Me.cmdDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(390, 60)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(91, 23)
        Me.cmdAdd.TabIndex = 9
        Me.cmdAdd.Text = "Add group..."
        Me.cmdAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(13, 19)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(429, 41)
        Me.lblDescription.TabIndex = 8
        Me.lblDescription.Text = "Flow regimes and relationships can be organized (separately) as groups. Groups ca" & _
            "n be added, renamed, or deleted and are easily selected or deselected for analys" & _
            "is."
        '
        'lblProjectTags
        '
        Me.lblProjectTags.BackColor = System.Drawing.SystemColors.Window
        Me.lblProjectTags.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProjectTags.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProjectTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectTags.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProjectTags.Location = New System.Drawing.Point(10, 72)
        Me.lblProjectTags.Name = "lblProjectTags"
        Me.lblProjectTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProjectTags.Size = New System.Drawing.Size(363, 65)
        Me.lblProjectTags.TabIndex = 7
        Me.lblProjectTags.Text = "Velocity, Depth, Soils 1985, Soils NRCS, Vegetation map, Land use"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(242, 426)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(77, 23)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(323, 426)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(77, 23)
        Me.cmdApply.TabIndex = 2
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(405, 426)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(77, 23)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'gbActivate
        '
        Me.gbActivate.BackColor = System.Drawing.SystemColors.Control
        Me.gbActivate.Controls.Add(Me.cmdSelectTags)
        Me.gbActivate.Controls.Add(Me.fgTags)
        Me.gbActivate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbActivate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbActivate.Location = New System.Drawing.Point(8, 176)
        Me.gbActivate.Name = "gbActivate"
        Me.gbActivate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbActivate.Size = New System.Drawing.Size(489, 241)
        Me.gbActivate.TabIndex = 0
        Me.gbActivate.TabStop = False
        Me.gbActivate.Text = "Flow Regimes for each group"
        '
        'fgTags
        '
        Me.fgTags.CheckedImage = CType(resources.GetObject("fgTags.CheckedImage"), System.Drawing.Bitmap)
        Me.fgTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fgTags.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgTags.Location = New System.Drawing.Point(10, 21)
        Me.fgTags.Name = "fgTags"
        Me.fgTags.Size = New System.Drawing.Size(363, 197)
        Me.fgTags.TabIndex = 4
        Me.fgTags.UncheckedImage = CType(resources.GetObject("fgTags.UncheckedImage"), System.Drawing.Bitmap)
        '
        'frmManageGroups
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(506, 460)
        Me.Controls.Add(Me.gbProjectTags)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.gbActivate)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(10, 16)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageGroups"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Groups"
        Me.gbProjectTags.ResumeLayout(False)
        Me.gbActivate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
