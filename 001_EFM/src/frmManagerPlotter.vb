''' <summary>
''' Lists the plotter program locations kept in the registry, one per program version plus
''' "Default", and lets the user add, change and remove them. The caller reads DictFiles and LastDir
''' after OK and writes the list back to the registry.
''' </summary>
Public Class frmManagerPlotter
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"
    ''' <summary>
    ''' Working copy of the caller's list, with keys compared without regard to case; every edit in
    ''' this form goes here.
    ''' </summary>
    Private mDictFiles As Dictionary(Of String, String)
    Private mInitDir As String
#End Region

#Region "Public Propeties"
    ''' <summary>Version key to the plotter program's path; always holds "Default".</summary>
    Public ReadOnly Property DictFiles() As Dictionary(Of String, String)
        Get
            ' Returns the working copy itself, so the caller sees every Add, Change and Remove
            ' made before OK.
            Return mDictFiles
        End Get
    End Property

    ''' <summary>The folder browsed last.</summary>
    Public ReadOnly Property LastDir() As String
        Get
            Return mInitDir
        End Get
    End Property
#End Region

#Region "Inicialization and load controls"
    Public Sub New(ByVal dictFiles As Dictionary(Of String, String), ByVal initDir As String)
        InitializeComponent()
        ' Runs after InitializeComponent, so these captions replace the designer's fixed English
        ' text.
        SetUIChanges()
        ' A copy is edited, so Cancel leaves the caller's list as it was.
        mDictFiles = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If dictFiles IsNot Nothing Then
            For Each key As String In dictFiles.Keys
                ' Nothing values become empty strings, so the list and the Length checks in
                ' BrowseForPlotter never meet Nothing. Caller keys that differ only by case
                ' collapse into one entry, and the last one read wins.
                mDictFiles(key) = If(dictFiles(key), "")
            Next
        End If
        ' The caller writes "Default" back by name, so it is always there.
        If Not mDictFiles.ContainsKey(RegistryAccess.EFMPLOTTERDEFAULT) Then
            mDictFiles.Add(RegistryAccess.EFMPLOTTERDEFAULT, "")
        End If
        ' Never Nothing from here on, because BrowseForPlotter tests its Length.
        mInitDir = If(initDir, "")
        FillList()
    End Sub

    Public Sub SetUIChanges()
        ' Some captions come from resources and others stay fixed English text.
        Me.Text = String.Format("{0} locations", EFM_RM.GetString("01177"))
        colVersion.Text = "Version"
        colLocation.Text = "Location"
        cmdAdd.Text = String.Format("{0}...", EFM_RM.GetString("01111"))
        cmdChange.Text = "C&hange..."
        cmdRemove.Text = EFM_RM.GetString("01110")
        cmdOK.Text = EFM_RM.GetString("00000")
        cmdCancel.Text = EFM_RM.GetString("00001")
    End Sub

    Private Sub FillList(Optional ByVal strSelectKey As String = "")
        ' BeginUpdate stops a repaint for each item while the list is rebuilt.
        lvPlotters.BeginUpdate()
        lvPlotters.Items.Clear()
        For Each key As String In mDictFiles.Keys
            Dim item As New System.Windows.Forms.ListViewItem(key)
            item.SubItems.Add(mDictFiles(key))
            item.Tag = key
            lvPlotters.Items.Add(item)
            ' Reselects the entry just added or changed. With the default empty strSelectKey,
            ' nothing ends up selected.
            If String.Equals(key, strSelectKey, StringComparison.OrdinalIgnoreCase) Then item.Selected = True
        Next
        lvPlotters.EndUpdate()
        ' Called here as well because a list with no selection raises no SelectedIndexChanged, so
        ' the buttons would keep their old state.
        UpdateButtons()
    End Sub

    Private Sub UpdateButtons()
        Dim blnSelected As Boolean = lvPlotters.SelectedItems.Count > 0
        cmdChange.Enabled = blnSelected
        ' "Default" can be changed but not removed.
        cmdRemove.Enabled = blnSelected AndAlso Not String.Equals(SelectedKey(), RegistryAccess.EFMPLOTTERDEFAULT, StringComparison.OrdinalIgnoreCase)
    End Sub

    Private Function SelectedKey() As String
        If lvPlotters.SelectedItems.Count = 0 Then Return ""
        ' The key comes from Tag, not from the item text, so it matches the dictionary key
        ' exactly.
        Return CStr(lvPlotters.SelectedItems(0).Tag)
    End Function
#End Region

#Region "Form & Controls General Events"
    Private Sub lvPlotters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPlotters.SelectedIndexChanged
        UpdateButtons()
    End Sub

    Private Sub lvPlotters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPlotters.DoubleClick
        ' A double-click does the same as Change.
        If lvPlotters.SelectedItems.Count > 0 Then BrowseForPlotter(SelectedKey())
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim strKey As String = ""
        Using frmAdd As New FrmAddNew
            frmAdd.Text = Me.Text
            frmAdd.lblValue.Text = String.Format("{0}:", colVersion.Text)
            ' The key RunEFMPlotter looks up first: Major.Minor.Build with Build in three digits.
            With My.Application.Info.Version
                ' For example, version 3.2.7 is proposed as "3.2.007".
                frmAdd.txtName.Text = String.Format("{0}.{1}.{2:000}", .Major, .Minor, .Build)
            End With
            If frmAdd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then strKey = frmAdd.NewName
        End Using
        ' Cancel or an empty name adds nothing.
        If strKey.Length = 0 Then Exit Sub
        ' Keys are compared without regard to case, so a name that differs from a listed one only
        ' by case counts as a duplicate.
        If mDictFiles.ContainsKey(strKey) Then
            MessageBox.Show(String.Format("{0} is already listed. Choose it and use Change to set its location.", strKey), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            FillList(strKey)
            Exit Sub
        End If
        ' The new key is stored only if a file is picked. Cancelling the file dialog leaves the
        ' list without it.
        BrowseForPlotter(strKey)
    End Sub

    Private Sub cmdChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdChange.Click
        If lvPlotters.SelectedItems.Count > 0 Then BrowseForPlotter(SelectedKey())
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim strKey As String = SelectedKey()
        ' Repeats the rule behind the disabled button, so "Default" cannot be removed even if this
        ' runs another way.
        If strKey.Length = 0 OrElse String.Equals(strKey, RegistryAccess.EFMPLOTTERDEFAULT, StringComparison.OrdinalIgnoreCase) Then Exit Sub
        mDictFiles.Remove(strKey)
        FillList()
    End Sub
#End Region

#Region "Local Methods"
    ''' <summary>Asks for the plotter program of one version key; a cancelled choice changes nothing.</summary>
    Private Sub BrowseForPlotter(ByVal strKey As String)
        Using dlg As New OpenFileDialog
            dlg.Title = EFM_RM.GetString("01423")
            dlg.Filter = String.Format("{0} {1}|{2} {3}", EFM_RM.GetString("01424"), "(*.exe)|*.exe", EFM_RM.GetString("01425"), "(*.*)|*.*")
            dlg.CheckFileExists = True
            dlg.CheckPathExists = True
            Dim strCurrent As String = ""
            If mDictFiles.ContainsKey(strKey) Then strCurrent = mDictFiles(strKey)
            ' The stored file's folder is used only while that file still exists. Otherwise the
            ' last browsed folder is used, and failing that, the dialog's own default.
            If strCurrent.Length > 0 AndAlso System.IO.File.Exists(strCurrent) Then
                dlg.InitialDirectory = System.IO.Path.GetDirectoryName(strCurrent)
                dlg.FileName = System.IO.Path.GetFileName(strCurrent)
            ElseIf mInitDir.Length > 0 AndAlso System.IO.Directory.Exists(mInitDir) Then
                dlg.InitialDirectory = mInitDir
            End If
            ' Leaving here disposes the dialog and skips the list refresh, so the entry keeps its
            ' old path.
            If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            mDictFiles(strKey) = dlg.FileName
            ' Remembered for the next browse and returned through LastDir.
            mInitDir = System.IO.Path.GetDirectoryName(dlg.FileName)
        End Using
        FillList(strKey)
    End Sub
