''' <summary>
''' Asks for one new name (or value). The caller sets Text and lblValue, and reads NewName after
''' ShowDialog returns OK; a duplicate is checked by the caller against its own list.
''' </summary>
Public Class FrmAddNew
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"
    ''' <summary>
    ''' Starts empty, so NewName reads empty if it is read before the form has closed.
    ''' </summary>
    Private mstrNewName As String = ""
#End Region

#Region "Public Propeties"
    ''' <summary>The name typed, trimmed; empty unless the dialog was closed with OK.</summary>
    Public ReadOnly Property NewName() As String
        Get
            Return mstrNewName
        End Get
    End Property
#End Region

#Region "Inicialization and load controls"
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so the resource strings replace the designer's texts; the
        ' window title is not set here.
        SetUIChanges()
    End Sub

    Public Sub SetUIChanges()
        ' The label gets a colon after the resource string.
        lblValue.Text = String.Format("{0}:", EFM_RM.GetString("01271"))
        cmdOK.Text = EFM_RM.GetString("00000")
        cmdCancel.Text = EFM_RM.GetString("00001")
    End Sub
#End Region

#Region "Form & Controls General Events"
    ''' <summary>
    ''' Trim makes a name of only spaces count as empty. cmdOK starts disabled in the designer, so
    ''' OK stays unavailable until the first non-blank character is typed.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' An empty name is refused.
        cmdOK.Enabled = txtName.Text.Trim.Length > 0
    End Sub

    Private Sub FrmAddNew_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' DialogResult comes from the button pressed. Closing by the title bar gives Cancel, so
        ' NewName is then empty.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            mstrNewName = txtName.Text.Trim
        Else
            mstrNewName = ""
        End If
    End Sub
#End Region

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' The Finally makes the base Dispose run even if disposing the components throws.
    ''' </summary>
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
    Public WithEvents lblValue As System.Windows.Forms.Label
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblValue
        '
        Me.lblValue.Location = New System.Drawing.Point(12, 15)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(80, 18)
        Me.lblValue.TabIndex = 0
        Me.lblValue.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(95, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(225, 20)
        Me.txtName.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(162, 46)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(77, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(243, 46)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(77, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'FrmAddNew
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 81)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddNew"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
