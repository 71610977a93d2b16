<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectPairings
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
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbSelectedTags = New System.Windows.Forms.GroupBox()
        Me.lstSelectedTags = New System.Windows.Forms.ListBox()
        Me.cmdRemoveAll = New System.Windows.Forms.Button()
        Me.cmdAddAll = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.gbTagSelector = New System.Windows.Forms.GroupBox()
        Me.lstTags = New System.Windows.Forms.ListBox()
        Me.listBoxHelper1 = New Helpers.Gui.ListBoxHelper(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel13.SuspendLayout()
        Me.gbSelectedTags.SuspendLayout()
        Me.gbTagSelector.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel13
        '
        Me.TableLayoutPanel13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel13.CausesValidation = False
        Me.TableLayoutPanel13.ColumnCount = 3
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel13.Controls.Add(Me.cmdCancel, 0, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.cmdApply, 0, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.cmdOK, 0, 0)
        Me.TableLayoutPanel13.Location = New System.Drawing.Point(487, 283)
        Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
        Me.TableLayoutPanel13.RowCount = 1
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel13.Size = New System.Drawing.Size(255, 33)
        Me.TableLayoutPanel13.TabIndex = 29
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
        'gbSelectedTags
        '
        Me.gbSelectedTags.BackColor = System.Drawing.SystemColors.Control
        Me.gbSelectedTags.Controls.Add(Me.lstSelectedTags)
        Me.gbSelectedTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbSelectedTags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbSelectedTags.Location = New System.Drawing.Point(436, 12)
        Me.gbSelectedTags.Name = "gbSelectedTags"
        Me.gbSelectedTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbSelectedTags.Size = New System.Drawing.Size(306, 262)
        Me.gbSelectedTags.TabIndex = 35
        Me.gbSelectedTags.TabStop = False
        Me.gbSelectedTags.Text = "Selected Pairings"
        '
        'lstSelectedTags
        '
        Me.lstSelectedTags.BackColor = System.Drawing.SystemColors.Window
        Me.lstSelectedTags.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSelectedTags.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstSelectedTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSelectedTags.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSelectedTags.Location = New System.Drawing.Point(6, 24)
        Me.lstSelectedTags.Name = "lstSelectedTags"
        Me.lstSelectedTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.listBoxHelper1.SetSelectionMode(Me.lstSelectedTags, System.Windows.Forms.SelectionMode.MultiExtended)
        Me.lstSelectedTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSelectedTags.Size = New System.Drawing.Size(294, 225)
        Me.lstSelectedTags.TabIndex = 7
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemoveAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemoveAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRemoveAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemoveAll.Location = New System.Drawing.Point(3, 105)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemoveAll.Size = New System.Drawing.Size(101, 25)
        Me.cmdRemoveAll.TabIndex = 34
        Me.cmdRemoveAll.Text = "<-- Remove All"
        Me.cmdRemoveAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdRemoveAll.UseVisualStyleBackColor = False
        '
        'cmdAddAll
        '
        Me.cmdAddAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddAll.Location = New System.Drawing.Point(3, 71)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddAll.Size = New System.Drawing.Size(101, 25)
        Me.cmdAddAll.TabIndex = 33
        Me.cmdAddAll.Text = "Add All  -->"
        Me.cmdAddAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdAddAll.UseVisualStyleBackColor = False
        '
        'cmdRemove
        '
        Me.cmdRemove.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemove.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemove.Location = New System.Drawing.Point(3, 37)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemove.Size = New System.Drawing.Size(101, 25)
        Me.cmdRemove.TabIndex = 32
        Me.cmdRemove.Text = "<-- Remove"
        Me.cmdRemove.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdRemove.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(3, 3)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(101, 25)
        Me.cmdAdd.TabIndex = 31
        Me.cmdAdd.Text = "Add -->"
        Me.cmdAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'gbTagSelector
        '
        Me.gbTagSelector.BackColor = System.Drawing.SystemColors.Control
        Me.gbTagSelector.Controls.Add(Me.lstTags)
        Me.gbTagSelector.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbTagSelector.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbTagSelector.Location = New System.Drawing.Point(12, 12)
        Me.gbTagSelector.Name = "gbTagSelector"
        Me.gbTagSelector.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbTagSelector.Size = New System.Drawing.Size(306, 262)
        Me.gbTagSelector.TabIndex = 30
        Me.gbTagSelector.TabStop = False
        Me.gbTagSelector.Text = "Unselected pairings"
        '
        'lstTags
        '
        Me.lstTags.BackColor = System.Drawing.SystemColors.Window
        Me.lstTags.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstTags.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTags.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTags.Location = New System.Drawing.Point(6, 24)
        Me.lstTags.Name = "lstTags"
        Me.lstTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.listBoxHelper1.SetSelectionMode(Me.lstTags, System.Windows.Forms.SelectionMode.MultiExtended)
        Me.lstTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstTags.Size = New System.Drawing.Size(294, 225)
        Me.lstTags.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAdd, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdRemove, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdRemoveAll, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAddAll, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(322, 72)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(111, 137)
        Me.TableLayoutPanel1.TabIndex = 36
        '
        'FrmSelectPairings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 328)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.gbSelectedTags)
        Me.Controls.Add(Me.gbTagSelector)
        Me.Controls.Add(Me.TableLayoutPanel13)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelectPairings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Multivariate Analysis - Select Pairings"
        Me.TableLayoutPanel13.ResumeLayout(False)
        Me.gbSelectedTags.ResumeLayout(False)
        Me.gbTagSelector.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel13 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents ToolTipMain As System.Windows.Forms.ToolTip
    Public WithEvents gbSelectedTags As System.Windows.Forms.GroupBox
    Public WithEvents lstSelectedTags As System.Windows.Forms.ListBox
    Private WithEvents listBoxHelper1 As Helpers.Gui.ListBoxHelper
    Public WithEvents cmdRemoveAll As System.Windows.Forms.Button
    Public WithEvents cmdAddAll As System.Windows.Forms.Button
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents gbTagSelector As System.Windows.Forms.GroupBox
    Public WithEvents lstTags As System.Windows.Forms.ListBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
