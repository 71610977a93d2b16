Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.Xml
Imports EFMEngine

''' <summary>
''' The relationship page, the Edit menu's relationship, combo, geo tag and output jobs, and the
''' combo relationship page.
''' </summary>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Relationship page: shared members"
    ''' <summary>
    ''' Percent exceedance offered for a flow-frequency analysis (annual exceedance probabilities)
    ''' and for a flow-duration analysis (percent of time). Any other value may be typed.
    ''' </summary>
    Private ReadOnly madblExceedanceFF() As Double = {0.2, 0.5, 1, 2, 4, 5, 10, 20, 50, 80, 90, 95, 99}
    Private ReadOnly madblExceedanceFD() As Double = {1, 5, 10, 20, 25, 50, 75, 80, 90, 95, 99}

    ''' <summary>The actions that join a connected layer to the primary layer of a combo.</summary>
    Private ReadOnly mastrComboActions() As String = {"AND", "OR", "NOT"}

    ''' <summary>
    ''' Refills the percent-exceedance list with the values of the analysis the page shows (flow
    ''' frequency or flow duration), in the user's number format, and shows the current
    ''' relationship's value.
    ''' </summary>
    Private Sub SyncExceedance()
        Dim strText As String = cmbExceedancePct.Text
        cmbExceedancePct.BeginUpdate()
        cmbExceedancePct.Items.Clear()
        For Each dblValue As Double In If(optTSanalysisType(1).Checked, madblExceedanceFD, madblExceedanceFF)
            cmbExceedancePct.Items.Add(NumberText(dblValue))
        Next
        cmbExceedancePct.EndUpdate()
        Dim objCriterion As Criterion = mobjEFM.CurrentCriterion
        If IsNothing(objCriterion) Then
            cmbExceedancePct.Text = strText
        Else
            cmbExceedancePct.Text = NumberText(objCriterion.TimeSeriesSpec.ExceedancePct)
        End If
    End Sub

    ''' <summary>
    ''' Everything on the relationship page that depends on the model beyond the relationship
    ''' itself: the exceedance list, the index descriptions, the combo page and which controls
    ''' take input.
    ''' </summary>
    Private Sub SyncRelationshipPageLists()
        SyncExceedance()
        ShowIndexDescriptions()
        SyncComboRelationships()
        EnableRelationshipControls()
    End Sub

    ''' <summary>
    ''' Each setting takes input only while the check box that asks for it is checked, and the
    ''' user-defined percentages only while their list asks for them.
    ''' </summary>
    Private Sub EnableRelationshipControls()
        ' The designer sets check boxes before the control arrays exist.
        If IsNothing(moptLookup) Then Exit Sub
        Dim blnOn As Boolean = chkSeasonWanted.Checked
        For Each ctl As Control In New Control() {txtSeasonLimit(1), txtSeasonLimit(2), lblSeasonLimit(0), lblSeasonLimit(1)}
            ctl.Enabled = blnOn
        Next

        blnOn = cbStatisticalQueryWanted(1).Checked
        For Each ctl As Control In New Control() {txtDuration, lblDurationOfDays, cmbDuration, cmbDurationValues, lblDuration(0), lblDuration(1)}.Concat(optDurType)
            ctl.Enabled = blnOn
        Next
        ' Value 3 of both lists is "User Defined %".
        txtDurationUserDef(0).Enabled = blnOn AndAlso SelectedValue(cmbDuration) = 3
        txtDurationUserDef(1).Enabled = blnOn AndAlso SelectedValue(cmbDurationValues) = 3

        blnOn = cbStatisticalQueryWanted(2).Checked
        For Each ctl As Control In New Control() {cmbRateOfChangeDays, lblRateOfChangeDays, txtRateOfChangeValue, lblRateParmFeetPer}.Concat(optRateParam).Concat(optRateCalcType)
            ctl.Enabled = blnOn
        Next

        cmbExceedancePct.Enabled = cbTimeSeriesSpec(0).Checked
        For Each opt As RadioButton In optTSanalysisType
            opt.Enabled = cbTimeSeriesSpec(0).Checked
        Next
        txtTsWyRange(0).Enabled = cbTimeSeriesSpec(1).Checked
        txtTsWyRange(1).Enabled = cbTimeSeriesSpec(1).Checked
        txtTSSIndividualWaterYr.Enabled = cbTimeSeriesSpec(2).Checked
        cmbPriorCrit.Enabled = cbTimeSeriesSpec(3).Checked

        blnOn = cbTimeSeriesSpec(4).Checked
        For Each ctl As Control In New Control() {optLookupFlow, optLookupStage, ckHandleOutOfRange0Or100, lblLookupUnits, lblLookupUnitsRange, lblRangeTo}.Concat(moptLookup)
            ctl.Enabled = blnOn
        Next
        txtLookup.Enabled = blnOn AndAlso optLookupSingleValue.Checked
        cmdLookupTable.Enabled = blnOn AndAlso optLookupTable.Checked
        txtLookupRangeMin.Enabled = blnOn AndAlso optLookupRange.Checked
        txtLookupRangeMax.Enabled = blnOn AndAlso optLookupRange.Checked
        cmdLookupTableRanges.Enabled = blnOn AndAlso optLookupRangeTable.Checked

        For Each ctl As Control In New Control() {txtCntNumPeaksBtwLower, txtCntNumPeaksHigh, lblCntNumOfPeaks_And, lblCntNumPeaksUnits}
            ctl.Enabled = cbTimeSeriesSpec(5).Checked
        Next
        txtFlowDurationOption.Enabled = cbTimeSeriesSpec(6).Checked
        lblFlowDurationOption1.Enabled = cbTimeSeriesSpec(6).Checked

        ' Options: the direction and the curve of hypothesis tracking, the stars and the indexes
        ' of confidence tracking, the summation method and the paired data.
        blnOn = cbOptions(Criterion.Processing.EcoValue).Checked
        For Each ctl As Control In New Control() {cmdHypoCurveEdit}.Concat(optHypoTrackValue)
            ctl.Enabled = blnOn
        Next
        blnOn = cbOptions(Criterion.Processing.Confidence).Checked
        For Each ctl As Control In New Control() {cmdIndex, lblOptionsEcoHealth}.Concat(cbIndex).Concat(lblStar.Skip(1))
            ctl.Enabled = blnOn
        Next
        cbSummations.Enabled = cbOptions(Criterion.Processing.Summations).Checked
        gbCompoundFlowRegimes.Enabled = cbOptions(Criterion.Processing.Summations).Checked
        cmdPairedDatasetTables.Enabled = chkApplyPairedDataset.Checked
    End Sub

    ''' <summary>The confidence indexes A to E show their descriptions (ModelData.ConfTrackDesc) as tips.</summary>
    Private Sub ShowIndexDescriptions()
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        For Each ck As CheckBox In cbIndex
            Dim elt As XmlElement = CType(objModel.ConfTrackDesc.SelectSingleNode(String.Format("item[@index='{0}']", ck.Text)), XmlElement)
            ToolTipMain.SetToolTip(ck, If(IsNothing(elt), "", elt.GetAttribute("description")))
        Next
    End Sub
