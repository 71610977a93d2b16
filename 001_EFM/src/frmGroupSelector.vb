''' <summary>
''' Moves names (flow regimes or relationships of a group) between the available list (lstTags) and
''' the selected list (lstSelectedTags), both filled by the caller before SetupForm. OK and Apply
''' hand the selected names back in SelectedTags; WasCancelled tells that the window was left
''' without OK.
''' </summary>
Public Class frmGroupSelector
    Inherits System.Windows.Forms.Form

#Region "Public Propeties"
    ''' <summary>
    ''' Stays False only when the window closes with OK. After Apply then Cancel, it and Applied are
    ''' both True, and SelectedTags keeps what Apply stored.
    ''' </summary>
    Public Property WasCancelled As Boolean = False
    Public Property Applied As Boolean = False
    ''' <summary>The selected names as values, in list order, keyed by new GUIDs; Nothing until OK or Apply.</summary>
    Public Property SelectedTags As System.Collections.Specialized.OrderedDictionary
#End Region

#Region "Inicialization and load controls"
    ''' <summary>
    ''' SetUIChanges runs after InitializeComponent, so its resource texts replace the designer's
    ''' texts. Because it is Overridable, a derived form can relabel the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SetUIChanges()
    End Sub

    Public Overridable Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("00912")
        gbTagSelector.Text = EFM_RM.GetString("00913")
        gbSelectedTags.Text = EFM_RM.GetString("00914")
        ' Arrows are added here, so the resources hold only the words.
        cmdAdd.Text = String.Format("{0} ->", EFM_RM.GetString("01111"))
        cmdRemove.Text = String.Format("<- {0}", EFM_RM.GetString("01110"))
        cmdAddAll.Text = String.Format("{0} -->", EFM_RM.GetString("01109"))
        cmdRemoveAll.Text = String.Format("<-- {0}", EFM_RM.GetString("01108"))
        cmdOK.Text = EFM_RM.GetString("00000")
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdApply.Text = EFM_RM.GetString("00002")
    End Sub

    ''' <summary>Called by the caller once the lists are filled, before ShowDialog.</summary>
    Public Sub SetupForm()
        ' This resets the results, so a form that is shown again starts with no answer. OK and
        ' Apply stay disabled until MoveItems moves at least one item.
        WasCancelled = False
        Applied = False
        SelectedTags = Nothing
        cmdOK.Enabled = False
        cmdApply.Enabled = False
    End Sub
#End Region

#Region "Form & Controls General Events"
    Private Sub frmGroupSelector_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' OK takes the selected list as it stands at closing. Any other close sets only
        ' WasCancelled.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            SelectedTags = ListToTags(lstSelectedTags)
        Else
            WasCancelled = True
        End If
    End Sub

    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        SelectedTags = ListToTags(lstSelectedTags)
        ' Apply leaves the window open, and its button stays disabled until the next move. The
        ' same lists are therefore not handed back twice.
        Applied = True
        cmdApply.Enabled = False
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MoveItems(lstTags, lstSelectedTags, False)
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        MoveItems(lstSelectedTags, lstTags, False)
    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        MoveItems(lstTags, lstSelectedTags, True)
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        MoveItems(lstSelectedTags, lstTags, True)
    End Sub

    Private Sub lstTags_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTags.DoubleClick
        MoveItems(lstTags, lstSelectedTags, False)
    End Sub

    Private Sub lstSelectedTags_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelectedTags.DoubleClick
        MoveItems(lstSelectedTags, lstTags, False)
    End Sub
#End Region

#Region "Local Methods"
    ''' <summary>Moves the selected (or all) items of lstFrom to the end of lstTo.</summary>
    Private Sub MoveItems(ByVal lstFrom As System.Windows.Forms.ListBox, ByVal lstTo As System.Windows.Forms.ListBox, ByVal blnAll As Boolean)
        ' The items are copied out first, because removing them from lstFrom while enumerating
        ' lstFrom.Items or SelectedItems would change the collection being walked.
        Dim items As New List(Of Object)
        If blnAll Then
            For Each item As Object In lstFrom.Items
                items.Add(item)
            Next
        Else
            For Each item As Object In lstFrom.SelectedItems
                items.Add(item)
            Next
        End If
        ' When nothing is selected, or the list is empty, the buttons are left unchanged.
        If items.Count = 0 Then Exit Sub
        For Each item As Object In items
            lstFrom.Items.Remove(item)
            lstTo.Items.Add(item)
        Next
        ' Any move enables OK and Apply, even one that puts the lists back as they were.
        cmdOK.Enabled = True
        cmdApply.Enabled = True
    End Sub

    Private Function ListToTags(ByVal lst As System.Windows.Forms.ListBox) As System.Collections.Specialized.OrderedDictionary
        Dim tags As New System.Collections.Specialized.OrderedDictionary
        ' Each call makes fresh GUID keys, so the keys from Apply and from OK never match. Only
        ' the values (item.ToString, in list order) carry the names. For example, "A","B" gives
        ' two entries with values "A" then "B". Equal names still get separate entries.
        For Each item As Object In lst.Items
            tags.Add(System.Guid.NewGuid.ToString, item.ToString)
        Next
        Return tags
    End Function
