' Lets the user edit a working copy of either the flow-regime groups or the relationship groups of
' a model. Which set is edited depends on the form's Tag: "flowregimes" selects flow regimes, and
' any other value selects relationships. ModelData and Tag must both be set before the form loads,
' because Load reads them to clone the group collection into mGroups and to fill the grid with one
' row per group (name, then member names). Add, Delete, Rename and the member selector change only
' mGroups and the grid, and they enable Apply and OK. Apply hands mGroups back to the model;
' Cancel closes without doing so.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Collections.Generic
Imports EFMEngine.BaseEnums
Imports System.Text

Partial Friend Class frmManageGroups
	Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
	''' <summary>
	''' Shared default instance; DefInstance recreates it whenever it is Nothing or has been
	''' disposed.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmManageGroups
	''' <summary>
	''' True only while the DefInstance getter runs its constructor, so that New can register the
	''' object being built as the default instance.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmManageGroups
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmManageGroups()
				m_InitializingDefInstance = False
			End If
			Return m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmManageGroups)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

    Private visualControls() As String = New String() {"components", _
             "ToolTipMain", _
             "cmdRename", _
             "cmdDelete", _
             "cmdAdd", _
             "lblTags", _
             "lblProjectTags", _
             "fraProjectTags", _
             "cmdOK", _
             "cmdApply", _
             "cmdCancel", _
             "cmdSelectTags", _
             "fgTags", _
             "fraActivate"}
	''' <summary>
	''' Working group collection, keyed by GUID strings with Group values; code indexes it by
	''' position, so grid row N (after the header row) matches entry N-1.
	''' </summary>
	Dim mGroups As System.Collections.Specialized.OrderedDictionary
    Dim mMembers As System.Collections.Specialized.OrderedDictionary
    ''' <summary>
    ''' Scratch Group reference that several handlers reuse in turn; cmdAdd_Click declares a local
    ''' of the same name that hides it.
    ''' </summary>
    Dim mGroup As New EFMEngine.Group
	Dim mModelData As EFMEngine.ModelData
	''' <summary>
	''' Grid column holding the group name; column 0 is a fixed column kept at zero width.
	''' </summary>
	Private Const cGridCol1 As Integer = 1
	''' <summary>
	''' Grid column holding the comma-joined member names of the group in that row.
	''' </summary>
	Private Const cGridCol2 As Integer = 2

	''' <summary>
	''' The object registers itself as the default instance only if none exists yet, and only when
	''' it is being built by DefInstance or is the type declaring the assembly entry point; any
	''' exception from the entry-point check is ignored.
	''' </summary>
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' With False no handlers are added; Load and Closed are already wired by Handles clauses,
		' so passing True would attach them a second time.
		ReLoadForm(False)
	End Sub

    Public Sub ReLoadForm(ByVal addEvents As Boolean)
        If addEvents Then
            AddHandler Load, AddressOf frmManageGroups_Load
            AddHandler Closed, AddressOf frmManageGroups_Closed
        End If
    End Sub
	
    ''' <summary>
    ''' Sets captions from the resource manager; Load overwrites cmdSelectTags.Text and
    ''' gbActivate.Text afterwards with mode-specific strings.
    ''' </summary>
    Private Sub SetUIChanges()
        cmdSelectTags.Text = String.Format("{0}...", modMain.EFM_RM.GetString("00903"))
        gbProjectTags.Text = modMain.EFM_RM.GetString("00904")
        cmdRename.Text = String.Format("{0}...", modMain.EFM_RM.GetString("00905"))
        cmdDelete.Text = String.Format("{0}...", modMain.EFM_RM.GetString("00906"))
        cmdAdd.Text = String.Format("{0}...", modMain.EFM_RM.GetString("00907"))
        lblDescription.Text = String.Format("{0}.", modMain.EFM_RM.GetString("00908"))
        lblProjectTags.Text = modMain.EFM_RM.GetString("00911")
        gbActivate.Text = modMain.EFM_RM.GetString("00909")
        Me.Text = modMain.EFM_RM.GetString("00910")
        cmdApply.Text = modMain.EFM_RM.GetString("00002")
        cmdCancel.Text = modMain.EFM_RM.GetString("00001")
        cmdOK.Text = modMain.EFM_RM.GetString("00000")
    End Sub
	
	''' <summary>
	''' Passes the working collection to the model property that matches the mode, then disables
	''' Apply and OK until the next edit enables them again.
	''' </summary>
	Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
        If Me.Tag.ToString.ToLower = "flowregimes" Then
            mModelData.FlowRegimeGroups = mGroups
        Else
            mModelData.RelationshipGroups = mGroups
        End If

        cmdApply.Enabled = False
        cmdOK.Enabled = False

        ' Focus moves to Cancel because the two buttons that could hold it have just been
        ' disabled.
        cmdCancel.Focus()	
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Applies only when there are pending edits (Apply enabled), so OK with no changes just
	''' closes.
	''' </summary>
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		If cmdApply.Enabled Then
			cmdApply_Click(cmdApply, New System.EventArgs())
		End If
		
		Me.Close()
	End Sub

    ''' <summary>
    ''' Fills the selector dialog with the active row's current members on the right and every
    ''' remaining time series identifier (or criterion name) on the left. After the dialog it
    ''' replaces that group's members with the chosen names, converted back to IDs, and rewrites the
    ''' row's member cell.
    ''' </summary>
    Private Sub cmdSelectTags_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectTags.Click
        Dim frmGrpSelect As frmGroupSelector
        Dim mSelTags As System.Collections.Specialized.OrderedDictionary
        Dim lstItem As String
        Dim lstIdx As Integer
        Dim iLoop As Integer
        Dim mEntry As System.Collections.DictionaryEntry
        Dim mGroupMember As EFMEngine.GroupMember
        Dim mRecFile As EFMEngine.QZData
        Dim mCriterion As EFMEngine.Criterion
        frmGrpSelect = New frmGroupSelector
        With frmGrpSelect
            If Me.Tag.ToString.ToLower = "flowregimes" Then
                .gbTagSelector.Text = modMain.EFM_RM.GetString("00913")
                .gbSelectedTags.Text = modMain.EFM_RM.GetString("00914")
                .Text = modMain.EFM_RM.GetString("00912")
                'Available Flows
                .lstTags.Items.Clear()
                'Selected flows
                .lstSelectedTags.Items.Clear()
                'Selected
                mSelTags = New System.Collections.Specialized.OrderedDictionary
                ' Looks up the active row's group name; a result of 0 or less leaves the selected
                ' list empty, so every identifier is offered as available.
                lstIdx = FindTag(fgTags.Cell(fgTags.ActiveCell.Row, cGridCol1).Text, mGroups)
                If lstIdx > 0 Then
                    mGroup = mGroups(lstIdx - 1)
                    mMembers = mGroup.GroupMembers("flowregimes")
                    If mMembers.Count > 0 Then
                        For Each mEntry In mMembers
                            mGroupMember = mEntry.Value
                            lstItem = mModelData.GetTSName(mGroupMember.MemberID)
                            .lstSelectedTags.Items.Add(lstItem)
                            ' Fresh GUID keys stop repeated names from raising a duplicate-key
                            ' error; only the name values are used afterwards.
                            mSelTags.Add(System.Guid.NewGuid.ToString, lstItem)
                        Next
                    End If
                End If

                mGroup = Nothing
                ' Model records are indexed from 1, so the loop runs 1 to count inclusive.
                For iLoop = 1 To mModelData.TimeSeriesRecordFileCount
                    mRecFile = mModelData.QZData(iLoop)
                    If FindTag(mRecFile.TSIdentifier, mSelTags) <= 0 Then
                        .lstTags.Items.Add(mRecFile.TSIdentifier)
                    End If
                Next
            Else
                .gbTagSelector.Text = modMain.EFM_RM.GetString("00916")
                .gbSelectedTags.Text = modMain.EFM_RM.GetString("00917")
                .Text = modMain.EFM_RM.GetString("00915")
                'Boundary Conditions
                .lstTags.Items.Clear()
                'Selected Boundary Conditions
                .lstSelectedTags.Items.Clear()
                'Selected
                mSelTags = New System.Collections.Specialized.OrderedDictionary
                lstIdx = FindTag(fgTags.Cell(fgTags.ActiveCell.Row, cGridCol1).Text, mGroups)
                If lstIdx > 0 Then
                    mGroup = mGroups(lstIdx - 1)
                    mMembers = mGroup.GroupMembers("relationships")
                    If mMembers.Count > 0 Then
                        For Each mEntry In mMembers
                            mGroupMember = mEntry.Value
                            lstItem = mModelData.GetCriterionName(mGroupMember.MemberID)
                            .lstSelectedTags.Items.Add(lstItem)
                            mSelTags.Add(System.Guid.NewGuid.ToString, lstItem)
                        Next
                    End If
                End If

                mGroup = Nothing
                For iLoop = 1 To mModelData.CriterionCount
                    mCriterion = mModelData.CriterionByIndex(iLoop)

                    ' Skips criteria already listed as selected, so no name appears in both lists.
                    If FindTag(mCriterion.CriterionName, mSelTags) <= 0 Then
                        .lstTags.Items.Add(mCriterion.CriterionName)
                    End If
                Next
            End If
            .Tag = Me.Tag
            .SetupForm()
            .ShowDialog()
            ' Returns only when the selector was cancelled and nothing was applied in it; a cancel
            ' after an Apply inside the selector still falls through and saves.
            If .WasCancelled And .Applied = False Then
                Exit Sub
            End If

            ' The first member change enables Apply and OK; if they are already enabled, focus is
            ' left where it is.
            If cmdApply.Enabled = False Then
                cmdApply.Enabled = True
                cmdOK.Enabled = True
                cmdApply.Focus()
            End If
            ' The cell is cleared first, so it stays empty when the selection ends up with no
            ' tags.
            fgTags.Cell(fgTags.ActiveCell.Row, cGridCol2).Text = ""
            lstIdx = FindTag(fgTags.Cell(fgTags.ActiveCell.Row, cGridCol1).Text, mGroups)
            If lstIdx > 0 Then
                mGroup = mGroups(lstIdx - 1)
                If Me.Tag.ToString.ToLower = "flowregimes" Then
                    ' Members are replaced, not merged: the group is cleared, then each selected
                    ' name is turned back into an ID through GetTSID.
                    mGroup.ClearMembers("flowregimes")
                    If .SelectedTags IsNot Nothing Then
                        'Add tags to group
                        If .SelectedTags.Count > 0 Then
                            For iLoop = 1 To .SelectedTags.Count
                                mGroup.AddMember("flowregimes", mModelData.GetTSID(.SelectedTags(iLoop - 1).ToString))
                            Next
                            fgTags.Cell(fgTags.ActiveCell.Row, cGridCol2).Text = FormGroupsString(.SelectedTags)
                        End If
                    End If
                Else
                    ' Same replace step for relationships, mapping names to criterion IDs.
                    mGroup.ClearMembers("relationships")
                    If .SelectedTags IsNot Nothing Then
                        'Add tags to group
                        If .SelectedTags.Count > 0 Then
                            For iLoop = 1 To .SelectedTags.Count
                                mGroup.AddMember("relationships", mModelData.GetCriterionID(frmGrpSelect.SelectedTags(iLoop - 1).ToString))
                            Next
                            fgTags.Cell(fgTags.ActiveCell.Row, cGridCol2).Text = FormGroupsString(.SelectedTags)
                        End If
                    End If
                End If
            End If
        End With

	End Sub
	
	Private Sub fgTags_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fgTags.Click
		' The member selector needs an active group row, so it is only enabled once groups exist.
		cmdSelectTags.Enabled = mGroups.Count > 0

	End Sub
	
	Private Sub fgTags_ColWidthChange(ByVal eventSender As System.Object, ByVal eventArgs As FlexCell.Grid.ColWidthChangeEventArgs) Handles fgTags.ColWidthChange
		' Any user resize pushes the hidden column 0 back to zero width.
		fgTags.Column(0).Width = 0

	End Sub
	
	Private Sub frmManageGroups_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim tempList As System.Collections.Specialized.OrderedDictionary
        Dim mDescription As String
        Dim mTag As String
        mDescription = ""
        ' Set UI Language Inserts
        SetUIChanges()

        Me.Icon = frmMain.DefInstance.Icon
        If Me.Tag.ToString.ToLower = "flowregimes" Then
            ' Works on a clone so that edits stay local until Apply, and Cancel simply discards
            ' them.
            mGroups = mModelData.FlowRegimeGroupsClone
            ToolTipMain.SetToolTip(cmdSelectTags, modMain.EFM_RM.GetString("01370"))
        Else
            mGroups = mModelData.RelationshipGroupsClone
            ToolTipMain.SetToolTip(cmdSelectTags, modMain.EFM_RM.GetString("01371"))
        End If
        ' The label lists all group names, cut to at most 100 characters by FormGroupsString.
        lblProjectTags.Text = FormGroupsString(mGroups)

        With fgTags
            cmdSelectTags.Enabled = False
            .DisplayFocusRect = False
            .ExtendLastCol = True
            .BoldFixedCell = False
            ' Three columns (hidden key column plus two data columns) and only the header row;
            ' group rows are appended below.
            .Cols = 3
            .Rows = 1
            .FixedCols = 1
            .Column(0).Width = 0
            .Column(cGridCol1).Alignment = FlexCell.AlignmentEnum.flexAlignLeftCenter
            .Column(cGridCol2).Alignment = FlexCell.AlignmentEnum.flexAlignLeftCenter
            .Cell(0, cGridCol1).Alignment = FlexCell.AlignmentEnum.flexAlignLeftCenterFixed
            .Cell(0, cGridCol2).Alignment = FlexCell.AlignmentEnum.flexAlignLeftCenterFixed
            ' The cell type is unlocked but the column is locked, so cells show text and cannot be
            ' edited in place.
            .Column(cGridCol1).CellType = FlexCell.CellTypeEnum.flexCellTypeUnlocked
            .Column(cGridCol1).Width = 120
            .Column(cGridCol1).Locked = True
            .Cell(0, cGridCol1).Text = modMain.EFM_RM.GetString("00919")
            .Column(cGridCol2).CellType = FlexCell.CellTypeEnum.flexCellTypeUnlocked
            .Column(cGridCol2).Width = 200
            .Column(cGridCol2).Locked = True
            If Me.Tag.ToString.ToLower = "flowregimes" Then
                .Cell(0, cGridCol2).Text = modMain.EFM_RM.GetString("00918")
                cmdSelectTags.Text = String.Format("{0} {1}...", modMain.EFM_RM.GetString("00920"), modMain.EFM_RM.GetString("00921"))
                gbActivate.Text = modMain.EFM_RM.GetString("00922")
            Else
                .Cell(0, cGridCol2).Text = modMain.EFM_RM.GetString("00923")
                cmdSelectTags.Text = String.Format("{0}...", modMain.EFM_RM.GetString("00925"))
                gbActivate.Text = modMain.EFM_RM.GetString("00924")
            End If

        End With

        ' Row index equals group position plus one, because row 0 is the header.
        For liLoop As Integer = 1 To mGroups.Count
            fgTags.Rows += 1
            fgTags.Cell(fgTags.Rows - 1, cGridCol1).Text = mGroups(liLoop - 1).Name
            mGroup = mGroups(liLoop - 1)
            If Me.Tag.ToString.ToLower = "flowregimes" Then
                mMembers = mGroup.GroupMembers("flowregimes")
            Else
                mMembers = mGroup.GroupMembers("relationships")
            End If

            ' Member names go into a temporary OrderedDictionary so that FormGroupsString can join
            ' them like any other list.
            tempList = New System.Collections.Specialized.OrderedDictionary
            If mMembers.Count > 0 Then
                Dim mEntry As System.Collections.DictionaryEntry
                Dim mGrpMember As EFMEngine.GroupMember
                For Each mEntry In mMembers
                    mGrpMember = mEntry.Value
                    If Me.Tag.ToString.ToLower = "flowregimes" Then
                        mTag = mModelData.GetTSName(mGrpMember.MemberID)
                    Else
                        mTag = mModelData.GetCriterionName(mGrpMember.MemberID)
                    End If
                    tempList.Add(System.Guid.NewGuid.ToString, mTag)
                Next

                fgTags.Cell(fgTags.Rows - 1, cGridCol2).Text = FormGroupsString(tempList)
            End If
        Next
        ' Nothing has changed yet at load, so Apply and OK start disabled.
        cmdApply.Enabled = False
        cmdOK.Enabled = False
        UpdateButtons()
    End Sub
	
	''' <summary>
	''' Prompts for a group name until it gets a unique one. An empty name or a dismissed dialog
	''' ends the handler with no change. On a duplicate, Yes shows the prompt again, and No or
	''' Cancel exits.
	''' </summary>
	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		Dim mName As String
        Dim mMsgbox As String
        Dim vResponse As Integer
        Dim mGroup As EFMEngine.Group
		Dim frmAdd As FrmAddNew
        mName = ""
        mMsgbox = String.Format("{0}?", modMain.EFM_RM.GetString("00926"))
		Do 
			frmAdd = New FrmAddNew
            frmAdd.Text = modMain.EFM_RM.GetString("00928")
            frmAdd.txtName.Text = ""
            mName = ""
            If frmAdd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                mName = frmAdd.NewName
            End If

			' The dialog is disposed on each pass, so every iteration creates a new one.
			frmAdd.Dispose()
			If mName.Length = 0 Then
				Exit Sub
			End If
			vResponse = FindTag(mName, mGroups)
			
			If vResponse > 0 Then
				If MessageBox.Show(mMsgbox, My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
					Exit Sub
				End If
			Else
				mGroup = New EFMEngine.Group
                mGroup.Name = mName
				' The new group goes to the end of mGroups, and the matching grid row is appended,
				' keeping row and position aligned.
				mGroups.Add(System.Guid.NewGuid.ToString, mGroup)
                lblProjectTags.Text = FormGroupsString(mGroups)
				' Add a new item to the Grid
				With fgTags
				.Rows = .Rows + 1
					.Cell(.Rows - 1, cGridCol1).Text = mGroup.Name
				End With
				Exit Do
			End If
		Loop 
		
		cmdApply.Enabled = True
		cmdOK.Enabled = True
		cmdApply.Focus()
        UpdateButtons()
    End Sub

    ''' <summary>
    ''' Offers the existing group names in a modal dialog; an empty DeleteName means nothing was
    ''' chosen. Using disposes the default delete form, even on Exit Sub, so the next DefInstance
    ''' access builds a new one.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim strName As String
        Dim lngRow As Integer
        strName = ""
        Using frmDelete.DefInstance

            With frmDelete.DefInstance
                .Text = modMain.EFM_RM.GetString("00929")
                .lblName.Text = String.Format("{0}:", modMain.EFM_RM.GetString("01271"))
                For iLoop As Integer = 1 To mGroups.Count
                    .cboName.Items.Add(mGroups(iLoop - 1).Name)
                Next iLoop

                If .cboName.Items.Count > 0 Then
                    .cboName.SelectedIndex = 0
                Else
                    .cboName.Enabled = False
                End If

                'If OK selected...delete.
                VB6.Support.ShowForm(frmDelete.DefInstance, 1, Me)

                strName = .DeleteName
                If strName = "" Then Exit Sub
            End With
        End Using

        ' Removes the group by position in mGroups, then deletes only the first grid row whose
        ' name matches.
        lngRow = FindTag(strName, mGroups)

        If lngRow > 0 Then
            mGroups.RemoveAt(lngRow - 1)
            lblProjectTags.Text = FormGroupsString(mGroups)

        End If

        With fgTags

            For liLoop As Integer = 1 To .Rows - 1
                If .Cell(liLoop, cGridCol1).Text = strName Then
                    .Row(liLoop).Delete()
                    Exit For
                End If
            Next
        End With
        ' After the last group is removed the selector is disabled, and UpdateButtons disables
        ' Delete and Rename.
        cmdSelectTags.Enabled = mGroups.Count > 0
        cmdApply.Enabled = True
        cmdOK.Enabled = True
        cmdApply.Focus()
        UpdateButtons()
    End Sub
	
	''' <summary>
	''' Shows the rename dialog until the new name is not already in use; Yes on a duplicate reopens
	''' it, and No or Cancel exits. The Group object is renamed in place, and every grid row holding
	''' the old name is updated.
	''' </summary>
	Private Sub cmdRename_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRename.Click
        Dim mMsgbox As String
        Dim mNewName As String
        Dim mOldName As String
        Dim liLoop As Integer
        Dim mGrp As EFMEngine.Group
		Do 
            Using frmRename.DefInstance
                With frmRename.DefInstance
                    .Text = modMain.EFM_RM.GetString("00932")
                    ' Add Name Entries to lists
                    For liLoop = 1 To mGroups.Count
                        .cboExisting.Items.Add(mGroups(liLoop - 1).Name)
                    Next liLoop

                    If .cboExisting.Items.Count > 0 Then

                        .cboExisting.SelectedIndex = 0
                        .txtName.Text = .cboExisting.Text
                        .txtName.SelectionStart = 0
                        .txtName.SelectionLength = Len(.cboExisting.Text)

                    Else
                        .cboExisting.Enabled = False
                        .txtName.Enabled = False

                    End If


                    VB6.Support.ShowForm(frmRename.DefInstance, 1, Me)

                    mNewName = .NewName
                    mOldName = .OldName
                End With
            End Using

            ' An empty new name means the dialog was dismissed.
            If mNewName.Length = 0 Then
                Exit Sub

            End If

            liLoop = FindTag(mNewName, mGroups)

            If liLoop > 0 Then
                mMsgbox = String.Format("{0}?", modMain.EFM_RM.GetString("00930"))
                If MessageBox.Show(mMsgbox, My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            Else
                Exit Do

            End If

        Loop 
        ' The old name is looked up again after the loop, because positions may differ from what
        ' the dialog showed.
        liLoop = FindTag(mOldName, mGroups)

        If liLoop > 0 Then
            mGrp = mGroups(liLoop - 1)
            mGrp.Name = mNewName
            lblProjectTags.Text = FormGroupsString(mGroups)
        End If

        With fgTags
            For liLoop = 1 To .Rows - 1
                If .Cell(liLoop, cGridCol1).Text = mOldName Then
                    .Cell(liLoop, cGridCol1).Text = mNewName
                End If
            Next liLoop
        End With
        cmdApply.Enabled = True
        cmdOK.Enabled = True
        cmdApply.Focus()
        UpdateButtons()
	End Sub
	
    ''' <summary>
    ''' Joins the values in order with ", ", using Name for Group values and a string conversion for
    ''' anything else, then returns at most the first 100 characters. Example: groups "Low" and
    ''' "High" give "Low, High"; a 130-character join is cut to its first 100.
    ''' </summary>
    Public Function FormGroupsString(ByRef GroupMembers As System.Collections.Specialized.OrderedDictionary) As String
        Dim sb As StringBuilder = New System.Text.StringBuilder
        Dim liLoop As Integer
        sb = New StringBuilder("")
        For liLoop = 1 To GroupMembers.Count
            If TypeOf GroupMembers(liLoop - 1) Is EFMEngine.Group Then
                ' The first element starts the builder, so the result has no leading separator.
                If liLoop = 1 Then
                    sb = New StringBuilder(CType(GroupMembers(liLoop - 1), EFMEngine.Group).Name)
                Else
                    sb.Append(", " & GroupMembers(liLoop - 1).Name)
                End If
            Else
                If liLoop = 1 Then
                    sb = New StringBuilder(CStr(GroupMembers(liLoop - 1)))
                Else
                    sb.Append(", " & CType(GroupMembers(liLoop - 1), String))
                End If
            End If
        Next liLoop
        ' The 100-character limit on the returned text.
        liLoop = 100
        If sb.Length > liLoop Then
            Return sb.ToString.Substring(0, liLoop)

        Else
            Return sb.ToString
        End If

    End Function

    Private Sub frmManageGroups_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

        ' Disposes whatever DefInstance returns; if no default exists at that moment, the getter
        ' first creates one.
        DefInstance.Dispose()
    End Sub

    ''' <summary>
    ''' Write-only; it must be set before Load, which reads mModelData to clone the groups.
    ''' </summary>
    Public WriteOnly Property ModelData() As EFMEngine.ModelData
        Set(ByVal value As EFMEngine.ModelData)
            mModelData = value
        End Set
    End Property

    ''' <summary>
    ''' Delete and Rename are enabled only while at least one group exists.
    ''' </summary>
    Private Sub UpdateButtons()
        If mGroups.Count = 0 Then
            cmdDelete.Enabled = False
            cmdRename.Enabled = False
        Else
            cmdDelete.Enabled = True
            cmdRename.Enabled = True
        End If
    End Sub   
End Class
