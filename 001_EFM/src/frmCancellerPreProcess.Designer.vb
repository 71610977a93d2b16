<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmCancellerPreProcess
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCancellerPreProcess))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblLatelyDoing = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblNumberRuns = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabelTotal = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgressPercentComplete = New System.Windows.Forms.ToolStripProgressBar
        Me.lblCurrentAnalysisStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgressBarCurrentElement = New System.Windows.Forms.ToolStripProgressBar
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
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(9, 6)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(178, 17)
        Me.lblDescription.TabIndex = 6
        Me.lblDescription.Text = "Preprocessing HDF input"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblNumberRuns, Me.ToolStripStatusLabelTotal, Me.ProgressPercentComplete, Me.lblCurrentAnalysisStatus, Me.ProgressBarCurrentElement})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 64)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(459, 24)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Stretch = False
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblNumberRuns
        '
        Me.lblNumberRuns.Name = "lblNumberRuns"
        Me.lblNumberRuns.Size = New System.Drawing.Size(69, 19)
        Me.lblNumberRuns.Text = "# Dataset(s)"
        '
        'ToolStripStatusLabelTotal
        '
        Me.ToolStripStatusLabelTotal.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ToolStripStatusLabelTotal.Name = "ToolStripStatusLabelTotal"
        Me.ToolStripStatusLabelTotal.Size = New System.Drawing.Size(37, 19)
        Me.ToolStripStatusLabelTotal.Text = "Total"
        '
        'ProgressPercentComplete
        '
        Me.ProgressPercentComplete.Name = "ProgressPercentComplete"
        Me.ProgressPercentComplete.Size = New System.Drawing.Size(150, 18)
        Me.ProgressPercentComplete.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'lblCurrentAnalysisStatus
        '
        Me.lblCurrentAnalysisStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblCurrentAnalysisStatus.Name = "lblCurrentAnalysisStatus"
        Me.lblCurrentAnalysisStatus.Size = New System.Drawing.Size(43, 19)
        Me.lblCurrentAnalysisStatus.Text = "Status"
        Me.lblCurrentAnalysisStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProgressBarCurrentElement
        '
        Me.ProgressBarCurrentElement.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ProgressBarCurrentElement.Name = "ProgressBarCurrentElement"
        Me.ProgressBarCurrentElement.Size = New System.Drawing.Size(150, 18)
        Me.ProgressBarCurrentElement.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'frmCancellerPreProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(459, 88)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblLatelyDoing)
        Me.Controls.Add(Me.lblDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCancellerPreProcess"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GARNEMEX-EFM preprocess HDF"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents lblLatelyDoing As System.Windows.Forms.Label
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabelTotal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressPercentComplete As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblCurrentAnalysisStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBarCurrentElement As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblNumberRuns As System.Windows.Forms.ToolStripStatusLabel
#End Region
End Class
