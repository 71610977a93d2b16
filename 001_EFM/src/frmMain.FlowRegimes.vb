Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Xml
Imports EFMEngine
Imports FlexCell

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations:  Flow regime jobs"
    ' The narrowest a grid column may be dragged; a column of no width could not be grabbed again.
    Private Const cGridColMinWidth As Integer = 18
#End Region

#Region "Flow regime grid"
    ''' <summary>
    ''' The button of a row's input file: the file is browsed for and set; a DSS file is then opened
    ''' in the path picker to choose its records, an HDF file in the HDF import of that regime.
    ''' </summary>
    Private Sub fgTSGrid_ButtonClick(ByVal Sender As Object, ByVal e As Grid.ButtonClickEventArgs) Handles fgTSGrid.ButtonClick
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) OrElse e.Col <> cGridColHDF5 OrElse e.Row < 1 OrElse e.Row > objModel.TimeSeriesRecordFileCount Then Exit Sub
        TSGridSave()
        Dim strFile As String = BrowseForInputFile(objModel.TimeSeriesRecordFile(e.Row), True)
        If strFile.Length = 0 Then Exit Sub

        Dim objQZData As QZData = objModel.QZData(e.Row)
        objModel.set_TimeSeriesRecordFile(e.Row, strFile)
        fgTSGrid.Cell(e.Row, cGridColFullPath).Text = strFile
        fgTSGrid.Cell(e.Row, cGridColHDF5).Text = Path.GetFileName(strFile)
        Select Case Path.GetExtension(strFile).ToLower
            Case ".dss"
                objQZData.IsHDF5Import = False
                OpenPathPicker(e.Row)
            Case ".hdf", ".h5"
                Using frm As New frmHDF5ImportRegime(mInitDir, objQZData, e.Row)
                    frm.ModelData = objModel
                    frm.ShowDialog(Me)
                    mInitDir = frm.InitDir
                End Using
                TSGridUpdate(False)
        End Select
        UpdateDSSCommands(e.Row)
    End Sub

    ''' <summary>
    ''' An edit of the user goes into the model: a name no other regime has, the active and
    ''' reference marks (one reference, at least one active regime), dates, input files. A name
    ''' or date that can't be taken is refused and the cell shows the model's value again.
    ''' </summary>
    Private Sub fgTSGrid_CellChange(ByVal Sender As Object, ByVal e As Grid.CellChangeEventArgs) Handles fgTSGrid.CellChange
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If mblnIgnoreCellChange OrElse IsNothing(objModel) OrElse e.Row < 1 OrElse e.Row > objModel.TimeSeriesRecordFileCount Then Exit Sub

        With fgTSGrid
            Select Case e.Col
                Case cGridColIdentifier
                    Dim strName As String = .Cell(e.Row, e.Col).Text.Trim
                    Dim intOther As Integer = FindFRId(objModel, strName)
                    If strName.Length = 0 OrElse (intOther > 0 AndAlso intOther <> e.Row) Then
                        .Cell(e.Row, e.Col).Text = objModel.TimeSeriesIdentifier(e.Row)
                        '<ID = 01481/>A flow regime needs a name
                        '<ID = 01480/>A flow regime with this name already exists.  Enter another name
                        MessageBox.Show(EFM_RM.GetString(If(strName.Length = 0, "01481", "01480")) & ".", EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    .Cell(e.Row, e.Col).Text = strName
                Case cGridColRef
                    If .Cell(e.Row, e.Col).BooleanValue Then
                        For i As Integer = 1 To .Rows - 1
                            If i <> e.Row Then .Cell(i, cGridColRef).Text = "0"
                        Next
                    End If
                Case cGridColActive
                    NumFilesVisible = Enumerable.Range(1, .Rows - 1).Count(Function(i) .Cell(i, cGridColActive).BooleanValue)
                Case cGridColTWOpen, cGridColTWClose
                    Dim strDate As String = .Cell(e.Row, e.Col).Text.Trim
                    If strDate.Length > 0 AndAlso Not IsDate(strDate) Then
                        .Cell(e.Row, e.Col).Text = DSSDateText(objModel.QZData(e.Row).DSSInfo.GetAttribute(If(e.Col = cGridColTWOpen, "starting", "ending")))
                        '<ID = 01482/>is not a date.  Enter a date or leave the cell empty
                        MessageBox.Show(String.Format("{0} {1}.", strDate, EFM_RM.GetString("01482")), EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
            End Select
        End With
        TSGridSave()
    End Sub

    Private Sub fgTSGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgTSGrid.Click
        UpdateDSSCommands(CurrentFlowRegimeRow())
    End Sub

    Private Sub fgTSGrid_EnterRow(ByVal Sender As Object, ByVal e As Grid.EnterRowEventArgs) Handles fgTSGrid.EnterRow
        UpdateDSSCommands(e.Row)
    End Sub

    ''' <summary>
    ''' Over an input file the tooltip shows its full path for a while. It is shown at once: a tip
    ''' set while the mouse is over the grid would wait for the mouse to come in again.
    ''' </summary>
    Private Sub fgTSGrid_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles fgTSGrid.MouseMove
        If e.X = previousX AndAlso e.Y = previousY Then Exit Sub
        previousX = e.X
        previousY = e.Y
        With fgTSGrid
            If .MouseRow >= 1 AndAlso .MouseCol = cGridColHDF5 AndAlso .Cell(.MouseRow, cGridColFullPath).Text.Length > 0 Then
                ToolTipMain.Show(.Cell(.MouseRow, cGridColFullPath).Text, fgTSGrid, e.X, e.Y + Cursor.Size.Height, ToolTipMain.AutoPopDelay)
            Else
                ToolTipMain.Hide(fgTSGrid)
            End If
        End With
    End Sub

    Private Sub fgTSGrid_ColWidthChange(ByVal Sender As Object, ByVal e As Grid.ColWidthChangeEventArgs) Handles fgTSGrid.ColWidthChange
        For intCol As Integer = e.FirstCol To e.LastCol
            If fgTSGrid.Column(intCol).Width < cGridColMinWidth Then fgTSGrid.Column(intCol).Width = cGridColMinWidth
        Next
    End Sub

    ''' <summary>Leaving the grid, its edits go into the model.</summary>
    Private Sub fgTSGrid_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles fgTSGrid.Validating
        TSGridSave()
    End Sub

    Private Sub cmdOpenDSS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenDSS.Click, mnuEditFlowRegimeOpenDSSCatalog.Click
        Dim intRow As Integer = CurrentFlowRegimeRow()
        If IsNothing(mobjEFM.LoadedModelData) OrElse intRow = 0 Then Exit Sub
        TSGridSave()
        OpenPathPicker(intRow)
    End Sub
