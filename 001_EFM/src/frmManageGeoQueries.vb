' Lets the user maintain the project's tag list and choose which tags each criterion carries,
' working on copies until the changes are applied. On load it clones the project tags, the next
' tag ID, each criterion's tags and the GeoEFM XML node from frmMain's loaded model, and lists one
' grid row per criterion. Add, Rename, Delete and Select Tags change only those copies and enable
' Apply and OK. Apply writes the copies back to the model and asks frmMain to refresh criterion
' tags. Grid row r, relationship index r - 1 and criterion index r all refer to the same
' criterion.
Imports Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmManageGeoQueries
	Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
    ''' <summary>
    ''' Backing fields for the VB6-style default instance; the flag tells the constructor that the
    ''' getter is the one creating it.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmManageGeoQueries
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Returns the shared form, creating a new one when there is none or the last one was disposed,
    ''' so a closed form is never handed out again.
    ''' </summary>
    Public Shared Property DefInstance() As frmManageGeoQueries
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmManageGeoQueries()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmManageGeoQueries)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private visualControls() As String = New String() {"components", "ToolTipMain", "cmdRename", "cmdDelete", "cmdAdd", "lblTags", "lblProjectTags", "fraProjectTags", "cmdOK", "cmdApply", "cmdCancel", "cmdSelectTags", "fgTags", "fraActivate"}
    ''' <summary>
    ''' Working copy of the project tags, keyed by generated GUIDs so that keys never clash; the
    ''' code treats FindTag results on it as 1-based positions.
    ''' </summary>
    Private mProjectTags As System.Collections.Specialized.OrderedDictionary
	''' <summary>
	''' One relationship per criterion, keyed by lower-cased criterion name, in the same order as
	''' the criteria and the grid rows.
	''' </summary>
	Private mRelationships As System.Collections.Specialized.OrderedDictionary
    Private _mGeoEFMTemp As EFMEngine.GeoEFM = Nothing
    ''' <summary>
    ''' Scratch relationship reused while loading and while editing the tags of the active row.
    ''' </summary>
    Private mRelationship As EFMEngine.Criterion.Relationship = New EFMEngine.Criterion.Relationship
    Private mGeoQueryTag As EFMEngine.GeoQueryTag
    ''' <summary>
    ''' Next free project tag ID: read from the model on load, advanced by each added tag, and
    ''' written back by Apply.
    ''' </summary>
    Private intNextID As Integer
    ''' <summary>
    ''' Column 0 is a fixed, zero-width column, so the visible data starts at column 1.
    ''' </summary>
    Private Const cGridColRelationship As Integer = 1
    Private Const cGridColSelectedTags As Integer = 2
    Private Const cGridColButton As Integer = 3

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            ' Created by the DefInstance getter, so this form becomes the default instance.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Errors here, such as when the assembly has no entry point, are ignored and the
                ' form simply stays a non-default instance.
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
        ' With False no handlers are added; the Handles clauses on the Load and Closed methods
        ' already connect them.
        ReLoadForm(False)
        SetUIChanges()
    End Sub

    ''' <summary>
    ''' Attaches the Load and Closed handlers by hand only when asked to.
    ''' </summary>
    Public Sub ReLoadForm(ByVal addEvents As Boolean)
        If addEvents Then
            AddHandler MyBase.Load, AddressOf frmManageGeoQueries_Load
            AddHandler MyBase.Closed, AddressOf frmManageGeoQueries_Closed
        End If
    End Sub
	
    ''' <summary>
    ''' Lazily creates the temporary GeoEFM on first use, so Load can assign its node without a null
    ''' check.
    ''' </summary>
    Private Property mGeoEFMTemp() As EFMEngine.GeoEFM
        Get
            If _mGeoEFMTemp Is Nothing Then
                _mGeoEFMTemp = New EFMEngine.GeoEFM
            End If
            mGeoEFMTemp = _mGeoEFMTemp
        End Get
        Set(ByVal value As EFMEngine.GeoEFM)
            _mGeoEFMTemp = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the captions from resource strings; ellipses mark buttons that open another dialog.
    ''' </summary>
    Private Sub SetUIChanges()
        cmdSelectTags.Text = String.Format("{0}...", EFM_RM.GetString("00878"))
        gbProjectTags.Text = EFM_RM.GetString("00879")
        cmdRename.Text = String.Format("{0}...", EFM_RM.GetString("00880"))
        cmdDelete.Text = String.Format("{0}...", EFM_RM.GetString("00881"))
        cmdAdd.Text = String.Format("{0}...", EFM_RM.GetString("00882"))
        lblDescription.Text = String.Format("{0}:", EFM_RM.GetString("00883"))
        lblProjectTags.Text = EFM_RM.GetString("00884")
        gbActivate.Text = EFM_RM.GetString("00885")
        Me.Text = EFM_RM.GetString("00886")
        Me.ToolTipMain.SetToolTip(cmdSelectTags, EFM_RM.GetString("01372"))
        Me.cmdApply.Text = EFM_RM.GetString("00002")
        Me.cmdCancel.Text = EFM_RM.GetString("00001")
        Me.cmdOK.Text = EFM_RM.GetString("00000")

    End Sub
	
    ''' <summary>
    ''' Commits the working copies to the loaded model. Criterion i takes the tags of relationship i
    ''' - 1, which relies on mRelationships keeping the criterion order it was built in. Afterwards
    ''' Apply and OK are disabled until the next edit.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
        Dim CriterionObj As EFMEngine.Criterion
        Dim intIdx As Integer

        With frmMain.DefInstance.mobjEFM.LoadedModelData
            .ProjectTags = mProjectTags
            .UpdateNextProjectTagID(intNextID)
            For i As Integer = 1 To .CriterionCount
                CriterionObj = .CriterionByIndex(i)
                intIdx = i - 1
                Me.mRelationship = CType(mRelationships.Item(intIdx), EFMEngine.Criterion.Relationship)
                CriterionObj.GeoQueryTagsUpdate(Me.mRelationship.GeoQueryTags)
            Next i

            ' A deep clone is stored, so later edits to mGeoEFMTemp in this dialog do not reach
            ' the model before the next Apply.
            .GeoEFMData.GeoEFMNode = CType(mGeoEFMTemp.GeoEFMNode.CloneNode(True), System.Xml.XmlNode)

        End With
        Me.cmdApply.Enabled = False
        Me.cmdOK.Enabled = False
        cmdCancel.Focus()
        frmMain.DefInstance.RefreshCriterionTags()

    End Sub
	
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub
	
    ''' <summary>
    ''' Applies only when there are unapplied edits (Apply enabled), then closes.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        If cmdApply.Enabled Then cmdApply_Click(cmdApply, New System.EventArgs())
        Me.Close()
	End Sub
	
    ''' <summary>
    ''' Opens the tag selector for the active grid row and makes that row's relationship hold
    ''' exactly the chosen tags.
    ''' </summary>
    Private Sub cmdSelectTags_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectTags.Click
        Dim strMsg As String = ""
        Dim intIdx As Integer
        Dim I As Integer
        Dim geoQueryTag As EFMEngine.GeoQueryTag
        Dim colSelectedTags As System.Collections.Specialized.OrderedDictionary

        ' Row 0 is the header, so row r maps to relationship index r - 1.
        intIdx = fgTags.ActiveCell.Row - 1
        mRelationship = CType(mRelationships.Item(intIdx), EFMEngine.Criterion.Relationship)
        ' With no project tags there is nothing to choose, so a warning is shown and nothing
        ' changes.
        If mProjectTags.Count = 0 Then
            strMsg = String.Format("{0}.{1}{2}.", EFM_RM.GetString("00887"), vbNewLine, EFM_RM.GetString("00888"))
            MessageBox.Show(strMsg,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)

            Exit Sub
        End If

        With frmTagSelector.DefInstance
            .gbTagSelector.Text = EFM_RM.GetString("00889")
            .gbSelectedTags.Text = EFM_RM.GetString("00890")
            .Text = EFM_RM.GetString("00891")

            .lstSelectedTags.Items.Clear()
            ' Names of the tags already chosen, collected under throwaway GUID keys only so that
            ' FindTag can search them.
            colSelectedTags = New System.Collections.Specialized.OrderedDictionary
            For J As Integer = 1 To mRelationship.GeoQueryTags.Count
                geoQueryTag = mRelationship.GeoQueryTags.Item(J)
                .lstSelectedTags.Items.Add(geoQueryTag.Name)
                colSelectedTags.Add(System.Guid.NewGuid.ToString, geoQueryTag.Name)
            Next J

            ' Only project tags not already chosen go into the available list, so no name appears
            ' in both lists.
            .lstTags.Items.Clear()
            For I = 1 To mProjectTags.Count
                If FindTag(mProjectTags.Item(I - 1).Name, colSelectedTags) <= 0 Then
                    .lstTags.Items.Add(mProjectTags.Item(I - 1).Name)
                End If

            Next I

            ShowForm(frmTagSelector.DefInstance, 1%, Me)
            ' Leaves everything unchanged only when the selector was cancelled without an earlier
            ' Apply inside it.
            If .WasCancelled And Not .Applied Then Exit Sub
            If Not cmdApply.Enabled Then
                cmdApply.Enabled = True
                cmdOK.Enabled = True
                cmdApply.Focus()
            End If

            If Not IsNothing(.SelectedTags) Then
                If .SelectedTags.Count > 0 Then
                    ' Adds each selected name the relationship lacks. Its ID is looked up by name
                    ' in this dialog's working copy of the project tags.
                    For I = 1 To .SelectedTags.Count
                        mGeoQueryTag = mRelationship.GeoQueryTags.GetByName(CStr(.SelectedTags.Item(I - 1)))
                        If IsNothing(mGeoQueryTag) Then
                            mGeoQueryTag = New EFMEngine.GeoQueryTag
                            ' The ID comes from the project tag with the same name; FindTag's
                            ' 1-based result is turned into a 0-based index.
                            mGeoQueryTag.ID = mProjectTags.Item(FindTag(CStr(.SelectedTags.Item(I - 1)), mProjectTags) - 1).ID
                            mGeoQueryTag.Name = CStr(.SelectedTags.Item(I - 1))
                            mRelationship.GeoQueryTags.Add(mGeoQueryTag.Clone)
                        End If

                    Next I
                    I = 1
                    Do While I <= mRelationship.GeoQueryTags.Count
                        If FindTag(mRelationship.GeoQueryTags.Item(I).Name, .SelectedTags) <= 0 Then
                            mRelationship.GeoQueryTags.Remove(I)

                        Else
                            I = I + 1
                        End If
                    Loop
                Else
                    ' An empty selection clears every tag of the relationship.
                    I = 1
                    Do While I <= mRelationship.GeoQueryTags.Count
                        mRelationship.GeoQueryTags.Remove(I)
                    Loop
                End If
            End If

            ' Shows the new tag list in the active row.
            Me.fgTags.Cell(fgTags.ActiveCell.Row, cGridColSelectedTags).Text = mRelationship.GeoQueryTags.FormTagsString
        End With
        Me.cmdApply.Enabled = True
        Me.cmdOK.Enabled = True
        cmdApply.Focus()
        colSelectedTags = Nothing

    End Sub
	
    ''' <summary>
    ''' Select Tags is enabled only while project tags exist.
    ''' </summary>
    Private Sub fgTags_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fgTags.Click
        Me.cmdSelectTags.Enabled = mProjectTags.Count > 0
    End Sub

    ''' <summary>
    ''' Forces the hidden column 0 back to zero width whenever a column is resized.
    ''' </summary>
    Private Sub fgTags_ColWidthChange(ByVal eventSender As Object, ByVal eventArgs As FlexCell.Grid.ColWidthChangeEventArgs) Handles fgTags.ColWidthChange
        Me.fgTags.Column(0).Width = 0
    End Sub

    ''' <summary>
    ''' Takes copies from the loaded model, sets up the grid header, adds one row per criterion and
    ''' clones the GeoEFM XML. Apply and OK start disabled because nothing has changed yet.
    ''' </summary>
    Private Sub frmManageGeoQueries_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim strTag As String = ""

        Dim i As Integer

        Icon = frmMain.DefInstance.Icon
        mProjectTags = frmMain.DefInstance.mobjEFM.LoadedModelData.ProjectTagsClone
        intNextID = frmMain.DefInstance.mobjEFM.LoadedModelData.GetNextProjectTagID

        lblProjectTags.Text = FormTagsString(mProjectTags)
        With fgTags
            cmdSelectTags.Enabled = False
            .DisplayFocusRect = False
            .ExtendLastCol = True
            .BoldFixedCell = False
            .Cols = 3
            .Rows = 1
            .FixedCols = 1
            ' cGridColRelationship - 1 is column 0, the fixed column, hidden by zero width.
            .Column(cGridColRelationship - 1).Width = 0
            .Column(cGridColRelationship).Alignment = FlexCell.AlignmentEnum.LeftCenter
            .Column(cGridColSelectedTags).Alignment = FlexCell.AlignmentEnum.LeftCenter
            .Cell(0, cGridColRelationship).Alignment = FlexCell.AlignmentEnum.CenterCenter
            .Cell(0, cGridColSelectedTags).Alignment = FlexCell.AlignmentEnum.CenterCenter
            .Column(cGridColRelationship).CellType = FlexCell.CellTypeEnum.DefaultType
            .Column(cGridColRelationship).Width = 120
            .Column(cGridColRelationship).Locked = True
            .Cell(0, cGridColRelationship).Text = EFM_RM.GetString("00892")
            .Column(cGridColSelectedTags).CellType = FlexCell.CellTypeEnum.DefaultType
            .Column(cGridColSelectedTags).Width = 200
            .Column(cGridColSelectedTags).Locked = True
            .Cell(0, cGridColSelectedTags).Text = EFM_RM.GetString("00893")
        End With

        ' Rebuilt on every load so the rows match the model's current criteria.
        mRelationships = New System.Collections.Specialized.OrderedDictionary
        For i = 1 To frmMain.DefInstance.mobjEFM.LoadedModelData.CriterionCount
            'Criterion.Relationship
            mRelationship.index = i
            mRelationship.Name = frmMain.DefInstance.mobjEFM.LoadedModelData.CriterionByIndex(i).CriterionName
            mRelationship.GeoQueryTags = frmMain.DefInstance.mobjEFM.LoadedModelData.CriterionByIndex(i).GeoQueryTagsClone()
            ' Two criteria whose names differ only in case would give the same key, and
            ' OrderedDictionary.Add throws on a duplicate key.
            mRelationships.Add(mRelationship.Name.ToLower, mRelationship)

            ' Each criterion adds one row below the header, so criterion i ends up in row i.
            fgTags.Rows = fgTags.Rows + 1
            Me.fgTags.Cell(Me.fgTags.Rows - 1, cGridColRelationship).Text = mRelationship.Name
            Me.fgTags.Cell(Me.fgTags.Rows - 1, cGridColSelectedTags).Text = mRelationship.GeoQueryTags.FormTagsString

        Next i

        ' Deep clone, so renames done in this dialog touch only the copy until Apply.
        mGeoEFMTemp.GeoEFMNode = CType(frmMain.DefInstance.mobjEFM.LoadedModelData.GeoEFMData.GeoEFMNode.CloneNode(True), System.Xml.XmlNode)
        Me.cmdApply.Enabled = False
        Me.cmdOK.Enabled = False
        UpdateButtons()

    End Sub
	
    ''' <summary>
    ''' Asks for a new tag name and adds it to the working tags with the next free ID.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Dim newTag As EFMEngine.ProjectTag
        Dim newTagName As String = ""
        Dim strWarningMessage As String = String.Format("{0}?", EFM_RM.GetString("00894"))
        Dim intIdx As Integer
        ' If the name already exists, Yes asks again for another name and any other answer gives
        ' up. An empty name or a cancelled dialog ends without changes.
        Do
            Using frmNewAdd As New FrmAddNew
                With frmNewAdd
                    .Text = EFM_RM.GetString("00896")
                    With .txtName
                        .Text = ""
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                    End With
                    newTagName = ""
                    If .ShowDialog(Me) = DialogResult.OK Then newTagName = .NewName
                End With
            End Using

            If newTagName.Length = 0 Then Exit Sub
            intIdx = FindTag(newTagName, mProjectTags)
            ' FindTag returns a position above zero when the name is already present.
            If intIdx > 0 Then
                If MessageBox.Show(strWarningMessage, My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Exit Sub
                End If
            Else
                newTag = New EFMEngine.ProjectTag
                newTag.Name = newTagName
                newTag.ID = intNextID
                intNextID += 1
                ' A clone is stored under a fresh GUID key, and the label is rebuilt from the new
                ' list.
                mProjectTags.Add(System.Guid.NewGuid.ToString, newTag.Clone)
                ' push display names on list
                lblProjectTags.Text = FormTagsString(mProjectTags)
                Exit Do
            End If
        Loop

        Me.cmdApply.Enabled = True
        Me.cmdOK.Enabled = True
        cmdApply.Focus()
        UpdateButtons()

    End Sub
	
    ''' <summary>
    ''' Removes one chosen tag from the working tags and from every relationship, after the user
    ''' confirms.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim strTagName As String = ""
        Dim strWarningMessage As String
        Dim intIdx As Integer

        Using frmNewDelete As frmDelete = frmDelete.DefInstance
            With frmNewDelete
                .Text = EFM_RM.GetString("00897")
                .lblName.Text = String.Format("{0}:", EFM_RM.GetString("01271"))
                For intIdx = 1 To mProjectTags.Count
                    .cboName.Items.Add(mProjectTags.Item(intIdx - 1).Name)
                Next
                ' UpdateButtons keeps Delete disabled while there are no tags, so the combo has an
                ' item 0 to select here.
                .cboName.SelectedIndex = 0
                ShowForm(frmDelete.DefInstance, 1%, Me)

                strTagName = .DeleteName
                If strTagName = "" Then Exit Sub
            End With
        End Using
        strWarningMessage = String.Format("{0}?", EFM_RM.GetString("00898"))
        ' Only OK on the confirmation removes the tag; the relationships and grid rows are then
        ' updated as well.
        If MessageBox.Show(strWarningMessage, String.Format("{0}?", EFM_RM.GetString("00899")), MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
            ' delete in global collection
            intIdx = FindTag(strTagName, mProjectTags)
            If intIdx > 0 Then
                mProjectTags.RemoveAt(intIdx - 1)
                lblProjectTags.Text = FormTagsString(mProjectTags)
            End If
            ' delete in critieria collections
            For intIdx = 1 To mRelationships.Count
                ' Relationship index intIdx - 1 is shown in grid row intIdx.
                mRelationships.Item(intIdx - 1).GeoQueryTags.RemoveByName(strTagName)
                Me.fgTags.Cell(intIdx, cGridColSelectedTags).Text = mRelationships.Item(intIdx - 1).GeoQueryTags.FormTagsString()
            Next intIdx

        End If

        Me.cmdApply.Enabled = True
        Me.cmdOK.Enabled = True
        cmdApply.Focus()
        UpdateButtons()

    End Sub

    ''' <summary>
    ''' Renames a tag in the working tags, in each relationship that has it and in the Tag elements
    ''' of the temporary GeoEFM XML.
    ''' </summary>
    Private Sub cmdRename_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRename.Click
        Dim newTagName As String
        Dim oldTagName As String
        Dim strWarningMessage As String
        Dim newTag As EFMEngine.ProjectTag
        Dim intIdx, intID As Integer
        ' A new name that is already in use asks whether to try again: Yes reopens the dialog and
        ' any other answer gives up.
        Do
            Using frmNewRename As frmRename = frmRename.DefInstance
                With frmNewRename
                    .Text = EFM_RM.GetString("00900")

                    For i As Integer = 1 To mProjectTags.Count
                        .cboExisting.Items.Add(mProjectTags.Item(i - 1).Name)
                    Next i
                    .cboExisting.SelectedIndex = 0
                    .txtName.Text = .cboExisting.Text
                    .txtName.SelectionStart = 0
                    .txtName.SelectionLength = Len(.cboExisting.Text)
                    ShowForm(frmRename.DefInstance, 1%, Me)

                    newTagName = .NewName
                    oldTagName = .OldName
                End With
            End Using
            If newTagName.Length = 0 Then Exit Sub
            intIdx = FindTag(newTagName, mProjectTags)
            If intIdx > 0 Then
                strWarningMessage = String.Format("{0}?", EFM_RM.GetString("00901"))

                If MessageBox.Show(strWarningMessage, My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    Exit Sub
                End If
            Else
                Exit Do
            End If
        Loop

        ' The old entry is removed and a new one with the same ID is put back at the same
        ' position.
        intIdx = FindTag(oldTagName, mProjectTags)
        If intIdx > 0 Then
            ' rename in global collection
            intID = mProjectTags.Item(intIdx - 1).ID
            mProjectTags.RemoveAt(intIdx - 1)
            newTag = New EFMEngine.ProjectTag
            newTag.Name = newTagName
            newTag.ID = intID
            ' For tags A, B, C, renaming B (intIdx 2) leaves A, C and inserts at index 1, giving
            ' A, B', C. Renaming C (intIdx 3) leaves a count of 2, equal to intIdx - 1, so the new
            ' tag is appended instead.
            If mProjectTags.Count = 0 Or (intIdx - 1) = mProjectTags.Count Then
                mProjectTags.Add(System.Guid.NewGuid.ToString, newTag)
            Else
                mProjectTags.Insert(intIdx - 1, System.Guid.NewGuid.ToString, newTag)
            End If
            ' push display names on list
            lblProjectTags.Text = FormTagsString(mProjectTags)
            
        End If
        ' rename in critieria collections
        For intIdx = 1 To mRelationships.Count
            ' The grid row is rebuilt from the relationship's tags after the matching tag's name
            ' is changed.
            mGeoQueryTag = mRelationships.Item(intIdx - 1).GeoQueryTags.GetByName(oldTagName)
            If Not mGeoQueryTag Is Nothing Then
                mGeoQueryTag.Name = newTagName
                Me.fgTags.Cell(intIdx, cGridColSelectedTags).Text = mRelationships.Item(intIdx - 1).GeoQueryTags.FormTagsString()

            End If
        Next intIdx

        ' Keeps the XML copy in step with the new name; it reaches the model only on Apply.
        mGeoEFMTemp.RenameElements("Tag", oldTagName, newTagName)

        Me.cmdApply.Enabled = True
        Me.cmdOK.Enabled = True
        cmdApply.Focus()

    End Sub
    ''' <summary>
    ''' Joins tag names with ", ". ProjectTag items give their Name and any other item is converted
    ''' with CStr, so A and B give "A, B" and an empty collection gives "".
    ''' </summary>
    Public Function FormTagsString(ByRef Tags As System.Collections.Specialized.OrderedDictionary) As String

        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        sb = New System.Text.StringBuilder("")

        For i As Integer = 1 To Tags.Count
            If TypeOf (Tags.Item(i - 1)) Is EFMEngine.ProjectTag Then
                If (i = 1) Then
                    sb = New System.Text.StringBuilder(DirectCast(Tags.Item(i - 1), EFMEngine.ProjectTag).Name)
                Else
                    sb.Append(", " & Tags.Item(i - 1).Name)
                End If
            Else
                If (i = 1) Then
                    sb = New System.Text.StringBuilder(CStr(Tags.Item(i - 1)))
                Else
                    sb.Append(", " & CStr(Tags.Item(i - 1)))
                End If
            End If
        Next i

        Return sb.ToString()

    End Function

    ''' <summary>
    ''' Drops the working collections and disposes the default instance; since the getter replaces a
    ''' disposed instance, the next DefInstance access builds a new form.
    ''' </summary>
    Private Sub frmManageGeoQueries_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        mProjectTags = Nothing
        mRelationships = Nothing
        mGeoQueryTag = Nothing
        mRelationship.GeoQueryTags = Nothing
        DefInstance.Dispose()

    End Sub

    ''' <summary>
    ''' Rename and Delete need at least one project tag, so both are enabled only while the working
    ''' tag list is not empty.
    ''' </summary>
    Private Sub UpdateButtons()
        If mProjectTags.Count = 0 Then
            cmdDelete.Enabled = False
            cmdRename.Enabled = False
        Else
            cmdDelete.Enabled = True
            cmdRename.Enabled = True
        End If
    End Sub
End Class
