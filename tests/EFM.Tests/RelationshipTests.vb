Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports EFM
Imports EFMEngine

' The relationship page and the Edit menu's relationship, combo and output jobs, driven through
' the main window's own controls and menu entries; the dialogs they open are filled in and closed
' by a timer while they are open, as a user would.
Public Class RelationshipTests
    Implements IDisposable

    ''' <summary>
    ''' Every test gets its own folder, project file and window, built by the constructor below and
    ''' removed by Dispose.
    ''' </summary>
    Private ReadOnly mFolder As String = NewTempFolder("RelationshipTests")
    Private ReadOnly mFile As String = Path.Combine(mFolder, "river.efm")
    Private ReadOnly mMain As frmMain

    ' Two flow regimes of one record that flows 20 a day but on 1-5 March of water years
    ' 2001-2003; relationships A and B with default settings, B with the geo tag Depth.
    Public Sub New()
        SetGUILanguage(DefaultLanguage())
        ' The keys are calendar years; March of a calendar year falls in the water year of the
        ' same number, so each list gives the first five March values of one water year.
        Dim dictMarch As New Dictionary(Of Integer, Single()) From {{2001, {5, 7, 9, 8, 6}}, {2002, {10, 12, 11, 15, 13}}, {2003, {3, 4, 6, 5, 2}}}
        ' One value per day over the three water years, 1095 in all with both end days counted;
        ' every day but the first five of March flows 20.
        Dim sngFlow() As Single = Enumerable.Range(0, (#9/30/2003# - #10/1/2000#).Days + 1).Select(Function(i) #10/1/2000#.AddDays(i)) _
            .Select(Function(d) If(d.Month = 3 AndAlso d.Day <= 5, dictMarch(d.Year)(d.Day - 1), 20.0F)).ToArray()
        Dim strDss As String = Path.Combine(mFolder, "river.dss")
        WriteDss(strDss, "/RIVER/SITE/FLOW//1DAY/OBS/", #10/1/2000#, sngFlow)
        ' The stage series is the flow divided by 10 under the same B part, so a stage lookup has
        ' data: a flow of 20 gives a stage of 2.
        WriteDss(strDss, "/RIVER/SITE/STAGE//1DAY/OBS/", #10/1/2000#, sngFlow.Select(Function(v) v / 10.0F).ToArray(), "FT", "INST-VAL")

        ' Computed output is written under out in the test folder.
        Dim objModel As New ModelData With {.WorkingFolder = Path.Combine(mFolder, "out")}
        For Each strName As String In {"Base", "Alt"}
            Dim i As Integer = objModel.AddTimeSeriesRecord(strName)
            objModel.set_TimeSeriesRecordFile(i, strDss)
            ' Both regimes read the same series; the flow and stage C parts are given separately.
            objModel.QZData(i).SetDSSInfo("RIVER", "RIVER", "SITE", "SITE", "FLOW", "STAGE", "OBS", "OBS", "", "1DAY", #10/1/2000#, #9/30/2003#, "0")
        Next
        objModel.ReferenceTimeSeriesRecord = 1
        objModel.AddCriterion("A")
        objModel.AddCriterion("B")
        ' B, at index 2, gets the tag Depth with ID 1.
        objModel.CriterionByIndex(2).GeoQueryTags.Add(New GeoQueryTag With {.ID = 1, .Name = "Depth"})
        ' The project is written and read back, so the window works on a model as loaded from a
        ' file, and Save has mFile to write to.
        objModel.WriteTo(mFile)

        Dim objRead As New ModelData
        objRead.ReadFrom(mFile)
        mMain = New frmMain
        mMain.Show()
        mMain.SetModelData(objRead, mFile)
        mMain.UpdateFileMenu(True)
        ' Index 1 is the tab holding the relationship page the tests drive.
        Ctl(Of TabControl)("SSTab1").SelectedIndex = 1
        ' Lets the window finish showing before a test starts.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mMain.Dispose()
        Directory.Delete(mFolder, True)
    End Sub

    ''' <summary>
    ''' Read on every use, so it follows any model the window loads later.
    ''' </summary>
    Private ReadOnly Property Model As ModelData
        Get
            Return mMain.mobjEFM.LoadedModelData
        End Get
    End Property

    Private Function Ctl(Of T As Control)(strName As String) As T
        Return Find(Of T)(mMain, strName)
    End Function

    Private Function MenuItem(strName As String) As ToolStripItem
        Return MenuEntry(mMain, strName)
    End Function

    ' A name dialog (FrmAddNew, frmRename) given the name, then OK.
    Private Shared Sub TypeName(frm As Form, strName As String)
        Find(Of TextBox)(frm, "txtName").Text = strName
        Find(Of Button)(frm, "cmdOK").PerformClick()
    End Sub

    ''' <summary>
    ''' GetMethod on Control finds the protected On… method, and invoking it also runs a derived
    ''' control's override, so handlers fire as if the user had acted.
    ''' </summary>
    Private Shared Sub RaiseControlEvent(ctl As Control, strMethod As String, e As EventArgs)
        GetType(Control).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    <Fact>
    Public Sub SettingsTypedOnThePageSurviveSwitchingSavingAndReopening()
        ' A: the 3-day average high flow of 1-5 March, the highest of the years.
        Ctl(Of TextBox)("txtCriterionDescription").Text = "Spawning"
        Ctl(Of CheckBox)("chkSeasonWanted").Checked = True
        ' Season limits use indexes 1 and 2, which are saved as SeasonStart and SeasonEnd.
        mMain.txtSeasonLimit(1).Text = "03/01"
        mMain.txtSeasonLimit(2).Text = "03/05"
        mMain.cbStatisticalQueryWanted(1).Checked = True
        Ctl(Of TextBox)("txtDuration").Text = "3"
        mMain.optDurType(1).Checked = True
        Ctl(Of ComboBox)("cmbDurationValues").SelectedIndex = 3 ' Maximum

        ' B: every other setting, inactive.
        Ctl(Of ComboBox)("cmbCriterionSelector").SelectedIndex = 1
        ' Switching the selector stored A's page in the model and shows B's, whose description is
        ' still empty.
        Assert.Equal("", Ctl(Of TextBox)("txtCriterionDescription").Text)
        Ctl(Of CheckBox)("chkActive").Checked = False
        mMain.cbStatisticalQueryWanted(2).Checked = True
        Ctl(Of ComboBox)("cmbRateOfChangeDays").Text = "2"
        Ctl(Of TextBox)("txtRateOfChangeValue").Text = "1.5"
        mMain.optRateParam(1).Checked = True
        mMain.optRateCalcType(2).Checked = True
        For i As Integer = 0 To 6
            ' Every time series spec but index 2 is checked; the saved Wanted flags must match
            ' this pattern exactly.
            mMain.cbTimeSeriesSpec(i).Checked = (i <> 2)
        Next
        mMain.optTSanalysisType(1).Checked = True
        Ctl(Of ComboBox)("cmbExceedancePct").Text = "25"
        mMain.txtTsWyRange(0).Text = "2001"
        mMain.txtTsWyRange(1).Text = "2003"
        ' The prior relationship combo lists relationships by position, so index 0 is saved as
        ' PriorCriterionNumber 1, relationship A.
        Ctl(Of ComboBox)("cmbPriorCrit").SelectedIndex = 0
        ' Stage and range are expected to save as LookupParam 1 and LookupType 2.
        Ctl(Of RadioButton)("optLookupStage").Checked = True
        Ctl(Of RadioButton)("optLookupRange").Checked = True
        Ctl(Of TextBox)("txtLookupRangeMin").Text = "1.2"
        Ctl(Of TextBox)("txtLookupRangeMax").Text = "2.5"
        Ctl(Of CheckBox)("ckHandleOutOfRange0Or100").Checked = True
        Ctl(Of TextBox)("txtCntNumPeaksBtwLower").Text = "10"
        Ctl(Of TextBox)("txtCntNumPeaksHigh").Text = "30"
        Ctl(Of TextBox)("txtFlowDurationOption").Text = "40"
        mMain.cbOptions(1).Checked = True
        ' optHypoTrackValue(1) is expected to save as eDeltaNegative.
        mMain.optHypoTrackValue(1).Checked = True
        mMain.cbOptions(2).Checked = True
        ' A double-click on the third star label sets the level, which saves as ConfidenceLevel 3.
        RaiseControlEvent(Ctl(Of Label)("_lblStar_3"), "OnDoubleClick", EventArgs.Empty)
        ' cbIndex(1) saves as the letter B in IndexesSelected; cbIndex(0) would give A.
        mMain.cbIndex(1).Checked = True
        mMain.cbOptions(3).Checked = True
        ' The label holds the description of B's first tag, Depth, saved as a Tag element for
        ' relationship ID 2.
        mMain.txtTagLabel(0).Text = "Sand, gravel"

        ' Back to A, which shows its own settings.
        Ctl(Of ComboBox)("cmbCriterionSelector").SelectedIndex = 0
        Assert.Equal("Spawning", Ctl(Of TextBox)("txtCriterionDescription").Text)
        Assert.Equal("3", Ctl(Of TextBox)("txtDuration").Text)
        ' A's options were never checked, so the page shows them off again after switching back.
        Assert.False(mMain.cbOptions(1).Checked)

        ' Save writes mFile without a dialog; the file is read into a new model to check what was
        ' stored.
        MenuItem("mnuFileSave").PerformClick()
        Dim objRead As New ModelData
        objRead.ReadFrom(mFile)
        With objRead.CriterionByIndex(1)
            Assert.Equal("Spawning", .Description)
            Assert.True(.SeasonalLimitWanted)
            ' DurationType 1 comes from optDurType(1), and the Maximum entry at combo index 3 is
            ' saved as DurationSelect 2.
            Assert.Equal({"03/01", "03/05", "3", "1", "2"}, {.SeasonStart, .SeasonEnd, CStr(.DurationDays), CStr(.DurationType), CStr(.DurationSelect)})
        End With
        With objRead.CriterionByIndex(2)
            Assert.False(.Active)
            Assert.Equal({2, 1.5, 1, 2}, {.RateOfChangeDays, .RateOfChangeValue, .RateOfChangeParam, .RateOfChangeCalcType})
            Assert.Equal({True, True, False, True, True, True, True}, Enumerable.Range(0, 7).Select(Function(i) .TimeSeriesSpec.Wanted(i)))
            Assert.Equal({25, 1, 2001, 2003, 1, 1, 2, 1.2, 2.5, 10, 30, 40}, {.TimeSeriesSpec.ExceedancePct, .TimeSeriesSpec.AnalysisType, .TimeSeriesSpec.WaterYearStart, .TimeSeriesSpec.WaterYearEnd,
                .TimeSeriesSpec.PriorCriterionNumber, .TimeSeriesSpec.LookupParam, .TimeSeriesSpec.LookupType, .TimeSeriesSpec.LookupRangeMin, .TimeSeriesSpec.LookupRangeMax,
                .TimeSeriesSpec.PeaksLower, .TimeSeriesSpec.PeaksUpper, .TimeSeriesSpec.FlowDurationOption})
            Assert.True(.TimeSeriesSpec.HandleOutOfRange0Or100)
            ' cbOptions 1, 2 and 3 were checked and 0 was not.
            Assert.Equal({False, True, True, True}, Enumerable.Range(0, 4).Select(Function(i) .Options(i)))
            Assert.Equal(Criterion.enuEcoHealthDelta.eDeltaNegative, .EcoHealthOption)
            Assert.Equal(3, .ConfidenceLevel)
            Assert.Equal("B", .IndexesSelected)
        End With
        Assert.Equal("Sand, gravel", objRead.GeoEFMData.GeoEFMNode.SelectSingleNode("Tag[@relationship='2' and .='Depth']/@description").Value)

        ' A, defined on the page only, computes the highest 3-day mean: 13, in water year 2002.
        Dim objCompute As EFMCompute = RunCompute(New EFMCompute With {.MaxQZJobSize = 1, .BackgroundImageFileName = "", .OutputDSSFile = "", .ProjectName = "river", .ModelData = objRead})
        Dim doc As New XmlDocument
        doc.Load(objCompute.LastOutputXMLFilename)
        Dim nodeQZ As XmlNode = doc.SelectSingleNode("/output/finalresults/TSrelationship[@name='A']/dataset[@name='Base']/QZ")
        ' Compared to four decimal places.
        Assert.Equal(13, Double.Parse(nodeQZ.Attributes("Q").Value, CultureInfo.InvariantCulture), 4)
        Assert.Equal("2002", nodeQZ.Attributes("WY").Value)
    End Sub

    <Fact>
    Public Sub AnImportedRelationshipKeepsItsTagValues()
        Dim objOther As New ModelData
        ' The other project has its own tag Depth at ID 1 and a relationship Riffle tagged with
        ' it.
        objOther.ProjectTags.Add("Depth", New ProjectTag With {.ID = 1, .Name = "Depth"})
        objOther.CriterionByIndex(objOther.AddCriterion("Riffle")).GeoQueryTags.Add(New GeoQueryTag With {.ID = 1, .Name = "Depth"})
        ' The tag's value for Riffle is a Tag element naming the relationship by ID, the tag by
        ' its text and the value in description.
        Dim eltTag As XmlElement = CType(objOther.GeoEFMData.GeoEFMNode.AppendChild(objOther.GeoEFMData.GeoEFMNode.OwnerDocument.CreateElement("Tag")), XmlElement)
        eltTag.SetAttribute("relationship", CStr(objOther.CriterionByIndex(1).ID))
        eltTag.SetAttribute("description", "upper reach")
        eltTag.InnerText = "Depth"
        Dim strOther As String = Path.Combine(mFolder, "other.efm")
        objOther.WriteTo(strOther)
        ' The open project gets a tag of the same name in lower case at ID 1; renaming it below
        ' carries the imported value along, so the test expects the two to be taken as one tag.
        Model.ProjectTags.Add("depth", New ProjectTag With {.ID = 1, .Name = "depth"})

        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditRelationshipImport").PerformClick(),
                                Sub(frm)
                                    ' Any dialog other than the import window is the file dialog,
                                    ' given the other project.
                                    If TypeOf frm IsNot frmImportRelationship Then
                                        ChooseFile(frm, strOther)
                                        Exit Sub
                                    End If
                                    ' Posting the clicks lets this call return first; cmdBrowse
                                    ' then opens the file dialog, which reaches this same lambda
                                    ' through the branch above, and only after that is the first
                                    ' source relationship added and the window closed.
                                    frm.BeginInvoke(Sub()
                                                        Find(Of Button)(frm, "cmdBrowse").PerformClick()
                                                        Find(Of ListBox)(frm, "lstSource").SelectedIndex = 0
                                                        Find(Of Button)(frm, "cmdAdd").PerformClick()
                                                        Find(Of Button)(frm, "cmdOK").PerformClick()
                                                    End Sub)
                                End Sub)
        ' Riffle follows A and B, so it sits at index 2.
        Ctl(Of ComboBox)("cmbCriterionSelector").SelectedIndex = 2
        Assert.Equal("Riffle", mMain.mobjEFM.CurrentCriterion.CriterionName)
        Assert.Equal("upper reach", mMain.txtTagLabel(0).Text)

        ' The model's tag renamed in the Geoquery tags window takes the imported value along.
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditGeoqueryTags").PerformClick(),
                                Sub(frm)
                                    ' cmdRename in the tags window opens this rename dialog,
                                    ' answered with the new name Pools.
                                    If frm.Name = "frmRename" Then
                                        TypeName(frm, "Pools")
                                        Exit Sub
                                    End If
                                    ' Posted for the same reason as the import clicks: the rename
                                    ' dialog must come back to this lambda while the tags window
                                    ' runs.
                                    frm.BeginInvoke(Sub()
                                                        Find(Of Button)(frm, "cmdRename").PerformClick()
                                                        Find(Of Button)(frm, "cmdOK").PerformClick()
                                                    End Sub)
                                End Sub)
        ' The page shows the tag under its new name and still with the imported description.
        Assert.Equal({"Pools", "upper reach"}, {mMain.txtTag(0).Text, mMain.txtTagLabel(0).Text})
    End Sub

    <Fact>
    Public Sub DuplicateCopiesEverySetting()
        Ctl(Of TextBox)("txtCriterionDescription").Text = "Original"
        Ctl(Of CheckBox)("chkSeasonWanted").Checked = True
        mMain.txtSeasonLimit(1).Text = "06/01"
        mMain.cbTimeSeriesSpec(0).Checked = True
        Ctl(Of ComboBox)("cmbExceedancePct").Text = "10"
        mMain.cbOptions(2).Checked = True
        ' Four stars, saved as stars="4" in the specs.
        RaiseControlEvent(Ctl(Of Label)("_lblStar_4"), "OnDoubleClick", EventArgs.Empty)
        mMain.cbIndex(4).Checked = True

        ' The duplicate dialog asks for a name only.
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditRelationshipDuplicate").PerformClick(), Sub(frm) TypeName(frm, "A copy"))
        Assert.Equal(3, Model.CriterionCount)
        ' The copy is appended as the third relationship and becomes the one shown.
        Assert.Same(Model.CriterionByIndex(3), mMain.mobjEFM.CurrentCriterion)
        Assert.Equal("A copy", Ctl(Of ComboBox)("cmbCriterionSelector").Text)
        Assert.Equal("Original", Ctl(Of TextBox)("txtCriterionDescription").Text)
        ' Each spec is written to XML and stripped of its ID and name, the attributes a copy may
        ' change; the rest must be the same text.
        Dim astrSpecs() As String = {1, 3}.Select(Function(i)
                                                      Dim elt As XmlElement = Model.CriterionByIndex(i).WriteSpecsTo(New XmlDocument)
                                                      elt.RemoveAttribute("ID")
                                                      elt.RemoveAttribute("name")
                                                      Return elt.OuterXml
                                                  End Function).ToArray()
        Assert.Contains("stars=""4""", astrSpecs(0))
        Assert.Equal(astrSpecs(0), astrSpecs(1))
    End Sub

    <Fact>
    Public Sub TheHypothesisCurveEditedIsTheOneTheModelHolds()
        ' Option 1, the one whose curve is edited here, is checked first.
        mMain.cbOptions(1).Checked = True
        Dim strHeader As String = ""
        ClickWithDialogs(mMain, Sub() Ctl(Of Button)("cmdHypoCurveEdit").PerformClick(),
                                Sub(frm)
                                    ' Row 0 holds column titles; rows 1 and 2 take one point each,
                                    ' flow in column 1 and value in column 2.
                                    Dim grd As FlexCell.Grid = Find(Of FlexCell.Grid)(frm, "FlexGrid1")
                                    strHeader = grd.Cell(0, 1).Text
                                    grd.Cell(1, 1).Text = "10" : grd.Cell(1, 2).Text = "0.5"
                                    ' 1,040 is typed with a group separator, and the model is
                                    ' expected to store 1040.
                                    grd.Cell(2, 1).Text = "1,040" : grd.Cell(2, 2).Text = "1"
                                    Find(Of Button)(frm, "OKButton").PerformClick()
                                End Sub)
        Assert.Equal("Flow", strHeader)
        ' The edited points land in relationship 1's own HypoCurve, in row order.
        Dim lstItems As XmlNodeList = Model.CriterionByIndex(1).HypoCurve.SelectNodes("item")
        Assert.Equal({"10", "1040"}, lstItems.Cast(Of XmlElement).Select(Function(e) e.GetAttribute("flowfreq")))
        Assert.Equal({"0.5", "1"}, lstItems.Cast(Of XmlElement).Select(Function(e) e.GetAttribute("value")))
    End Sub

    <Fact>
    Public Sub TheIndexDescriptionsEditedAreTheProjects()
        mMain.cbOptions(2).Checked = True
        ClickWithDialogs(mMain, Sub() Ctl(Of Button)("cmdIndex").PerformClick(),
                                Sub(frm)
                                    ' Grid row 2 is the second index: it becomes the second item's
                                    ' description and the tooltip of cbIndex(1), whose indexes
                                    ' start at 0.
                                    Find(Of FlexCell.Grid)(frm, "FlexGrid1").Cell(2, 1).Text = "Riffles"
                                    Find(Of Button)(frm, "OKButton").PerformClick()
                                End Sub)
        ' The descriptions belong to the project and there are five of them.
        Assert.Equal({"", "Riffles", "", "", ""}, Model.ConfTrackDesc.SelectNodes("item").Cast(Of XmlElement).Select(Function(e) e.GetAttribute("description")))
        Assert.Equal("Riffles", mMain.ToolTipMain.GetToolTip(mMain.cbIndex(1)))
    End Sub

    <Fact>
    Public Sub AnOutOfRangeFlowDurationOptionOrABadNumberIsRefused()
        Dim txtDuration As TextBox = Ctl(Of TextBox)("txtDuration")
        ' Only the digit is let through: for a and - the handler marks the key handled, which
        ' drops it.
        For Each chrKey As Char In "a-5"
            Dim e As New KeyPressEventArgs(chrKey)
            RaiseControlEvent(txtDuration, "OnKeyPress", e)
            Assert.Equal(chrKey <> "5"c, e.Handled)
        Next

        ' Option 6 makes the flow duration box count; each value is typed in and focus is then
        ' moved away.
        mMain.cbTimeSeriesSpec(6).Checked = True
        Dim txtOption As TextBox = Ctl(Of TextBox)("txtFlowDurationOption")
        Dim intMessages As Integer = 0
        For Each strValue As String In {"150", "0", "-50", "5.50"}
            txtOption.Text = strValue
            ' Moving the active control away raises validation; a refused value keeps the focus on
            ' txtOption.
            mMain.ActiveControl = txtOption
            Dim blnValid As Boolean
            ClickWithDialogs(mMain, Sub()
                                        mMain.ActiveControl = Ctl(Of TextBox)("txtCriterionDescription")
                                        blnValid = mMain.ActiveControl IsNot txtOption
                                    End Sub,
                                    Sub(frm)
                                        ' Each refusal shows one message, closed with its first
                                        ' button.
                                        intMessages += 1
                                        AllControls(frm).OfType(Of Button).First().PerformClick()
                                    End Sub)
            ' 150 and 0 are refused and -50 and 5.50 let through, so two messages are counted in
            ' all.
            Assert.Equal(strValue = "-50" OrElse strValue = "5.50", blnValid)
        Next
        Assert.Equal(2, intMessages)
        ' The last value accepted, 5.50, is shown again as 5.5.
        Assert.Equal("5.5", txtOption.Text)
    End Sub

    <Fact>
    Public Sub RelationshipsAreAddedRenamedReorderedAndDeleted()
        ' A name in use is refused and asked again.
        Dim intDialogs As Integer = 0
        ' Dialogs come in order: the name dialog given a, a message since A is taken, the name
        ' dialog again given C; three in all.
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditRelationshipAdd").PerformClick(),
                                Sub(frm)
                                    intDialogs += 1
                                    If TypeOf frm Is FrmAddNew Then
                                        TypeName(frm, If(intDialogs = 1, "a", "C"))
                                    Else
                                        AllControls(frm).OfType(Of Button).First().PerformClick()
                                    End If
                                End Sub)
        Assert.Equal(3, intDialogs)
        Assert.Equal({"A", "B", "C"}, Model.CriterionNames.Values.Cast(Of String))
        Assert.Equal("C", mMain.mobjEFM.CurrentCriterion.CriterionName)

        ' Rename acts on the relationship shown, C, which becomes D.
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditRelationshipRename").PerformClick(), Sub(frm) TypeName(frm, "D"))
        ' B takes its water year from A.
        Model.CriterionByIndex(2).TimeSeriesSpec.PriorCriterionNumber = 1
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditRelationshipReorder").PerformClick(),
                                Sub(frm)
                                    ' D at index 2 moves up twice, giving D, A, B, and B's prior
                                    ' number follows A from 1 to 2.
                                    Find(Of ListBox)(frm, "lstFiles").SelectedIndex = 2
                                    Find(Of Button)(frm, "cmdUp").PerformClick()
                                    Find(Of Button)(frm, "cmdUp").PerformClick()
                                    Find(Of Button)(frm, "cmdOK").PerformClick()
                                End Sub)
        Assert.Equal({"D", "A", "B"}, Model.CriterionNames.Values.Cast(Of String))
        Assert.Equal(2, Model.CriterionByIndex(3).TimeSeriesSpec.PriorCriterionNumber)

        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditRelationshipDelete").PerformClick(),
                                Sub(frm)
                                    ' Index 1 of the list is A.
                                    Find(Of ComboBox)(frm, "cboName").SelectedIndex = 1
                                    Find(Of Button)(frm, "cmdOK").PerformClick()
                                End Sub)
        Assert.Equal({"D", "B"}, Model.CriterionNames.Values.Cast(Of String))
        ' The prior relationship combo is rebuilt from the names left.
        Assert.Equal({"D", "B"}, Ctl(Of ComboBox)("cmbPriorCrit").Items.Cast(Of String))
        Assert.Equal("D", Ctl(Of ComboBox)("cmbCriterionSelector").Text)
    End Sub

    <Fact>
    Public Sub ClearAllAndSelectingGroupsSetTheRelationships()
        Ctl(Of TextBox)("txtCriterionDescription").Text = "Old"
        mMain.cbOptions(0).Checked = True
        ' Switching away and back stores the page in the model, which the description check relies
        ' on.
        Ctl(Of ComboBox)("cmbCriterionSelector").SelectedIndex = 1
        Ctl(Of ComboBox)("cmbCriterionSelector").SelectedIndex = 0
        Assert.Equal("Old", Model.CriterionByIndex(1).Description)
        ' Clear all asks first, and the first button confirms; the settings go and the name stays.
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditRelationshipClearAll").PerformClick(), Sub(frm) AllControls(frm).OfType(Of Button).First().PerformClick())
        Assert.Equal("", Model.CriterionByIndex(1).Description)
        Assert.False(Model.CriterionByIndex(1).Options(0))
        Assert.False(mMain.cbOptions(0).Checked)
        Assert.Equal("A", Model.CriterionByIndex(1).CriterionName)

        ' Deselect all makes every relationship inactive, and the page shows A unchecked.
        MenuItem("mnuEditRelationshipDeselectAll").PerformClick()
        Assert.False(Ctl(Of CheckBox)("chkActive").Checked)
        Dim objGroup As New Group With {.Name = "Second"}
        objGroup.AddMember(BaseEnums.GroupKind.Relationships, Model.CriterionByIndex(2).ID)
        Model.RelationshipGroups.Add("g", objGroup)
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditRelationshipSelectGroup").PerformClick(),
                                Sub(frm)
                                    ' The dialog adds all groups; the only group holds B, so B
                                    ' alone ends up active.
                                    Find(Of Button)(frm, "cmdAddAll").PerformClick()
                                    Find(Of Button)(frm, "cmdOK").PerformClick()
                                End Sub)
        Assert.Equal({False, True}, {Model.CriterionByIndex(1).Active, Model.CriterionByIndex(2).Active})
    End Sub

    <Fact>
    Public Sub CombosKeepTheirLayersAndActions()
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditComboAdd").PerformClick(), Sub(frm) TypeName(frm, "Both"))
        ' Adding a combo switches to the combos tab.
        Assert.Same(Ctl(Of TabPage)("_SSTab1_TabPage3"), Ctl(Of TabControl)("SSTab1").SelectedTab)
        mMain.cboPrimaryLayer(0).SelectedItem = "A"
        ' Two connected layers: B with OR first, then A with its action left as it was.
        MenuItem("mnuEditComboConnectedLayerAdd").PerformClick()
        MenuItem("mnuEditComboConnectedLayerAdd").PerformClick()
        mMain.cboConnectedLayer(0).SelectedItem = "B"
        mMain.cboAction(0).SelectedItem = "OR"
        mMain.cboConnectedLayer(1).SelectedItem = "A"
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditComboAdd").PerformClick(), Sub(frm) TypeName(frm, "Other"))
        ' A newly added combo shows no connected layers.
        Assert.False(mMain.cboConnectedLayer(0).Visible)

        mMain.cboCombo.SelectedIndex = 0
        Assert.Equal({"A", "B", "OR"}, {mMain.cboPrimaryLayer(0).Text, mMain.cboConnectedLayer(0).Text, mMain.cboAction(0).Text})
        ' Deleting connected layer 0 removes B, so the one left is A, whose untouched action reads
        ' AND.
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditComboConnectedLayerDelete").PerformClick(),
                                Sub(frm)
                                    Find(Of ComboBox)(frm, "cboName").SelectedIndex = 0
                                    Find(Of Button)(frm, "cmdOK").PerformClick()
                                End Sub)
        ' Index 1 of the combo list is Other, so Both alone is kept.
        ClickWithDialogs(mMain, Sub() MenuItem("mnuEditComboDelete").PerformClick(),
                                Sub(frm)
                                    Find(Of ComboBox)(frm, "cboName").SelectedIndex = 1
                                    Find(Of Button)(frm, "cmdOK").PerformClick()
                                End Sub)
        Dim objCombo As ProjComboRel = CType(Model.ComboRelationships("Both"), ProjComboRel)
        Assert.Equal(1, Model.ComboRelationships.Count)
        Assert.Equal({"A", "A", "AND"}, {objCombo.PrimaryLayer, objCombo.ConnectedLayers.Single().Layer, objCombo.ConnectedLayers.Single().Action})
    End Sub

    <Fact>
    Public Sub PairingsChosenForAnHDF5RegimeGoIntoTheRelationship()
        ' Regime 1 is marked as an HDF5 import in memory only; option 3 and paired datasets are
        ' turned on before the tables are opened.
        Model.QZData(1).IsHDF5Import = True
        mMain.cbOptions(3).Checked = True
        Ctl(Of CheckBox)("chkApplyPairedDataset").Checked = True
        Dim intRows As Integer, strPairs As String = ""
        ClickWithDialogs(mMain, Sub() Ctl(Of Button)("cmdPairedDatasetTables").PerformClick(),
                                Sub(frm)
                                    If TypeOf frm Is FrmMultivariateAnalysisSettings Then
                                        ' Posted for the same reason as in the import test; the
                                        ' pairing choice opens the other dialog, which reaches the
                                        ' Else branch.
                                        frm.BeginInvoke(Sub()
                                                            Dim grd As FlexCell.Grid = Find(Of FlexCell.Grid)(frm, "fgTags")
                                                            intRows = grd.Rows
                                                            ' Focus on cell (1, 1) followed by a click picks row
                                                            ' 1 for the pairing.
                                                            grd.Cell(1, 1).SetFocus()
                                                            RaiseControlEvent(grd, "OnClick", EventArgs.Empty)
                                                            Find(Of ComboBox)(frm, "cboNumericalMethods").SelectedIndex = 2
                                                            Find(Of Button)(frm, "cmdSelectPairing").PerformClick()
                                                            strPairs = grd.Cell(1, 2).Text
                                                            Find(Of Button)(frm, "cmdOK").PerformClick()
                                                        End Sub)
                                    Else
                                        ' The second entry of this list is the one expected to
                                        ' give the pairing Alt-B.
                                        Find(Of ListBox)(frm, "lstTags").SelectedIndex = 1
                                        Find(Of Button)(frm, "cmdAdd").PerformClick()
                                        Find(Of Button)(frm, "cmdOK").PerformClick()
                                    End If
                                End Sub)
        ' The grid is expected to have two rows, row 1 reading Alt-B after the choice.
        Assert.Equal(2, intRows)
        Assert.Equal("Alt-B", strPairs)
        Dim objAnalysis As MultivariateAnalysis = MultivariateAnalysis.FromXml(Model.CriterionByIndex(1).EcoValueSummation)
        Assert.Equal(2, objAnalysis.NumricalMethod)
        ' Pairings are keyed by IDs: regime 1 is paired with regime 2 through relationship 2's ID,
        ' and the numerical method combo's index 2 is saved as is.
        Assert.Equal(Model.CriterionByIndex(2).ID, objAnalysis.Pairings.FlowRegimes(Model.TimeSeriesID(1))(Model.TimeSeriesID(2)))
    End Sub
End Class
