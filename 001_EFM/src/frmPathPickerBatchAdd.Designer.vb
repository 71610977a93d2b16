Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPathPickerBatchAdd
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents ToolTipMain As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPathPickerBatchAdd))
        Me.lblStatus = New System.Windows.Forms.Label
        Me.chkRatingCurve = New System.Windows.Forms.CheckBox
        Me.fraStatus = New System.Windows.Forms.GroupBox
        Me.fraSelection = New System.Windows.Forms.GroupBox
        Me.optStage = New System.Windows.Forms.RadioButton
        Me.optFlow = New System.Windows.Forms.RadioButton
        Me.lblDateTo = New System.Windows.Forms.Label
        Me.lblDateFrom = New System.Windows.Forms.Label
        Me.lblTo = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.lblPathnameStage = New System.Windows.Forms.Label
        Me.lblPathnameFlow = New System.Windows.Forms.Label
        Me.tvCatalog = New System.Windows.Forms.TreeView
        Me.imlIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.cmdSelect = New System.Windows.Forms.Button
        Me.tmrCatalog = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraStatus.SuspendLayout()
        Me.fraSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(5, 15)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatus.Size = New System.Drawing.Size(111, 36)
        Me.lblStatus.TabIndex = 11
        Me.lblStatus.Text = "Label1"
        '
        'chkRatingCurve
        '
        Me.chkRatingCurve.BackColor = System.Drawing.SystemColors.Control
        Me.chkRatingCurve.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRatingCurve.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRatingCurve.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRatingCurve.Location = New System.Drawing.Point(233, 257)
        Me.chkRatingCurve.Name = "chkRatingCurve"
        Me.chkRatingCurve.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRatingCurve.Size = New System.Drawing.Size(118, 30)
        Me.chkRatingCurve.TabIndex = 16
        Me.chkRatingCurve.Text = "Se&lect rating curve as second series"
        Me.chkRatingCurve.UseVisualStyleBackColor = False
        '
        'fraStatus
        '
        Me.fraStatus.BackColor = System.Drawing.SystemColors.Control
        Me.fraStatus.Controls.Add(Me.lblStatus)
        Me.fraStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStatus.Location = New System.Drawing.Point(36, 113)
        Me.fraStatus.Name = "fraStatus"
        Me.fraStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraStatus.Size = New System.Drawing.Size(145, 56)
        Me.fraStatus.TabIndex = 18
        Me.fraStatus.TabStop = False
        Me.fraStatus.Text = "Information"
        '
        'fraSelection
        '
        Me.fraSelection.BackColor = System.Drawing.SystemColors.Control
        Me.fraSelection.Controls.Add(Me.optStage)
        Me.fraSelection.Controls.Add(Me.optFlow)
        Me.fraSelection.Controls.Add(Me.lblDateTo)
        Me.fraSelection.Controls.Add(Me.lblDateFrom)
        Me.fraSelection.Controls.Add(Me.lblTo)
        Me.fraSelection.Controls.Add(Me.lblFrom)
        Me.fraSelection.Controls.Add(Me.lblPathnameStage)
        Me.fraSelection.Controls.Add(Me.lblPathnameFlow)
        Me.fraSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSelection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSelection.Location = New System.Drawing.Point(5, 298)
        Me.fraSelection.Name = "fraSelection"
        Me.fraSelection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSelection.Size = New System.Drawing.Size(426, 92)
        Me.fraSelection.TabIndex = 17
        Me.fraSelection.TabStop = False
        Me.fraSelection.Text = "Selected pathnames"
        '
        'optStage
        '
        Me.optStage.BackColor = System.Drawing.SystemColors.Control
        Me.optStage.Cursor = System.Windows.Forms.Cursors.Default
        Me.optStage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optStage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optStage.Location = New System.Drawing.Point(10, 40)
        Me.optStage.Name = "optStage"
        Me.optStage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optStage.Size = New System.Drawing.Size(54, 17)
        Me.optStage.TabIndex = 8
        Me.optStage.TabStop = True
        Me.optStage.Text = "&Stage"
        Me.optStage.UseVisualStyleBackColor = False
        '
        'optFlow
        '
        Me.optFlow.BackColor = System.Drawing.SystemColors.Control
        Me.optFlow.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFlow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFlow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFlow.Location = New System.Drawing.Point(10, 17)
        Me.optFlow.Name = "optFlow"
        Me.optFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFlow.Size = New System.Drawing.Size(50, 17)
        Me.optFlow.TabIndex = 7
        Me.optFlow.TabStop = True
        Me.optFlow.Text = "&Flow"
        Me.optFlow.UseVisualStyleBackColor = False
        '
        'lblDateTo
        '
        Me.lblDateTo.BackColor = System.Drawing.SystemColors.Control
        Me.lblDateTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDateTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDateTo.Location = New System.Drawing.Point(190, 60)
        Me.lblDateTo.Name = "lblDateTo"
        Me.lblDateTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDateTo.Size = New System.Drawing.Size(82, 19)
        Me.lblDateTo.TabIndex = 15
        Me.lblDateTo.Text = "t"
        '
        'lblDateFrom
        '
        Me.lblDateFrom.BackColor = System.Drawing.SystemColors.Control
        Me.lblDateFrom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDateFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDateFrom.Location = New System.Drawing.Point(63, 60)
        Me.lblDateFrom.Name = "lblDateFrom"
        Me.lblDateFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDateFrom.Size = New System.Drawing.Size(87, 19)
        Me.lblDateFrom.TabIndex = 14
        Me.lblDateFrom.Text = "f"
        '
        'lblTo
        '
        Me.lblTo.BackColor = System.Drawing.SystemColors.Control
        Me.lblTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTo.Location = New System.Drawing.Point(156, 60)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTo.Size = New System.Drawing.Size(28, 19)
        Me.lblTo.TabIndex = 13
        Me.lblTo.Text = "To:"
        Me.lblTo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFrom
        '
        Me.lblFrom.BackColor = System.Drawing.SystemColors.Control
        Me.lblFrom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFrom.Location = New System.Drawing.Point(28, 60)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFrom.Size = New System.Drawing.Size(35, 19)
        Me.lblFrom.TabIndex = 12
        Me.lblFrom.Text = "From:"
        '
        'lblPathnameStage
        '
        Me.lblPathnameStage.BackColor = System.Drawing.SystemColors.Control
        Me.lblPathnameStage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPathnameStage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathnameStage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPathnameStage.Location = New System.Drawing.Point(67, 40)
        Me.lblPathnameStage.Name = "lblPathnameStage"
        Me.lblPathnameStage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPathnameStage.Size = New System.Drawing.Size(338, 13)
        Me.lblPathnameStage.TabIndex = 9
        Me.lblPathnameStage.Text = "Z"
        '
        'lblPathnameFlow
        '
        Me.lblPathnameFlow.BackColor = System.Drawing.SystemColors.Control
        Me.lblPathnameFlow.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPathnameFlow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathnameFlow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPathnameFlow.Location = New System.Drawing.Point(67, 18)
        Me.lblPathnameFlow.Name = "lblPathnameFlow"
        Me.lblPathnameFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPathnameFlow.Size = New System.Drawing.Size(338, 13)
        Me.lblPathnameFlow.TabIndex = 8
        Me.lblPathnameFlow.Text = "Q"
        '
        'tvCatalog
        '
        Me.tvCatalog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvCatalog.HideSelection = False
        Me.tvCatalog.HotTracking = True
        Me.tvCatalog.ImageIndex = 0
        Me.tvCatalog.ImageList = Me.imlIcons
        Me.tvCatalog.Indent = 24
        Me.tvCatalog.Location = New System.Drawing.Point(1, 2)
        Me.tvCatalog.Name = "tvCatalog"
        Me.tvCatalog.PathSeparator = "/"
        Me.tvCatalog.SelectedImageIndex = 0
        Me.tvCatalog.Size = New System.Drawing.Size(203, 285)
        Me.tvCatalog.TabIndex = 11
        '
        'imlIcons
        '
        Me.imlIcons.ImageStream = CType(resources.GetObject("imlIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcons.TransparentColor = System.Drawing.Color.Silver
        Me.imlIcons.Images.SetKeyName(0, "A")
        Me.imlIcons.Images.SetKeyName(1, "D")
        Me.imlIcons.Images.SetKeyName(2, "FILE")
        Me.imlIcons.Images.SetKeyName(3, "E")
        Me.imlIcons.Images.SetKeyName(4, "F")
        Me.imlIcons.Images.SetKeyName(5, "B")
        Me.imlIcons.Images.SetKeyName(6, "C")
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(233, 225)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(61, 26)
        Me.cmdOK.TabIndex = 15
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(233, 62)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(61, 26)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRefresh.Location = New System.Drawing.Point(233, 102)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRefresh.Size = New System.Drawing.Size(61, 26)
        Me.cmdRefresh.TabIndex = 14
        Me.cmdRefresh.Text = "&Refresh"
        Me.cmdRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'cmdSelect
        '
        Me.cmdSelect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelect.Location = New System.Drawing.Point(233, 21)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelect.Size = New System.Drawing.Size(61, 26)
        Me.cmdSelect.TabIndex = 12
        Me.cmdSelect.Text = "S&elect"
        Me.cmdSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdSelect.UseVisualStyleBackColor = False
        '
        'tmrCatalog
        '
        Me.tmrCatalog.Enabled = True
        Me.tmrCatalog.Interval = 60
        '
        'frmPathPickerBatchAdd
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 392)
        Me.Controls.Add(Me.chkRatingCurve)
        Me.Controls.Add(Me.fraStatus)
        Me.Controls.Add(Me.fraSelection)
        Me.Controls.Add(Me.tvCatalog)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.cmdSelect)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "frmPathPickerBatchAdd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HEC-DSS Catalog Browser"
        Me.fraStatus.ResumeLayout(False)
        Me.fraSelection.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents chkRatingCurve As System.Windows.Forms.CheckBox
    Public WithEvents fraStatus As System.Windows.Forms.GroupBox
    Public WithEvents fraSelection As System.Windows.Forms.GroupBox
    Public WithEvents optStage As System.Windows.Forms.RadioButton
    Public WithEvents optFlow As System.Windows.Forms.RadioButton
    Public WithEvents lblDateTo As System.Windows.Forms.Label
    Public WithEvents lblDateFrom As System.Windows.Forms.Label
    Private WithEvents lblTo As System.Windows.Forms.Label
    Private WithEvents lblFrom As System.Windows.Forms.Label
    Public WithEvents lblPathnameStage As System.Windows.Forms.Label
    Public WithEvents lblPathnameFlow As System.Windows.Forms.Label
    Public WithEvents tvCatalog As System.Windows.Forms.TreeView
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdRefresh As System.Windows.Forms.Button
    Public WithEvents cmdSelect As System.Windows.Forms.Button
    Public WithEvents tmrCatalog As System.Windows.Forms.Timer
    Private WithEvents imlIcons As System.Windows.Forms.ImageList
#End Region 
End Class
