<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgWarningWithList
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
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtListIDs = New System.Windows.Forms.TextBox()
        Me.lblLabelsMissing = New System.Windows.Forms.Label()
        Me.lblPleaseUse = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(135, 236)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(77, 23)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'txtListIDs
        '
        Me.txtListIDs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtListIDs.Location = New System.Drawing.Point(3, 46)
        Me.txtListIDs.Multiline = True
        Me.txtListIDs.Name = "txtListIDs"
        Me.txtListIDs.ReadOnly = True
        Me.txtListIDs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtListIDs.Size = New System.Drawing.Size(209, 153)
        Me.txtListIDs.TabIndex = 1
        '
        'lblLabelsMissing
        '
        Me.lblLabelsMissing.BackColor = System.Drawing.SystemColors.Control
        Me.lblLabelsMissing.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLabelsMissing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelsMissing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLabelsMissing.Location = New System.Drawing.Point(0, 9)
        Me.lblLabelsMissing.Name = "lblLabelsMissing"
        Me.lblLabelsMissing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLabelsMissing.Size = New System.Drawing.Size(212, 34)
        Me.lblLabelsMissing.TabIndex = 10
        Me.lblLabelsMissing.Text = "The following Label IDs are missing from the language file:"
        '
        'lblPleaseUse
        '
        Me.lblPleaseUse.BackColor = System.Drawing.SystemColors.Control
        Me.lblPleaseUse.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPleaseUse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPleaseUse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPleaseUse.Location = New System.Drawing.Point(0, 204)
        Me.lblPleaseUse.Name = "lblPleaseUse"
        Me.lblPleaseUse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPleaseUse.Size = New System.Drawing.Size(212, 34)
        Me.lblPleaseUse.TabIndex = 11
        Me.lblPleaseUse.Text = "Please use the ""Edit Language Files"" interface to fix and then update.  "
        '
        'dlgWarningWithList
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(217, 262)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblPleaseUse)
        Me.Controls.Add(Me.lblLabelsMissing)
        Me.Controls.Add(Me.txtListIDs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgWarningWithList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Warning"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtListIDs As System.Windows.Forms.TextBox
    Public WithEvents lblLabelsMissing As System.Windows.Forms.Label
    Public WithEvents lblPleaseUse As System.Windows.Forms.Label
End Class
