Option Explicit On

Imports System.IO
Imports System.Globalization
Imports H5Assist
Imports EFMEngine
Imports System.Xml
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.ComponentModel


Partial Public Class frmHDF5ProcessData
    Inherits System.Windows.Forms.Form

    Private Sub HandleRadios(ByVal sender As Object, ByVal e As System.EventArgs)
        'This code was added due to inability of control arrays to survive upgrade.
        Dim RadioSender As RadioButton
        RadioSender = CType(sender, RadioButton) 'Define it as a radio button
        ' The flag makes optsAll_CheckedChanged ignore the CheckedChanged events raised when this
        ' handler flips the partner radio, so the partner does not run HandleRadios again.
        mButtonsEventsDisable = True
        If RadioSender.Checked = True Then
            Select Case RadioSender.Name
                Case optSpecifyDateTime.Name
                    ' Setting the partner's Checked raises its CheckedChanged. The flag set above
                    ' stops that event from coming back through here.
                    optUseTableInHDF.Checked = Not optSpecifyDateTime.Checked
                    HandleDateAndTimeEnableControls(True, True)
                    HandleDateAndTimeEnableControls(False, False)
                Case optUseTableInHDF.Name
                    optSpecifyDateTime.Checked = Not optUseTableInHDF.Checked
                    HandleDateAndTimeEnableControls(True, False)
                    HandleDateAndTimeEnableControls(False, True)
            End Select
            'The following call handles both situations where users are
            'specifying date/times or using date/times found within an HDF
            'file using a time series table.  Either way, we will have to
            'refresh the record count.
            RefreshRecordCount()
            '------------------------------
            Select Case RadioSender.Name
                ' This second Select also runs only for a radio that has just become checked. The
                ' record count above is refreshed for every checked radio, including these two.
                Case optTSVInstantaneous.Name
                    optTSVPeriodAverage.Checked = Not optTSVInstantaneous.Checked
                Case optTSVPeriodAverage.Name
                    optTSVInstantaneous.Checked = Not optTSVPeriodAverage.Checked
            End Select
        End If

        ' Event handling resumes only here, after both radio pairs have been settled.
        mButtonsEventsDisable = False
    End Sub

    Private Sub HandleCheckBoxes(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CBosender As CheckBox
        CBosender = CType(sender, CheckBox)
        '--------------------------------------
        'User selected to manually enter
        'HDF Dataset start or end date/time.
        Select Case CBosender.Name
            Case chkDateTimeEndColRow.Name
                txtDateTimeEndOnColRow.Enabled = chkDateTimeEndColRow.Checked
            Case chkDateTimeStartOnColRow.Name
                txtDateTimeStartOnColRow.Enabled = chkDateTimeStartOnColRow.Checked
            Case chkTimeLinkMultHDFFiles.Name
                ' The manager button follows both Checked and Enabled, so a box that is checked
                ' but disabled leaves the button off. This event is also handled by
                ' chkTimeLinkMultHDFFiles_CheckedChanged.
                cmdHDFFileManager.Enabled = (chkTimeLinkMultHDFFiles.Checked = True AndAlso chkTimeLinkMultHDFFiles.Enabled = True)
                chkTransitions.Enabled = (chkTimeLinkMultHDFFiles.Checked = True AndAlso chkTimeLinkMultHDFFiles.Enabled = True)
                ' The transition controls depend on chkTransitions, which was just enabled or
                ' disabled above. Unchecking the link box therefore turns them off even if
                ' chkTransitions stays checked.
                cboFirstLast.Enabled = (chkTransitions.Checked = True AndAlso chkTransitions.Enabled = True)
                txtNumberTimeStepToSkip.Enabled = (chkTransitions.Checked = True AndAlso chkTransitions.Enabled = True)
                lblSkipNumberOfSteps.Enabled = (chkTransitions.Checked = True AndAlso chkTransitions.Enabled = True)
            Case chkTSVMissingValueScreening.Name
                cmdMissingValueManager.Enabled = (chkTSVMissingValueScreening.Checked = True AndAlso chkTSVMissingValueScreening.Enabled = True)
                txtMissingValueList.Enabled = (chkTSVMissingValueScreening.Checked = True AndAlso chkTSVMissingValueScreening.Enabled = True)
            Case chkTransitions.Name
                cboFirstLast.Enabled = (chkTransitions.Checked = True AndAlso chkTransitions.Enabled = True)
                txtNumberTimeStepToSkip.Enabled = (chkTransitions.Checked = True AndAlso chkTransitions.Enabled = True)
                lblSkipNumberOfSteps.Enabled = (chkTransitions.Checked = True AndAlso chkTransitions.Enabled = True)
        End Select
    End Sub


    Private Sub SetDefaultCombos()

        ' Intervals are listed with the largest numeric value first, and the entry whose value is
        ' 1440 is preselected when it exists.
        RefreshAComboSortByReverseValue(Me.cboInterval, mArrIntervals, 1440)
        RefreshACombo(Me.cboUseDaily, mArrUseDailyType, 0)
        RefreshACombo(Me.cboFirstLast, mArrSkipFirstOrLast, 0)

    End Sub
    Private Sub RefreshACombo(ByRef ComboBox As System.Windows.Forms.ComboBox, ByVal Arrin As System.Array, Optional ByVal ValueIn As Integer = 1440)

        With ComboBox
            Dim strArray As Array
            .DisplayMember = "Display" 'Set the control display members.
            .ValueMember = "Value"
            .Items.Clear() 'Start with a fresh combo box.
            Dim intcnt As Integer = 0
            For intcnt = 0 To Arrin.Length - 1
                'Break it down into bits.
                strArray = Split(CStr(Arrin.GetValue(intcnt)), "|")
                ' Each entry is "value|display", and cValue takes the display text first. An entry
                ' without "|" throws at GetValue(1).
                .Items.Add(New cValue(CStr(strArray.GetValue(1)), CStr(strArray.GetValue(0))))
            Next
            For CMBOCOUNTER As Integer = 0 To .Items.Count - 1
                Dim item As cValue = CType(.Items(CMBOCOUNTER), cValue)
                ' The match is on the value string, so "1440" matches ValueIn 1440 but "01440"
                ' does not. If nothing matches, the combo is left with no selection.
                If item.Value = ValueIn.ToString Then
                    .SelectedIndex = CMBOCOUNTER 'Override previous setting.
                    Exit For
                End If
            Next CMBOCOUNTER
        End With

    End Sub
    Private Sub RefreshAComboSortByReverseValue(ByRef ComboBox As System.Windows.Forms.ComboBox, ByVal Arrin As System.Array, Optional ByVal ValueIn As Integer = 1440)
        Dim strArray As Array
        Dim MySortedDictionary As New SortedDictionary(Of Integer, String)
        With ComboBox
            .DisplayMember = "Display" 'Set the control display members.
            .ValueMember = "Value"
            .Items.Clear() 'Start with a fresh combo box.
            Dim intcnt As Integer = 0
            For intcnt = 0 To Arrin.Length - 1
                'Break it down into bits.
                strArray = Split(CStr(Arrin.GetValue(intcnt)), "|")
                ' Values must be unique integers. A duplicate makes SortedDictionary.Add throw,
                ' and a non-numeric value makes CInt throw.
                MySortedDictionary.Add(CInt(strArray.GetValue(0)), CStr(strArray.GetValue(1)))
            Next
            ' Keys ascend, so reversing them gives descending order. For example, 15, 60 and 1440
            ' are shown as 1440, 60, 15.
            For Each intKey As Integer In MySortedDictionary.Keys.Reverse
                .Items.Add(New cValue(MySortedDictionary(intKey), CStr(intKey)))
            Next
            For CMBOCOUNTER As Integer = 0 To .Items.Count - 1
                Dim item As cValue = CType(.Items(CMBOCOUNTER), cValue)
                If item.Value = ValueIn.ToString Then
                    .SelectedIndex = CMBOCOUNTER 'Override previous setting.
                    Exit For
                End If
            Next CMBOCOUNTER
        End With

    End Sub
    Private Sub InitTextBoxes()
        SetWaterMark(txtFlowRegimeInputFileName, EFM_RM.GetString("00803"))
        SetWaterMark(txtTimeFrom, EFM_RM.GetString("00804"))
        SetWaterMark(txtTimeTo, EFM_RM.GetString("00804"))
        SetWaterMark(txtDateTimeTableName, EFM_RM.GetString("00805"))
        SetWaterMark(txtOutputFileName, EFM_RM.GetString("00806"))
        SetWaterMark(txtMissingValueList, EFM_RM.GetString("00807"))
        SetWaterMark(txtOutputFolder, EFM_RM.GetString("00808"))
    End Sub
    Private Sub SetWaterMark(ByVal txtBoxIn As System.Windows.Forms.TextBox, ByVal message As String)
        CueBannerText.SetCueText(txtBoxIn, message)
    End Sub
    Private Sub optsAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpecifyDateTime.CheckedChanged, optUseTableInHDF.CheckedChanged, optTSVColumns.CheckedChanged, _
       optTSVRows.CheckedChanged, optTSVInstantaneous.CheckedChanged, optTSVPeriodAverage.CheckedChanged
        'This code was added due to inability of control arrays to survive upgrade.
        If mButtonsEventsDisable = True Then Exit Sub
        HandleRadios(sender, e)
        ButtonsEnabled()
    End Sub
    Private Sub chkTimeLinkMultHDFFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimeLinkMultHDFFiles.CheckedChanged

        cmdHDFFileManager.Enabled = chkTimeLinkMultHDFFiles.Checked

        ButtonsEnabled()
    End Sub
    Private Sub cboTimeSeriesTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ButtonsEnabled()
    End Sub

    Private Sub chkDateTimeStartOnColRow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimeLinkMultHDFFiles.CheckedChanged, chkDateTimeEndColRow.CheckedChanged, chkDateTimeStartOnColRow.CheckedChanged, chkTSVMissingValueScreening.CheckedChanged, chkTransitions.CheckedChanged
        'This code was added due to inability of control arrays to survive upgrade.
        HandleCheckBoxes(sender, e)
        ButtonsEnabled()
    End Sub

    Private Sub cmdHDFbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHDFbrowse.Click
        Dim strInitPath As String = ""
        With CommonDialog1Open
            .Title = EFM_RM.GetString("00750")
            ' The start folder is chosen in this order: the folder of the current file's full path
            ' (held in Tag, since Text holds only the name), then the last used folder, then the
            ' working folder, then My Documents.
            If txtFlowRegimeInputFileName.Text <> "" Then
                If Directory.Exists(Path.GetDirectoryName(CStr(txtFlowRegimeInputFileName.Tag))) = True Then
                    .InitialDirectory = Path.GetDirectoryName(CStr(txtFlowRegimeInputFileName.Tag))
                Else
                    If mInitDir = "" Then
                        If Directory.Exists(mfrmParent.WorkingFolder) = True Then
                            .InitialDirectory = mfrmParent.WorkingFolder
                        Else
                            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                        End If
                    Else
                        .InitialDirectory = mInitDir
                    End If
                End If
            Else
                If mInitDir = "" Then
                    If Directory.Exists(mfrmParent.WorkingFolder) = True Then
                        .InitialDirectory = mfrmParent.WorkingFolder
                    Else
                        .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    End If
                Else
                    .InitialDirectory = mInitDir
                End If
            End If
            .Filter = EFM_RM.GetString("00751") & " (*.hdf)|*.hdf"
            .ShowReadOnly = False 'Get rid of the read only check box
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = True
            If txtFlowRegimeInputFileName.Text = "" Then
                .FileName = ""
            Else
                ' Text holds only the file name, so the dialog resolves it against
                ' InitialDirectory.
                .FileName = txtFlowRegimeInputFileName.Text
            End If
            Dim dlgResult As DialogResult = .ShowDialog()
            If dlgResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End With
        'The following will accept all the files the user selected.
        ' Presumably they are all for the same output file, but we
        ' just assume they know enough to only select files that 
        ' go with the same general output file.
        mlstFilesHDF.Clear()
        For Each fileName As String In CommonDialog1Open.FileNames
            ' The new picks replace the list; duplicates are skipped and the first file picked is
            ' the one shown.
            If mlstFilesHDF.Contains(fileName) = False Then
                mlstFilesHDF.Add(fileName)
            End If
        Next
        txtFlowRegimeInputFileName.Text = Path.GetFileName(mlstFilesHDF(0))
        txtFlowRegimeInputFileName.Tag = mlstFilesHDF(0)
        'We are working with a different file so reset the DOM.
        mxmlDOMHDF = Nothing
        mInitDir = Path.GetDirectoryName(mlstFilesHDF(0))
        Try
            If File.Exists(CStr(txtFlowRegimeInputFileName.Tag)) = True Then
                Cursor.Current = Cursors.WaitCursor
                EnableGroupBoxes(True)
                ButtonsEnabled()
            Else
                Dim msg As String = String.Format("{0} {1} {2}.", EFM_RM.GetString("00752"), Path.GetFileName(CommonDialog1Open.FileName), EFM_RM.GetString("00753"))
                MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub txtFlowRegimeInputFileName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFlowRegimeInputFileName.TextChanged
        RefreshRecordCount()
    End Sub

    Private Sub txtFlowRegimeInputFileName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFlowRegimeInputFileName.MouseHover
        If IsNothing(txtFlowRegimeInputFileName.Tag) = False Then
            If txtFlowRegimeInputFileName.Tag.ToString.Length > 0 Then
                ToolTip1.SetToolTip(txtFlowRegimeInputFileName, txtFlowRegimeInputFileName.Tag.ToString)
            End If
        End If
    End Sub

    Private Sub txtDateTimeTableName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDateTimeTableName.MouseHover
        If IsNothing(txtDateTimeTableName.Tag) = False Then
            If txtDateTimeTableName.Tag.GetType Is GetType(HDF5Dataset) Then
                ToolTip1.SetToolTip(txtDateTimeTableName, CStr(txtDateTimeTableName.Tag.path))
            End If
        End If
    End Sub
    Private Sub cmdHDFFileManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHDFFileManager.Click
        Dim strFileNameWas As String = CStr(txtFlowRegimeInputFileName.Tag)
        ' The list is read again after the dialog closes, so whatever the manager leaves in it
        ' decides the first file and whether any files remain.
        Dim HDFFileManagerForm As New frmHDF5FileManager(mlstFilesHDF, mInitDir)
        HDFFileManagerForm.ShowDialog(Me)
        HDFFileManagerForm.Dispose()
        If mlstFilesHDF.Count > 0 Then
            mInitDir = System.IO.Path.GetDirectoryName(mlstFilesHDF(0))
            EnableGroupBoxes(True)
            txtFlowRegimeInputFileName.Text = Path.GetFileName(mlstFilesHDF(0))
            txtFlowRegimeInputFileName.Tag = mlstFilesHDF(0)
            ' Paths are compared case-insensitively. The cached DOM is dropped only when the first
            ' file actually changed.
            If strFileNameWas.ToLower <> txtFlowRegimeInputFileName.Tag.ToString.ToLower Then
                mxmlDOMHDF = Nothing
            End If
            ' A chosen time table is kept only if the new first file still has a dataset at that
            ' path.
            If IsNothing(txtDateTimeTableName.Tag) = False Then
                Using objH5Reader As New H5Reader(CStr(mlstFilesHDF.Item(0)))
                    If objH5Reader.ExistsAsDataset(CStr(txtDateTimeTableName.Tag.Path)) = False Then
                        txtDateTimeTableName.Tag = Nothing
                        txtDateTimeTableName.Text = ""
                    End If
                End Using
            End If
            RefreshRecordCount()
            ButtonsEnabled()
        Else
            txtFlowRegimeInputFileName.Text = ""
            ' Tag is set to an empty string rather than Nothing, so the hover handler's length
            ' check is what hides the tooltip.
            txtFlowRegimeInputFileName.Tag = ""
            ResetControls()
            EnableGroupBoxes(False)
            mxmlDOMHDF = Nothing
        End If
    End Sub

    Private Sub frmImportHDF5Regime_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-------------------------------------------------------------------
        'This sub routine handles the form closing by either code or user.
        '-------------------------------------------------------------------
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Try
                ' Processing runs only when the dialog is closed with OK. Any exception is shown
                ' to the user and keeps the form open.
                ProcessData(e.Cancel)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End Try
        End If
    End Sub
    Private Sub frmImportHDF5Regime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The dialog must be shown with a frmMain owner; later record writes go through
        ' mfrmParent.
        mfrmParent = CType(sender.Owner, EFM.frmMain)
        InitControls()
    End Sub
    Private Sub optUseTableInHDF_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUseTableInHDF.MouseHover
        ToolTip1.SetToolTip(optUseTableInHDF, String.Format("{0}: {1}", EFM_RM.GetString("00754"), "ddmmmyyyy hh:mm:ss"))
    End Sub
    Private Function GetHDFTableName(ByVal strHDFPathString As String, Optional ByVal Delimiter As String = "/") As String
        ' This returns the last path segment, so "/Results/Flow/Times" gives "Times". A trailing
        ' delimiter gives "".
        Dim strItems As List(Of String) = strHDFPathString.Split(CChar(Delimiter)).ToList
        Return strItems.Last
    End Function
    Private Sub SetHDFInfo(ByVal intCountRec As Integer, ByVal objHDFimport As HDF5Import)
        With mfrmParent.mobjEFM.LoadedModelData
            '-------------------------------------------------------------
            'The following sets the flags for the Record
            '-------------------------------------------------------------
            .QZData(intCountRec).IsHDF5Import = True
            ' The import settings are cloned so that each record keeps its own copy, unaffected by
            ' later changes to objHDFimport.
            .QZData(intCountRec).HDF5ImportObj = objHDFimport.Clone()
        End With
    End Sub
    Private Sub cmdMissingValueManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMissingValueManager.Click

        Dim f As New frmHDF5MissingDataIdentifiers
        f.ShowDialog(Me)
        f.Dispose()
        ButtonsEnabled()

    End Sub
    Public Sub UpdateMissingListText()
        ' The values are joined as "a, b, c". An empty list clears the box, which shows the cue
        ' text instead.
        txtMissingValueList.Text = String.Join(", ", lstMissingValues.ToArray)
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub cmdUseTableHDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUseTableHDF.Click
        Dim strHDFFileName As String
        Dim HDFDataSet As HDF5Dataset
        Dim HDFDataSetForm As frmHDF5DatasetPicker
        HDFDataSet = Nothing
        If Not IsNothing(txtDateTimeTableName.Tag) Then
            'If we have previously viewed an HDFDataSet,
            ' then we pass it to the user dialog for consideration.
            HDFDataSet = CType(txtDateTimeTableName.Tag, HDF5Dataset)
        End If
        '-------------------------------------------------------------
        'The following forces the user to create a separate
        ' dialog for every request which is important if they
        ' are viewing a time series table or have changed views.
        '-------------------------------------------------------------
        strHDFFileName = CType(txtFlowRegimeInputFileName.Tag, String)
        HDFDataSetForm = New frmHDF5DatasetPicker(strHDFFileName, HDFDataSet, True)
        With HDFDataSetForm

            If IsNothing(mxmlDOMHDF) = False Then
                'The following code makes a deep copy of the DOM for storage in the combo box data.
                .xmlDoc = CType(mxmlDOMHDF.CloneNode(True), XmlDocument)
            End If
            .ShowDialog(Me)
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                'If the user has selected a dataset and pressed "OK", then we proceed.
                'If the user pressed OK to make selection of a file but cancels
                ' going into a given dataset, then we should see an empty selection
                ' but the old selection should remain.
                HDFDataSet = CType(.SelectedHDFDataSet.Clone, HDF5Dataset)
                txtDateTimeTableName.Text = GetHDFTableName(HDFDataSet.Path, "/")
                txtDateTimeTableName.Tag = HDFDataSet.Clone
                mxmlDOMHDF = CType(.xmlDoc.CloneNode(True), XmlDocument)
                ButtonsEnabled()
            End If
        End With
        HDFDataSetForm.Dispose()
        HDFDataSetForm = Nothing

    End Sub

    Private Sub txtTime_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTimeFrom.Validating, txtTimeTo.Validating

        Dim txt As TextBox = CType(sender, TextBox)

        ' A time value must be a military type of time.
        If txt.Text.Length = 4 Then
            Dim TimeString As String = txt.Text.Replace(":", String.Empty).Trim()

            If TimeString = String.Empty Then
                Exit Sub
            End If
            If TimeString.Length <> 4 Then
                e.Cancel = True
                Exit Sub
            End If
            Dim Hour As Int32
            If Int32.TryParse(TimeString.Substring(0, 2), Hour) Then
                If Hour < 0 OrElse Hour > 23 Then
                    e.Cancel = True
                Else
                    Dim Minute As Int32
                    If Int32.TryParse(TimeString.Substring(2, 2), Minute) Then
                        If Minute < 0 OrElse Minute > 59 Then
                            e.Cancel = True
                        End If
                    Else
                        e.Cancel = True
                    End If
                End If
            Else
                e.Cancel = True
            End If
        ElseIf txt.Text.Length = 0 Then
            ' An empty box passes here, but ValidateUseTime requires both boxes to be filled, so
            ' OK stays disabled.
            e.Cancel = False
        Else
            txt.Focus()
            e.Cancel = True
        End If

    End Sub
    Private Function ValiddataGrid() As Boolean
        'Only checks the dataset names to see if there are any duplicates.
        'Does not check if the dataset name is also the name of a group.
        Dim blnContinue As Boolean = True
        Dim FoundNames As New List(Of String)

        For RWCNT As Integer = 1 To fgTimeSeriesTables.Rows - 1
            ' Row 0 is the header. Rows whose column 0 tag is empty are not checked.
            If fgTimeSeriesTables.Cell(RWCNT, 0).Tag.Length = 0 Then Continue For
            'We should never see a dataset name that is zero length unless it is the group name.
            If fgTimeSeriesTables.Cell(RWCNT, 3).Text.Length = 0 Then
                'It is possible that a group does not have a name or a dataset has not been named.
                fgTimeSeriesTables.Cell(RWCNT, 3).BackColor = System.Drawing.SystemColors.Highlight
                fgTimeSeriesTables.Cell(RWCNT, 3).ForeColor = System.Drawing.SystemColors.ControlText
                blnContinue = False
            Else
                ' Names are compared upper-cased, so "Flow" and "FLOW" count as duplicates.
                If FoundNames.Contains(fgTimeSeriesTables.Cell(RWCNT, 3).Text.ToUpper) Then
                    'Highlight it because it is a duplicate and keep records of the duplicates for exit.
                    fgTimeSeriesTables.Cell(RWCNT, 3).ForeColor = System.Drawing.Color.Red
                    fgTimeSeriesTables.Cell(RWCNT, 3).BackColor = System.Drawing.Color.White
                    blnContinue = False
                Else
                    FoundNames.Add(fgTimeSeriesTables.Cell(RWCNT, 3).Text.ToUpper)
                End If
            End If
        Next

        ' The XML character check runs only once every name is present and unique, and it stops at
        ' the first offending row.
        If blnContinue = True Then
            'Check for illegal xml characters.
            For RWCNT As Integer = 1 To fgTimeSeriesTables.Rows - 1
                If fgTimeSeriesTables.Cell(RWCNT, 0).Tag.Length = 0 Then Continue For

                If fgTimeSeriesTables.Cell(RWCNT, 3).Text.Length <> 0 Then
                    Dim IllegalCharacters As New List(Of String)
                    If HasIllegalXMLCharacters(fgTimeSeriesTables.Cell(RWCNT, 3).Text, IllegalCharacters) = True Then
                        MessageIllegalChar(IllegalCharacters)
                        fgTimeSeriesTables.Cell(RWCNT, 3).SetFocus()
                        blnContinue = False
                        Exit For
                    End If
                End If

            Next
        End If

        ' A grid with no named rows never validates, even though no cell was flagged.
        If FoundNames.Count = 0 Then
            'We always return false if we actually cleared all the cells.
            'The remaining validation will tell the user to push apply.
            blnContinue = False
        End If

        Return blnContinue

    End Function
    Private Function EnableOKApplyIfOK() As Boolean
        Dim blnOK As Boolean = True
        If txtFlowRegimeInputFileName.Text.Length > 0 Then
            ' Table mode needs only a non-empty table name. Specify mode needs a valid, strictly
            ' increasing date/time range.
            If (txtDateTimeTableName.Text.Length > 0 AndAlso optUseTableInHDF.Checked = True) OrElse (optSpecifyDateTime.Checked = True AndAlso ValidateUseTime() = True) Then
                If ValidOutputFile() = True Then

                    If optUseTableInHDF.Checked AndAlso chkDateTimeStartOnColRow.Checked AndAlso chkDateTimeEndColRow.Checked Then
                        ' Val reads leading digits. The end row must be strictly greater than the
                        ' start row, so start 10 and end 10 disables OK. This applies only when
                        ' both boxes are checked in table mode.
                        If Val(txtDateTimeEndOnColRow.Text) <= Val(txtDateTimeStartOnColRow.Text) Then
                            Return False
                        End If
                    End If

                Else
                    blnOK = False
                End If
            Else
                blnOK = False
            End If
        Else
            blnOK = False
        End If
        Return blnOK
    End Function

    Private Function ValidOutputFile() As Boolean
        Dim blnOK As Boolean = True
        If IsNothing(txtOutputFolder.Tag) = True OrElse txtOutputFolder.Tag.ToString.Length = 0 OrElse txtOutputFileName.Text.Length = 0 Then
            blnOK = False
        End If
        Return blnOK
    End Function

    Public Sub ButtonsEnabled(Optional ByVal BlnVal As Boolean = True)
        ' BlnVal can only turn the buttons off. They are never enabled when validation fails.
        If EnableOKApplyIfOK() = False Then
            cmdApply.Enabled = False
            cmdOK.Enabled = False
        Else
            cmdApply.Enabled = BlnVal
            cmdOK.Enabled = BlnVal
        End If
    End Sub
    Public Function ValidateUseTime() As Boolean
        Dim blnOK As Boolean = False
        ' The date is written in en-US "MM/dd/yyyy" and then parsed with the invariant culture,
        ' which reads the same pattern. For example, a picker date with "0830" becomes "MM/dd/yyyy
        ' 08:30".
        Dim ci As CultureInfo = CultureInfo.CreateSpecificCulture("en-US")
        If optSpecifyDateTime.Checked = True Then
            If txtTimeFrom.Text.Length > 0 AndAlso txtTimeTo.Text.Length > 0 Then

                Dim dt1 As DateTime
                Dim dt2 As DateTime
                If IsValidTime(txtTimeFrom.Text) = True AndAlso IsValidTime(txtTimeTo.Text) = True Then
                    ' The pickers are compared first. The combined date and time must then be
                    ' strictly later, so an identical start and end is rejected.
                    If (dtTo.Value < dtFrom.Value) = False Then
                        dt1 = DateTime.Parse(String.Format("{0} {1}:{2}", dtFrom.Value.ToString("MM/dd/yyyy", ci), Strings.Left(txtTimeFrom.Text, 2), Strings.Right(txtTimeFrom.Text, 2)), CultureInfo.InvariantCulture)
                        dt2 = DateTime.Parse(String.Format("{0} {1}:{2}", dtTo.Value.ToString("MM/dd/yyyy", ci), Strings.Left(txtTimeTo.Text, 2), Strings.Right(txtTimeTo.Text, 2)), CultureInfo.InvariantCulture)
                        blnOK = (dt1 < dt2)
                    End If
                End If

            End If
        End If


        Return blnOK

    End Function
    Private Function IsValidTime(ByVal strTime As String) As Boolean
        ' A time value must be a military type of time.
        Dim blnOK As Boolean = True
        ' This applies the same four-character HHMM rule as txtTime_Validating, but an empty
        ' string is invalid here.
        If strTime.Length = 4 Then
            Dim TimeString As String = strTime.Replace(":", String.Empty).Trim()

            If TimeString = String.Empty Then
                Return False
            End If
            If TimeString.Length <> 4 Then
                Return False
            End If
            Dim Hour As Int32
            If Int32.TryParse(TimeString.Substring(0, 2), Hour) Then
                If Hour < 0 OrElse Hour > 23 Then
                    blnOK = False
                End If
            Else
                blnOK = False
            End If
            If blnOK = True Then
                Dim Minute As Int32
                If Int32.TryParse(TimeString.Substring(2, 2), Minute) Then
                    If Minute < 0 OrElse Minute > 59 Then
                        blnOK = False
                    End If
                Else
                    blnOK = False
                End If
            End If

        ElseIf strTime.Length = 0 Then
            blnOK = False
        Else
            blnOK = False
        End If
        Return blnOK
    End Function
    Public Function ValidFileOrder(ByVal HDF5Import As EFMEngine.HDF5Import, ByRef strMessageOut As String) As Boolean
        'This code checks that the files to be appended together to create a continuous time series are in
        'sequential order.  The user can arbitrarily check any files he wants into the combobox but they all
        'have to be for the same directory.
        Dim HDF5Transform As New HDF5Transform()
        Dim blnValidFileOrder As Boolean = True
        Try
            strMessageOut = String.Format("{0}.", EFM_RM.GetString("00755"))
            Dim lstdatetimesHDF As List(Of DateTime)
            Try
                lstdatetimesHDF = HDF5Transform.GetDatesHDF5Import(HDF5Import)
            Catch ex As Exception
                ' Any failure to read the dates is replaced with the generic 00755 message, which
                ' the outer catch copies to strMessageOut.
                Throw New Exception(strMessageOut)
            End Try
            'We only need to know the interval from the first and second items, because by definition, all
            'intervening intervals must be the same or we already have an irregular time series due to missing
            'data.
            Dim intInterval As Integer = CInt(Math.Abs(DateDiff(DateInterval.Minute, lstdatetimesHDF(1), lstdatetimesHDF(0))))
            'There should always be at least two items, but the following code may not actually execute
            'if there is only a single item.
            For LNGCNT As Long = 1 To lstdatetimesHDF.Count - 1
                ' Every consecutive gap must equal the first one. With a 60-minute step, 00:00,
                ' 01:00, 03:00 fails at index 2, where 02:00 was expected. Math.Abs lets a
                ' descending series with a constant step pass.
                If Math.Abs(DateDiff(DateInterval.Minute, lstdatetimesHDF(CInt(LNGCNT)), lstdatetimesHDF(CInt(LNGCNT - 1)))) <> intInterval Then
                    strMessageOut = String.Format("{0} {1}, {2} {3}.  {4} {5}.", EFM_RM.GetString("00756"), LNGCNT, EFM_RM.GetString("00757"), DateAdd(DateInterval.Minute, intInterval, lstdatetimesHDF(CInt(LNGCNT - 1))), EFM_RM.GetString("00758"), lstdatetimesHDF(CInt(LNGCNT)))
                    blnValidFileOrder = False
                    Exit For
                End If
            Next

        Catch ex As Exception 'This catches the exception thrown by trying to get the date times themselves.
            strMessageOut = ex.Message
            blnValidFileOrder = False
        End Try
        Return blnValidFileOrder
    End Function

    Private Sub txtBoxInteger_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimeFrom.KeyPress, txtTimeTo.KeyPress, txtDateTimeEndOnColRow.KeyPress, txtDateTimeStartOnColRow.KeyPress, txtNumberTimeStepToSkip.KeyPress
        integerKeyPressPositive(sender, e)
    End Sub

    Private Sub txtUnits_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ButtonsEnabled()
    End Sub

    Private Sub txtOutputFileName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOutputFileName.KeyPress
        Dim lngAsc As Integer
        lngAsc = Asc(e.KeyChar)
        lngAsc = CheckKeyascii(lngAsc)
        If e.KeyChar <> vbBack Then 'backspace key
            ' Backspace is always let through. Any other key is dropped if CheckKeyascii returns 0
            ' or if it is an invalid path or file-name character.
            If Not ((lngAsc <> 0) AndAlso Not System.IO.Path.GetInvalidPathChars().Contains(e.KeyChar)) OrElse System.IO.Path.GetInvalidFileNameChars().Contains(e.KeyChar) Then
                e.Handled = True
            End If
        End If
        ' The key is replaced by the value CheckKeyascii returned, even when the key was marked
        ' handled.
        e.KeyChar = Convert.ToChar(lngAsc)
    End Sub

    Private Sub txtOutputFileName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutputFileName.TextChanged
        ButtonsEnabled()
    End Sub
End Class
