Imports System.ComponentModel
Imports System.IO
Imports H5Assist
Imports EFMEngine

''' <summary>
''' The events of the batch add (and edit) of HDF5 flow regimes: each chosen row or column of the
''' time-series table becomes one flow regime of ModelData, read through an HDF5Import whose
''' values are that one row or column (ColumnRowsUseAll False, ColumnRowsStartOnColumnRowUse True,
''' ColumnRowsStartOnColumnRowValue the zero-based row or column).
''' </summary>
Partial Public Class frmHDF5ImportRegime

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Load and close"

    Private Sub frmHDF5ImportRegime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' TryCast leaves mfrmParent Nothing when the owner is missing or is not a frmMain; every
        ' later use of mfrmParent checks for that.
        mfrmParent = TryCast(Me.Owner, frmMain)
        ' Model data set before loading is kept; only when none was set is the parent's loaded
        ' model used.
        If IsNothing(ModelData) AndAlso Not IsNothing(mfrmParent) Then ModelData = mfrmParent.mobjEFM.LoadedModelData
        CenterForm(Me, Me.Owner)
        ' While mButtonsEventsDisable is True every change handler returns at once, so filling the
        ' controls cannot clear the row or column picks, open dependent controls early or switch
        ' the buttons on halfway through.
        mButtonsEventsDisable = True
        Me.dtStart.CustomFormat = mDateFormat
        Me.dtEnd.CustomFormat = mDateFormat
        InitControls()
        ' mQZData is set only when one flow regime is being edited; adding starts from the control
        ' defaults.
        If Not IsNothing(mQZData) Then LoadFromQZData()
        mButtonsEventsDisable = False
        ' With the handlers active again, the dependent controls are evaluated once for the loaded
        ' state.
        EnableDependentControls()
        UpdateLableCount()
        ' False keeps OK and Apply off at start even with complete input, so nothing is applied
        ' until the user changes something.
        ButtonsEnabled(False)
    End Sub

    Private Sub frmHDF5ImportRegime_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' OK applies what Apply has not applied yet; an error keeps the form open.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK AndAlso cmdApply.Enabled Then
            ' The exceptions ApplyChanges raises itself carry a localized message, which is shown
            ' as it stands.
            Try
                ApplyChanges()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End Try
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel only skips the pending changes; flow regimes already added or changed with Apply
        ' stay in ModelData.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        ' The wait cursor covers the date read in CreateHDFImport; Finally restores it even when
        ' an error is shown and the form stays open.
        Me.Cursor = Cursors.WaitCursor
        Try
            ApplyChanges()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Init"

    Private Sub InitTextBoxes()
        CueBannerText.SetCueText(txtFlowRegimeInputFileName, EFM_RM.GetString("00803"))
        CueBannerText.SetCueText(txtTimeFrom, EFM_RM.GetString("00804"))
        CueBannerText.SetCueText(txtTimeTo, EFM_RM.GetString("00804"))
        CueBannerText.SetCueText(txtDateTimeTableName, EFM_RM.GetString("00805"))
        CueBannerText.SetCueText(txtTimeSeriesTableName1, EFM_RM.GetString("00800"))
        CueBannerText.SetCueText(txtTimeSeriesTableName2, EFM_RM.GetString("00800"))
        CueBannerText.SetCueText(txtMissingValueList, EFM_RM.GetString("00807"))
    End Sub

    Private Sub SetDefaultCombos()
        ' Each combo is selected by key, 1440 for the interval and 0 for the others; a key missing
        ' from its list leaves that combo without a selection.
        RefreshACombo(cboInterval, mArrIntervals, 1440)
        RefreshACombo(cboUseDaily, mArrUseDailyType, 0)
        RefreshACombo(cboFirstLast, mArrSkipFirstOrLast, 0)
        RefreshACombo(cboTimeSeriesTables, mArrNumberOfVariablesToUse, 0)
    End Sub

    ''' <summary>
    ''' Fills the combo with the "key|text" entries as cValue(text, key) and selects the entry whose
    ''' key is valueIn.
    ''' </summary>
    Private Sub RefreshACombo(ByVal combo As ComboBox, ByVal entries() As String, ByVal valueIn As Integer)
        combo.Items.Clear()
        For Each entry As String In entries
            ' Each entry must contain a '|': parts(0) is the key kept as Value and parts(1) the
            ' text shown, so "0|None" becomes cValue("None", "0").
            Dim parts() As String = entry.Split("|"c)
            combo.Items.Add(New cValue(parts(1), parts(0)))
        Next
        SelectComboValue(combo, valueIn)
    End Sub

    ''' <summary>
    ''' Keys are compared as text, so 60 matches an entry keyed "60" but not "060"; with no match
    ''' the previous selection stays.
    ''' </summary>
    Private Sub SelectComboValue(ByVal combo As ComboBox, ByVal valueIn As Integer)
        For i As Integer = 0 To combo.Items.Count - 1
            If CType(combo.Items(i), cValue).Value = valueIn.ToString Then
                combo.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The "new group" entry (value "") and the flow-regime groups (value their key); strSelect
    ''' names the group to select, else the new one is selected.
    ''' </summary>
    Private Sub FillGroupDataAndNewCombo(ByVal strSelect As String)
        With cboExistingGroupsAndNew
            .Items.Clear()
            ' Entry 0 is the new-group choice; its empty value is what IsNewGroupSelected tests,
            ' and the '&' of the localized text is removed.
            .Items.Add(New cValue(EFM_RM.GetString("00048").Replace("&", ""), ""))
            For Each entry As DictionaryEntry In mGroups
                .Items.Add(New cValue(CType(entry.Value, Group).Name, CStr(entry.Key)))
            Next
            ' The new-group entry is the fallback; the loop then selects the first group whose
            ' name equals strSelect ignoring case, so "wet" selects a group named "Wet".
            .SelectedIndex = 0
            For i As Integer = 1 To .Items.Count - 1
                If String.Equals(CType(.Items(i), cValue).Display, strSelect, StringComparison.OrdinalIgnoreCase) Then
                    .SelectedIndex = i
                    Exit For
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' The group combo is used only when associating with a group, the name box only for a new group.
    ''' </summary>
    Private Sub HandleExistingGroupsAndNew()
        cboExistingGroupsAndNew.Enabled = chkAssociateWithGroup.Checked
        txtGroupName.Enabled = chkAssociateWithGroup.Checked AndAlso IsNewGroupSelected()
    End Sub

    Private Function IsNewGroupSelected() As Boolean
        ' True only when an entry is selected and its value is empty, as the new-group entry's is.
        Return Not IsNothing(cboExistingGroupsAndNew.SelectedItem) AndAlso CType(cboExistingGroupsAndNew.SelectedItem, cValue).Value.Length = 0
    End Function

    ''' <summary>
    ''' Shows the settings of the flow regime being edited.
    ''' </summary>
    Private Sub LoadFromQZData()
        txtFlowRegimeNamingIdentifier.Text = mQZData.TSIdentifier
        chkMakeActive.Checked = mQZData.Active
        ' The period attributes must match MM/dd/yyyy hh:mm:ss exactly; any other text, an empty
        ' attribute included, leaves that picker unchecked.
        SetPeriodPicker(dtStart, mQZData.DSSInfo.GetAttribute("starting"))
        SetPeriodPicker(dtEnd, mQZData.DSSInfo.GetAttribute("ending"))
        ' Only the first group listing this flow regime's TSID is shown; with none, the group
        ' controls keep their defaults.
        For Each entry As DictionaryEntry In mGroups
            If CType(entry.Value, Group).GroupMembers(BaseEnums.GroupKind.FlowRegimes).Contains(CStr(mQZData.TSID)) Then
                chkAssociateWithGroup.Checked = True
                FillGroupDataAndNewCombo(CType(entry.Value, Group).Name)
                Exit For
            End If
        Next

        Dim hdf As HDF5Import = mQZData.HDF5ImportObj
        MlstFilesHDF1.Clear()
        ' A file just chosen for the flow regime replaces the files of its import.
        If Not IsNothing(hdf) AndAlso (mQZData.TimeSeriesRecordFile.Length = 0 OrElse hdf.FlowRegimeInputFiles.Contains(mQZData.TimeSeriesRecordFile)) Then
            MlstFilesHDF1.AddRange(hdf.FlowRegimeInputFiles)
        ElseIf mQZData.TimeSeriesRecordFile.Length > 0 Then
            ' Example: import files a.h5 and b.h5 with record file c.h5 leave only c.h5 in the
            ' list; with record file b.h5 or none, a.h5 and b.h5 both stay in their order.
            MlstFilesHDF1.Add(mQZData.TimeSeriesRecordFile)
        End If
        ' Without any file the remaining settings are not shown and the group boxes are not
        ' enabled here.
        If MlstFilesHDF1.Count = 0 Then Exit Sub
        txtFlowRegimeInputFileName.Text = Path.GetFileName(MlstFilesHDF1(0))
        txtFlowRegimeInputFileName.Tag = MlstFilesHDF1(0)
        mInitDir = Path.GetDirectoryName(MlstFilesHDF1(0))
        EnableGroupBoxes(True)
        ' A flow regime without an import object shows only its file; the import settings keep
        ' their defaults.
        If IsNothing(hdf) Then Exit Sub

        chkTimeLinkMultHDFFiles.Checked = hdf.UseTimeLinkMultipleHDFFiles
        ' The box holds the inverse of WriteArrays; since editing disables it, SetHDFInfo writes
        ' the loaded value back unless the row is in LimitArraySelectedColRows.
        chkLimitArrays.Checked = Not hdf.WriteArrays
        chkTransitions.Checked = hdf.UseFlowRegimeInputFilesTransitionSkip
        txtNumberTimeStepToSkip.Text = CStr(hdf.FlowRegimeInputFilesNumberOfTimeStepsToSkip)
        ' The enum is turned into its integer so it can be matched against the combo's keys.
        SelectComboValue(cboFirstLast, CInt(hdf.FlowRegimeInputFilesTransitionType))

        optUseTableInHDF.Checked = hdf.InputDateAndTimeUseHDFTable
        optSpecifyDateTime.Checked = Not hdf.InputDateAndTimeUseHDFTable
        ' Values outside the picker's range, such as Date.MinValue, leave the picker and its time
        ' box as they are.
        SetDateAndTime(dtFrom, txtTimeFrom, hdf.InputSpecifyStartAndEndStarting)
        SetDateAndTime(dtTo, txtTimeTo, hdf.InputSpecifyStartAndEndEnding)
        SelectComboValue(cboInterval, hdf.InputSpecifyStartAndEndInterval)
        If hdf.InputDateAndTimeHDFTableName.Length > 0 Then
            ' Tag keeps the whole dataset that the later checks and CreateHDFImport use, while the
            ' box shows only the last part of its path; an empty table name leaves both as they
            ' were.
            txtDateTimeTableName.Tag = New HDF5Dataset With {.Path = hdf.InputDateAndTimeHDFTableName, .Rows = hdf.InputDateAndTimeHDFTableRows,
                                                             .Cols = hdf.InputDateAndTimeHDFTableCols, .DataType = hdf.InputDateAndTimeHDFTableTableType}
            txtDateTimeTableName.Text = GetHDFTableName(hdf.InputDateAndTimeHDFTableName)
        End If
        chkDateTimeStartOnColRow.Checked = hdf.InputDateAndTimeHDFTableNameColumnRowUseStart
        txtDateTimeStartOnColRow.Text = CStr(hdf.InputDateAndTimeHDFTableNameColumnRowStart)
        chkDateTimeEndColRow.Checked = hdf.InputDateAndTimeHDFTableNameColumnRowUseEnd
        txtDateTimeEndOnColRow.Text = CStr(hdf.InputDateAndTimeHDFTableNameColumnRowEnd)

        If hdf.InputTimesSeriesTables.Count > 0 Then SetTable(txtTimeSeriesTableName1, txtDataTypeTable1, txtUnitsTable1, hdf.InputTimesSeriesTables(0))
        ' A second stored table means two variables, selected as key 1; with one table the combo
        ' keeps its default.
        If hdf.InputTimesSeriesTables.Count > 1 Then
            SelectComboValue(cboTimeSeriesTables, 1)
            SetTable(txtTimeSeriesTableName2, txtDataTypeTable2, txtUnitsTable2, hdf.InputTimesSeriesTables(1))
        End If
        ' The combo's own handler is muted during load, so its follow-up work is run here
        ' directly.
        HandleTimeSeriesTableCombo()

        With hdf.InputTimeSeriesValues
            optTSVRows.Checked = .ColumnRowsUseRows
            optTSVColumns.Checked = Not .ColumnRowsUseRows
            optTSVInstantaneous.Checked = (.TimeSeriesType = HDF5Import.TSType.Instantaneous)
            optTSVPeriodAverage.Checked = (.TimeSeriesType = HDF5Import.TSType.Accumulated)
            SelectComboValue(cboUseDaily, CInt(.TimeSeriesTransformType))
            chkTSVMissingValueScreening.Checked = .UseMissingDataIdentifiers
            ' A new list is built from the stored identifiers, so editing lstMissingValues does
            ' not change the stored import's list.
            lstMissingValues = New List(Of String)(.MissingDataIdentifiers)
            UpdateMissingListText()
            ' CreateHDFImport always writes ColumnRowsUseAll False, so flow regimes made by this
            ' form reload as a selection of the single row or column held in
            ' ColumnRowsStartOnColumnRowValue.
            If .ColumnRowsUseAll Then
                optTSVUseAll.Checked = True
                chkTSVStartOn.Checked = .ColumnRowsStartOnColumnRowUse
                txtTSVStartOn.Text = CStr(.ColumnRowsStartOnColumnRowValue)
            Else
                optTSVSelection.Checked = True
                SelectedColRows.Clear()
                SelectedColRows.Add(.ColumnRowsStartOnColumnRowValue)
            End If
        End With
    End Sub

    Private Sub SetTable(ByVal txtTable As TextBox, ByVal txtDataType As TextBox, ByVal txtUnits As TextBox, ByVal table As HDF5TimeSeriesTable)
        ' The dataset is rebuilt from the stored table so the Tag checks in EnableOKApplyIfOK pass
        ' and TableOf can write the table back on apply, taking the data type and units from the
        ' boxes filled below.
        txtTable.Tag = New HDF5Dataset With {.Path = table.Name, .Rows = table.Rows, .Cols = table.Columns, .DataType = table.TableType}
        txtTable.Text = GetHDFTableName(table.Name)
        txtDataType.Text = table.TableType
        txtUnits.Text = table.Units
    End Sub

    Private Sub SetPeriodPicker(ByVal picker As DateTimePicker, ByVal text As String)
        Dim value As Date
        ' Parsing uses the invariant culture, so the stored text reads the same under any regional
        ' setting.
        If Date.TryParseExact(text, "MM/dd/yyyy hh:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, value) Then
            picker.Value = value
            picker.Checked = True
        Else
            picker.Checked = False
        End If
    End Sub

    Private Sub SetDateAndTime(ByVal picker As DateTimePicker, ByVal txtTime As TextBox, ByVal value As Date)
        ' Setting Value outside MinDate to MaxDate would throw, so such values are skipped;
        ' otherwise the date goes to the picker and the time to the box as HHmm, 14:05 giving
        ' "1405", which IsValidTime accepts.
        If value < picker.MinDate OrElse value > picker.MaxDate Then Exit Sub
        picker.Value = value.Date
        txtTime.Text = value.ToString("HHmm", getCulture)
    End Sub

#End Region

#Region "Screen and validate"

    ''' <summary>
    ''' Enables each control that depends on another one's choice.
    ''' </summary>
    Private Sub EnableDependentControls()
        cmdHDFFileManager.Enabled = chkTimeLinkMultHDFFiles.Checked
        chkTransitions.Enabled = chkTimeLinkMultHDFFiles.Checked
        ' Both checked and enabled are needed: unchecking the time link disables the skip controls
        ' even while chkTransitions stays checked.
        Dim blnSkip As Boolean = chkTransitions.Checked AndAlso chkTransitions.Enabled
        cboFirstLast.Enabled = blnSkip
        txtNumberTimeStepToSkip.Enabled = blnSkip
        lblSkipNumberOfSteps.Enabled = blnSkip

        HandleDateAndTimeEnableControls(True, optSpecifyDateTime.Checked)
        HandleDateAndTimeEnableControls(False, optUseTableInHDF.Checked)

        ' The picker serves only a selection; the start-on box needs both use-all and its own
        ' check box.
        cmdPicker.Enabled = optTSVSelection.Checked
        chkTSVStartOn.Enabled = optTSVUseAll.Checked
        txtTSVStartOn.Enabled = optTSVUseAll.Checked AndAlso chkTSVStartOn.Checked
        cmdMissingValueManager.Enabled = chkTSVMissingValueScreening.Checked
        txtMissingValueList.Enabled = chkTSVMissingValueScreening.Checked

        ' Editing one flow regime keeps its name free of a suffix and its choice of arrays.
        Dim blnAdding As Boolean = IsNothing(mQZData)
        optFlowRegimeNamingHDFLabel.Enabled = blnAdding
        optFlowRegimeNamingHDFInteger.Enabled = blnAdding
        txtFlowRegimeNamingInteger.Enabled = blnAdding AndAlso optFlowRegimeNamingHDFInteger.Checked
        chkLimitArrays.Enabled = blnAdding
        cmdPickerLimitArrays.Enabled = blnAdding AndAlso chkLimitArrays.Checked

        HandleExistingGroupsAndNew()
    End Sub

    ''' <summary>
    ''' The checks run in order and the first failing one returns False; True means Apply and OK may
    ''' be enabled.
    ''' </summary>
    Private Function EnableOKApplyIfOK() As Boolean
        If IsNothing(ModelData) OrElse MlstFilesHDF1.Count = 0 OrElse txtFlowRegimeInputFileName.Text.Length = 0 Then Return False
        ' The date source must be usable: a named HDF table for the table option, or two valid
        ' times with the start before the end for the specified option.
        If Not ((optUseTableInHDF.Checked AndAlso txtDateTimeTableName.Text.Length > 0) OrElse (optSpecifyDateTime.Checked AndAlso ValidateUseTime())) Then Return False
        If optUseTableInHDF.Checked AndAlso chkDateTimeStartOnColRow.Checked AndAlso chkDateTimeEndColRow.Checked Then
            ' When both limits are used the end must be above the start, so start 2 with end 2
            ' fails; Val reads an empty box as 0.
            If Val(txtDateTimeEndOnColRow.Text) <= Val(txtDateTimeStartOnColRow.Text) Then Return False
        End If
        ' Tag stays Nothing until a table is picked or loaded, so Tag, not the box text, tells
        ' whether a table was chosen.
        If IsNothing(txtTimeSeriesTableName1.Tag) Then Return False
        If IsTwoVariables() AndAlso IsNothing(txtTimeSeriesTableName2.Tag) Then Return False
        If optTSVSelection.Checked AndAlso SelectedColRows.Count = 0 Then Return False
        ' The identifier is required; the prefix is only checked for illegal characters.
        If txtFlowRegimeNamingIdentifier.Text.Trim.Length = 0 OrElse HasIllegalName(txtFlowRegimeNamingIdentifier) OrElse HasIllegalName(txtFlowRegimeNamingPrefix) Then Return False
        ' The integer suffix is only checked when adding, since editing disables it.
        If IsNothing(mQZData) AndAlso optFlowRegimeNamingHDFInteger.Checked AndAlso Not IsNumeric(txtFlowRegimeNamingInteger.Text) Then Return False
        If chkAssociateWithGroup.Checked AndAlso IsNewGroupSelected() AndAlso (txtGroupName.Text.Trim.Length = 0 OrElse HasIllegalName(txtGroupName)) Then Return False
        ' The period order is tested only when both pickers are checked, and equal dates pass.
        If dtStart.Checked AndAlso dtEnd.Checked AndAlso dtEnd.Value.Date < dtStart.Value.Date Then Return False
        Return True
    End Function

    Private Function HasIllegalName(ByVal txt As TextBox) As Boolean
        ' A throwaway list is passed because only the yes or no answer is used here;
        ' txtNames_Validating keeps its list to show the characters.
        Return HasIllegalXMLCharacters(txt.Text, New List(Of String))
    End Function

    Private Function IsTwoVariables() As Boolean
        ' Any key other than "0" means two variables; no selection means one.
        Return Not IsNothing(cboTimeSeriesTables.SelectedItem) AndAlso CType(cboTimeSeriesTables.SelectedItem, cValue).Value <> "0"
    End Function

    ''' <summary>
    ''' BlnVal can only turn the buttons off; they are on only while the input is complete.
    ''' </summary>
    Public Sub ButtonsEnabled(Optional ByVal BlnVal As Boolean = True)
        If EnableOKApplyIfOK() = False Then
            cmdApply.Enabled = False
            cmdOK.Enabled = False
        Else
            ' Apply staying enabled marks changes not yet applied: FormClosing reads
            ' cmdApply.Enabled for that, and ApplyChanges ends with ButtonsEnabled(False).
            cmdApply.Enabled = BlnVal
            cmdOK.Enabled = BlnVal
        End If
    End Sub

    ''' <summary>
    ''' The specified start (date and HHmm) must come strictly before the end.
    ''' </summary>
    Public Function ValidateUseTime() As Boolean
        If Not (IsValidTime(txtTimeFrom.Text) AndAlso IsValidTime(txtTimeTo.Text)) Then Return False
        ' Example: with the same date in both pickers, "0000" to "2330" passes, while "1200" to
        ' "1200" fails because the comparison is strict.
        Return GetDateAndTime(dtFrom, txtTimeFrom) < GetDateAndTime(dtTo, txtTimeTo)
    End Function

    ''' <summary>
    ''' A time of day as four digits HHmm (military time).
    ''' </summary>
    Private Function IsValidTime(ByVal strTime As String) As Boolean
        ' "0930" passes; "930", "09:3" and "2400" fail on length, a non-digit and an hour above
        ' 23.
        If strTime.Length <> 4 OrElse Not strTime.All(Function(c) Char.IsDigit(c)) Then Return False
        Return CInt(strTime.Substring(0, 2)) <= 23 AndAlso CInt(strTime.Substring(2, 2)) <= 59
    End Function

    Private Function GetDateAndTime(ByVal picker As DateTimePicker, ByVal txtTime As TextBox) As Date
        ' An invalid or empty time gives midnight of the picker's date; a valid "1405" adds 14
        ' hours and 5 minutes.
        If Not IsValidTime(txtTime.Text) Then Return picker.Value.Date
        Return picker.Value.Date.AddHours(CInt(txtTime.Text.Substring(0, 2))).AddMinutes(CInt(txtTime.Text.Substring(2, 2)))
    End Function

    Private Sub MessageIllegalChar(ByVal lstIllegal As List(Of String))
        ' Each illegal character found goes on its own line, indented by five spaces.
        Dim strFound As String = String.Join(vbNewLine, lstIllegal.Select(Function(c) Space(5) & c))
        ' The message names a fixed set of characters, then the text for several (00761) or one
        ' (00762) character, with the found ones on the lines after it.
        Dim strMessage As String = String.Format("{0} {1} {2}.  {3}:{5}{4}{5}", EFM_RM.GetString("00759"), "(`'/\@:%?,"")", EFM_RM.GetString("00760"),
                                                 EFM_RM.GetString(If(lstIllegal.Count > 1, "00761", "00762")), strFound, vbNewLine)
        MessageBox.Show(strMessage, EFM_RM.GetString("00763"), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Function GetHDFTableName(ByVal strHDFPathString As String) As String
        ' The part after the last '/', so "/Results/Flow" gives "Flow"; a name without '/' is
        ' returned whole.
        Return strHDFPathString.Split("/"c).Last
    End Function

    Public Sub UpdateMissingListText()
        ' An empty list clears the box.
        txtMissingValueList.Text = String.Join(", ", lstMissingValues.ToArray)
    End Sub

#End Region

#Region "Apply"

    ''' <summary>
    ''' Adds a flow regime for each chosen row or column (or, editing, sets up the one flow regime),
    ''' then refreshes the main window's grid.
    ''' </summary>
    Private Sub ApplyChanges()
        ' The import is built first, so a rejected date table or unreadable dates throw before any
        ' flow regime is added or renamed.
        Dim hdf As HDF5Import = CreateHDFImport()
        Dim colRows As List(Of Long) = GetColRowsToCreate()
        If IsNothing(mQZData) Then
            AddFlowRegimes(hdf, colRows)
        ElseIf colRows.Count > 0 Then
            UpdateFlowRegime(hdf, colRows(0))
        End If
        ' A new group now exists in ModelData; reloading the groups and selecting it by name makes
        ' the next Apply add to it instead of failing GetTargetGroup's duplicate-name check.
        If chkAssociateWithGroup.Checked AndAlso IsNewGroupSelected() Then
            mGroups = ModelData.FlowRegimeGroupsClone()
            FillGroupDataAndNewCombo(txtGroupName.Text.Trim)
            txtGroupName.Text = ""
        End If
        ButtonsEnabled(False)
        If Not IsNothing(mfrmParent) Then mfrmParent.TSGridUpdate(False)
    End Sub

    ''' <summary>
    ''' The import settings of the form; its values are set per flow regime. Throws when the rows of
    ''' the date table or the dates cannot be used.
    ''' </summary>
    Private Function CreateHDFImport() As HDF5Import
        Dim hdf As New HDF5Import
        With hdf
            ' hdf gets its own list rather than MlstFilesHDF1 itself, which the file manager
            ' rewrites.
            .FlowRegimeInputFiles = New List(Of String)(MlstFilesHDF1)
            .UseTimeLinkMultipleHDFFiles = chkTimeLinkMultHDFFiles.Checked
            .UseFlowRegimeInputFilesTransitionSkip = chkTransitions.Checked
            ' Val turns an empty or non-numeric box into 0.
            .FlowRegimeInputFilesNumberOfTimeStepsToSkip = CInt(Val(txtNumberTimeStepToSkip.Text))
            ' cboFirstLast here and cboUseDaily below must have an entry selected, since their
            ' keys are cast to the enums.
            .FlowRegimeInputFilesTransitionType = CType(CInt(CType(cboFirstLast.SelectedItem, cValue).Value), HDF5Import.TransitionType)
            .InputDateAndTimeUseHDFTable = optUseTableInHDF.Checked
            .InputSpecifyStartAndEndStarting = GetDateAndTime(dtFrom, txtTimeFrom)
            .InputSpecifyStartAndEndEnding = GetDateAndTime(dtTo, txtTimeTo)
            ' With no interval selected the import falls back to 60.
            .InputSpecifyStartAndEndInterval = If(IsNothing(cboInterval.SelectedItem), 60, CInt(CType(cboInterval.SelectedItem, cValue).Value))
            ' Without a picked date table the import keeps its own date-table settings.
            Dim ds As HDF5Dataset = TryCast(txtDateTimeTableName.Tag, HDF5Dataset)
            If Not IsNothing(ds) Then
                .InputDateAndTimeHDFTableName = ds.Path
                .InputDateAndTimeHDFTableRows = ds.Rows
                .InputDateAndTimeHDFTableCols = ds.Cols
                .InputDateAndTimeHDFTableTableType = ds.DataType
            End If
            .InputDateAndTimeHDFTableNameColumnRowUseStart = chkDateTimeStartOnColRow.Checked
            .InputDateAndTimeHDFTableNameColumnRowStart = CInt(Val(txtDateTimeStartOnColRow.Text))
            .InputDateAndTimeHDFTableNameColumnRowUseEnd = chkDateTimeEndColRow.Checked
            .InputDateAndTimeHDFTableNameColumnRowEnd = CInt(Val(txtDateTimeEndOnColRow.Text))

            ' The first table's Tag is set here, since Apply, OK and the closing apply all depend
            ' on EnableOKApplyIfOK having checked it.
            .InputTimesSeriesTables.Add(TableOf(CType(txtTimeSeriesTableName1.Tag, HDF5Dataset), txtDataTypeTable1, txtUnitsTable1))
            If IsTwoVariables() Then .InputTimesSeriesTables.Add(TableOf(CType(txtTimeSeriesTableName2.Tag, HDF5Dataset), txtDataTypeTable2, txtUnitsTable2))

            With .InputTimeSeriesValues
                .ColumnRowsUseRows = optTSVRows.Checked
                ' Every flow regime reads exactly one row or column: use-all is off, start-on is
                ' on, and SetHDFInfo sets the start value for each flow regime.
                .ColumnRowsUseAll = False
                .ColumnRowsStartOnColumnRowUse = True
                .TimeSeriesType = If(optTSVInstantaneous.Checked, HDF5Import.TSType.Instantaneous, HDF5Import.TSType.Accumulated)
                .TimeSeriesTransformType = CType(CInt(CType(cboUseDaily.SelectedItem, cValue).Value), HDF5Import.TransFormType)
                .UseMissingDataIdentifiers = chkTSVMissingValueScreening.Checked
                .MissingDataIdentifiers = New List(Of String)(lstMissingValues)
            End With
        End With

        ' EnableOKApplyIfOK tests the same order, but here the box is also focused and the problem
        ' named: start 10 with end 10 raises 00771.
        If hdf.InputDateAndTimeUseHDFTable AndAlso hdf.InputDateAndTimeHDFTableNameColumnRowUseStart AndAlso hdf.InputDateAndTimeHDFTableNameColumnRowUseEnd Then
            If hdf.InputDateAndTimeHDFTableNameColumnRowEnd <= hdf.InputDateAndTimeHDFTableNameColumnRowStart Then
                txtDateTimeStartOnColRow.Focus()
                Throw New Exception(String.Format("{0}.", EFM_RM.GetString("00771")))
            End If
        End If
        ' An end row or column of 0 is refused whenever the end limit is used, even without a
        ' start limit.
        If hdf.InputDateAndTimeUseHDFTable AndAlso hdf.InputDateAndTimeHDFTableNameColumnRowUseEnd AndAlso hdf.InputDateAndTimeHDFTableNameColumnRowEnd = 0 Then
            txtDateTimeEndOnColRow.Focus()
            Throw New Exception(String.Format("{0}.", EFM_RM.GetString("00772")))
        End If
        Try
            ' The dates are read from the files with these settings; fewer than two dates, or any
            ' error while reading, becomes one exception with the localized text 00755.
            If New HDF5Transform().GetDatesHDF5Import(hdf).Count < 2 Then Throw New InvalidDataException()
        Catch ex As Exception
            Throw New Exception(String.Format("{0}.", EFM_RM.GetString("00755")))
        End Try
        Return hdf
    End Function

    ''' <summary>
    ''' The table of the dataset with the data type and units as the boxes show them.
    ''' </summary>
    Private Function TableOf(ByVal ds As HDF5Dataset, ByVal txtDataType As TextBox, ByVal txtUnits As TextBox) As HDF5TimeSeriesTable
        ' Data type and units are taken trimmed from the boxes, so edits there win over the
        ' dataset's own type.
        Return New HDF5TimeSeriesTable With {.Name = ds.Path, .Rows = ds.Rows, .Columns = ds.Cols, .TableType = txtDataType.Text.Trim, .Units = txtUnits.Text.Trim}
    End Function

    ''' <summary>
    ''' The zero-based rows or columns to make flow regimes of: those picked, or all of the table
    ''' (from the start-on one when asked).
    ''' </summary>
    Private Function GetColRowsToCreate() As List(Of Long)
        If optTSVSelection.Checked Then
            ' A sorted copy, so SelectedColRows keeps its own order; picks 5 and 2 give 2, 5.
            Dim picked As New List(Of Long)(SelectedColRows)
            picked.Sort()
            Return picked
        End If
        ' With start-on checked the list begins there: a count of 4 starting on 2 gives 2 and 3,
        ' and a start at or past the count gives an empty list.
        Dim first As Long = If(chkTSVStartOn.Checked, CLng(Val(txtTSVStartOn.Text)), 0L)
        Dim all As New List(Of Long)
        For i As Long = first To GetRowColCount() - 1
            all.Add(i)
        Next
        Return all
    End Function

    ''' <summary>
    ''' Prefix, identifier and suffix: the row or column number in the HDF table, or the integer
    ''' counted up from the one given.
    ''' </summary>
    Private Function FlowRegimeName(ByVal colRow As Long, ByVal position As Integer) As String
        ' Example with prefix "P" and identifier "Q": rows 2 and 5 give "PQ2" and "PQ5"; with
        ' integer 10 they give "PQ10" and "PQ11", counted by position, not by row.
        Dim strSuffix As String = If(optFlowRegimeNamingHDFInteger.Checked, CStr(CLng(Val(txtFlowRegimeNamingInteger.Text)) + position), CStr(colRow))
        Return String.Concat(txtFlowRegimeNamingPrefix.Text.Trim, txtFlowRegimeNamingIdentifier.Text.Trim, strSuffix)
    End Function

    ''' <summary>
    ''' Adds one flow regime per row or column; names already taken stop the job before any is added.
    ''' </summary>
    Private Sub AddFlowRegimes(ByVal hdf As HDF5Import, ByVal colRows As List(Of Long))
        Dim names As New List(Of String)
        For i As Integer = 0 To colRows.Count - 1
            Dim strName As String = FlowRegimeName(colRows(i), i)
            ' All names are checked before anything is added, against the model and, ignoring
            ' case, against the earlier names of this batch; a non-zero GetTSID counts as taken.
            If ModelData.GetTSID(strName) <> 0 OrElse names.Contains(strName, StringComparer.OrdinalIgnoreCase) Then
                txtFlowRegimeNamingIdentifier.Focus()
                Throw New Exception(String.Format("{0}: {1}", EFM_RM.GetString("00769"), strName))
            End If
            names.Add(strName)
        Next
        ' The group is fetched or created only after the names pass, so a name clash leaves no new
        ' empty group; all flow regimes of the batch join this one group.
        Dim grp As Group = GetTargetGroup()
        For i As Integer = 0 To colRows.Count - 1
            ' The value AddTimeSeriesRecord returns is used as the index into QZData of the new
            ' record.
            Dim intPosition As Integer = ModelData.AddTimeSeriesRecord(names(i))
            SetHDFInfo(ModelData.QZData(intPosition), hdf, colRows(i), grp)
        Next
    End Sub

    Private Sub UpdateFlowRegime(ByVal hdf As HDF5Import, ByVal colRow As Long)
        ' Editing keeps the name without suffix; the ordinal comparison means a change of case
        ' alone also renames.
        Dim strName As String = String.Concat(txtFlowRegimeNamingPrefix.Text.Trim, txtFlowRegimeNamingIdentifier.Text.Trim)
        If Not String.Equals(strName, mQZData.TSIdentifier, StringComparison.Ordinal) Then
            ' The rename gets the zero-based IndexOf plus one.
            ModelData.RenameTimeSeriesRecord(ModelData.TimeSeriesRecords.IndexOf(mQZData) + 1, strName)
        End If
        SetHDFInfo(mQZData, hdf, colRow, GetTargetGroup())
    End Sub

    ''' <summary>
    ''' Makes q an HDF5 flow regime of the one row or column colRow, with its period, active flag
    ''' and group.
    ''' </summary>
    Private Sub SetHDFInfo(ByVal q As QZData, ByVal hdf As HDF5Import, ByVal colRow As Long, ByVal grp As Group)
        ' The record file is the first input file.
        q.TimeSeriesRecordFile = hdf.FlowRegimeInputFiles(0)
        q.Active = chkMakeActive.Checked
        q.IsHDF5Import = True
        ' hdf is shared by every row of a batch, so the row is set on hdf.Clone(), not on hdf
        ' itself.
        q.HDF5ImportObj = hdf.Clone()
        q.HDF5ImportObj.InputTimeSeriesValues.ColumnRowsStartOnColumnRowValue = colRow
        ' Without the limit every flow regime writes its arrays; with it only the listed rows do,
        ' so a limit list of 3 alone sets WriteArrays for row 3 only.
        q.HDF5ImportObj.WriteArrays = Not chkLimitArrays.Checked OrElse LimitArraySelectedColRows.Contains(colRow)
        ' An unchecked period picker is stored as Date.MinValue.
        q.SetDSSInfo("", "", "", "", "", "", "", "", "", "",
                     If(dtStart.Checked, dtStart.Value.Date, Date.MinValue), If(dtEnd.Checked, dtEnd.Value.Date, Date.MinValue), "0")
        If Not IsNothing(grp) Then grp.AddMember(BaseEnums.GroupKind.FlowRegimes, q.TSID)
    End Sub

    ''' <summary>
    ''' The chosen group of the model, the new one added to it; Nothing when not associating.
    ''' </summary>
    Private Function GetTargetGroup() As Group
        If Not chkAssociateWithGroup.Checked Then Return Nothing
        If Not IsNewGroupSelected() Then
            ' The combo value of an existing group is its key in FlowRegimeGroups.
            Return CType(ModelData.FlowRegimeGroups(CType(cboExistingGroupsAndNew.SelectedItem, cValue).Value), Group)
        End If
        Dim strName As String = txtGroupName.Text.Trim
        For Each grpExisting As Group In ModelData.FlowRegimeGroups.Values
            ' A new name equal to an existing group's, ignoring case, throws 00926 before the
            ' group is added to the model.
            If String.Equals(grpExisting.Name, strName, StringComparison.OrdinalIgnoreCase) Then
                txtGroupName.Focus()
                Throw New Exception(String.Format("{0}.", EFM_RM.GetString("00926")))
            End If
        Next
        Dim grp As New Group With {.Name = strName}
        ' A new GUID string becomes the group's key.
        ModelData.FlowRegimeGroups.Add(Guid.NewGuid.ToString, grp)
        Return grp
    End Function

#End Region

#Region "Files and tables"

    Private Sub cmdHDFbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHDFbrowse.Click
        With CommonDialog1Open
            .Title = EFM_RM.GetString("00750")
            ' Browsing starts in the shown file's folder when it exists, else in mInitDir, then
            ' the parent's working folder, then My Documents.
            If Not IsNothing(txtFlowRegimeInputFileName.Tag) AndAlso CStr(txtFlowRegimeInputFileName.Tag).Length > 0 AndAlso Directory.Exists(Path.GetDirectoryName(CStr(txtFlowRegimeInputFileName.Tag))) Then
                .InitialDirectory = Path.GetDirectoryName(CStr(txtFlowRegimeInputFileName.Tag))
            ElseIf mInitDir.Length > 0 Then
                .InitialDirectory = mInitDir
            ElseIf Not IsNothing(mfrmParent) AndAlso Directory.Exists(mfrmParent.WorkingFolder) Then
                .InitialDirectory = mfrmParent.WorkingFolder
            Else
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If
            .Filter = EFM_RM.GetString("00751") & " (*.hdf;*.h5)|*.hdf;*.h5"
            .ShowReadOnly = False
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = True
            .FileName = ""
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        End With
        ' The new picks replace the files chosen before; the first one is the file shown.
        MlstFilesHDF1.Clear()
        For Each fileName As String In CommonDialog1Open.FileNames
            ' A file picked twice is kept once; OK with CheckFileExists returns at least one file,
            ' so MlstFilesHDF1(0) below exists.
            If Not MlstFilesHDF1.Contains(fileName) Then MlstFilesHDF1.Add(fileName)
        Next
        ' The cached description belongs to the previous first file, so PickDataset reads the new
        ' one afresh.
        mxmlDOMHDF = Nothing
        mInitDir = Path.GetDirectoryName(MlstFilesHDF1(0))
        EnableGroupBoxes(True)
        txtFlowRegimeInputFileName.Tag = MlstFilesHDF1(0)
        txtFlowRegimeInputFileName.Text = Path.GetFileName(MlstFilesHDF1(0))
        UpdateLableCount()
        ButtonsEnabled()
    End Sub

    Private Sub cmdHDFFileManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHDFFileManager.Click
        Dim strFileNameWas As String = CStr(txtFlowRegimeInputFileName.Tag)
        ' The file manager gets MlstFilesHDF1 itself and rewrites it only on OK, so Cancel keeps
        ' the files as they were.
        Dim HDFFileManagerForm As New frmHDF5FileManager(MlstFilesHDF1, mInitDir)
        HDFFileManagerForm.ShowDialog(Me)
        HDFFileManagerForm.Dispose()
        If MlstFilesHDF1.Count > 0 Then
            mInitDir = Path.GetDirectoryName(MlstFilesHDF1(0))
            EnableGroupBoxes(True)
            ' The cached description survives only when the first file is unchanged, compared
            ' ignoring case.
            If Not String.Equals(strFileNameWas, MlstFilesHDF1(0), StringComparison.OrdinalIgnoreCase) Then mxmlDOMHDF = Nothing
            txtFlowRegimeInputFileName.Tag = MlstFilesHDF1(0)
            txtFlowRegimeInputFileName.Text = Path.GetFileName(MlstFilesHDF1(0))
        Else
            ' With no files left the shown name and cache are cleared and the input group boxes
            ' disabled.
            txtFlowRegimeInputFileName.Tag = ""
            txtFlowRegimeInputFileName.Text = ""
            mxmlDOMHDF = Nothing
            EnableGroupBoxes(False)
        End If
        ' The tables and selections are kept only if the first file still holds them.
        UpdateLableCount()
        ButtonsEnabled()
    End Sub

    Private Sub cmdHDF_TSTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHDF_TSTable_1.Click, cmdHDF_TSTable_2.Click
        ' Both table buttons run here; sender picks table 1 or 2 and its boxes.
        Dim blnFirst As Boolean = sender Is cmdHDF_TSTable_1
        Dim txtTable As TextBox = If(blnFirst, txtTimeSeriesTableName1, txtTimeSeriesTableName2)
        Dim dsWas As HDF5Dataset = TryCast(txtTable.Tag, HDF5Dataset)
        Dim ds As HDF5Dataset = PickDataset(dsWas, False)
        If IsNothing(ds) Then Exit Sub
        txtTable.Tag = ds
        txtTable.Text = GetHDFTableName(ds.Path)
        ' Units come from the first attribute whose name contains "unit" in any case, such as
        ' "Units"; with none the units box is cleared.
        Dim unitsAttribute As HDF5Attribute = ds.Attributes.FirstOrDefault(Function(a) a.Name.IndexOf("unit", StringComparison.OrdinalIgnoreCase) >= 0)
        Dim txtUnits As TextBox = If(blnFirst, txtUnitsTable1, txtUnitsTable2)
        Dim txtDataType As TextBox = If(blnFirst, txtDataTypeTable1, txtDataTypeTable2)
        txtUnits.Text = If(IsNothing(unitsAttribute), "", unitsAttribute.Values)
        txtDataType.Text = ds.DataType
        ' Another first table numbers its rows and columns anew.
        If blnFirst AndAlso (IsNothing(dsWas) OrElse dsWas.Path <> ds.Path) Then
            SelectedColRows.Clear()
            LimitArraySelectedColRows.Clear()
        End If
        UpdateLableCount()
        ButtonsEnabled()
    End Sub

    Private Sub cmdUseTableHDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUseTableHDF.Click
        ' True asks the picker for a date table.
        Dim ds As HDF5Dataset = PickDataset(TryCast(txtDateTimeTableName.Tag, HDF5Dataset), True)
        If IsNothing(ds) Then Exit Sub
        txtDateTimeTableName.Tag = ds
        txtDateTimeTableName.Text = GetHDFTableName(ds.Path)
        ButtonsEnabled()
    End Sub

    ''' <summary>
    ''' The dataset picked in the first file (a date table when isDate); Nothing when cancelled.
    ''' The picker's description of the file is kept for the next pick.
    ''' </summary>
    Private Function PickDataset(ByVal current As HDF5Dataset, ByVal isDate As Boolean) As HDF5Dataset
        Using HDFDataSetForm As New frmHDF5DatasetPicker(CStr(txtFlowRegimeInputFileName.Tag), current, isDate)
            ' The cache is handed over as a deep copy, so a cancelled pick leaves it as it was;
            ' after OK the picker's description is copied back.
            If Not IsNothing(mxmlDOMHDF) Then HDFDataSetForm.xmlDoc = CType(mxmlDOMHDF.CloneNode(True), Xml.XmlDocument)
            ' Cancel, or OK without a selection, returns Nothing and leaves the caller's boxes
            ' unchanged.
            If HDFDataSetForm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK OrElse IsNothing(HDFDataSetForm.SelectedHDFDataSet) Then Return Nothing
            mxmlDOMHDF = CType(HDFDataSetForm.xmlDoc.CloneNode(True), Xml.XmlDocument)
            Return HDFDataSetForm.SelectedHDFDataSet.Clone()
        End Using
    End Function

    Private Sub cmdPicker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPicker.Click
        Dim available As New List(Of Long)
        ' Every row or column of the table is offered, numbered from 0.
        For i As Long = 0 To GetRowColCount() - 1
            available.Add(i)
        Next
        Dim picked As List(Of Long) = PickColRows(cmdPicker.Text, available, SelectedColRows)
        If IsNothing(picked) Then Exit Sub
        SelectedColRows.Clear()
        SelectedColRows.AddRange(picked)
        ' Limit picks no longer selected are dropped: picks 1 and 3 with limit picks 1 and 2 leave
        ' limit pick 1.
        LimitArraySelectedColRows.RemoveAll(Function(i) Not picked.Contains(i))
        UpdateLableCount()
        ButtonsEnabled()
    End Sub

    Private Sub cmdPickerLimitArrays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPickerLimitArrays.Click
        ' Only the rows or columns that would be created are offered, with the current limit picks
        ' on the selected side.
        Dim picked As List(Of Long) = PickColRows(chkLimitArrays.Text, GetColRowsToCreate(), LimitArraySelectedColRows)
        If IsNothing(picked) Then Exit Sub
        LimitArraySelectedColRows.Clear()
        LimitArraySelectedColRows.AddRange(picked)
        UpdateLableCount()
        ButtonsEnabled()
    End Sub

    ''' <summary>
    ''' Lets the user move rows or columns between the available and the selected list; Nothing
    ''' when cancelled.
    ''' </summary>
    Private Function PickColRows(ByVal strTitle As String, ByVal available As List(Of Long), ByVal selected As List(Of Long)) As List(Of Long)
        Using frm As New frmTagSelector
            frm.Text = String.Format("{0} - {1}", strTitle.Replace("&", ""), If(optTSVRows.Checked, optTSVRows.Text, optTSVColumns.Text))
            For Each colRow As Long In available
                ' A selected value not in available is not shown and so drops out of the result.
                If selected.Contains(colRow) Then
                    frm.lstSelectedTags.Items.Add(colRow)
                Else
                    frm.lstTags.Items.Add(colRow)
                End If
            Next
            frm.ShowDialog(Me)
            ' SelectedTags is Nothing on cancel; otherwise its values are parsed back to numbers
            ' and sorted.
            If IsNothing(frm.SelectedTags) Then Return Nothing
            Dim picked As New List(Of Long)
            For Each strColRow As String In frm.SelectedTags.Values
                picked.Add(CLng(strColRow))
            Next
            picked.Sort()
            Return picked
        End Using
    End Function

    Private Sub cmdMissingValueManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMissingValueManager.Click
        Dim f As New frmHDF5MissingDataIdentifiers
        f.ShowDialog(Me)
        f.Dispose()
        UpdateMissingListText()
        ButtonsEnabled()
    End Sub

#End Region

#Region "Changes"

    Private Sub optsAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpecifyDateTime.CheckedChanged, optUseTableInHDF.CheckedChanged,
        optTSVColumns.CheckedChanged, optTSVRows.CheckedChanged, optTSVInstantaneous.CheckedChanged, optTSVPeriodAverage.CheckedChanged,
        optTSVSelection.CheckedChanged, optTSVUseAll.CheckedChanged, optFlowRegimeNamingHDFLabel.CheckedChanged, optFlowRegimeNamingHDFInteger.CheckedChanged
        If mButtonsEventsDisable Then Exit Sub
        Dim RadioSender As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged fires for the option being cleared as well; only the newly checked one
        ' acts, so each switch runs once.
        If Not RadioSender.Checked Then Exit Sub
        ' Rows and columns number the series differently, so the picks no longer hold.
        If RadioSender Is optTSVColumns OrElse RadioSender Is optTSVRows Then
            SelectedColRows.Clear()
            LimitArraySelectedColRows.Clear()
            UpdateLableCount()
        End If
        EnableDependentControls()
        ButtonsEnabled()
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimeLinkMultHDFFiles.CheckedChanged,
        chkDateTimeEndColRow.CheckedChanged, chkDateTimeStartOnColRow.CheckedChanged, chkTSVMissingValueScreening.CheckedChanged, chkTransitions.CheckedChanged,
        chkTSVStartOn.CheckedChanged, chkMakeActive.CheckedChanged, chkAssociateWithGroup.CheckedChanged, chkLimitArrays.CheckedChanged
        If mButtonsEventsDisable Then Exit Sub
        EnableDependentControls()
        ButtonsEnabled()
    End Sub

    Private Sub cboTimeSeriesTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTimeSeriesTables.SelectedIndexChanged
        ' A combo with no selection is ignored.
        If mButtonsEventsDisable OrElse IsNothing(cboTimeSeriesTables.SelectedItem) Then Exit Sub
        HandleTimeSeriesTableCombo()
        ButtonsEnabled()
    End Sub

    Private Sub cboExistingGroupsAndNew_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboExistingGroupsAndNew.SelectedIndexChanged
        If mButtonsEventsDisable Then Exit Sub
        HandleExistingGroupsAndNew()
        ButtonsEnabled()
    End Sub

    Private Sub ValueChanges(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInterval.SelectedIndexChanged, cboUseDaily.SelectedIndexChanged,
        cboFirstLast.SelectedIndexChanged, dtFrom.ValueChanged, dtTo.ValueChanged, dtStart.ValueChanged, dtEnd.ValueChanged,
        txtTimeFrom.TextChanged, txtTimeTo.TextChanged, txtDateTimeStartOnColRow.TextChanged, txtDateTimeEndOnColRow.TextChanged,
        txtNumberTimeStepToSkip.TextChanged, txtTSVStartOn.TextChanged, txtFlowRegimeNamingInteger.TextChanged,
        txtFlowRegimeNamingIdentifier.TextChanged, txtFlowRegimeNamingPrefix.TextChanged, txtGroupName.TextChanged, txtUnitsTable1.TextChanged, txtUnitsTable2.TextChanged
        ' Any edit only re-evaluates the buttons, which turns Apply back on when the input is
        ' complete.
        If mButtonsEventsDisable Then Exit Sub
        ButtonsEnabled()
    End Sub

    Private Sub txtBoxInteger_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimeFrom.KeyPress, txtTimeTo.KeyPress,
        txtDateTimeEndOnColRow.KeyPress, txtDateTimeStartOnColRow.KeyPress, txtNumberTimeStepToSkip.KeyPress, txtTSVStartOn.KeyPress, txtFlowRegimeNamingInteger.KeyPress
        integerKeyPressPositive(sender, e)
    End Sub

    ''' <summary>
    ''' The data type and units are kept in the project: the characters CheckKeyascii rejects can't be typed.
    ''' </summary>
    Private Sub txtTableAttributes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataTypeTable1.KeyPress,
        txtDataTypeTable2.KeyPress, txtUnitsTable1.KeyPress, txtUnitsTable2.KeyPress
        ' Control keys such as Backspace always pass; other characters for which CheckKeyascii
        ' returns 0 are dropped.
        If Not Char.IsControl(e.KeyChar) AndAlso CheckKeyascii(AscW(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub txtTime_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTimeFrom.Validating, txtTimeTo.Validating
        ' An empty box passes; OK stays off until both times are given.
        Dim txt As TextBox = CType(sender, TextBox)
        ' e.Cancel keeps focus in the box until it holds a valid HHmm such as "0930" or is
        ' emptied.
        If txt.Text.Length > 0 AndAlso Not IsValidTime(txt.Text) Then e.Cancel = True
    End Sub

    ''Use to validate input so only XML qualified characters are used
    Private Sub txtNames_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFlowRegimeNamingIdentifier.Validating,
        txtFlowRegimeNamingPrefix.Validating, txtGroupName.Validating, txtDataTypeTable1.Validating, txtDataTypeTable2.Validating, txtUnitsTable1.Validating,
        txtUnitsTable2.Validating
        Dim aTextBox As TextBox = CType(sender, TextBox)
        Dim lstIllegal As New List(Of String)
        ' Illegal characters are listed in a message, focus stays in the box and OK and Apply are
        ' switched off; otherwise the buttons are re-evaluated.
        If HasIllegalXMLCharacters(aTextBox.Text, lstIllegal) Then
            MessageIllegalChar(lstIllegal)
            e.Cancel = True
            ButtonsEnabled(False)
        Else
            ButtonsEnabled()
        End If
    End Sub

    Private Sub txtFlowRegimeInputFileName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFlowRegimeInputFileName.MouseHover
        If Not IsNothing(txtFlowRegimeInputFileName.Tag) AndAlso txtFlowRegimeInputFileName.Tag.ToString.Length > 0 Then
            ' The box shows only the file name; the tooltip gives the full path from Tag.
            ToolTip1.SetToolTip(txtFlowRegimeInputFileName, txtFlowRegimeInputFileName.Tag.ToString)
        End If
    End Sub

    Private Sub txtTableName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDateTimeTableName.MouseHover,
        txtTimeSeriesTableName1.MouseHover, txtTimeSeriesTableName2.MouseHover
        Dim txt As TextBox = CType(sender, TextBox)
        Dim ds As HDF5Dataset = TryCast(txt.Tag, HDF5Dataset)
        ' The tooltip shows the full dataset path, while the box shows only its last part.
        If Not IsNothing(ds) Then ToolTip1.SetToolTip(txt, ds.Path)
    End Sub

    Private Sub txtDataType_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataTypeTable1.MouseHover, txtDataTypeTable2.MouseHover
        Dim txt As TextBox = CType(sender, TextBox)
        If txt.Text.Length > 0 Then ToolTip1.SetToolTip(txt, txt.Text)
    End Sub

    Private Sub optUseTableInHDF_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUseTableInHDF.MouseHover
        ToolTip1.SetToolTip(optUseTableInHDF, String.Format("{0}: {1}", EFM_RM.GetString("00754"), "ddmmmyyyy hh:mm:ss"))
    End Sub

#End Region

End Class
