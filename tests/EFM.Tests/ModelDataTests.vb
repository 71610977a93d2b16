Imports EFMEngine
Imports EFMEngine.BaseEnums

Public Class ModelDataTests
    Implements IDisposable

    ''' <summary>
    ''' Every test gets its own folder, removed with everything in it by Dispose.
    ''' </summary>
    Private ReadOnly mFolder As String = NewTempFolder("ModelDataTests")

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mFolder, True)
    End Sub

    ' A project with two flow regimes, two relationships set on every part of the relationship
    ' page, a group, a tag, a combo, a custom style sheet and a custom language.
    Private Function BuildProject() As ModelData
        ' The working folder lies inside the test folder, and the read project is expected to give
        ' back the same full path.
        Dim l_Model As New ModelData With {.Title = "Green River", .Author = "A. Writer", .Description = "Two regimes",
            .Location = "Utah", .WorkingFolder = Path.Combine(mFolder, "out"), .UseSI = True, .CheckMissing = False,
            .PlottingPositionMethodFF = 4, .PlottingPositionMethodFD = 2, .ArraysFormat = QZData.enuArraysFormat.eXMLAndETabDat}
        ' Missing-data identifiers are keyed by their text; the test looks -999 up by key after
        ' reading.
        l_Model.MissingDataIdentifiers.Add("-999", "-999")
        ' ConfTrackDesc already holds a first element here, and the description is set on it.
        CType(l_Model.ConfTrackDesc.FirstChild, XmlElement).SetAttribute("description", "Fish")

        l_Model.AddTimeSeriesRecord("Natural")
        l_Model.AddTimeSeriesRecord("Regulated")
        ' The record file lies under the project's folder, so it is stored as a ./data/in.dss path
        ' and expanded again on reading.
        l_Model.set_TimeSeriesRecordFile(1, Path.Combine(mFolder, "data", "in.dss"))
        ' Flow and stage forms of the path parts are given side by side; the stage C part,
        ' FLOW-STAGE, is checked after reading through the CpartStage attribute.
        l_Model.QZData(1).SetDSSInfo("RIVER", "RIVER", "GAGE", "GAGE", "FLOW", "FLOW-STAGE", "OBS", "OBS", "", "", #10/1/1950#, #9/30/1990#, "1")
        l_Model.ReferenceTimeSeriesRecord = 1
        With l_Model.QZData(2)
            ' A path outside the project's folder is kept as written.
            .TimeSeriesRecordFile = "/elsewhere/run.hdf"
            .Active = False
            .IsHDF5Import = True
            ' Record 2 is inactive and marked as an HDF5 import; only the time table name is set
            ' on its import object.
            .HDF5ImportObj = New HDF5Import With {.InputDateAndTimeHDFTableName = "/Results/Times"}
        End With

        l_Model.AddCriterion("Low flow")
        l_Model.AddCriterion("Peaks")
        With l_Model.CriterionByIndex(1)
            .Description = "Summer low flow"
            .SeasonalLimitWanted = True : .SeasonStart = "08/15" : .SeasonEnd = "10/15"
            .StatisticalQueryWanted(Criterion.QueryOptions.AsInteger) = True
            ' DurationUserDef(1) takes a value with four decimals, which the test expects back
            ' unchanged.
            .DurationDays = 21 : .DurationType = 2 : .DurationCompute = 3 : .DurationSelect = 1 : .DurationUserDef(1) = 12.3456
            .StatisticalQueryWanted(Criterion.QueryOptions.Detailed) = True
            .RateOfChangeDays = 3 : .RateOfChangeValue = 0.08 : .RateOfChangeParam = 1 : .RateOfChangeCalcType = 2
            ' Wanted indexes 0, 1 and 6 are set on this relationship; the test expects it to read
            ' back with the analysis code FD.
            .TimeSeriesSpec.Wanted(0) = True : .TimeSeriesSpec.ExceedancePct = 50 : .TimeSeriesSpec.AnalysisType = 1
            .TimeSeriesSpec.Wanted(1) = True : .TimeSeriesSpec.WaterYearStart = 1932 : .TimeSeriesSpec.WaterYearEnd = 1954
            .TimeSeriesSpec.Wanted(6) = True : .TimeSeriesSpec.FlowDurationOption = 99.5
            .Options(Criterion.Processing.Arrays) = True : .Options(Criterion.Processing.EcoValue) = True
            .Options(Criterion.Processing.Confidence) = True : .Options(Criterion.Processing.Summations) = True
            .EcoHealthOption = Criterion.enuEcoHealthDelta.eDeltaDifference : .ConfidenceLevel = 4 : .IndexesSelected = "A C"
            .SummationMethod = 2 : .ApplyPairedDataset = True : .OutputTotalsForWholeFlowRegime = True : .ReportParts = True
            ' One curve point is added as an item element created by the curve's own document; its
            ' value 0.5 is checked after reading.
            Dim l_Item As XmlElement = CType(.HypoCurve.AppendChild(.HypoCurve.OwnerDocument.CreateElement("item")), XmlElement)
            l_Item.SetAttribute("flowfreq", "100") : l_Item.SetAttribute("value", "0.5")
            .EcoValueSummation.SetAttribute("method", "1")
            ' The tag Depth, ID 1, is also added to the project below, so the relationship's tag
            ' has a project tag of the same name and ID.
            .GeoQueryTags.Add(New GeoQueryTag With {.ID = 1, .Name = "Depth"})
        End With
        With l_Model.CriterionByIndex(2)
            .Active = False
            .TimeSeriesSpec.Wanted(3) = True : .TimeSeriesSpec.PriorCriterionNumber = 1
            .TimeSeriesSpec.Wanted(4) = True : .TimeSeriesSpec.LookupParam = 1 : .TimeSeriesSpec.LookupType = 2
            .TimeSeriesSpec.LookupRangeMin = 1.5 : .TimeSeriesSpec.LookupRangeMax = 4.25 : .TimeSeriesSpec.HandleOutOfRange0Or100 = True
            .TimeSeriesSpec.Wanted(5) = True : .TimeSeriesSpec.PeaksLower = 100 : .TimeSeriesSpec.PeaksUpper = 2000
        End With

        Dim l_Group As New Group With {.Name = "Managed"}
        ' Groups hold IDs, not indexes: record 2's ID is stored, and after reading the member
        ' resolves to the name Regulated.
        l_Group.AddMember(GroupKind.FlowRegimes, l_Model.TimeSeriesID(2))
        ' Groups and tags are keyed by a fresh Guid; the test finds them again by position and by
        ' name, never by this key.
        l_Model.FlowRegimeGroups.Add(Guid.NewGuid.ToString, l_Group)
        l_Model.ProjectTags.Add(Guid.NewGuid.ToString, New ProjectTag With {.ID = 1, .Name = "Depth"})
        ' After reading, the next project tag ID is expected to be 2, the one given here.
        l_Model.UpdateNextProjectTagID(2)
        ' AddComboRelationship returns the new combo, whose primary layer names the relationship
        ' Low flow.
        l_Model.AddComboRelationship("Both").PrimaryLayer = "Low flow"
        l_Model.MenuCustom.Menus("ResultsToolStripMenuItem").Items.Add("Mine", New MenuItem With {.Name = "Mine", .Text = "Mine", .Value = "/sheets/mine.xsl", .Type = MenuItem.EFMMenuType.Global})
        ' Custom languages are keyed in capitals, as the lookup of DEUTSCH after reading shows.
        l_Model.LanguagesCustom.Languages.Add("DEUTSCH", New clsLanguage With {.Name = "Deutsch", .LanguageCulture = "de-DE"})
        Return l_Model
    End Function

    <Fact>
    Public Sub ProjectSurvivesWriteAndRead()
        Dim l_File As String = Path.Combine(mFolder, "green.efm")
        BuildProject().WriteTo(l_File)
        Dim l_Read As New ModelData
        l_Read.ReadFrom(l_File)
        Dim l_Again As String = Path.Combine(mFolder, "again.efm")
        ' Comparing two writes covers what the writer emits; a setting WriteTo never writes would
        ' pass that comparison unnoticed, hence the checks by name that follow.
        l_Read.WriteTo(l_Again)

        ' Whatever the first file held was read back unchanged.
        Assert.Equal(File.ReadAllText(l_File), File.ReadAllText(l_Again))
        ' Paths inside the project folder are stored relative and read back in full.
        Assert.Contains("." & Path.DirectorySeparatorChar & Path.Combine("data", "in.dss"), File.ReadAllText(l_File))
        ' The relative path in the file comes back in full, joined to the folder of the project
        ' file.
        Assert.Equal(Path.Combine(mFolder, "data", "in.dss"), l_Read.TimeSeriesRecordFile(1))
        Assert.Equal(Path.Combine(mFolder, "out"), l_Read.WorkingFolder)
        Assert.Equal("/elsewhere/run.hdf", l_Read.TimeSeriesRecordFile(2))

        Assert.Equal("Utah", l_Read.Location)
        Assert.True(l_Read.UseSI)
        Assert.False(l_Read.CheckMissing)
        Assert.Equal(4, l_Read.PlottingPositionMethodFF)
        Assert.Equal(QZData.enuArraysFormat.eXMLAndETabDat, l_Read.ArraysFormat)
        Assert.True(l_Read.MissingDataIdentifiers.Contains("-999"))
        Assert.Equal("Fish", CType(l_Read.ConfTrackDesc.FirstChild, XmlElement).GetAttribute("description"))
        Assert.Equal(1, l_Read.ReferenceTimeSeriesRecord)
        Assert.Equal("FLOW-STAGE", l_Read.QZData(1).DSSInfo.GetAttribute("CpartStage"))
        Assert.False(l_Read.TimeSeriesRecordActive(2))
        Assert.Equal("/Results/Times", l_Read.QZData(2).HDF5ImportObj.InputDateAndTimeHDFTableName)

        ' The lookup by name ignores case: low flow finds Low flow.
        Dim l_Low As Criterion = l_Read.Criterion("low flow")
        Assert.Equal("10/15", l_Low.SeasonEnd)
        Assert.Equal(12.3456, l_Low.DurationUserDef(1))
        Assert.Equal(0.08, l_Low.RateOfChangeValue)
        Assert.Equal("FD", l_Low.AnalysisCode)
        Assert.True(l_Low.Options(Criterion.Processing.Summations))
        Assert.Equal(Criterion.enuEcoHealthDelta.eDeltaDifference, l_Low.EcoHealthOption)
        Assert.Equal("0.5", CType(l_Low.HypoCurve.FirstChild, XmlElement).GetAttribute("value"))
        Assert.Equal("Depth", l_Low.GeoQueryTags.FormTagsString)
        With l_Read.CriterionByIndex(2).TimeSeriesSpec
            ' With Wanted 3, 4 and 5 set, relationship 2 is expected to read back as an
            ' eTsSpecPrior spec with mblnLookup on.
            Assert.Equal(TimeSeriesSpec.enuTsSpecType.eTsSpecPrior, .SpecType)
            Assert.True(.mblnLookup)
            Assert.Equal(4.25, .LookupRangeMax)
        End With

        ' The group keyed by a Guid is read back by position 0.
        Dim l_Group As Group = CType(l_Read.FlowRegimeGroups(0), Group)
        Assert.Equal("Regulated", l_Read.GetTSName(CType(l_Group.GroupMembers(GroupKind.FlowRegimes)(0), GroupMember).MemberID))
        ' The tag ID is found by name regardless of case: DEPTH finds Depth.
        Assert.Equal(1, l_Read.FindProjectTagID("DEPTH"))
        Assert.Equal(2, l_Read.GetNextProjectTagID)
        Assert.Equal("Low flow", CType(l_Read.ComboRelationships("Both"), ProjComboRel).PrimaryLayer)
        Assert.Equal("/sheets/mine.xsl", l_Read.MenuCustom.Menus("ResultsToolStripMenuItem").Items("Mine").Value)
        Assert.Equal("de-DE", l_Read.LanguagesCustom.Languages("DEUTSCH").LanguageCulture)
    End Sub

    <Fact>
    Public Sub EditsKeepIdsNamesAndGroupsConsistent()
        Dim l_Model As New ModelData
        ' Each pass adds one record and one relationship, so A, B, C get IDs 1 to 3 and RA, RB, RC
        ' do too.
        For Each l_Name As String In {"A", "B", "C"}
            l_Model.AddTimeSeriesRecord(l_Name)
            l_Model.AddCriterion("R" & l_Name)
        Next
        Dim l_Regimes As New Group With {.Name = "g"}
        ' The regime group holds B and C, the relationship group RB alone.
        l_Regimes.AddMember(GroupKind.FlowRegimes, l_Model.GetTSID("B"))
        l_Regimes.AddMember(GroupKind.FlowRegimes, l_Model.GetTSID("C"))
        l_Model.FlowRegimeGroups.Add("g", l_Regimes)
        Dim l_Relationships As New Group With {.Name = "r"}
        l_Relationships.AddMember(GroupKind.Relationships, l_Model.GetCriterionID("RB"))
        l_Model.RelationshipGroups.Add("r", l_Relationships)
        ' RC takes its water year from relationship 2, RB; the number is a position in the list,
        ' as the moves below show.
        l_Model.CriterionByIndex(3).TimeSeriesSpec.PriorCriterionNumber = 2
        ' RA pairs regime A with B through RC and C through RB, and C with A through RC.
        Dim l_Summation As XmlElement = l_Model.Criterion("RA").EcoValueSummation
        l_Summation.InnerXml = "<FlowRegime id='1'><Pairing flowregime='2' relationship='3'/><Pairing flowregime='3' relationship='2'/></FlowRegime>" &
            "<FlowRegime id='2'><Pairing flowregime='1' relationship='3'/></FlowRegime><FlowRegime id='3'><Pairing flowregime='1' relationship='3'/></FlowRegime>"
        ' Each pairing is written as regime:paired regime-relationship using IDs, so 1:3-2 pairs
        ' regime 1 with regime 3 through relationship 2.
        Dim l_Pairings = Function() MultivariateAnalysis.FromXml(l_Summation).Pairings.FlowRegimes.SelectMany(Function(r) r.Value.Select(Function(p) $"{r.Key}:{p.Key}-{p.Value}"))

        ' Removing B, ID 2, drops it from the group and drops every pairing that names regime 2,
        ' leaving 1:3-2 and 3:1-3.
        l_Model.RemoveTimeSeriesRecord(2)
        Assert.Equal({3}, l_Regimes.GroupMembers(GroupKind.FlowRegimes).Values.Cast(Of GroupMember).Select(Function(m) m.MemberID))
        Assert.Equal({"1:3-2", "3:1-3"}, l_Pairings())
        ' IDs are not reused: after 1 to 3 and a removal, D gets 4.
        Assert.Equal(4, l_Model.TimeSeriesID(l_Model.AddTimeSeriesRecord("D")))
        ' The record at index 2 is now C; the name a is refused because it matches A when case is
        ' ignored.
        Assert.Throws(Of ArgumentException)(Sub() l_Model.RenameTimeSeriesRecord(2, "a"))
        l_Model.RenameTimeSeriesRecord(2, "C2")
        ' The list A, C2, D becomes D, A, C2 when the record at index 3 moves to index 1; IDs stay
        ' with their records, so ID 3 still names C2.
        l_Model.MoveTimeSeriesRecord(3, 1)
        Assert.Equal({"D", "A", "C2"}, l_Model.TimeSeriesRecords.Select(Function(q) q.TSIdentifier))
        Assert.Equal("C2", l_Model.GetTSName(3))

        ' The relationship taking its water year from RB follows RB as it moves, and loses it when
        ' RB goes.
        l_Model.MoveCriterion(2, 1)
        ' After the move the list is RB, RA, RC, and RC's prior number follows RB from 2 to 1.
        Assert.Equal(1, l_Model.CriterionByIndex(3).TimeSeriesSpec.PriorCriterionNumber)
        ' Removing RB, ID 2, also empties the relationship group and drops pairings through
        ' relationship 2, so only 3:1-3 is left.
        l_Model.RemoveCriterion(1)
        Assert.Equal(0, l_Model.CriterionByIndex(2).TimeSeriesSpec.PriorCriterionNumber)
        Assert.Equal(0, l_Relationships.GroupMembers(GroupKind.Relationships).Count)
        Assert.Equal({"3:1-3"}, l_Pairings())
        ' RA is copied with the next ID, 4, though ID 2 is free, and the copy goes to the end of
        ' the list.
        Assert.Equal(4, l_Model.CriterionByIndex(l_Model.DuplicateCriterion(1, "RA copy")).ID)
        Assert.Equal({"RA", "RC", "RA copy"}, l_Model.CriterionNames.Values.Cast(Of String))
    End Sub

    <Fact>
    Public Sub FileThatIsNotAProjectIsRefusedAndTheModelStays()
        Dim l_Model As New ModelData With {.Title = "Kept"}
        l_Model.AddTimeSeriesRecord("Natural")
        Dim l_File As String = Path.Combine(mFolder, "page.efm")
        File.WriteAllText(l_File, "<html><body>not a project</body></html>")

        ' Reading a file that is not a project throws InvalidDataException, and the model keeps
        ' the title and record it had.
        Assert.Throws(Of InvalidDataException)(Sub() l_Model.ReadFrom(l_File))
        Assert.Equal("Kept", l_Model.Title)
        Assert.Equal("Natural", l_Model.TimeSeriesIdentifier(1))
    End Sub
End Class