#End Region

#Region "Relationship page: the relationship shown"
    ''' <summary>
    ''' Another relationship chosen: the page's edits go into the one left, and the one chosen is
    ''' shown.
    ''' </summary>
    Private Sub cmbCriterionSelector_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCriterionSelector.SelectedIndexChanged
        If mblnDontSync OrElse IsNothing(mobjEFM) Then Exit Sub
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) OrElse cmbCriterionSelector.SelectedIndex < 0 OrElse cmbCriterionSelector.SelectedIndex >= objModel.CriterionCount Then Exit Sub
        Dim objCriterion As Criterion = objModel.CriterionByIndex(cmbCriterionSelector.SelectedIndex + 1)
        If objCriterion Is mobjEFM.CurrentCriterion Then Exit Sub
        SaveCurrent()
        mobjEFM.CurrentCriterion = objCriterion
        SyncControls()
        SyncExceedance()
    End Sub

    ''' <summary>Position (1-based) of the current relationship in the model; 0 when there is none.</summary>
    Private Function CurrentCriterionIndex() As Integer
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        For i As Integer = 1 To objModel.CriterionCount
            If objModel.CriterionByIndex(i) Is mobjEFM.CurrentCriterion Then Return i
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Lists the relationships again after the model's list changed and shows objCriterion (the
    ''' first relationship when it is Nothing or gone).
    ''' </summary>
    Private Sub ShowRelationship(ByVal objCriterion As Criterion)
        FillRelationshipSelectors(objCriterion)
        SyncExceedance()
    End Sub

    Private Function RelationshipNames() As String()
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        Return Enumerable.Range(1, objModel.CriterionCount).Select(Function(i) objModel.CriterionByIndex(i).CriterionName).ToArray()
    End Function
#End Region

#Region "Relationship page: settings"
    Private Sub RelationshipCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSeasonWanted.CheckedChanged, chkStatisticalQueryWantedDurationOf.CheckedChanged, ckRateOfChange.CheckedChanged,
        ckTimeSeriesSpecificationsPercentExceedance.CheckedChanged, ckTSSFromWaterYrRange.CheckedChanged, ckTSSIndividualWaterYr.CheckedChanged, ckTSSRelationshipDefWaterYr.CheckedChanged,
        ckLookup.CheckedChanged, ckCntNumPeaks.CheckedChanged, chkFlowDurationOption.CheckedChanged, ckHypoThesisTracking.CheckedChanged, ckOptionsConfTrack.CheckedChanged,
        ckSummations.CheckedChanged, chkApplyPairedDataset.CheckedChanged, cmbDuration.SelectedIndexChanged, cmbDurationValues.SelectedIndexChanged
        EnableRelationshipControls()
    End Sub

    ''' <summary>
    ''' The four look-up choices sit in two tables, so the one chosen clears the others here.
    ''' </summary>
    Private Sub optLookup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optLookupSingleValue.CheckedChanged, optLookupTable.CheckedChanged, optLookupRange.CheckedChanged, optLookupRangeTable.CheckedChanged
        If IsNothing(moptLookup) Then Exit Sub
        If CType(sender, RadioButton).Checked Then
            For Each opt As RadioButton In moptLookup
                If opt IsNot sender Then opt.Checked = False
            Next
        End If
        EnableRelationshipControls()
    End Sub

    Private Sub optLookupParam_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optLookupFlow.CheckedChanged, optLookupStage.CheckedChanged
        If Not IsNothing(mobjEFM) Then UpdateUnitsCaptions()
    End Sub

    ''' <summary>Flow frequency and flow duration offer their own exceedance values; the one typed stays.</summary>
    Private Sub optTSanalysisType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTSSFlowFrequ.CheckedChanged, optTSSFlowDur.CheckedChanged
        If IsNothing(mobjEFM) OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        Dim strText As String = cmbExceedancePct.Text
        SyncExceedance()
        cmbExceedancePct.Text = strText
    End Sub

    ''' <summary>Numbers that cannot be negative: days, years, percentages, rates and peak limits.</summary>
    Private Sub PositiveNumber_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtDuration.KeyPress, txtDurationUserDef_0.KeyPress, txtDurationUserDef_1.KeyPress,
        txtTSSStartWyRange.KeyPress, txtTSSEndWyRange.KeyPress, txtTSSIndividualWaterYr.KeyPress, txtRateOfChangeValue.KeyPress, txtCntNumPeaksBtwLower.KeyPress, txtCntNumPeaksHigh.KeyPress
        realPositiveKeyPress(sender, e)
    End Sub

    ''' <summary>Numbers that may be negative (a stage, the flow-duration option's -50) and the number lists.</summary>
    Private Sub Number_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLookup.KeyPress, txtLookupRangeMin.KeyPress, txtLookupRangeMax.KeyPress,
        txtFlowDurationOption.KeyPress, cmbRateOfChangeDays.KeyPress, cmbExceedancePct.KeyPress
        realKeyPress(sender, e)
    End Sub

    ''' <summary>Double-clicking a star sets the confidence level to it.</summary>
    Private Sub lblStar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _lblStar_1.DoubleClick, _lblStar_2.DoubleClick, _lblStar_3.DoubleClick, _lblStar_4.DoubleClick, _lblStar_5.DoubleClick
        Dim intLevel As Integer = Array.IndexOf(lblStar, sender)
        For i As Integer = 1 To 5
            StarActive(i) = (i <= intLevel)
        Next
    End Sub

    ''' <summary>
    ''' The hypothesis curve of the relationship, edited in place; its left column is %X when the
    ''' relationship looks up an exceedance, a flow otherwise.
    ''' </summary>
    Private Sub cmdHypoCurveEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHypoCurveEdit.Click
        Dim objCriterion As Criterion = mobjEFM.CurrentCriterion
        If IsNothing(objCriterion) Then Exit Sub
        SaveCurrent()
        With frmNewGridEditor.DefInstance
            .Tag = cbTimeSeriesSpec(4).Checked
            .BoundData = objCriterion.HypoCurve
            .Initialize()
            .ShowDialog(Me)
        End With
    End Sub

    ''' <summary>The descriptions of the confidence indexes A to E, kept by the project.</summary>
    Private Sub cmdIndex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdIndex.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        With frmNewGridEditor.DefInstance
            .BoundData = mobjEFM.LoadedModelData.ConfTrackDesc
            .Initialize()
            .ShowDialog(Me)
        End With
        ShowIndexDescriptions()
    End Sub

    Private Sub cmdLookupTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLookupTable.Click, cmdLookupTableRanges.Click
        If IsNothing(mobjEFM.CurrentCriterion) Then Exit Sub
        SaveCurrent()
        EditLookupTable(sender Is cmdLookupTableRanges)
    End Sub

    ''' <summary>
    ''' The look-up values of the relationship for each flow regime: one value, or a range (minimum
    ''' and maximum). A regime whose cells are not numbers has none of that kind.
    ''' </summary>
    Private Sub EditLookupTable(ByVal blnRanges As Boolean)
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        Dim eltTable As XmlElement = mobjEFM.CurrentCriterion.TimeSeriesSpec.LookupTable
        Dim intCols As Integer = If(blnRanges, 4, 3)
        Using frm As New Form, grd As New FlexCell.Grid, cmdOK As New Button, cmdCancel As New Button
            frm.Text = If(blnRanges, cmdLookupTableRanges, cmdLookupTable).Text.Replace("&", "").TrimEnd("."c)
            frm.FormBorderStyle = FormBorderStyle.FixedDialog
            frm.StartPosition = FormStartPosition.CenterParent
            frm.MinimizeBox = False
            frm.MaximizeBox = False
            frm.ShowInTaskbar = False
            frm.ClientSize = New System.Drawing.Size(380, 300)
            cmdOK.Name = "cmdOK"
            cmdOK.Text = EFM_RM.GetString("00000")
            cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
            cmdOK.SetBounds(214, 268, 77, 23)
            cmdCancel.Text = EFM_RM.GetString("00001")
            cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            cmdCancel.SetBounds(295, 268, 77, 23)
            frm.CancelButton = cmdCancel
            grd.Name = "fgLookupTable"
            grd.SetBounds(8, 8, 364, 252)
            frm.Controls.AddRange(New Control() {grd, cmdOK, cmdCancel})

            With grd
                .Cols = intCols
                .Rows = objModel.TimeSeriesRecordFileCount + 1
                .FixedCols = 1
                .Column(0).Width = 0
                .Column(1).Width = 150
                .Column(1).Locked = True
                .Cell(0, 1).Text = EFM_RM.GetString("00016")
                .Cell(0, 2).Text = EFM_RM.GetString(If(blnRanges, "01335", "00196"))
                If blnRanges Then .Cell(0, 3).Text = EFM_RM.GetString("01337")
                For i As Integer = 1 To objModel.TimeSeriesRecordFileCount
                    .Cell(i, 1).Text = objModel.TimeSeriesIdentifier(i)
                    Dim eltItem As XmlElement = LookupTableItem(eltTable, objModel.TimeSeriesID(i), objModel.TimeSeriesIdentifier(i))
                    If IsNothing(eltItem) Then Continue For
                    If blnRanges AndAlso eltItem.HasAttribute("min") Then
                        .Cell(i, 2).Text = NumberText(XmlNumber(eltItem, "min"))
                        .Cell(i, 3).Text = NumberText(XmlNumber(eltItem, "max"))
                    ElseIf Not blnRanges AndAlso eltItem.HasAttribute("value") Then
                        .Cell(i, 2).Text = NumberText(XmlNumber(eltItem, "value"))
                    End If
                Next
            End With
            If frm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            ' An item holds a value, a range or both, as the two tables give them.
            For i As Integer = 1 To objModel.TimeSeriesRecordFileCount
                Dim eltItem As XmlElement = LookupTableItem(eltTable, objModel.TimeSeriesID(i), objModel.TimeSeriesIdentifier(i))
                Dim adblValues(intCols - 3) As Double
                Dim blnNumbers As Boolean = True
                For intCol As Integer = 2 To intCols - 1
                    blnNumbers = blnNumbers AndAlso Double.TryParse(grd.Cell(i, intCol).Text, NumberStyles.Float, getCulture, adblValues(intCol - 2))
                Next
                If Not blnNumbers Then
                    If Not IsNothing(eltItem) Then
                        eltItem.RemoveAttribute(If(blnRanges, "min", "value"))
                        If blnRanges Then eltItem.RemoveAttribute("max")
                        If Not eltItem.HasAttribute("value") AndAlso Not eltItem.HasAttribute("min") Then eltTable.RemoveChild(eltItem)
                    End If
                    Continue For
                End If
                If IsNothing(eltItem) Then eltItem = CType(eltTable.AppendChild(eltTable.OwnerDocument.CreateElement("item")), XmlElement)
                eltItem.SetAttribute("id", CStr(objModel.TimeSeriesID(i)))
                eltItem.SetAttribute("name", objModel.TimeSeriesIdentifier(i))
                If blnRanges Then
                    eltItem.SetAttribute("min", XmlConvert.ToString(adblValues(0)))
                    eltItem.SetAttribute("max", XmlConvert.ToString(adblValues(1)))
                Else
                    eltItem.SetAttribute("value", XmlConvert.ToString(adblValues(0)))
                End If
            Next
        End Using
    End Sub

    ''' <summary>The look-up table's item of a flow regime: by its ID, or by its name where no ID is kept.</summary>
    Private Shared Function LookupTableItem(ByVal eltTable As XmlElement, ByVal intID As Integer, ByVal strName As String) As XmlElement
        For Each eltItem As XmlElement In eltTable.SelectNodes("item")
            If eltItem.GetAttribute("id") = CStr(intID) OrElse (Not eltItem.HasAttribute("id") AndAlso String.Equals(eltItem.GetAttribute("name"), strName, StringComparison.OrdinalIgnoreCase)) Then Return eltItem
        Next
        Return Nothing
    End Function

    Private Shared Function XmlNumber(ByVal elt As XmlElement, ByVal strName As String) As Double
        Dim dblValue As Double
        Double.TryParse(elt.GetAttribute(strName), NumberStyles.Float, CultureInfo.InvariantCulture, dblValue)
        Return dblValue
    End Function
