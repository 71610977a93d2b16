''' <summary>
''' Shows a result text (a run's status lines) in a read-only box. The caller sets Text,
''' gbLableForTextBox.Text and txtMessage.Text, and shows it modeless or as a dialog.
''' </summary>
Public Class frmResult
    Inherits System.Windows.Forms.Form

#Region "Inicialization and load controls"
    Public Sub New()
        InitializeComponent()
        ' Only the Close button's text is set here. The caller supplies the title, the group
        ' caption and the message.
        SetUIChanges()
    End Sub

    Public Sub SetUIChanges()
        cmdClose.Text = "&Close"
    End Sub
#End Region

#Region "Form & Controls General Events"
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' cmdClose's DialogResult already closes a form shown as a dialog. Close is what closes it
        ' when it is shown modeless.
        Me.Close()
    End Sub

    Private Sub frmResult_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The selection is reset to an empty caret at the start, so the text does not appear
        ' highlighted and the view begins at its first line.
        txtMessage.SelectionStart = 0
        txtMessage.SelectionLength = 0
    End Sub
#End Region

#Region "Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents gbLableForTextBox As System.Windows.Forms.GroupBox
    Public WithEvents txtMessage As System.Windows.Forms.TextBox
    Public WithEvents cmdClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbLableForTextBox = New System.Windows.Forms.GroupBox()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.gbLableForTextBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbLableForTextBox
        '
        Me.gbLableForTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbLableForTextBox.Controls.Add(Me.txtMessage)
        Me.gbLableForTextBox.Location = New System.Drawing.Point(12, 8)
        Me.gbLableForTextBox.Name = "gbLableForTextBox"
        Me.gbLableForTextBox.Size = New System.Drawing.Size(520, 312)
        Me.gbLableForTextBox.TabIndex = 0
        Me.gbLableForTextBox.TabStop = False
        '
        'txtMessage
        '
        Me.txtMessage.BackColor = System.Drawing.SystemColors.Window
        Me.txtMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMessage.TabIndex = 0
        Me.txtMessage.WordWrap = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdClose.Location = New System.Drawing.Point(455, 328)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(77, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "&Close"
        '
        'frmResult
        '
        Me.AcceptButton = Me.cmdClose
        Me.CancelButton = Me.cmdClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 361)
        Me.Controls.Add(Me.gbLableForTextBox)
        Me.Controls.Add(Me.cmdClose)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 200)
        Me.Name = "frmResult"
        Me.ShowIcon = False
        Me.Text = "Result"
        Me.gbLableForTextBox.ResumeLayout(False)
        Me.gbLableForTextBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
