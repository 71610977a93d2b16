<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMultivariateAnalysisSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMultivariateAnalysisSettings))
        Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lblNumricalMethod = New System.Windows.Forms.Label
        Me.cboNumericalMethods = New System.Windows.Forms.ComboBox
        Me.gbActivate = New System.Windows.Forms.GroupBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.cmdSelectPairing = New System.Windows.Forms.Button
        Me.fgTags = New FlexCell.Grid
        Me.TableLayoutPanel13.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbActivate.SuspendLayout()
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
        Me.TableLayoutPanel13.Location = New System.Drawing.Point(241, 317)
        Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
        Me.TableLayoutPanel13.RowCount = 1
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel13.Size = New System.Drawing.Size(258, 33)
        Me.TableLayoutPanel13.TabIndex = 28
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
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 260.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblNumricalMethod, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cboNumericalMethods, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 13)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(485, 29)
        Me.TableLayoutPanel1.TabIndex = 30
        '
        'lblNumricalMethod
        '
        Me.lblNumricalMethod.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumricalMethod.AutoSize = True
        Me.lblNumricalMethod.Location = New System.Drawing.Point(3, 8)
        Me.lblNumricalMethod.Name = "lblNumricalMethod"
        Me.lblNumricalMethod.Size = New System.Drawing.Size(87, 13)
        Me.lblNumricalMethod.TabIndex = 0
        Me.lblNumricalMethod.Text = "Numeric method:"
        '
        'cboNumericalMethods
        '
        Me.cboNumericalMethods.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboNumericalMethods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumericalMethods.FormattingEnabled = True
        Me.cboNumericalMethods.Location = New System.Drawing.Point(103, 4)
        Me.cboNumericalMethods.Name = "cboNumericalMethods"
        Me.cboNumericalMethods.Size = New System.Drawing.Size(214, 21)
        Me.cboNumericalMethods.TabIndex = 1
        '
        'gbActivate
        '
        Me.gbActivate.BackColor = System.Drawing.SystemColors.Control
        Me.gbActivate.Controls.Add(Me.lblDescription)
        Me.gbActivate.Controls.Add(Me.cmdSelectPairing)
        Me.gbActivate.Controls.Add(Me.fgTags)
        Me.gbActivate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbActivate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbActivate.Location = New System.Drawing.Point(4, 48)
        Me.gbActivate.Name = "gbActivate"
        Me.gbActivate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbActivate.Size = New System.Drawing.Size(489, 258)
        Me.gbActivate.TabIndex = 31
        Me.gbActivate.TabStop = False
        Me.gbActivate.Text = "Variable Picker"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(6, 16)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(479, 27)
        Me.lblDescription.TabIndex = 8
        Me.lblDescription.Text = "Associate other variables by selecting the desired flow regime – relationship pai" & _
            "rings."
        '
        'cmdSelectPairing
        '
        Me.cmdSelectPairing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectPairing.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectPairing.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectPairing.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSelectPairing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectPairing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectPairing.Location = New System.Drawing.Point(390, 46)
        Me.cmdSelectPairing.Name = "cmdSelectPairing"
        Me.cmdSelectPairing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectPairing.Size = New System.Drawing.Size(88, 24)
        Me.cmdSelectPairing.TabIndex = 5
        Me.cmdSelectPairing.Text = "Select pairings..."
        Me.cmdSelectPairing.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdSelectPairing.UseVisualStyleBackColor = False
        '
        'fgTags
        '
        Me.fgTags.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgTags.CheckedImage = CType(resources.GetObject("fgTags.CheckedImage"), System.Drawing.Bitmap)
        Me.fgTags.Cols = 3
        Me.fgTags.DisplayRowArrow = True
        Me.fgTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fgTags.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fgTags.Location = New System.Drawing.Point(6, 46)
        Me.fgTags.Name = "fgTags"
        Me.fgTags.Rows = 2
        Me.fgTags.SelectionMode = CType(1, Short)
        Me.fgTags.Size = New System.Drawing.Size(378, 197)
        Me.fgTags.TabIndex = 4
        Me.fgTags.UncheckedImage = CType(resources.GetObject("fgTags.UncheckedImage"), System.Drawing.Bitmap)
        '
        'FrmMultivariateAnalysisSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 356)
        Me.Controls.Add(Me.gbActivate)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TableLayoutPanel13)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMultivariateAnalysisSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Multivariate Analysis - Settings"
        Me.TableLayoutPanel13.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.gbActivate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel13 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumricalMethod As System.Windows.Forms.Label
    Friend WithEvents cboNumericalMethods As System.Windows.Forms.ComboBox
    Public WithEvents gbActivate As System.Windows.Forms.GroupBox
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents cmdSelectPairing As System.Windows.Forms.Button
    Public WithEvents fgTags As FlexCell.Grid
End Class
