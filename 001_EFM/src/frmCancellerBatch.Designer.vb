<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmCancellerBatch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCancellerBatch))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblLatelyDoing = New System.Windows.Forms.Label()
        Me.lblPerformingBatchRun = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblNumberRuns = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusTotal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressPercentComplete = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblCurrentAnalysis = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBarCurrentAnalysis = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(394, 3)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(63, 26)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'lblLatelyDoing
        '
        Me.lblLatelyDoing.BackColor = System.Drawing.SystemColors.Control
        Me.lblLatelyDoing.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLatelyDoing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLatelyDoing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLatelyDoing.Location = New System.Drawing.Point(9, 32)
        Me.lblLatelyDoing.Name = "lblLatelyDoing"
        Me.lblLatelyDoing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLatelyDoing.Size = New System.Drawing.Size(445, 34)
        Me.lblLatelyDoing.TabIndex = 7
        Me.lblLatelyDoing.Text = "ld"
        '
        'lblPerformingBatchRun
        '
        Me.lblPerformingBatchRun.BackColor = System.Drawing.SystemColors.Control
        Me.lblPerformingBatchRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPerformingBatchRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPerformingBatchRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPerformingBatchRun.Location = New System.Drawing.Point(9, 6)
        Me.lblPerformingBatchRun.Name = "lblPerformingBatchRun"
        Me.lblPerformingBatchRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPerformingBatchRun.Size = New System.Drawing.Size(178, 17)
        Me.lblPerformingBatchRun.TabIndex = 6
        Me.lblPerformingBatchRun.Text = "Performing batch run"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblNumberRuns, Me.ToolStripStatusTotal, Me.ProgressPercentComplete, Me.lblCurrentAnalysis, Me.ProgressBarCurrentAnalysis})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 64)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(462, 24)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Stretch = False
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblNumberRuns
        '
        Me.lblNumberRuns.Name = "lblNumberRuns"
        Me.lblNumberRuns.Size = New System.Drawing.Size(51, 19)
        Me.lblNumberRuns.Text = "# Run(s)"
        '
        'ToolStripStatusTotal
        '
        Me.ToolStripStatusTotal.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ToolStripStatusTotal.Name = "ToolStripStatusTotal"
        Me.ToolStripStatusTotal.Size = New System.Drawing.Size(37, 19)
        Me.ToolStripStatusTotal.Text = "Total"
        '
        'ProgressPercentComplete
        '
        Me.ProgressPercentComplete.Name = "ProgressPercentComplete"
        Me.ProgressPercentComplete.Size = New System.Drawing.Size(150, 18)
        Me.ProgressPercentComplete.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'lblCurrentAnalysis
        '
        Me.lblCurrentAnalysis.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblCurrentAnalysis.Name = "lblCurrentAnalysis"
        Me.lblCurrentAnalysis.Size = New System.Drawing.Size(52, 19)
        Me.lblCurrentAnalysis.Text = "Waiting"
        Me.lblCurrentAnalysis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProgressBarCurrentAnalysis
        '
        Me.ProgressBarCurrentAnalysis.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ProgressBarCurrentAnalysis.Name = "ProgressBarCurrentAnalysis"
        Me.ProgressBarCurrentAnalysis.Size = New System.Drawing.Size(150, 18)
        Me.ProgressBarCurrentAnalysis.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'frmCancellerBatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(462, 88)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblLatelyDoing)
        Me.Controls.Add(Me.lblPerformingBatchRun)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCancellerBatch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HEC-EFM batch run"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents lblLatelyDoing As System.Windows.Forms.Label
    Public WithEvents lblPerformingBatchRun As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusTotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressPercentComplete As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblCurrentAnalysis As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBarCurrentAnalysis As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblNumberRuns As System.Windows.Forms.ToolStripStatusLabel
End Class