#End Region

#Region "Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents lvPlotters As System.Windows.Forms.ListView
    Public WithEvents colVersion As System.Windows.Forms.ColumnHeader
    Public WithEvents colLocation As System.Windows.Forms.ColumnHeader
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdChange As System.Windows.Forms.Button
    Public WithEvents cmdRemove As System.Windows.Forms.Button
    ''' <summary>
    ''' The designer gives OK and Cancel DialogResult values, so either one closes the dialog
    ''' without a click handler.
    ''' </summary>
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lvPlotters = New System.Windows.Forms.ListView()
        Me.colVersion = New System.Windows.Forms.ColumnHeader()
        Me.colLocation = New System.Windows.Forms.ColumnHeader()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdChange = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvPlotters
        '
        Me.lvPlotters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvPlotters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colVersion, Me.colLocation})
        Me.lvPlotters.FullRowSelect = True
        Me.lvPlotters.HideSelection = False
        Me.lvPlotters.Location = New System.Drawing.Point(12, 12)
        Me.lvPlotters.MultiSelect = False
        Me.lvPlotters.Name = "lvPlotters"
        Me.lvPlotters.Size = New System.Drawing.Size(430, 180)
        Me.lvPlotters.TabIndex = 0
        Me.lvPlotters.UseCompatibleStateImageBehavior = False
        Me.lvPlotters.View = System.Windows.Forms.View.Details
        '
        'colVersion
        '
        Me.colVersion.Text = "Version"
        Me.colVersion.Width = 90
        '
        'colLocation
        '
        Me.colLocation.Text = "Location"
        Me.colLocation.Width = 330
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.Location = New System.Drawing.Point(450, 12)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(77, 23)
        Me.cmdAdd.TabIndex = 1
        Me.cmdAdd.Text = "Add..."
        '
        'cmdChange
        '
        Me.cmdChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdChange.Enabled = False
        Me.cmdChange.Location = New System.Drawing.Point(450, 41)
        Me.cmdChange.Name = "cmdChange"
        Me.cmdChange.Size = New System.Drawing.Size(77, 23)
        Me.cmdChange.TabIndex = 2
        Me.cmdChange.Text = "C&hange..."
        '
        'cmdRemove
        '
        Me.cmdRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemove.Enabled = False
        Me.cmdRemove.Location = New System.Drawing.Point(450, 70)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(77, 23)
        Me.cmdRemove.TabIndex = 3
        Me.cmdRemove.Text = "Remove"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(369, 202)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(77, 23)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(450, 202)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(77, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        '
        'frmManagerPlotter
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 237)
        Me.Controls.Add(Me.lvPlotters)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdChange)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "frmManagerPlotter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plotter locations"
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
