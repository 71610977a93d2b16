''' <summary>
''' Chooses the relationships whose computation arrays the compute writes (each relationship's
''' Arrays option). Must be shown with the main window as owner; OK writes the choice into the
''' model and onto the relationship page of the current relationship.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class frmSelectArraysOutput
    Inherits System.Windows.Forms.Form

#Region "Designer"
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
        Me.lblRelationships = New System.Windows.Forms.Label()
        Me.chkRelationships = New System.Windows.Forms.CheckedListBox()
        Me.cmdSelectAll = New System.Windows.Forms.Button()
        Me.cmdDeselectAll = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblRelationships
        '
        Me.lblRelationships.AutoSize = True
        Me.lblRelationships.Location = New System.Drawing.Point(12, 9)
        Me.lblRelationships.Name = "lblRelationships"
        Me.lblRelationships.Size = New System.Drawing.Size(250, 13)
        Me.lblRelationships.TabIndex = 0
        Me.lblRelationships.Text = "Write computation arrays for the relationships:"
        '
        'chkRelationships
        '
        Me.chkRelationships.CheckOnClick = True
        Me.chkRelationships.FormattingEnabled = True
        Me.chkRelationships.Location = New System.Drawing.Point(12, 27)
        Me.chkRelationships.Name = "chkRelationships"
        Me.chkRelationships.Size = New System.Drawing.Size(300, 244)
        Me.chkRelationships.TabIndex = 1
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Location = New System.Drawing.Point(12, 280)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(85, 25)
        Me.cmdSelectAll.TabIndex = 2
        Me.cmdSelectAll.Text = "Select all"
        '
        'cmdDeselectAll
        '
        Me.cmdDeselectAll.Location = New System.Drawing.Point(103, 280)
        Me.cmdDeselectAll.Name = "cmdDeselectAll"
        Me.cmdDeselectAll.Size = New System.Drawing.Size(85, 25)
        Me.cmdDeselectAll.TabIndex = 3
        Me.cmdDeselectAll.Text = "Deselect all"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(160, 316)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(239, 316)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        '
        'frmSelectArraysOutput
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(324, 353)
        Me.Controls.Add(Me.lblRelationships)
        Me.Controls.Add(Me.chkRelationships)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.cmdDeselectAll)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectArraysOutput"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Arrays Output"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblRelationships As System.Windows.Forms.Label
    Friend WithEvents chkRelationships As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents cmdDeselectAll As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' Assigned in Load and read again in FormClosing, so the form has to be shown with its owner
    ''' before it closes.
    ''' </summary>
    Private mfrmParent As frmMain

    Private Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("00381")
        lblRelationships.Text = String.Format("{0}:", EFM_RM.GetString("01174"))
        cmdSelectAll.Text = EFM_RM.GetString("00122")
        cmdDeselectAll.Text = EFM_RM.GetString("00123")
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    Public Sub New()
        InitializeComponent()
        SetUIChanges()
    End Sub

    Private Sub frmSelectArraysOutput_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Owner must be a frmMain. With no owner the cast gives Nothing and SaveCurrent fails, and
        ' an owner of another form type makes CType throw.
        mfrmParent = CType(Owner, frmMain)
        ' The page's edits of the current relationship count, so they go into the model first.
        mfrmParent.SaveCurrent()
        Dim objModel As ModelData = mfrmParent.mobjEFM.LoadedModelData
        ' Item i - 1 is relationship i.
        For i As Integer = 1 To objModel.CriterionCount
            ' Each box starts in the state of that relationship's Arrays option.
            chkRelationships.Items.Add(objModel.CriterionByIndex(i).CriterionName, objModel.CriterionByIndex(i).Options(Criterion.Processing.Arrays))
        Next
    End Sub

    ''' <summary>
    ''' One handler serves both buttons, and sender tells them apart: Select all checks every item,
    ''' Deselect all unchecks every item.
    ''' </summary>
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click, cmdDeselectAll.Click
        For i As Integer = 0 To chkRelationships.Items.Count - 1
            chkRelationships.SetItemChecked(i, sender Is cmdSelectAll)
        Next
    End Sub

    Private Sub frmSelectArraysOutput_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel, Escape and the close box leave both the model and the page untouched.
        If Me.DialogResult <> DialogResult.OK Then Exit Sub
        Dim objModel As ModelData = mfrmParent.mobjEFM.LoadedModelData
        ' Math.Min keeps the loop within both collections. If the model has 5 relationships and
        ' the list has 4 items, only relationships 1 to 4 are written.
        For i As Integer = 1 To Math.Min(objModel.CriterionCount, chkRelationships.Items.Count)
            objModel.CriterionByIndex(i).Options(Criterion.Processing.Arrays) = chkRelationships.GetItemChecked(i - 1)
        Next
        If mfrmParent.mobjEFM.CurrentCriterion IsNot Nothing Then
            ' The page checkbox still shows the old value. Syncing it here stops a later
            ' SaveCurrent, which copies the page into the model, from writing that old value back
            ' over the new option.
            mfrmParent.cbOptions(Criterion.Processing.Arrays).Checked = mfrmParent.mobjEFM.CurrentCriterion.Options(Criterion.Processing.Arrays)
        End If
    End Sub

End Class
