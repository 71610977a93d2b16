''' <summary>
''' Picks one existing name (cboExisting, filled by the caller) and asks for its new name. After the
''' dialog, OldName and NewName hold the choice, or are both empty when it was cancelled.
''' </summary>
Friend Class frmRename
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"
    ''' <summary>
    ''' Filled only in FormClosing, so both fields read empty while the dialog is open.
    ''' </summary>
    Private mstrNewName As String = ""
    Private mstrOldName As String = ""
#End Region

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmRename
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmRename
        Get
            ' Callers dispose it after each use, so the next use gets a fresh, empty form.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag tells New that this getter is building it, so New registers itself as
                ' the default instance. The getter then stores the same object again.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmRename()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmRename)
            ' Setting Nothing makes the next Get build a new form.
            m_vb6FormDefInstance = value
        End Set
    End Property
#End Region

#Region "Public Propeties"
    Public ReadOnly Property NewName() As String
        Get
            Return mstrNewName
        End Get
    End Property

    Public ReadOnly Property OldName() As String
        Get
            Return mstrOldName
        End Get
    End Property
#End Region

#Region "Inicialization and load controls"
    Public Sub New()
        ' Registration happens only when no default instance exists. A form created with New while
        ' another is alive stays separate and does not replace it.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
        SetUIChanges()
    End Sub

    Public Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("00880")
        lblExisting.Text = String.Format("{0}:", EFM_RM.GetString("01271"))
        lblNewName.Text = "New name:"
        cmdOK.Text = EFM_RM.GetString("00000")
        cmdCancel.Text = EFM_RM.GetString("00001")
    End Sub
#End Region

#Region "Form & Controls General Events"
    Private Sub cboExisting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboExisting.SelectedIndexChanged
        ' The chosen name is copied in and fully selected, so typing replaces it. The assignment
        ' fires txtName_TextChanged, which keeps OK disabled because the text still equals
        ' cboExisting.Text.
        txtName.Text = cboExisting.Text
        txtName.SelectionStart = 0
        txtName.SelectionLength = txtName.Text.Length
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' An empty name, or the existing name unchanged, is refused.
        Dim strName As String = txtName.Text.Trim
        ' SelectedIndex >= 0 requires that a name has been picked. Example: with "Alpha" selected,
        ' " Alpha " trims to "Alpha" and is refused, while "alpha" passes because the ordinal
        ' comparison is case-sensitive.
        cmdOK.Enabled = strName.Length > 0 AndAlso cboExisting.SelectedIndex >= 0 AndAlso
            Not String.Equals(strName, cboExisting.Text, StringComparison.Ordinal)
    End Sub

    Private Sub frmRename_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancel, Escape and the title bar's close all leave both names empty.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            ' The trimmed text is stored, the same value the OK check tested. OldName is the
            ' item's text, not its index.
            mstrNewName = txtName.Text.Trim
            mstrOldName = cboExisting.Text
        Else
            mstrNewName = ""
            mstrOldName = ""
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
    Public WithEvents lblExisting As System.Windows.Forms.Label
    Public WithEvents cboExisting As System.Windows.Forms.ComboBox
    Public WithEvents lblNewName As System.Windows.Forms.Label
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblExisting = New System.Windows.Forms.Label()
        Me.cboExisting = New System.Windows.Forms.ComboBox()
        Me.lblNewName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblExisting
        '
        Me.lblExisting.Location = New System.Drawing.Point(12, 15)
        Me.lblExisting.Name = "lblExisting"
        Me.lblExisting.Size = New System.Drawing.Size(90, 18)
        Me.lblExisting.TabIndex = 0
        Me.lblExisting.Text = "Name:"
        '
        'cboExisting
        '
        Me.cboExisting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExisting.Location = New System.Drawing.Point(105, 12)
        Me.cboExisting.Name = "cboExisting"
        Me.cboExisting.Size = New System.Drawing.Size(215, 21)
        Me.cboExisting.TabIndex = 1
        '
        'lblNewName
        '
        Me.lblNewName.Location = New System.Drawing.Point(12, 45)
        Me.lblNewName.Name = "lblNewName"
        Me.lblNewName.Size = New System.Drawing.Size(90, 18)
        Me.lblNewName.TabIndex = 2
        Me.lblNewName.Text = "New name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(105, 42)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(215, 20)
        Me.txtName.TabIndex = 3
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(162, 76)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(77, 23)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(243, 76)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(77, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        '
        'frmRename
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 111)
        Me.Controls.Add(Me.lblExisting)
        Me.Controls.Add(Me.cboExisting)
        Me.Controls.Add(Me.lblNewName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRename"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rename"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