#End Region

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' The designer's components are disposed before the base form. The Finally block makes sure
    ''' the base form is disposed even if that first step throws.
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
    Public WithEvents gbTagSelector As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Both lists use MultiExtended selection, set in InitializeComponent, so a single Add or
    ''' Remove can move several items.
    ''' </summary>
    Public WithEvents lstTags As System.Windows.Forms.ListBox
    Public WithEvents gbSelectedTags As System.Windows.Forms.GroupBox
    Public WithEvents lstSelectedTags As System.Windows.Forms.ListBox
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    Public WithEvents cmdAddAll As System.Windows.Forms.Button
    Public WithEvents cmdRemoveAll As System.Windows.Forms.Button
    ''' <summary>
    ''' cmdOK carries DialogResult.OK and is the AcceptButton, so Enter closes with OK once it is
    ''' enabled. Closing this way fires FormClosing, which takes the selection.
    ''' </summary>
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdApply As System.Windows.Forms.Button
    ''' <summary>
    ''' cmdCancel is the CancelButton, so Escape closes with Cancel and sets WasCancelled.
    ''' </summary>
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbTagSelector = New System.Windows.Forms.GroupBox()
        Me.lstTags = New System.Windows.Forms.ListBox()
        Me.gbSelectedTags = New System.Windows.Forms.GroupBox()
        Me.lstSelectedTags = New System.Windows.Forms.ListBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdAddAll = New System.Windows.Forms.Button()
        Me.cmdRemoveAll = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.gbTagSelector.SuspendLayout()
        Me.gbSelectedTags.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbTagSelector
        '
        Me.gbTagSelector.Controls.Add(Me.lstTags)
        Me.gbTagSelector.Location = New System.Drawing.Point(12, 12)
        Me.gbTagSelector.Name = "gbTagSelector"
        Me.gbTagSelector.Size = New System.Drawing.Size(230, 262)
        Me.gbTagSelector.TabIndex = 0
        Me.gbTagSelector.TabStop = False
        Me.gbTagSelector.Text = "Available"
        '
        'lstTags
        '
        Me.lstTags.IntegralHeight = False
        Me.lstTags.Location = New System.Drawing.Point(6, 19)
        Me.lstTags.Name = "lstTags"
        Me.lstTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstTags.Size = New System.Drawing.Size(218, 235)
        Me.lstTags.TabIndex = 0
        '
        'gbSelectedTags
        '
        Me.gbSelectedTags.Controls.Add(Me.lstSelectedTags)
        Me.gbSelectedTags.Location = New System.Drawing.Point(360, 12)
        Me.gbSelectedTags.Name = "gbSelectedTags"
        Me.gbSelectedTags.Size = New System.Drawing.Size(230, 262)
        Me.gbSelectedTags.TabIndex = 5
        Me.gbSelectedTags.TabStop = False
        Me.gbSelectedTags.Text = "Selected"
        '
        'lstSelectedTags
        '
        Me.lstSelectedTags.IntegralHeight = False
        Me.lstSelectedTags.Location = New System.Drawing.Point(6, 19)
        Me.lstSelectedTags.Name = "lstSelectedTags"
        Me.lstSelectedTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSelectedTags.Size = New System.Drawing.Size(218, 235)
        Me.lstSelectedTags.TabIndex = 0
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(250, 80)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(102, 25)
        Me.cmdAdd.TabIndex = 1
        Me.cmdAdd.Text = "Add ->"
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(250, 111)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(102, 25)
        Me.cmdRemove.TabIndex = 2
        Me.cmdRemove.Text = "<- Remove"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.Location = New System.Drawing.Point(250, 152)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(102, 25)
        Me.cmdAddAll.TabIndex = 3
        Me.cmdAddAll.Text = "Add all -->"
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Location = New System.Drawing.Point(250, 183)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(102, 25)
        Me.cmdRemoveAll.TabIndex = 4
        Me.cmdRemoveAll.Text = "<-- Remove all"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(351, 284)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(77, 23)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'cmdApply
        '
        Me.cmdApply.Enabled = False
        Me.cmdApply.Location = New System.Drawing.Point(432, 284)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(77, 23)
        Me.cmdApply.TabIndex = 7
        Me.cmdApply.Text = "Apply"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(513, 284)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(77, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        '
        'frmGroupSelector
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(602, 319)
        Me.Controls.Add(Me.gbTagSelector)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAddAll)
        Me.Controls.Add(Me.cmdRemoveAll)
        Me.Controls.Add(Me.gbSelectedTags)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGroupSelector"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Group Members"
        Me.gbTagSelector.ResumeLayout(False)
        Me.gbSelectedTags.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
