''' <summary>
''' Tells that the plotter program was not found and lets the user locate it. PathToPlotter holds the
''' chosen program after OK, else it is empty (RunEFMPlotter then gives up).
''' </summary>
Public Class frmPlotterWarning
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"
    ''' <summary>
    ''' Set only when the form closes, so it reads empty while the dialog is still open. Any close
    ''' other than OK sets it back to empty, so a cancelled second showing does not return the path
    ''' chosen in an earlier one.
    ''' </summary>
    Private mstrPathToPlotter As String = ""
#End Region

#Region "Public Propeties"
    Public ReadOnly Property PathToPlotter() As String
        Get
            Return mstrPathToPlotter
        End Get
    End Property
#End Region

#Region "Inicialization and load controls"
    Public Sub New()
        InitializeComponent()
        ' SetUIChanges runs after InitializeComponent because it replaces texts the designer has
        ' just set. Called before it, the controls would still be Nothing.
        SetUIChanges()
    End Sub

    Public Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("01423")
        lblMessage.Text = "The plotter program was not found. Browse to its program file to plot the results, or cancel."
        cmdBrowse.Text = "&Browse..."
        cmdOK.Text = EFM_RM.GetString("00000")
        cmdCancel.Text = EFM_RM.GetString("00001")
    End Sub
#End Region

#Region "Form & Controls General Events"
    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim strFile As String = GetPlotterDialog(frmMain.DefInstance)
        ' An empty result (cancelled) keeps what was chosen before.
        If strFile.Length > 0 Then
            ' This assignment raises txtPath_TextChanged, the only place that enables cmdOK. The
            ' box is read-only, so Browse is the only way to fill it.
            txtPath.Text = strFile
        End If
    End Sub

    Private Sub txtPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged
        ' OK is enabled only when the text names an existing file. A path to a folder fails
        ' File.Exists. The check runs only when the text changes.
        cmdOK.Enabled = txtPath.Text.Length > 0 AndAlso System.IO.File.Exists(txtPath.Text)
    End Sub

    Private Sub frmPlotterWarning_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' cmdOK's designer DialogResult is OK, so clicking it, or pressing Enter through
        ' AcceptButton while it is enabled, sets DialogResult before this handler runs. The path
        ' is copied while txtPath still exists.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            mstrPathToPlotter = txtPath.Text
        Else
            mstrPathToPlotter = ""
        End If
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
    Public WithEvents lblMessage As System.Windows.Forms.Label
    Public WithEvents txtPath As System.Windows.Forms.TextBox
    Public WithEvents cmdBrowse As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(416, 36)
        Me.lblMessage.TabIndex = 0
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(12, 54)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(330, 20)
        Me.txtPath.TabIndex = 1
        Me.txtPath.TabStop = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(351, 52)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(77, 23)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "&Browse..."
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(270, 90)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(77, 23)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(351, 90)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(77, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'frmPlotterWarning
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 125)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPlotterWarning"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Locate the plotter program"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
