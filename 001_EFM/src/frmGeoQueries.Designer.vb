<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmGeoQueries
#Region "Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer
    Public ToolTipMain As System.Windows.Forms.ToolTip
    Public WithEvents txtTagDescription As System.Windows.Forms.TextBox
    Public WithEvents gbdDescription As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbdDescription = New System.Windows.Forms.GroupBox()
        Me.txtTagDescription = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.gbdDescription.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbdDescription
        '
        Me.gbdDescription.BackColor = System.Drawing.SystemColors.Control
        Me.gbdDescription.Controls.Add(Me.txtTagDescription)
        Me.gbdDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbdDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbdDescription.Location = New System.Drawing.Point(11, 11)
        Me.gbdDescription.Name = "gbdDescription"
        Me.gbdDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbdDescription.Size = New System.Drawing.Size(435, 194)
        Me.gbdDescription.TabIndex = 3
        Me.gbdDescription.TabStop = False
        Me.gbdDescription.Text = "Text description"
        '
        'txtTagDescription
        '
        Me.txtTagDescription.AcceptsReturn = True
        Me.txtTagDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtTagDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTagDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTagDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTagDescription.Location = New System.Drawing.Point(9, 17)
        Me.txtTagDescription.MaxLength = 0
        Me.txtTagDescription.Multiline = True
        Me.txtTagDescription.Name = "txtTagDescription"
        Me.txtTagDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTagDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTagDescription.Size = New System.Drawing.Size(409, 163)
        Me.txtTagDescription.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(291, 220)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(372, 219)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'frmGeoQueries
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(459, 259)
        Me.Controls.Add(Me.gbdDescription)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGeoQueries"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Geographical Query Description"
        Me.gbdDescription.ResumeLayout(False)
        Me.gbdDescription.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