#End Region

#Region "Relationship page: geo tags"
    ''' <summary>
    ''' The valid values of a relationship's geo tag, kept in the project's geographic data as
    ''' &lt;Tag relationship="ID" description="..."&gt;tag name&lt;/Tag&gt;, so that a renamed
    ''' project tag carries them along.
    ''' </summary>
    Private Function GeoTagElement(ByVal intCriterionID As Integer, ByVal strTag As String, ByVal blnCreate As Boolean) As XmlElement
        Dim nodeGeo As XmlNode = mobjEFM.LoadedModelData.GeoEFMData.GeoEFMNode
        For Each elt As XmlElement In nodeGeo.SelectNodes(String.Format("Tag[@relationship='{0}']", intCriterionID))
            If elt.InnerText = strTag Then Return elt
        Next
        If Not blnCreate Then Return Nothing
        Dim eltNew As XmlElement = nodeGeo.OwnerDocument.CreateElement("Tag")
        eltNew.SetAttribute("relationship", CStr(intCriterionID))
        eltNew.InnerText = strTag
        Return CType(nodeGeo.AppendChild(eltNew), XmlElement)
    End Function

    Private Function GeoTagLabel(ByVal objCriterion As Criterion, ByVal strTag As String) As String
        Dim elt As XmlElement = GeoTagElement(objCriterion.ID, strTag, False)
        Return If(IsNothing(elt), "", elt.GetAttribute("description"))
    End Function

    Private Sub txtTagLabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _txtTagLabel_0.TextChanged, _txtTagLabel_1.TextChanged, _txtTagLabel_2.TextChanged, _txtTagLabel_3.TextChanged,
        _txtTagLabel_4.TextChanged, _txtTagLabel_5.TextChanged, _txtTagLabel_6.TextChanged, _txtTagLabel_7.TextChanged
        If mblnDontSync OrElse IsNothing(mobjEFM) OrElse IsNothing(mobjEFM.CurrentCriterion) Then Exit Sub
        Dim objCriterion As Criterion = mobjEFM.CurrentCriterion
        Dim intIndex As Integer = Array.IndexOf(txtTagLabel, sender)
        If intIndex < 0 OrElse intIndex >= objCriterion.GeoQueryTags.Count Then Exit Sub
        Dim strTag As String = objCriterion.GeoQueryTags(intIndex + 1).Name
        If GeoTagLabel(objCriterion, strTag) <> txtTagLabel(intIndex).Text Then
            GeoTagElement(objCriterion.ID, strTag, True).SetAttribute("description", txtTagLabel(intIndex).Text)
        End If
    End Sub

    ''' <summary>The larger editor of a tag's valid values.</summary>
    Private Sub cmdDots_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _cmdDots_0.Click, _cmdDots_1.Click, _cmdDots_2.Click, _cmdDots_3.Click, _cmdDots_4.Click, _cmdDots_5.Click, _cmdDots_6.Click, _cmdDots_7.Click
        Dim intIndex As Integer = Array.IndexOf(cmdDots, sender)
        With frmGeoQueries.DefInstance
            .txtTagDescription.Text = txtTagLabel(intIndex).Text
            .ShowDialog(Me)
            ' Cancel gives no text.
            If Len(.TagDescription) > 0 Then txtTagLabel(intIndex).Text = .TagDescription
        End With
    End Sub

    ''' <summary>A relationship's tag values go with it when it is copied (to intToID) or deleted (intToID 0).</summary>
    Private Sub CopyGeoTagLabels(ByVal intFromID As Integer, ByVal intToID As Integer)
        Dim nodeGeo As XmlNode = mobjEFM.LoadedModelData.GeoEFMData.GeoEFMNode
        For Each elt As XmlElement In nodeGeo.SelectNodes(String.Format("Tag[@relationship='{0}']", intFromID))
            If intToID = 0 Then
                nodeGeo.RemoveChild(elt)
            Else
                CType(nodeGeo.AppendChild(elt.CloneNode(True)), XmlElement).SetAttribute("relationship", CStr(intToID))
            End If
        Next
    End Sub

    Private Sub mnuEditGeoqueryTags_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditGeoqueryTags.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        SaveCurrent()
        frmManageGeoQueries.DefInstance.ShowDialog(Me)
    End Sub
#End Region

#Region "Edit menu: relationships"
    ''' <summary>
    ''' Asks for a name until it is one no other item of the list has; "" when cancelled.
    ''' strTaken is the message for a name in use.
    ''' </summary>
    Private Function AskNewName(ByVal strTitle As String, ByVal strName As String, ByVal astrNames() As String, ByVal strTaken As String) As String
        Do
            Using frm As New FrmAddNew
                frm.Text = strTitle
                frm.txtName.Text = strName
                If frm.ShowDialog(Me) <> DialogResult.OK Then Return ""
                strName = frm.NewName
            End Using
            If strName.Length = 0 Then Return ""
            If Not astrNames.Contains(strName, StringComparer.OrdinalIgnoreCase) Then Return strName
            MessageBox.Show(strTaken & ".", strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Loop
    End Function

    ''' <summary>The position (1-based) of the name chosen in the delete dialog; 0 when cancelled.</summary>
    Private Function ChooseToDelete(ByVal strTitle As String, ByVal astrNames() As String, ByVal intSelected As Integer) As Integer
        Dim strName As String
        With frmDelete.DefInstance
            .Text = strTitle
            .cboName.Items.AddRange(astrNames)
            .cboName.SelectedIndex = intSelected - 1
            .ShowDialog(Me)
            strName = .DeleteName
            .Dispose()
        End With
        Return Array.IndexOf(astrNames, strName) + 1
    End Function

    ''' <summary>The rename dialog: the position (1-based) of the name chosen and its new name; 0 when cancelled.</summary>
    Private Function ChooseToRename(ByVal strTitle As String, ByVal astrNames() As String, ByVal intSelected As Integer, ByRef strNewName As String) As Integer
        Dim strOldName As String
        With frmRename.DefInstance
            .Text = strTitle
            .cboExisting.Items.AddRange(astrNames)
            .cboExisting.SelectedIndex = intSelected - 1
            .ShowDialog(Me)
            strOldName = .OldName
            strNewName = .NewName
            .Dispose()
        End With
        Return Array.IndexOf(astrNames, strOldName) + 1
    End Function

    ''' <summary>
    ''' The names put in order in the list dialog of the HDF input files, without its Add and
    ''' Remove; Nothing when cancelled.
    ''' </summary>
    Private Function ChooseOrder(ByVal strTitle As String, ByVal strList As String, ByVal astrNames() As String) As List(Of String)
        Dim lstNames As New List(Of String)(astrNames)
        Using frm As New frmHDF5FileManager(lstNames, mInitDir)
            frm.Text = strTitle
            frm.lblFiles.Text = strList
            frm.cmdAdd.Visible = False
            frm.cmdRemove.Visible = False
            If frm.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
        End Using
        Return lstNames
    End Function

    Private Sub mnuEditRelationshipAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipAdd.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        SaveCurrent()
        '<ID = 01500/>A relationship with this name already exists.  Enter another name
        Dim strName As String = AskNewName(MenuCaption(mnuEditRelationshipAdd), "", RelationshipNames(), EFM_RM.GetString("01500"))
        If strName.Length = 0 Then Exit Sub
        ShowRelationship(objModel.CriterionByIndex(objModel.AddCriterion(strName)))
    End Sub

    ''' <summary>A copy of the current relationship, with every setting, under a new name.</summary>
    Private Sub mnuEditRelationshipDuplicate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipDuplicate.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) OrElse IsNothing(mobjEFM.CurrentCriterion) Then Exit Sub
        SaveCurrent()
        Dim strName As String = AskNewName(MenuCaption(mnuEditRelationshipDuplicate), "", RelationshipNames(), EFM_RM.GetString("01500"))
        If strName.Length = 0 Then Exit Sub
        Dim objCopy As Criterion = objModel.CriterionByIndex(objModel.DuplicateCriterion(CurrentCriterionIndex(), strName))
        CopyGeoTagLabels(mobjEFM.CurrentCriterion.ID, objCopy.ID)
        ShowRelationship(objCopy)
    End Sub

    Private Sub mnuEditRelationshipRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipRename.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) OrElse objModel.CriterionCount = 0 Then Exit Sub
        SaveCurrent()
        Dim astrNames() As String = RelationshipNames()
        Dim strNewName As String = ""
        Dim intIndex As Integer = ChooseToRename(MenuCaption(mnuEditRelationshipRename), astrNames, Math.Max(1, CurrentCriterionIndex()), strNewName)
        If intIndex = 0 Then Exit Sub
        If astrNames.Where(Function(s, i) i <> intIndex - 1).Contains(strNewName, StringComparer.OrdinalIgnoreCase) Then
            MessageBox.Show(EFM_RM.GetString("01500") & ".", MenuCaption(mnuEditRelationshipRename), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        objModel.RenameCriterion(intIndex, strNewName)
        RenameComboLayers(astrNames(intIndex - 1), strNewName)
        ShowRelationship(mobjEFM.CurrentCriterion)
    End Sub

    Private Sub mnuEditRelationshipReorder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipReorder.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        SaveCurrent()
        Dim lstNames As List(Of String) = ChooseOrder(MenuCaption(mnuEditRelationshipReorder), EFM_RM.GetString("00916"), RelationshipNames())
        If IsNothing(lstNames) Then Exit Sub
        ' Each one is moved to its place; the ones before it are already in theirs.
        For i As Integer = 1 To lstNames.Count
            objModel.MoveCriterion(Array.IndexOf(RelationshipNames(), lstNames(i - 1)) + 1, i)
        Next
        ShowRelationship(mobjEFM.CurrentCriterion)
    End Sub

    Private Sub mnuEditRelationshipDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipDelete.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) OrElse objModel.CriterionCount = 0 Then Exit Sub
        SaveCurrent()
        Dim astrNames() As String = RelationshipNames()
        Dim intIndex As Integer = ChooseToDelete(MenuCaption(mnuEditRelationshipDelete), astrNames, Math.Max(1, CurrentCriterionIndex()))
        If intIndex = 0 Then Exit Sub
        CopyGeoTagLabels(objModel.CriterionByIndex(intIndex).ID, 0)
        objModel.RemoveCriterion(intIndex)
        RenameComboLayers(astrNames(intIndex - 1), "")
        ShowRelationship(mobjEFM.CurrentCriterion)
    End Sub

    ''' <summary>Every setting of the current relationship back to a new one's; its name and geo tags stay.</summary>
    Private Sub mnuEditRelationshipClearAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipClearAll.Click
        Dim objCriterion As Criterion = mobjEFM.CurrentCriterion
        If IsNothing(objCriterion) Then Exit Sub
        '<ID = 01502/>Clear all fields of
        If MessageBox.Show(String.Format("{0} {1}?", EFM_RM.GetString("01502"), objCriterion.CriterionName), MenuCaption(mnuEditRelationshipClearAll),
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Dim objBlank As New Criterion With {.ID = objCriterion.ID, .CriterionName = objCriterion.CriterionName}
        objBlank.GeoQueryTagsUpdate(objCriterion.GeoQueryTags)
        objCriterion.ReadSpecsFrom(objBlank.WriteSpecsTo(New XmlDocument))
        SyncControls()
        SyncExceedance()
    End Sub

    Private Sub mnuEditRelationshipSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipSelectAll.Click, mnuEditRelationshipDeselectAll.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        SaveCurrent()
        For i As Integer = 1 To objModel.CriterionCount
            objModel.CriterionByIndex(i).Active = (sender Is mnuEditRelationshipSelectAll)
        Next
        SyncControls()
    End Sub

    ''' <summary>The members of the relationship groups chosen become active (select) or not (deselect).</summary>
    Private Sub mnuEditRelationshipSelectGroup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipSelectGroup.Click, mnuEditRelationshipDeselectGroup.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        SaveCurrent()
        '<ID = 01503/>The project has no relationship groups
        For Each objGroup As Group In ChooseGroups(MenuCaption(CType(sender, ToolStripItem)), objModel.RelationshipGroups, EFM_RM.GetString("01503"))
            For Each entry As DictionaryEntry In objGroup.GroupMembers(BaseEnums.GroupKind.Relationships)
                Dim objCriterion As Criterion = objModel.Criterion(objModel.GetCriterionName(CType(entry.Value, GroupMember).MemberID))
                If Not IsNothing(objCriterion) Then objCriterion.Active = (sender Is mnuEditRelationshipSelectGroup)
            Next
        Next
        SyncControls()
    End Sub

    Private Sub mnuEditRelationshipManageGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipManageGroups.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        SaveCurrent()
        With frmManageGroups.DefInstance
            .ModelData = mobjEFM.LoadedModelData
            .Tag = BaseEnums.GroupKind.Relationships
            .ShowDialog(Me)
        End With
    End Sub

    ''' <summary>Active, arrays, hypothesis and confidence of every relationship in one list.</summary>
    Private Sub mnuEditRelationshipActiveList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipActiveList.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        SaveCurrent()
        Using frm As New frmOptionsList
            frm.ShowDialog(Me)
        End Using
    End Sub
#End Region

#Region "Edit menu: output selections"
    ''' <summary>The arrays chosen with Set Output Selections are written by a recalculation.</summary>
    Private Sub mnuAppyOutputSelectionsToolStrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAppyOutputSelectionsToolStrip.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        mnuEditRefresh.PerformClick()
    End Sub

    ''' <summary>The last output is read again and shown with the results style sheet.</summary>
    Private Sub mnuParseOutputToolStrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuParseOutputToolStrip.Click
        LoadCurrentResultWithStyleSheet(True, False, "ResultsToolStripMenuItem")
    End Sub
#End Region

#Region "Combo relationships page"
    ''' <summary>
    ''' Lists the model's combo relationships in cboCombo, the relationships in the layer lists and
    ''' the actions in the action lists, and shows the current combo (the first when none is).
    ''' </summary>
    Private Sub SyncComboRelationships()
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        mAllowComboUpdate = False
        cboCombo.Items.Clear()
        For Each cbo As ComboBox In cboConnectedLayer.Concat(cboPrimaryLayer)
            cbo.Items.Clear()
            cbo.Items.Add("")
        Next
        For Each cbo As ComboBox In cboAction
            cbo.Items.Clear()
            cbo.Items.AddRange(mastrComboActions)
        Next
        If Not IsNothing(objModel) Then
            For i As Integer = 1 To objModel.ComboRelationships.Count
                cboCombo.Items.Add(objModel.ComboRelationshipName(i))
            Next
            For i As Integer = 1 To objModel.CriterionCount
                For Each cbo As ComboBox In cboConnectedLayer.Concat(cboPrimaryLayer)
                    cbo.Items.Add(objModel.CriterionByIndex(i).CriterionName)
                Next
            Next
        End If

        Dim objCombo As ProjComboRel = mobjEFM.CurrentCombo
        If IsNothing(objModel) OrElse objModel.ComboRelationships.Count = 0 Then
            objCombo = Nothing
        ElseIf IsNothing(objCombo) OrElse Not objModel.ComboRelationships.Contains(objCombo.Name) OrElse objModel.ComboRelationships(objCombo.Name) IsNot objCombo Then
            objCombo = CType(objModel.ComboRelationships(0), ProjComboRel)
        End If
        mobjEFM.CurrentCombo = objCombo
        If Not IsNothing(objCombo) Then cboCombo.SelectedIndex = cboCombo.Items.IndexOf(objCombo.Name)
        ShowCombo()
        mAllowComboUpdate = True
    End Sub

    ''' <summary>Shows the current combo: its primary layer and one row per connected layer.</summary>
    Private Sub ShowCombo()
        Dim objCombo As ProjComboRel = mobjEFM.CurrentCombo
        Dim intCount As Integer = If(IsNothing(objCombo), 0, objCombo.ConnectedLayers.Count)
        cboPrimaryLayer(0).Enabled = Not IsNothing(objCombo)
        cboPrimaryLayer(0).SelectedIndex = If(IsNothing(objCombo), -1, Math.Max(0, cboPrimaryLayer(0).Items.IndexOf(objCombo.PrimaryLayer)))
        For i As Integer = 0 To cboConnectedLayer.Length - 1
            cboConnectedLayer(i).Visible = (i < intCount)
            cboAction(i).Visible = (i < intCount)
            If i < intCount Then
                With objCombo.ConnectedLayers(i)
                    cboConnectedLayer(i).SelectedIndex = Math.Max(0, cboConnectedLayer(i).Items.IndexOf(.Layer))
                    cboAction(i).SelectedIndex = Math.Max(0, Array.IndexOf(mastrComboActions, .Action))
                End With
            End If
        Next
    End Sub

    ''' <summary>The layers and actions on the page go into the current combo.</summary>
    Private Sub SaveCurrentCombo()
        Dim objCombo As ProjComboRel = mobjEFM.CurrentCombo
        If IsNothing(objCombo) Then Exit Sub
        objCombo.PrimaryLayer = cboPrimaryLayer(0).Text
        For i As Integer = 0 To Math.Min(objCombo.ConnectedLayers.Count, cboConnectedLayer.Length) - 1
            objCombo.ConnectedLayers(i).Layer = cboConnectedLayer(i).Text
            objCombo.ConnectedLayers(i).Action = cboAction(i).Text
        Next
    End Sub

    ''' <summary>A layer or action chosen is kept at once.</summary>
    Private Sub cboLayer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _cboPrimaryLayer_0.SelectedIndexChanged,
        _cboConnectedLayer_0.SelectedIndexChanged, _cboConnectedLayer_1.SelectedIndexChanged, _cboConnectedLayer_2.SelectedIndexChanged, _cboConnectedLayer_3.SelectedIndexChanged, _cboConnectedLayer_4.SelectedIndexChanged,
        _cboConnectedLayer_5.SelectedIndexChanged, _cboConnectedLayer_6.SelectedIndexChanged, _cboConnectedLayer_7.SelectedIndexChanged, _cboConnectedLayer_8.SelectedIndexChanged, _cboConnectedLayer_9.SelectedIndexChanged,
        _cboConnectedLayer_10.SelectedIndexChanged, _cboConnectedLayer_11.SelectedIndexChanged, _cboConnectedLayer_12.SelectedIndexChanged, _cboConnectedLayer_13.SelectedIndexChanged, _cboConnectedLayer_14.SelectedIndexChanged,
        _cboAction_0.SelectedIndexChanged, _cboAction_1.SelectedIndexChanged, _cboAction_2.SelectedIndexChanged, _cboAction_3.SelectedIndexChanged, _cboAction_4.SelectedIndexChanged,
        _cboAction_5.SelectedIndexChanged, _cboAction_6.SelectedIndexChanged, _cboAction_7.SelectedIndexChanged, _cboAction_8.SelectedIndexChanged, _cboAction_9.SelectedIndexChanged,
        _cboAction_10.SelectedIndexChanged, _cboAction_11.SelectedIndexChanged, _cboAction_12.SelectedIndexChanged, _cboAction_13.SelectedIndexChanged, _cboAction_14.SelectedIndexChanged
        If mAllowComboUpdate Then SaveCurrentCombo()
    End Sub

    ''' <summary>Before the list opens, the page's edits go into the combo shown.</summary>
    Private Sub cboCombo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCombo.Click
        If mAllowComboUpdate Then SaveCurrentCombo()
    End Sub

    Private Sub cboCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCombo.SelectedIndexChanged
        If Not mAllowComboUpdate OrElse cboCombo.SelectedIndex < 0 Then Exit Sub
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        SaveCurrentCombo()
        mobjEFM.CurrentCombo = CType(objModel.ComboRelationships(cboCombo.SelectedIndex), ProjComboRel)
        mAllowComboUpdate = False
        ShowCombo()
        mAllowComboUpdate = True
    End Sub

    ''' <summary>Combos name their layers by relationship name, so they follow a renamed or deleted one.</summary>
    Private Sub RenameComboLayers(ByVal strOldName As String, ByVal strNewName As String)
        For Each objCombo As ProjComboRel In mobjEFM.LoadedModelData.ComboRelationships.Values
            If objCombo.PrimaryLayer = strOldName Then objCombo.PrimaryLayer = strNewName
            For Each objLayer As ProjComboRel.ConnectedLayer In objCombo.ConnectedLayers
                If objLayer.Layer = strOldName Then objLayer.Layer = strNewName
            Next
        Next
    End Sub

    Private Function ComboNames() As String()
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        Return Enumerable.Range(1, objModel.ComboRelationships.Count).Select(Function(i) objModel.ComboRelationshipName(i)).ToArray()
    End Function

    ''' <summary>Position (1-based) of the current combo; 0 when there is none.</summary>
    Private Function CurrentComboIndex() As Integer
        If IsNothing(mobjEFM.CurrentCombo) Then Return 0
        Return Array.IndexOf(ComboNames(), mobjEFM.CurrentCombo.Name) + 1
    End Function

    ''' <summary>The combo page with objCombo on it.</summary>
    Private Sub ShowComboPage(ByVal objCombo As ProjComboRel)
        mobjEFM.CurrentCombo = objCombo
        SyncComboRelationships()
        SSTab1.SelectedTab = _SSTab1_TabPage3
    End Sub

    Private Sub mnuEditComboAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditComboAdd.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        SaveCurrentCombo()
        '<ID = 01501/>A combo relationship with this name already exists.  Enter another name
        Dim strName As String = AskNewName(MenuCaption(mnuEditComboAdd), "", ComboNames(), EFM_RM.GetString("01501"))
        If strName.Length = 0 Then Exit Sub
        ShowComboPage(objModel.AddComboRelationship(strName))
    End Sub

    Private Sub mnuEditComboRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditComboRename.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) OrElse objModel.ComboRelationships.Count = 0 Then Exit Sub
        SaveCurrentCombo()
        Dim astrNames() As String = ComboNames()
        Dim strNewName As String = ""
        Dim intIndex As Integer = ChooseToRename(MenuCaption(mnuEditComboRename), astrNames, Math.Max(1, CurrentComboIndex()), strNewName)
        If intIndex = 0 Then Exit Sub
        If astrNames.Where(Function(s, i) i <> intIndex - 1).Contains(strNewName, StringComparer.OrdinalIgnoreCase) Then
            MessageBox.Show(EFM_RM.GetString("01501") & ".", MenuCaption(mnuEditComboRename), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        objModel.RenameComboRelationship(intIndex, strNewName)
        ShowComboPage(mobjEFM.CurrentCombo)
    End Sub

    Private Sub mnuEditComboReorder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditComboReorder.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        SaveCurrentCombo()
        Dim lstNames As List(Of String) = ChooseOrder(MenuCaption(mnuEditComboReorder), EFM_RM.GetString("00270"), ComboNames())
        If IsNothing(lstNames) Then Exit Sub
        For i As Integer = 1 To lstNames.Count
            objModel.MoveComboRelationship(Array.IndexOf(ComboNames(), lstNames(i - 1)) + 1, i)
        Next
        ShowComboPage(mobjEFM.CurrentCombo)
    End Sub

    Private Sub mnuEditComboDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditComboDelete.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) OrElse objModel.ComboRelationships.Count = 0 Then Exit Sub
        SaveCurrentCombo()
        Dim intIndex As Integer = ChooseToDelete(MenuCaption(mnuEditComboDelete), ComboNames(), Math.Max(1, CurrentComboIndex()))
        If intIndex = 0 Then Exit Sub
        objModel.RemoveComboRelationship(intIndex)
        ShowComboPage(mobjEFM.CurrentCombo)
    End Sub

    ''' <summary>One more connected layer (a row on the page) for the current combo.</summary>
    Private Sub mnuEditComboConnectedLayerAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditComboConnectedLayerAdd.Click
        Dim objCombo As ProjComboRel = mobjEFM.CurrentCombo
        If IsNothing(objCombo) OrElse objCombo.ConnectedLayers.Count >= cboConnectedLayer.Length Then Exit Sub
        SaveCurrentCombo()
        objCombo.ConnectedLayers.Add(New ProjComboRel.ConnectedLayer With {.Action = mastrComboActions(0)})
        ShowComboPage(objCombo)
    End Sub

    ''' <summary>The connected layer chosen (by its row) leaves the current combo.</summary>
    Private Sub mnuEditComboConnectedLayerDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditComboConnectedLayerDelete.Click
        Dim objCombo As ProjComboRel = mobjEFM.CurrentCombo
        If IsNothing(objCombo) OrElse objCombo.ConnectedLayers.Count = 0 Then Exit Sub
        SaveCurrentCombo()
        Dim astrRows() As String = objCombo.ConnectedLayers.Select(Function(l, i) String.Format("{0}. {1} {2}", i + 1, l.Action, l.Layer)).ToArray()
        Dim intIndex As Integer = ChooseToDelete(MenuCaption(mnuEditComboConnectedLayerDelete), astrRows, 1)
        If intIndex = 0 Then Exit Sub
        objCombo.ConnectedLayers.RemoveAt(intIndex - 1)
        ShowComboPage(objCombo)
    End Sub
#End Region

End Class
