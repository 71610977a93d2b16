<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHDF5DatasetPicker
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHDF5DatasetPicker))
        Me.HDFView = New System.Windows.Forms.TreeView
        Me.HDFimageList = New System.Windows.Forms.ImageList(Me.components)
        Me.lblDatasetName = New System.Windows.Forms.Label
        Me.lblColumns = New System.Windows.Forms.Label
        Me.lblRows = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.lblDataType = New System.Windows.Forms.Label
        Me.txtDataType = New System.Windows.Forms.TextBox
        Me.txtCols = New System.Windows.Forms.TextBox
        Me.txtRows = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.gbDatasetProperties = New System.Windows.Forms.GroupBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblDescription = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.gbDatasetProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'HDFView
        '
        Me.HDFView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HDFView.ImageIndex = 0
        Me.HDFView.ImageList = Me.HDFimageList
        Me.HDFView.Location = New System.Drawing.Point(10, 41)
        Me.HDFView.Name = "HDFView"
        Me.HDFView.SelectedImageIndex = 0
        Me.HDFView.Size = New System.Drawing.Size(481, 390)
        Me.HDFView.TabIndex = 0
        '
        'HDFimageList
        '
        Me.HDFimageList.ImageStream = CType(resources.GetObject("HDFimageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.HDFimageList.TransparentColor = System.Drawing.Color.Transparent
        Me.HDFimageList.Images.SetKeyName(0, "Root")
        Me.HDFimageList.Images.SetKeyName(1, "Dataset")
        Me.HDFimageList.Images.SetKeyName(2, "FolderClose")
        Me.HDFimageList.Images.SetKeyName(3, "FolderOpen")
        Me.HDFimageList.Images.SetKeyName(4, "FolderCloseA")
        Me.HDFimageList.Images.SetKeyName(5, "DatasetA")
        Me.HDFimageList.Images.SetKeyName(6, "Text")
        Me.HDFimageList.Images.SetKeyName(7, "TextA")
        '
        'lblDatasetName
        '
        Me.lblDatasetName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDatasetName.AutoSize = True
        Me.lblDatasetName.Location = New System.Drawing.Point(3, 5)
        Me.lblDatasetName.Name = "lblDatasetName"
        Me.lblDatasetName.Size = New System.Drawing.Size(73, 13)
        Me.lblDatasetName.TabIndex = 1
        Me.lblDatasetName.Text = "Dataset name"
        '
        'lblColumns
        '
        Me.lblColumns.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblColumns.AutoSize = True
        Me.lblColumns.Location = New System.Drawing.Point(137, 28)
        Me.lblColumns.Name = "lblColumns"
        Me.lblColumns.Size = New System.Drawing.Size(47, 13)
        Me.lblColumns.TabIndex = 2
        Me.lblColumns.Text = "Columns"
        '
        'lblRows
        '
        Me.lblRows.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRows.AutoSize = True
        Me.lblRows.Location = New System.Drawing.Point(3, 28)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(34, 13)
        Me.lblRows.TabIndex = 3
        Me.lblRows.Text = "Rows"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 56.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 62.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 165.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblDatasetName, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPath, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDataType, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDataType, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCols, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblColumns, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRows, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtRows, 1, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 19)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(469, 46)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtPath, 3)
        Me.txtPath.Location = New System.Drawing.Point(89, 3)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(150, 20)
        Me.txtPath.TabIndex = 4
        '
        'lblDataType
        '
        Me.lblDataType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDataType.AutoSize = True
        Me.lblDataType.Location = New System.Drawing.Point(245, 5)
        Me.lblDataType.Name = "lblDataType"
        Me.lblDataType.Size = New System.Drawing.Size(53, 13)
        Me.lblDataType.TabIndex = 7
        Me.lblDataType.Text = "Data type"
        '
        'txtDataType
        '
        Me.txtDataType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtDataType.Location = New System.Drawing.Point(307, 3)
        Me.txtDataType.Name = "txtDataType"
        Me.txtDataType.ReadOnly = True
        Me.txtDataType.Size = New System.Drawing.Size(81, 20)
        Me.txtDataType.TabIndex = 9
        '
        'txtCols
        '
        Me.txtCols.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtCols.Location = New System.Drawing.Point(193, 26)
        Me.txtCols.Name = "txtCols"
        Me.txtCols.ReadOnly = True
        Me.txtCols.Size = New System.Drawing.Size(42, 20)
        Me.txtCols.TabIndex = 5
        '
        'txtRows
        '
        Me.txtRows.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtRows.Location = New System.Drawing.Point(89, 26)
        Me.txtRows.Name = "txtRows"
        Me.txtRows.ReadOnly = True
        Me.txtRows.Size = New System.Drawing.Size(42, 20)
        Me.txtRows.TabIndex = 6
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 88.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 87.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdCancel, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdOK, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(234, 511)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(259, 34)
        Me.TableLayoutPanel2.TabIndex = 10
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(178, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCancel.UseVisualStyleBackColor = False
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
        Me.cmdOK.Location = New System.Drawing.Point(91, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&Select"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'gbDatasetProperties
        '
        Me.gbDatasetProperties.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDatasetProperties.Controls.Add(Me.TableLayoutPanel1)
        Me.gbDatasetProperties.Location = New System.Drawing.Point(12, 437)
        Me.gbDatasetProperties.Name = "gbDatasetProperties"
        Me.gbDatasetProperties.Size = New System.Drawing.Size(481, 68)
        Me.gbDatasetProperties.TabIndex = 11
        Me.gbDatasetProperties.TabStop = False
        Me.gbDatasetProperties.Text = "Dataset properties"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(9, 9)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(257, 13)
        Me.lblDescription.TabIndex = 12
        Me.lblDescription.Text = "Select the dataset to be used for input date and time."
        '
        'frmHDF5DatasetPicker
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(501, 546)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.gbDatasetProperties)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.HDFView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHDF5DatasetPicker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select HDF Dataset"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.gbDatasetProperties.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HDFView As System.Windows.Forms.TreeView
    Friend WithEvents HDFimageList As System.Windows.Forms.ImageList
    Friend WithEvents lblDatasetName As System.Windows.Forms.Label
    Friend WithEvents lblColumns As System.Windows.Forms.Label
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtRows As System.Windows.Forms.TextBox
    Friend WithEvents txtCols As System.Windows.Forms.TextBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblDataType As System.Windows.Forms.Label
    Friend WithEvents txtDataType As System.Windows.Forms.TextBox
    Friend WithEvents gbDatasetProperties As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblDescription As System.Windows.Forms.Label
End Class