#End Region

#Region "Edit menu: flow regimes"
    Private Sub mnuEditFlowRegimeAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlowRegimeAdd.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        TSGridSave()
        '<ID = 01480/>A flow regime with this name already exists.  Enter another name
        Dim strName As String = AskNewName(MenuCaption(mnuEditFlowRegimeAdd), "", FlowRegimeNames(), EFM_RM.GetString("01480"))
        If strName.Length = 0 Then Exit Sub
        Dim intRow As Integer = objModel.AddTimeSeriesRecord(strName)
        TSGridUpdate(False)
        fgTSGrid.Cell(intRow, cGridColIdentifier).SetFocus()
    End Sub

    Private Sub mnuEditFlowRegimeDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlowRegimeDuplicate.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        Dim intRow As Integer = CurrentFlowRegimeRow()
        If IsNothing(objModel) OrElse intRow = 0 Then Exit Sub
        TSGridSave()
        Dim strName As String = AskNewName(MenuCaption(mnuEditFlowRegimeDuplicate), objModel.TimeSeriesIdentifier(intRow), FlowRegimeNames(), EFM_RM.GetString("01480"))
        If strName.Length = 0 Then Exit Sub
        intRow = objModel.DuplicateTimeSeriesRecord(intRow, strName)
        TSGridUpdate(False)
        fgTSGrid.Cell(intRow, cGridColIdentifier).SetFocus()
    End Sub

    Private Sub mnuEditFlowRegimeRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlowRegimeRename.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) OrElse objModel.TimeSeriesRecordFileCount = 0 Then Exit Sub
        TSGridSave()
        Dim strNewName As String = ""
        Dim intIndex As Integer = Math.Max(CurrentFlowRegimeRow(), 1)
        Do
            intIndex = ChooseToRename(MenuCaption(mnuEditFlowRegimeRename), FlowRegimeNames(), intIndex, strNewName)
            If intIndex = 0 Then Exit Sub
            ' Only another regime's name is taken; a regime may change the case of its own.
            Dim intOther As Integer = FindFRId(objModel, strNewName)
            If intOther = 0 OrElse intOther = intIndex Then Exit Do
            MessageBox.Show(EFM_RM.GetString("01480") & ".", MenuCaption(mnuEditFlowRegimeRename), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Loop
        objModel.RenameTimeSeriesRecord(intIndex, strNewName)
        TSGridUpdate(False)
    End Sub

    Private Sub mnuEditFlowRegimeDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlowRegimeDelete.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) OrElse objModel.TimeSeriesRecordFileCount = 0 Then Exit Sub
        TSGridSave()
        Dim intIndex As Integer = ChooseToDelete(MenuCaption(mnuEditFlowRegimeDelete), FlowRegimeNames(), Math.Max(CurrentFlowRegimeRow(), 1))
        If intIndex = 0 Then Exit Sub
        objModel.RemoveTimeSeriesRecord(intIndex)
        TSGridUpdate(False)
        UpdateDSSCommands(CurrentFlowRegimeRow())
    End Sub

    ''' <summary>OK in the order dialog moves the regimes into the order it shows.</summary>
    Private Sub mnuEditFlowRegimeReorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlowRegimeReorder.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        TSGridSave()
        Dim lstNames As List(Of String) = ChooseOrder(MenuCaption(mnuEditFlowRegimeReorder), EFM_RM.GetString("00913"), FlowRegimeNames())
        If IsNothing(lstNames) Then Exit Sub
        ' Each name is moved to its place; the ones before it are already in theirs.
        For i As Integer = 1 To lstNames.Count
            objModel.MoveTimeSeriesRecord(FindFRId(objModel, lstNames(i - 1)), i)
        Next
        TSGridUpdate(False)
    End Sub

    Private Sub mnuEditFlowRegimeSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlowRegimeSelectAll.Click, mnuEditFlowRegimeDeselectAll.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        TSGridSave()
        For i As Integer = 1 To objModel.TimeSeriesRecordFileCount
            objModel.QZData(i).Active = (sender Is mnuEditFlowRegimeSelectAll)
        Next
        ShowActiveFlowRegimes()
    End Sub

    ''' <summary>
    ''' Select group makes the members of the groups chosen the active regimes, and only them;
    ''' Deselect group makes the members inactive.
    ''' </summary>
    Private Sub mnuEditFlowRegimeSelectGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlowRegimeSelectGroup.Click, mnuEditFlowRegimeDeselectGroup.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        TSGridSave()
        Dim blnSelect As Boolean = (sender Is mnuEditFlowRegimeSelectGroup)
        Dim colIDs As New HashSet(Of Integer)
        '<ID = 01483/>The project has no flow regime groups
        For Each objGroup As Group In ChooseGroups(MenuCaption(CType(sender, ToolStripMenuItem)), objModel.FlowRegimeGroups, EFM_RM.GetString("01483"))
            For Each entry As DictionaryEntry In objGroup.GroupMembers(BaseEnums.GroupKind.FlowRegimes)
                colIDs.Add(CType(entry.Value, GroupMember).MemberID)
            Next
        Next
        If colIDs.Count = 0 Then Exit Sub
        For i As Integer = 1 To objModel.TimeSeriesRecordFileCount
            Dim blnMember As Boolean = colIDs.Contains(objModel.TimeSeriesID(i))
            If blnSelect Then
                objModel.QZData(i).Active = blnMember
            ElseIf blnMember Then
                objModel.QZData(i).Active = False
            End If
        Next
        ShowActiveFlowRegimes()
    End Sub

    Private Sub mnuEditFlowRegimeManageGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlowRegimeManageGroups.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        TSGridSave()
        With frmManageGroups.DefInstance
            .ModelData = mobjEFM.LoadedModelData
            .Tag = BaseEnums.GroupKind.FlowRegimes
            .ShowDialog(Me)
        End With
    End Sub

    ''' <summary>No regime is the reference any more.</summary>
    Private Sub mnuEditDeselect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditDeselect.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        TSGridSave()
        mobjEFM.LoadedModelData.ReferenceTimeSeriesRecord = 0
        TSGridUpdate(False)
    End Sub

    Private Sub BatchAddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BatchAddToolStripMenuItem.Click, BatchAddOnForManyToolStripMenuItem.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        TSGridSave()
        Try
            BatchAddFromDSS(sender Is BatchAddOnForManyToolStripMenuItem, MenuCaption(CType(sender, ToolStripMenuItem)))
        Catch ex As Exception
            MessageBox.Show(ex.Message, MenuCaption(CType(sender, ToolStripMenuItem)), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        TSGridUpdate(False)
    End Sub

    Private Sub BatchAddHDF5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BatchAddHDF5ToolStripMenuItem.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        TSGridSave()
        Using frm As New frmHDF5ImportRegime(mInitDir)
            frm.ModelData = mobjEFM.LoadedModelData
            frm.ShowDialog(Me)
            mInitDir = frm.InitDir
        End Using
        TSGridUpdate(False)
    End Sub

    Private Sub BatchDeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BatchDeleteToolStripMenuItem.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        TSGridSave()
        Dim lstRows As List(Of Integer) = ChooseFlowRegimes(MenuCaption(BatchDeleteToolStripMenuItem))
        If lstRows.Count = 0 Then Exit Sub
        '<ID = 01486/>Delete the chosen flow regimes
        If MessageBox.Show(String.Format("{0} ({1})?", EFM_RM.GetString("01486"), lstRows.Count), MenuCaption(BatchDeleteToolStripMenuItem), MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' From the last up, so the positions still to delete don't move.
        For Each intRow As Integer In lstRows.OrderByDescending(Function(i) i)
            objModel.RemoveTimeSeriesRecord(intRow)
        Next
        TSGridUpdate(False)
        UpdateDSSCommands(CurrentFlowRegimeRow())
    End Sub

    ''' <summary>
    ''' The regimes chosen read another input file. An HDF import reads it in place of the file it
    ''' had; a DSS regime takes the period its records have in the new file.
    ''' </summary>
    Private Sub ReplaceInputFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceInputFilesToolStripMenuItem.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        TSGridSave()
        Dim lstRows As List(Of Integer) = ChooseFlowRegimes(MenuCaption(ReplaceInputFilesToolStripMenuItem))
        If lstRows.Count = 0 Then Exit Sub
        Dim strFile As String = BrowseForInputFile(objModel.TimeSeriesRecordFile(lstRows(0)), True)
        If strFile.Length = 0 OrElse Not FilenameIsOK(strFile) Then Exit Sub

        Dim colCatalogs As New Dictionary(Of String, DataTable)
        Try
            For Each intRow As Integer In lstRows
                Dim objQZData As QZData = objModel.QZData(intRow)
                If objQZData.IsHDF5Import AndAlso objQZData.HDF5ImportObj IsNot Nothing Then
                    Dim lstFiles As List(Of String) = objQZData.HDF5ImportObj.FlowRegimeInputFiles
                    Dim intAt As Integer = lstFiles.IndexOf(objQZData.TimeSeriesRecordFile)
                    If intAt >= 0 Then lstFiles(intAt) = strFile
                End If
                objModel.set_TimeSeriesRecordFile(intRow, strFile)
                If Not objQZData.IsHDF5Import Then SetFlowRegimePeriod(objQZData, colCatalogs)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, MenuCaption(ReplaceInputFilesToolStripMenuItem), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        TSGridUpdate(False)
    End Sub

    ''' <summary>
    ''' One pathname part of the regimes chosen, listed from their pathnames, is replaced by the text
    ''' typed wherever it is that whole part; the regimes then take the period of their new records.
    ''' </summary>
    Private Sub ReplacePathnamePartsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplacePathnamePartsToolStripMenuItem.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        TSGridSave()
        Dim lstRows As List(Of Integer) = ChooseFlowRegimes(MenuCaption(ReplacePathnamePartsToolStripMenuItem))
        If lstRows.Count = 0 Then Exit Sub
        Dim astrParts() As String = {"ApartFlow", "ApartStage", "BpartFlow", "BpartStage", "CpartFlow", "CpartStage", "DpartStage", "EpartStage", "FpartFlow", "FpartStage"}

        Dim strOld As String, strNew As String
        Using frm As New frmRename
            frm.Text = MenuCaption(ReplacePathnamePartsToolStripMenuItem)
            '<ID = 01490/>Pathname part
            '<ID = 01489/>Replace with
            frm.lblExisting.Text = EFM_RM.GetString("01490") & ":"
            frm.lblNewName.Text = EFM_RM.GetString("01489") & ":"
            For Each intRow As Integer In lstRows
                For Each strAttribute As String In astrParts
                    Dim strPart As String = objModel.QZData(intRow).DSSInfo.GetAttribute(strAttribute)
                    If strPart.Length > 0 AndAlso Not frm.cboExisting.Items.Contains(strPart) Then frm.cboExisting.Items.Add(strPart)
                Next
            Next
            If frm.cboExisting.Items.Count = 0 Then Exit Sub
            frm.cboExisting.SelectedIndex = 0
            frm.ShowDialog(Me)
            strOld = frm.OldName
            strNew = frm.NewName.ToUpper
        End Using
        If strNew.Length = 0 Then Exit Sub

        Dim colCatalogs As New Dictionary(Of String, DataTable)
        Try
            For Each intRow As Integer In lstRows
                Dim objQZData As QZData = objModel.QZData(intRow)
                For Each strAttribute As String In astrParts
                    If objQZData.DSSInfo.GetAttribute(strAttribute) = strOld Then objQZData.DSSInfo.SetAttribute(strAttribute, strNew)
                Next
                SetFlowRegimePeriod(objQZData, colCatalogs)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, MenuCaption(ReplacePathnamePartsToolStripMenuItem), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        TSGridUpdate(False)
    End Sub
#End Region

#Region "Edit menu and pages"
    ''' <summary>
    ''' The page left is saved into the model, the page entered is filled from it.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        If Not IsNothing(mobjEFM.LoadedModelData) Then
            Select Case SSTab1PreviousTab
                Case 0 : TSGridSave()
                Case 1 : SaveCurrent()
                Case 3 : SaveCurrentCombo()
            End Select
            Select Case SSTab1.SelectedIndex
                Case 0 : TSGridUpdate(False)
                Case 1 : SyncControls()
                Case 3 : SyncComboRelationships()
            End Select
        End If
        SSTab1PreviousTab = SSTab1.SelectedIndex
    End Sub

    ''' <summary>
    ''' The Edit entries are enabled for what the model holds, and the model settings are checked.
    ''' </summary>
    Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        Dim blnLoaded As Boolean = Not IsNothing(objModel)
        Dim intRegimes As Integer = If(blnLoaded, objModel.TimeSeriesRecordFileCount, 0)
        Dim intCriteria As Integer = If(blnLoaded, objModel.CriterionCount, 0)
        Dim intCombos As Integer = If(blnLoaded, objModel.ComboRelationships.Count, 0)

        For Each item As ToolStripItem In New ToolStripItem() {mnuEditFlowRegimes, mnuEditRelationships, mnuEditCombo, mnuEditGeoqueryTags, mnuPP, mnuEditUnitSystem, mnuArraysFormat, mnuHandleMissingData, mnuEditMissingDataIdentifiers}
            item.Enabled = blnLoaded
        Next
        For Each item As ToolStripItem In New ToolStripItem() {mnuEditFlowRegimeRename, mnuEditFlowRegimeDuplicate, mnuEditFlowRegimeDelete, mnuEditFlowRegimeSelectAll, mnuEditFlowRegimeDeselectAll, BatchDeleteToolStripMenuItem, ReplacePathnamePartsToolStripMenuItem, ReplaceInputFilesToolStripMenuItem}
            item.Enabled = intRegimes > 0
        Next
        mnuEditFlowRegimeReorder.Enabled = intRegimes > 1
        UpdateDSSCommands(CurrentFlowRegimeRow())
        mnuEditDeselect.Enabled = blnLoaded AndAlso objModel.ReferenceTimeSeriesRecord > 0
        mnuEditFlowRegimeSelectGroup.Enabled = blnLoaded AndAlso objModel.FlowRegimeGroups.Count > 0
        mnuEditFlowRegimeDeselectGroup.Enabled = mnuEditFlowRegimeSelectGroup.Enabled

        For Each item As ToolStripItem In New ToolStripItem() {mnuEditRelationshipRename, mnuEditRelationshipDuplicate, mnuEditRelationshipDelete, mnuEditRelationshipClearAll, mnuEditRelationshipActiveList, mnuEditRelationshipSelectAll, mnuEditRelationshipDeselectAll}
            item.Enabled = intCriteria > 0
        Next
        mnuEditRelationshipReorder.Enabled = intCriteria > 1
        mnuEditRelationshipSelectGroup.Enabled = blnLoaded AndAlso objModel.RelationshipGroups.Count > 0
        mnuEditRelationshipDeselectGroup.Enabled = mnuEditRelationshipSelectGroup.Enabled
        For Each item As ToolStripItem In New ToolStripItem() {mnuEditComboRename, mnuEditComboDelete, mnuEditComboConnectedLayer}
            item.Enabled = intCombos > 0
        Next
        mnuEditComboReorder.Enabled = intCombos > 1

        If blnLoaded Then CheckModelSettings(objModel)
    End Sub
#End Region

#Region "Model settings"
    ''' <summary>
    ''' The model settings of the Edit menu are checked as the model has them. Units: 0 SI, 1
    ''' English. Arrays: 0 DSS, 1 XML, 2 both, as QZData.enuArraysFormat.
    ''' </summary>
    Private Sub CheckModelSettings(ByVal objModel As ModelData)
        CheckOne(mnuUnits, If(objModel.UseSI, 0, 1))
        CheckOne(mnuPPff, objModel.PlottingPositionMethodFF)
        CheckOne(mnuPPfd, objModel.PlottingPositionMethodFD)
        CheckOne(mnuArrays, CInt(objModel.ArraysFormat))
        mnuHandleMissingData.Checked = objModel.CheckMissing
    End Sub

    ''' <summary>Entry 0 SI units, entry 1 English units.</summary>
    Private Sub mnuUnits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _mnuUnits_0.Click, _mnuUnits_1.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        Dim intIndex As Integer = Array.IndexOf(mnuUnits, sender)
        mobjEFM.LoadedModelData.UseSI = (intIndex = 0)
        CheckOne(mnuUnits, intIndex)
        UpdateUnitsCaptions()
    End Sub

    ''' <summary>The plotting-position method of flow frequency, by its entry's position.</summary>
    Private Sub mnuPPff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _mnuPPff_0.Click, _mnuPPff_1.Click, _mnuPPff_2.Click, _mnuPPff_3.Click, _mnuPPff_4.Click, _mnuPPff_5.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        mobjEFM.LoadedModelData.PlottingPositionMethodFF = Array.IndexOf(mnuPPff, sender)
        CheckOne(mnuPPff, mobjEFM.LoadedModelData.PlottingPositionMethodFF)
    End Sub

    ''' <summary>The plotting-position method of flow duration, by its entry's position.</summary>
    Private Sub mnuPPfd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _mnuPPfd_0.Click, _mnuPPfd_1.Click, _mnuPPfd_2.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        mobjEFM.LoadedModelData.PlottingPositionMethodFD = Array.IndexOf(mnuPPfd, sender)
        CheckOne(mnuPPfd, mobjEFM.LoadedModelData.PlottingPositionMethodFD)
    End Sub

    ''' <summary>Entries 0 DSS, 1 XML, 2 both, as QZData.enuArraysFormat.</summary>
    Private Sub mnuArrays_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _mnuArrays_0.Click, _mnuArrays_1.Click, _mnuArrays_2.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        Dim intIndex As Integer = Array.IndexOf(mnuArrays, sender)
        mobjEFM.LoadedModelData.ArraysFormat = CType(intIndex, QZData.enuArraysFormat)
        CheckOne(mnuArrays, intIndex)
    End Sub

    Private Sub mnuHandleMissingData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHandleMissingData.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        mnuHandleMissingData.Checked = Not mnuHandleMissingData.Checked
        mobjEFM.LoadedModelData.CheckMissing = mnuHandleMissingData.Checked
    End Sub

    Private Sub mnuEditMissingDataIdentifiers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditMissingDataIdentifiers.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        ' Disposed after use, so the next showing loads the model's identifiers afresh.
        Using frm As frmMissingDataIdentifiers = frmMissingDataIdentifiers.DefInstance
            frm.ShowDialog(Me)
        End Using
    End Sub
#End Region

#Region "Flow regime helpers"
    ''' <summary>The regime of the grid's active row, 0 for none.</summary>
    Private Function CurrentFlowRegimeRow() As Integer
        Dim intRow As Integer = fgTSGrid.ActiveCell.Row
        Return If(intRow >= 1 AndAlso intRow < fgTSGrid.Rows, intRow, 0)
    End Function

    ''' <summary>The DSS catalog opens for a regime whose input file is a DSS file.</summary>
    Private Sub UpdateDSSCommands(ByVal intRow As Integer)
        cmdOpenDSS.Enabled = intRow >= 1 AndAlso intRow < fgTSGrid.Rows AndAlso
            Path.GetExtension(fgTSGrid.Cell(intRow, cGridColFullPath).Text).ToLower = ".dss"
        mnuEditFlowRegimeOpenDSSCatalog.Enabled = cmdOpenDSS.Enabled
    End Sub

    ''' <summary>The path picker, owned by this window, on the regime of that row.</summary>
    Private Sub OpenPathPicker(ByVal intRow As Integer)
        Using frm As frmPathPicker = frmPathPicker.DefInstance
            frm.CurrentIndex = intRow
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' An input file chosen by the user, starting beside the file given; "" when cancelled.
    ''' </summary>
    Private Function BrowseForInputFile(ByVal strCurrentFile As String, ByVal blnHDF As Boolean) As String
        With CommonDialog1Open
            .Title = EFM_RM.GetString("00017")
            .Filter = String.Format("{0} (*.dss)|*.dss", EFM_RM.GetString("00152"))
            If blnHDF Then .Filter &= String.Format("|{0} (*.hdf;*.h5)|*.hdf;*.h5", EFM_RM.GetString("00751"))
            .Filter &= String.Format("|{0} (*.*)|*.*", EFM_RM.GetString("01425"))
            .FilterIndex = 1
            .CheckFileExists = True
            .Multiselect = False
            If Len(strCurrentFile) > 0 AndAlso Directory.Exists(Path.GetDirectoryName(strCurrentFile)) Then
                .InitialDirectory = Path.GetDirectoryName(strCurrentFile)
            ElseIf Directory.Exists(mInitDir) Then
                .InitialDirectory = mInitDir
            End If
            .FileName = ""
            If .ShowDialog(Me) <> DialogResult.OK Then Return ""
            mInitDir = Path.GetDirectoryName(.FileName)
            Return .FileName
        End With
    End Function

    ''' <summary>The menu entry's caption without its access key and dots, as a dialog's title.</summary>
    Private Shared Function MenuCaption(ByVal item As ToolStripItem) As String
        Return item.Text.Replace("&", "").TrimEnd("."c)
    End Function

    Private Shared Sub CheckOne(ByVal items() As ToolStripMenuItem, ByVal intIndex As Integer)
        For i As Integer = 0 To items.Length - 1
            items(i).Checked = (i = intIndex)
        Next
    End Sub

    ''' <summary>
    ''' The grid shows the regimes' active marks, at least one being kept (NumFilesVisible), and
    ''' the model takes the grid's marks.
    ''' </summary>
    Private Sub ShowActiveFlowRegimes()
        TSGridUpdate(False)
        NumFilesVisible = Enumerable.Range(1, mobjEFM.LoadedModelData.TimeSeriesRecordFileCount).Count(Function(i) mobjEFM.LoadedModelData.QZData(i).Active)
        TSGridSave()
    End Sub

    ''' <summary>
    ''' Names moved to the right list of the selector; the other list holds the rest. Nothing when
    ''' cancelled.
    ''' </summary>
    Private Function ChooseNames(ByVal strTitle As String, ByVal strAvailable As String, ByVal strChosen As String, ByVal lstNames As IEnumerable(Of String)) As List(Of String)
        Dim lstChosen As New List(Of String)
        Using frm As New frmGroupSelector
            frm.Text = strTitle
            frm.gbTagSelector.Text = strAvailable
            frm.gbSelectedTags.Text = strChosen
            For Each strName As String In lstNames
                frm.lstTags.Items.Add(strName)
            Next
            frm.SetupForm()
            frm.ShowDialog(Me)
            If frm.SelectedTags IsNot Nothing Then
                For Each strName As String In frm.SelectedTags.Values
                    lstChosen.Add(strName)
                Next
            End If
        End Using
        Return lstChosen
    End Function

    Private Function FlowRegimeNames() As String()
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        Return Enumerable.Range(1, objModel.TimeSeriesRecordFileCount).Select(Function(i) objModel.TimeSeriesIdentifier(i)).ToArray()
    End Function

    ''' <summary>The positions of the regimes the user chooses, in order.</summary>
    Private Function ChooseFlowRegimes(ByVal strTitle As String) As List(Of Integer)
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        '<ID = 01485/>Flow regimes chosen
        Return ChooseNames(strTitle, EFM_RM.GetString("00913"), EFM_RM.GetString("01485"), FlowRegimeNames()) _
            .Select(Function(strName) FindFRId(objModel, strName)).OrderBy(Function(i) i).ToList()
    End Function

    ''' <summary>
    ''' The groups (flow-regime or relationship groups of the project) the user chooses; with none,
    ''' strNoGroups is told.
    ''' </summary>
    Private Function ChooseGroups(ByVal strTitle As String, ByVal colGroups As System.Collections.Specialized.OrderedDictionary, ByVal strNoGroups As String) As List(Of Group)
        If colGroups.Count = 0 Then
            MessageBox.Show(strNoGroups & ".", strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return New List(Of Group)
        End If
        '<ID = 01484/>Groups chosen
        Return ChooseNames(strTitle, EFM_RM.GetString("00904"), EFM_RM.GetString("01484"), colGroups.Values.Cast(Of Group).Select(Function(g) g.Name)) _
            .Select(Function(strName) CType(colGroups(FindTag(strName, colGroups) - 1), Group)).ToList()
    End Function

    ''' <summary>
    ''' Batch add: in the DSS file chosen, the path picker sets a flow record and its stage record
    ''' or rating curve; one regime is added for each daily record of that flow's C part the user
    ''' then chooses. Each regime has the stage record of its own A, B and F parts, or, one for
    ''' many, the stage record picked. Regimes are named by their B and F parts.
    ''' </summary>
    Private Sub BatchAddFromDSS(ByVal blnOneStageForMany As Boolean, ByVal strTitle As String)
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        Dim strFile As String = BrowseForInputFile("", False)
        If strFile.Length = 0 Then Exit Sub
        If GetDSSRecordCount(strFile) = 0 Then
            MessageBox.Show(EFM_RM.GetString("01013") & ".", strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim eltInfo As XmlElement = New XmlDocument().CreateElement("DSSinfo")
        Using frm As New frmPathPickerBatchAdd(strFile, eltInfo)
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            eltInfo = frm.DssInfo
        End Using

        Dim colCatalogs As New Dictionary(Of String, DataTable)
        colCatalogs.Add(strFile, GetCatalogAsDataTable(strFile))
        Dim strC As String = eltInfo.GetAttribute("CpartFlow")
        Dim lstRecords As New List(Of String)
        For Each row As DataRow In colCatalogs(strFile).Select(String.Format("C='{0}' And E='1DAY'", strC.Replace("'", "''")), "B, F, A")
            Dim strPathname As String = String.Format("/{0}/{1}/{2}//1DAY/{3}/", row("A"), row("B"), row("C"), row("F"))
            If Not lstRecords.Contains(strPathname) Then lstRecords.Add(strPathname)
        Next

        '<ID = 01487/>Daily records of the DSS file
        '<ID = 01488/>Records chosen
        For Each strPathname As String In ChooseNames(strTitle, EFM_RM.GetString("01487"), EFM_RM.GetString("01488"), lstRecords)
            Dim astrParts() As String = strPathname.Split("/"c)
            Dim strName As String = String.Join(" ", {astrParts(2), astrParts(6)}.Where(Function(s) s.Length > 0))
            Dim strUnique As String = strName
            Dim intCopy As Integer = 1
            While strUnique.Length = 0 OrElse FindFRId(objModel, strUnique) > 0
                intCopy += 1
                strUnique = String.Format("{0} ({1})", strName, intCopy)
            End While

            Dim objQZData As QZData = objModel.QZData(objModel.AddTimeSeriesRecord(strUnique))
            objQZData.TimeSeriesRecordFile = strFile
            With eltInfo
                If blnOneStageForMany Then
                    objQZData.SetDSSInfo(astrParts(1), .GetAttribute("ApartStage"), astrParts(2), .GetAttribute("BpartStage"), astrParts(3), .GetAttribute("CpartStage"),
                                         astrParts(6), .GetAttribute("FpartStage"), .GetAttribute("DpartStage"), .GetAttribute("EpartStage"), Date.MinValue, Date.MinValue, .GetAttribute("RatingCurve"))
                Else
                    objQZData.SetDSSInfo(astrParts(1), astrParts(1), astrParts(2), astrParts(2), astrParts(3), .GetAttribute("CpartStage"),
                                         astrParts(6), astrParts(6), .GetAttribute("DpartStage"), .GetAttribute("EpartStage"), Date.MinValue, Date.MinValue, .GetAttribute("RatingCurve"))
                End If
            End With
            SetFlowRegimePeriod(objQZData, colCatalogs)
        Next
    End Sub

    ''' <summary>
    ''' The dates of a DSS regime become the days its flow series, and its stage series unless that
    ''' is a rating curve, both have values. Dates stay as they are when the file lacks the flow.
    ''' The catalogs read are kept by file name for the next regime.
    ''' </summary>
    Private Sub SetFlowRegimePeriod(ByVal objQZData As QZData, ByVal colCatalogs As Dictionary(Of String, DataTable))
        Dim strFile As String = objQZData.TimeSeriesRecordFile
        If Not File.Exists(strFile) OrElse Path.GetExtension(strFile).ToLower <> ".dss" Then Exit Sub
        If Not colCatalogs.ContainsKey(strFile) Then colCatalogs.Add(strFile, GetCatalogAsDataTable(strFile))

        Dim datFirst As Date, datLast As Date, datFirstStage As Date, datLastStage As Date
        With objQZData.DSSInfo
            If Not DailySeriesPeriod(strFile, colCatalogs(strFile), .GetAttribute("ApartFlow"), .GetAttribute("BpartFlow"), .GetAttribute("CpartFlow"), .GetAttribute("FpartFlow"), datFirst, datLast) Then Exit Sub
            If Not IsRatingCurve(objQZData.DSSInfo) AndAlso
                DailySeriesPeriod(strFile, colCatalogs(strFile), .GetAttribute("ApartStage"), .GetAttribute("BpartStage"), .GetAttribute("CpartStage"), .GetAttribute("FpartStage"), datFirstStage, datLastStage) Then
                If datFirstStage > datFirst Then datFirst = datFirstStage
                If datLastStage < datLast Then datLast = datLastStage
            End If
            If datFirst > datLast Then Exit Sub
            SetDSSPeriod(objQZData, datFirst, datLast)
        End With
    End Sub

    ''' <summary>
    ''' First and last day with a value of the daily series /A/B/C//1DAY/F/: from the first and the
    ''' last block the catalog lists, narrowed by the values read. False when there is no block.
    ''' </summary>
    Private Shared Function DailySeriesPeriod(ByVal strFile As String, ByVal datCatalog As DataTable, ByVal strA As String, ByVal strB As String, ByVal strC As String, ByVal strF As String, ByRef datFirst As Date, ByRef datLast As Date) As Boolean
        Dim strFilter As String = String.Format("A='{0}' And B='{1}' And C='{2}' And E='1DAY' And F='{3}'", strA.Replace("'", "''"), strB.Replace("'", "''"), strC.Replace("'", "''"), strF.Replace("'", "''"))
        Dim lstBlocks As New List(Of Date)
        For Each row As DataRow In datCatalog.Select(strFilter)
            Dim datBlock As Date
            If Date.TryParseExact(CStr(row("D")), "ddMMMyyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, datBlock) Then lstBlocks.Add(datBlock)
        Next
        If lstBlocks.Count = 0 Then Return False
        datFirst = lstBlocks.Min
        datLast = lstBlocks.Max
        Dim pn As clsDom2Dss.typPathname = clsDom2Dss.typPathname.CreateInstance
        pn.A = strA : pn.B = strB : pn.C = strC : pn.E = "1DAY" : pn.F = strF
        GetTrueStartEndTimes(strFile, pn, datFirst, datLast)
        Return True
    End Function
#End Region

End Class
