Imports System.Globalization

''' <summary>
''' Edits the missing-value identifiers of an HDF5 job: the list lstMissingValues of the owner
''' (frmHDF5ProcessData or frmHDF5ImportRegime). Values are numbers, each listed once, written in
''' the current culture as the job parses them. OK puts the list back and renews the owner's
''' text of it (UpdateMissingListText).
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class frmHDF5MissingDataIdentifiers
    Inherits System.Windows.Forms.Form

#Region "Designer"
    ''' <summary>
    ''' Component disposal happens only when disposing is True, and the base Dispose runs in Finally
    ''' even if that disposal throws.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lstValues = New System.Windows.Forms.ListBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(12, 9)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(300, 42)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Identifiers are numeric values that will be treated as missing data."
        '
        'lstValues
        '
        Me.lstValues.FormattingEnabled = True
        Me.lstValues.Location = New System.Drawing.Point(12, 54)
        Me.lstValues.Name = "lstValues"
        Me.lstValues.Size = New System.Drawing.Size(200, 134)
        Me.lstValues.TabIndex = 1
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.Location = New System.Drawing.Point(12, 200)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(37, 13)
        Me.lblValue.TabIndex = 2
        Me.lblValue.Text = "Value:"
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(60, 197)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(152, 20)
        Me.txtValue.TabIndex = 3
        '
        'cmdAdd
        '
        Me.cmdAdd.Enabled = False
        Me.cmdAdd.Location = New System.Drawing.Point(220, 195)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(92, 25)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "Add Identifier"
        '
        'cmdDelete
        '
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(220, 54)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(92, 25)
        Me.cmdDelete.TabIndex = 5
        Me.cmdDelete.Text = "Delete Identifier"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(160, 232)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(239, 232)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        '
        'frmHDF5MissingDataIdentifiers
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(324, 269)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lstValues)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHDF5MissingDataIdentifiers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Missing Data Identifiers"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lstValues As System.Windows.Forms.ListBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' Replaces the designer's texts with resource strings. It is called from New after
    ''' InitializeComponent, so every control already exists.
    ''' </summary>
    Private Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("00938")
        lblDescription.Text = EFM_RM.GetString("00937") & "."
        lblValue.Text = String.Format("{0}:", EFM_RM.GetString("00940"))
        cmdAdd.Text = EFM_RM.GetString("00934")
        cmdDelete.Text = EFM_RM.GetString("00935")
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    Public Sub New()
        InitializeComponent()
        SetUIChanges()
    End Sub

    ''' <summary>The owner's list; the owner is late bound, as both HDF5 windows hold one.</summary>
    Private ReadOnly Property OwnerList As List(Of String)
        Get
            ' The form must be shown with an Owner whose lstMissingValues is a List(Of String);
            ' otherwise this late-bound read fails at run time. The cast returns the owner's list
            ' object itself, not a copy.
            Return CType(CObj(Owner).lstMissingValues, List(Of String))
        End Get
    End Property

    ''' <summary>
    ''' The entries are copied into the list box, so all edits touch only the copy until OK. Owner
    ''' entries are shown as they are, without re-parsing or duplicate checks.
    ''' </summary>
    Private Sub frmHDF5MissingDataIdentifiers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each strValue As String In OwnerList
            lstValues.Items.Add(strValue)
        Next
        Me.ActiveControl = txtValue
    End Sub

    Private Sub txtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        ' Text that is only whitespace keeps Add disabled, so cmdAdd_Click never runs with blank
        ' input.
        cmdAdd.Enabled = txtValue.Text.Trim.Length > 0
        ' Enter adds a typed value; with none it closes with OK.
        Me.AcceptButton = If(cmdAdd.Enabled, cmdAdd, cmdOK)
    End Sub

    Private Sub lstValues_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstValues.SelectedIndexChanged
        ' SelectedIndex is -1 with no selection, which keeps Delete off and stops RemoveAt from
        ' getting -1.
        cmdDelete.Enabled = lstValues.SelectedIndex >= 0
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim dblValue As Double
        ' AllowThousands accepts group separators. For example, in a culture using commas, "1,000"
        ' parses to 1000 and is listed as "1000". On failure the text stays in the box so it can
        ' be corrected.
        If Not Double.TryParse(txtValue.Text.Trim, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, dblValue) Then
            MessageBox.Show(String.Format("{0} {1} {2}.", EFM_RM.GetString("00942"), txtValue.Text.Trim, EFM_RM.GetString("00943")), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' One spelling per number, so -901 and -901.0 are the same identifier.
        Dim strValue As String = dblValue.ToString(CultureInfo.CurrentCulture)
        ' The match is on the formatted string, so it finds an entry only when it has exactly this
        ' spelling.
        If lstValues.Items.Contains(strValue) Then
            MessageBox.Show(String.Format("{0}.", EFM_RM.GetString("00941")), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        lstValues.Items.Add(strValue)
        ' Clearing raises TextChanged, which disables Add and makes OK the accept button again.
        txtValue.Clear()
        txtValue.Focus()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        lstValues.Items.RemoveAt(lstValues.SelectedIndex)
    End Sub

    Private Sub frmHDF5MissingDataIdentifiers_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' DialogResult is OK only when cmdOK closed the form. Cancel or the close box leaves the
        ' owner's list unchanged.
        If Me.DialogResult <> DialogResult.OK Then Exit Sub
        Dim lstList As List(Of String) = OwnerList
        ' The owner's list is emptied and refilled in place, in list box order, so anything that
        ' holds this list sees the new values.
        lstList.Clear()
        For Each strValue As String In lstValues.Items
            lstList.Add(strValue)
        Next
        ' This runs after the list is refilled, so the owner builds its text from the new
        ' contents.
        CObj(Owner).UpdateMissingListText()
    End Sub

End Class
