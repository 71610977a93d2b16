Imports System.Globalization
Imports System.Threading
Imports EFMEngine

''' <summary>
''' Runs the EFMEngine compute end to end on small, hand-worked data and checks the numbers it
''' writes. A test calls WriteInput to put daily flow, stage and rating records into a DSS file,
''' then BuildProject to declare two flow regimes and six relationships over them. Relationship,
''' LookupWithCurve and SetCurve add more relationships to that project. ComputeProject or Output
''' runs the project, and Attr reads single attributes from the output XML so they can be compared
''' with values derived in the comments. All files live under a folder made for the test instance,
''' which Dispose deletes; WriteInput must run before BuildProject whenever the compute needs real
''' data.
''' </summary>
Public Class ComputeTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder, and so its own
    ''' input.dss and its own "out" working folder.
    ''' </summary>
    Private ReadOnly mFolder As String = NewTempFolder("ComputeTests")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletes the folder recursively, taking the DSS input, the output and Arrays folders and
        ' any style sheet a test wrote.
        Directory.Delete(mFolder, True)
    End Sub

    ' The reference regime "Base" flows 20 every day but 1-5 March and, in water years 2002 and
    ' 2003, 30 December - 2 January; its stage is flow / 10. "Alt" flows twice as much and takes
    ' its stage from a rating curve, also flow / 10.
    Private Shared ReadOnly March As New Dictionary(Of Integer, Single()) From {{2001, {5, 7, 9, 8, 6}}, {2002, {10, 12, 11, 15, 13}}, {2003, {3, 4, 6, 5, 2}}}
    Private Shared ReadOnly YearEnd As New Dictionary(Of Integer, Single()) From {{2002, {4, 6, 8, 10}}, {2003, {2, 2, 2, 2}}}

    ''' <summary>
    ''' Gives the flow of day d. March 1-5 is read first, from March, which has entries only for
    ''' 2001-2003, the Marches that fall between 1 Oct 2000 and 30 Sep 2003.
    ''' </summary>
    Private Shared Function BaseFlow(ByVal d As Date) As Single
        If d.Month = 3 AndAlso d.Day <= 5 Then Return March(d.Year)(d.Day - 1)
        ' October to December belong to the next water year. For example, 31 Dec 2001 falls in
        ' water year 2002.
        Dim wy As Integer = If(d.Month >= 10, d.Year + 1, d.Year)
        ' Counts days from 30 December of the year before the water year. For 31 Dec 2001 that
        ' gives i = 1, so the flow is YearEnd(2002)(1) = 6; for 3 Jan 2002, i = 4 and the flow
        ' falls back to 20.
        Dim i As Integer = (d - New Date(wy - 1, 12, 30)).Days
        If YearEnd.ContainsKey(wy) AndAlso i >= 0 AndAlso i < 4 Then Return YearEnd(wy)(i)
        Return 20
    End Function

    ''' <summary>
    ''' Writes three daily series and one rating curve into input.dss and returns the file's path.
    ''' </summary>
    Private Function WriteInput() As String
        Dim l_File As String = Path.Combine(mFolder, "input.dss")
        ' 1 Oct 2000 to 30 Sep 2003 is 1094 days apart; the +1 counts both ends, giving 1095
        ' values, one per day.
        Dim l_Days As Integer = (#9/30/2003# - #10/1/2000#).Days + 1
        Dim l_Base() As Single = Enumerable.Range(0, l_Days).Select(Function(i) BaseFlow(#10/1/2000#.AddDays(i))).ToArray
        Dim l_Status As Integer
        Using l_Dss As New HecDssFile
            l_Dss.ZOPEN(l_File)
            l_Dss.ZSRTS("/BASIN/SITE/FLOW//1DAY/BASE/", #10/1/2000#, l_Base, "CFS", "PER-AVG", 0, l_Status)
            l_Dss.ZSRTS("/BASIN/SITE/STAGE//1DAY/BASE/", #10/1/2000#, l_Base.Select(Function(v) v / 10.0F).ToArray, "FT", "INST-VAL", 0, l_Status)
            l_Dss.ZSRTS("/BASIN/SITE/FLOW//1DAY/ALT/", #10/1/2000#, l_Base.Select(Function(v) v * 2).ToArray, "CFS", "PER-AVG", 0, l_Status)
            ' One paired-data curve with two ordinates: flows 0 and 100 against stages 0 and 10,
            ' so a straight line of stage = flow / 10.
            l_Dss.ZSPD("/BASIN/SITE/FLOW-STAGE///ALT/", 2, 1, 1, "CFS", "UNT", "FT", "UNT", New Single() {0, 100, 0, 10}, {"RATING"}, 0, l_Status)
        End Using
        Return l_File
    End Function

    ''' <summary>
    ''' Record 1 is Alt and record 2 is Base. Alt's second C part names the FLOW-STAGE curve, and
    ''' Base's names the STAGE series, so both regimes get stage from a source that divides flow by
    ''' 10.
    ''' </summary>
    Private Function BuildProject(ByVal inputFile As String) As ModelData
        Dim l_Model As New ModelData With {.WorkingFolder = Path.Combine(mFolder, "out"), .ArraysFormat = QZData.enuArraysFormat.eXMLAndETabDat}
        l_Model.AddTimeSeriesRecord("Alt")
        l_Model.AddTimeSeriesRecord("Base")
        l_Model.set_TimeSeriesRecordFile(1, inputFile)
        l_Model.set_TimeSeriesRecordFile(2, inputFile)
        l_Model.QZData(1).SetDSSInfo("BASIN", "BASIN", "SITE", "SITE", "FLOW", "FLOW-STAGE", "ALT", "ALT", "", "", #10/1/2000#, #9/30/2003#, "1")
        l_Model.QZData(2).SetDSSInfo("BASIN", "BASIN", "SITE", "SITE", "FLOW", "STAGE", "BASE", "BASE", "", "1DAY", #10/1/2000#, #9/30/2003#, "0")
        ' Base is the reference, so Alt's deltas and confidence items are measured against it.
        l_Model.ReferenceTimeSeriesRecord = 2

        ' Each relationship looks at 1-5 March and uses one statistic.
        With Relationship(l_Model, "FQ").TimeSeriesSpec
            .Wanted(0) = True : .ExceedancePct = 50 : .AnalysisType = 0
        End With
        With Relationship(l_Model, "FD").TimeSeriesSpec
            .Wanted(0) = True : .ExceedancePct = 25 : .AnalysisType = 1
        End With
        With Relationship(l_Model, "Duration")
            .StatisticalQueryWanted(Criterion.QueryOptions.AsInteger) = True
            .DurationDays = 3 : .DurationType = 1 : .DurationCompute = -1 : .DurationSelect = 2
        End With
        With Relationship(l_Model, "Rate")
            .StatisticalQueryWanted(Criterion.QueryOptions.Detailed) = True
            .RateOfChangeDays = 1 : .RateOfChangeValue = 2 : .RateOfChangeParam = 1 : .RateOfChangeCalcType = 1
        End With
        With Relationship(l_Model, "Lookup").TimeSeriesSpec
            .Wanted(4) = True : .LookupParam = 0 : .LookupType = 0 : .LookupValue = 8 : .AnalysisType = 0
        End With
        ' Over the year end, in water years 2002 and 2003, with hypothesis and confidence tracking.
        With Relationship(l_Model, "Eco")
            .SeasonStart = "12/30" : .SeasonEnd = "01/02"
            .TimeSeriesSpec.Wanted(1) = True : .TimeSeriesSpec.WaterYearStart = 2002 : .TimeSeriesSpec.WaterYearEnd = 2003
            .Options(Criterion.Processing.Arrays) = True
            .Options(Criterion.Processing.Confidence) = True
            .ConfidenceLevel = 4 : .IndexesSelected = "A"
            .EcoHealthOption = Criterion.enuEcoHealthDelta.eDeltaPositive
        End With
        ' With x = 20, the curve maps a season mean Q to Q / 20.
        SetCurve(l_Model.Criterion("Eco"), 20)
        Return l_Model
    End Function

    ' Eco values tracked on the curve (0, 0) - (x, 1).
    Private Shared Sub SetCurve(ByVal crit As Criterion, ByVal x As Integer)
        ' Each call appends two item elements to HypoCurve, so a criterion passed twice would end
        ' up with four points.
        crit.Options(Criterion.Processing.EcoValue) = True
        For Each l_Point As Integer() In {New Integer() {0, 0}, New Integer() {x, 1}}
            Dim l_Item As XmlElement = crit.HypoCurve.OwnerDocument.CreateElement("item")
            l_Item.SetAttribute("flowfreq", CStr(l_Point(0)))
            l_Item.SetAttribute("value", CStr(l_Point(1)))
            crit.HypoCurve.AppendChild(l_Item)
        Next
    End Sub

    ' A lookup of flow 8, as Lookup, with the curve (0, 0) - (100 %, 1).
    Private Shared Function LookupWithCurve(ByVal model As ModelData, ByVal name As String) As Criterion
        ' With x = 100, the curve turns an exceedance read in percent back into the same fraction,
        ' so each dataset's eco value equals its Freq.
        Dim l_Crit As Criterion = Relationship(model, name)
        With l_Crit.TimeSeriesSpec
            .Wanted(4) = True : .LookupParam = 0 : .LookupType = 0 : .LookupValue = 8 : .AnalysisType = 0
        End With
        SetCurve(l_Crit, 100)
        Return l_Crit
    End Function

    Private Shared Function Relationship(ByVal model As ModelData, ByVal name As String) As Criterion
        model.AddCriterion(name)
        ' The criterion is taken by CriterionCount, the index AddCriterion gives a criterion it
        ' appends at the end. The March 1-5 season set here can be overridden by the caller, as
        ' Eco does.
        Dim l_Crit As Criterion = model.CriterionByIndex(model.CriterionCount)
        l_Crit.SeasonalLimitWanted = True
        l_Crit.SeasonStart = "03/01"
        l_Crit.SeasonEnd = "03/05"
        Return l_Crit
    End Function

    ' Runs the compute of the project; yoImDone tells whether it said YoImDone.
    Private Shared Function ComputeProject(ByVal model As ModelData, ByRef yoImDone As Boolean) As EFMCompute
        ' Performance logging is turned on so that PerformanceLogFileName can be checked for a
        ' file.
        Dim l_Compute As New EFMCompute With {.WriteInputToDSS = False, .MaxQZJobSize = 1, .EnablePerformanceLogging = True, .WriteRatingCurvesToDSS = False, .WriteRatingsToArraysHDF = False,
            .BackgroundImageFileName = "", .OutputDSSFile = "", .ProjectName = "Test", .ModelData = model}
        Dim l_Done As Boolean = False
        ' The lambda captures l_Done, so the ByRef result is True only if YoImDone was raised
        ' while RunCompute ran.
        AddHandler l_Compute.YoImDone, Sub() l_Done = True
        RunCompute(l_Compute)
        yoImDone = l_Done
        Return l_Compute
    End Function

    Private Shared Function Output(ByVal model As ModelData) As XmlDocument
        Dim l_Done As Boolean
        Dim l_Doc As New XmlDocument
        ' The YoImDone flag is not examined here; callers only read the output file that the run
        ' wrote.
        l_Doc.Load(ComputeProject(model, l_Done).LastOutputXMLFilename)
        Return l_Doc
    End Function

    ''' <summary>
    ''' Fails with the XPath as its message when the node is absent. The invariant culture parses
    ''' "0.5" the same way under any thread culture.
    ''' </summary>
    Private Shared Function Attr(ByVal doc As XmlDocument, ByVal xpath As String) As Double
        Dim l_Node As XmlNode = doc.SelectSingleNode(xpath)
        Assert.True(l_Node IsNot Nothing, xpath)
        Return Double.Parse(l_Node.Value, CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub ComputeWritesTheStatisticsOfEachRelationship()
        Dim l_Done As Boolean
        Dim l_Compute As EFMCompute = ComputeProject(BuildProject(WriteInput()), l_Done)
        Assert.Equal("", l_Compute.ErrorMessage)
        Assert.True(l_Done AndAlso l_Compute.AllOK)
        Assert.True(File.Exists(l_Compute.LastSummaryDataXMLFilename))
        Assert.True(File.Exists(l_Compute.PerformanceLogFileName))
        Dim l_Doc As New XmlDocument
        l_Doc.Load(l_Compute.LastOutputXMLFilename)

        ' expected(relationship) = {Q, Z, Freq, WY} of Base, then Q, Z, Freq of Alt.
        ' FQ: season means 7, 12.2, 4; Weibull 50 % of 3 years is rank 2, 7 (WY 2001).
        ' FD: the 15 days; Weibull m/16 = 25 % is rank 4, 11.
        ' Duration: 3-day means, highest a year 8, 13, 5; the maximum 13 (WY 2002).
        ' Rate: falls over a day, means a year 2.8, 1.4, 3.6, mean 2.6; 6 of 15 falls reach 2 (Alt 9 of 15).
        ' Lookup: 8 between 12.2 (p 1/4) and 7 (p 2/4): 0.25 + 0.25 * 4.2 / 5.2; Alt's lowest year is 8 (p 3/4).
        ' Eco: 30 December - 2 January means 7 and 2, mean 4.5.
        Dim l_Expected As New Dictionary(Of String, Double()) From {
            {"FQrelationship[@name='FQ']", {7, 0.7, 0.5, 2001, 14, 1.4, 0.5}},
            {"FDrelationship[@name='FD']", {11, 1.1, 0.25, 0, 22, 2.2, 0.25}},
            {"TSrelationship[@name='Duration']", {13, 1.3, -901, 2002, 26, 2.6, -901}},
            {"TSrelationship[@name='Rate']", {2.6, 0.26, 0.4, 0, 5.2, 0.52, 0.6}},
            {"TSrelationship[@name='Lookup']", {8, 0.8, 0.25 + 0.25 * 4.2 / 5.2, 0, 8, 0.8, 0.75}},
            {"TSrelationship[@name='Eco']", {4.5, 0.45, -901, 0, 9, 0.9, -901}}}
        ' Z is always Q / 10 and Alt's Q is twice Base's. For example, FQ has Base Q 7 and Z 0.7,
        ' and Alt Q 14 and Z 1.4. Freq differs between the regimes only for Rate and Lookup. WY is
        ' compared exactly, and the other values to 4 decimals.
        For Each l_Rel As KeyValuePair(Of String, Double()) In l_Expected
            Dim l_Base As String = $"/output/finalresults/{l_Rel.Key}/dataset[@name='Base']"
            Dim l_Alt As String = $"/output/finalresults/{l_Rel.Key}/dataset[@name='Alt']"
            Assert.Equal("true", l_Doc.SelectSingleNode(l_Alt & "/@ok").Value)
            Assert.Equal(l_Rel.Value(0), Attr(l_Doc, l_Base & "/QZ/@Q"), 4)
            Assert.Equal(l_Rel.Value(1), Attr(l_Doc, l_Base & "/QZ/@Z"), 4)
            Assert.Equal(l_Rel.Value(2), Attr(l_Doc, l_Base & "/QZ/@Freq"), 4)
            Assert.Equal(l_Rel.Value(3), Attr(l_Doc, l_Base & "/QZ/@WY"))
            Assert.Equal(l_Rel.Value(4), Attr(l_Doc, l_Alt & "/QZ/@Q"), 4)
            Assert.Equal(l_Rel.Value(5), Attr(l_Doc, l_Alt & "/QZ/@Z"), 4)
            Assert.Equal(l_Rel.Value(6), Attr(l_Doc, l_Alt & "/QZ/@Freq"), 4)
        Next

        ' Eco values 4.5 / 20 and 9 / 20; Alt doubles Base, a change of 100 % the hypothesis calls
        ' good; its confidence index A is 100 × 4/5 × 1.
        Dim l_Eco As String = "/output/finalresults/TSrelationship[@name='Eco']/dataset"
        Assert.Equal(0.225, Attr(l_Doc, l_Eco & "[@name='Base']/@ecovalue"), 4)
        Assert.Equal(0.45, Attr(l_Doc, l_Eco & "[@name='Alt']/@ecovalue"), 4)
        Assert.Equal(100, Attr(l_Doc, l_Eco & "[@name='Alt']/@deltapercent"), 4)
        Assert.Equal("1", l_Doc.SelectSingleNode(l_Eco & "[@name='Alt']/@deltafactor").Value)
        Assert.Equal("Pos", l_Doc.SelectSingleNode(l_Eco & "[@name='Alt']/@hypothesis").Value)
        ' Only index A was selected, so B reads "n/a". Base, as the reference, gets no confidence
        ' items at all.
        Assert.Equal("80.0", l_Doc.SelectSingleNode("/output/finalresults/datasetinfo/dataset[@name='Alt']/item[@index='A']/@value").Value)
        Assert.Equal("n/a", l_Doc.SelectSingleNode("/output/finalresults/datasetinfo/dataset[@name='Alt']/item[@index='B']/@value").Value)
        Assert.Null(l_Doc.SelectSingleNode("/output/finalresults/datasetinfo/dataset[@name='Base']/item"))

        ' The arrays of Eco: per step the eco value against the reference's of the same day.
        Dim l_Arrays As New XmlDocument
        l_Arrays.Load(Path.Combine(mFolder, "out", "Arrays", "Eco_Alt.xml"))
        ' On 30 Dec 2001 Base flows 4 and Alt flows 8. Alt's eco value is 8 / 20 = 0.4, and the
        ' delta from Base's 4 / 20 = 0.2 is 0.2.
        Assert.Equal(0.4, Attr(l_Arrays, "/arrays/steps/step[@date='12/30/2001']/@ecovalue"), 4)
        Assert.Equal(0.2, Attr(l_Arrays, "/arrays/steps/step[@date='12/30/2001']/@delta"), 4)
        Assert.True(File.Exists(Path.Combine(mFolder, "out", "Arrays", "arrays.dss")))
    End Sub

    <Fact>
    Public Sub MissingInputFileEndsTheRunWithItsName()
        Dim l_Model As ModelData = BuildProject(Path.Combine(mFolder, "nowhere.dss"))
        Dim l_Done As Boolean
        Dim l_Compute As EFMCompute = ComputeProject(l_Model, l_Done)
        ' When the input file is missing, YoImDone is not raised, AllOK stays False, the error
        ' names the file and no efmoutput.xml is written.
        Assert.False(l_Done)
        Assert.False(l_Compute.AllOK)
        Assert.Contains(Path.Combine(mFolder, "nowhere.dss"), l_Compute.ErrorMessage)
        Assert.False(File.Exists(Path.Combine(mFolder, "out", "efmoutput.xml")))
    End Sub

    ' A running step's status flashes, the call to cancel; the cancel ends the run and says so. Without a
    ' window's context the run goes on within Init_Now, so the cancel comes at its next step.
    <Fact>
    Public Sub TheStatusOfARunFlashesAndACancelSaysSo()
        Dim l_Compute As New EFMCompute With {.BackgroundImageFileName = "", .OutputDSSFile = "", .ProjectName = "Test", .ModelData = BuildProject(WriteInput())}
        Dim l_Statuses As New List(Of String)
        AddHandler l_Compute.StatusMessage, Sub(message As String, flash As Boolean)
                                                 l_Statuses.Add(message & If(flash, " (flashing)", ""))
                                                 If flash Then l_Compute.Cancel()
                                             End Sub
        Dim l_Context As SynchronizationContext = SynchronizationContext.Current
        ' The current context is cleared for this run and put back in Finally, so later code on
        ' the thread keeps its window context.
        SynchronizationContext.SetSynchronizationContext(Nothing)
        Try
            l_Compute.Init_Now()
        Finally
            SynchronizationContext.SetSynchronizationContext(l_Context)
        End Try
        ' Exactly two statuses are expected: the first is the flashing one, the handler's Cancel
        ' answers it, and the next status is the cancel notice.
        Assert.Equal({"Reading from time series record ""Base"" (flashing)", "Computation cancelled"}, l_Statuses)
        Assert.False(l_Compute.AllOK)
    End Sub

    ' A day holding the project's own missing code is missing before the flow is turned into SI units.
    <Fact>
    Public Sub AMissingCodeIsFoundBeforeUnitsAreConverted()
        Dim l_File As String = Path.Combine(mFolder, "coded.dss")
        Dim l_Flow() As Single = Enumerable.Repeat(20.0F, 365).ToArray
        ' Index 152 counted from 1 Oct 2000 is 2 Mar 2001 (151 days reach 1 March). That day lies
        ' in the March 1-5 season of the FQ relationship, hence "03/02/2001" in the error.
        l_Flow(152) = -999
        Dim l_Status As Integer
        Using l_Dss As New HecDssFile
            l_Dss.ZOPEN(l_File)
            l_Dss.ZSRTS("/BASIN/SITE/FLOW//1DAY/BASE/", #10/1/2000#, l_Flow, "CFS", "PER-AVG", 0, l_Status)
        End Using
        ' CheckMissing is off, and the code -999 is registered as one of the project's own
        ' missing-data identifiers.
        Dim l_Model As New ModelData With {.WorkingFolder = Path.Combine(mFolder, "out"), .UseSI = True, .CheckMissing = False}
        l_Model.MissingDataIdentifiers.Add(-999.0, -999.0)
        l_Model.set_TimeSeriesRecordFile(l_Model.AddTimeSeriesRecord("Base"), l_File)
        l_Model.QZData(1).SetDSSInfo("BASIN", "", "SITE", "", "FLOW", "", "BASE", "", "", "", #10/1/2000#, #9/30/2001#, "0")
        Relationship(l_Model, "FQ").TimeSeriesSpec.Wanted(0) = True

        Dim l_Done As Boolean
        Dim l_Compute As EFMCompute = ComputeProject(l_Model, l_Done)
        Assert.False(l_Done)
        Assert.Contains("03/02/2001", l_Compute.ErrorMessage)
    End Sub

    ' The exceedances of Base, 0.25 + 0.25 × 4.2 / 5.2, and Alt, 0.75, read on the curve in percent.
    ' A lookup of flow 1000, above all data, handled as 0 or 100 but tracking no eco value, has none.
    <Fact>
    Public Sub ALookupReadsItsCurveInPercentAndOneThatTracksNoneHasNoEcoValue()
        Dim l_Model As ModelData = BuildProject(WriteInput())
        LookupWithCurve(l_Model, "Curve")
        ' A lookup of 1000 lies above every season mean. With eco values turned off, this
        ' relationship shows how out-of-range handling behaves on its own.
        With LookupWithCurve(l_Model, "Above")
            .Options(Criterion.Processing.EcoValue) = False
            .TimeSeriesSpec.LookupValue = 1000 : .TimeSeriesSpec.HandleOutOfRange0Or100 = True
        End With
        Dim l_Doc As XmlDocument = Output(l_Model)
        Assert.Equal(0.25 + 0.25 * 4.2 / 5.2, Attr(l_Doc, "/output/finalresults/TSrelationship[@name='Curve']/dataset[@name='Base']/@ecovalue"), 4)
        Assert.Equal(0.75, Attr(l_Doc, "/output/finalresults/TSrelationship[@name='Curve']/dataset[@name='Alt']/@ecovalue"), 4)
        ' Both datasets, Base and Alt, must carry diagnostic 0 and hypothesis n/a, and must have
        ' no ecovalue attribute.
        Assert.Equal(2, l_Doc.SelectNodes("/output/finalresults/TSrelationship[@name='Above']/dataset[@diagnostic='0'][@hypothesis='n/a'][not(@ecovalue)]").Count)
    End Sub

    ' Eco, summation on, sums each regime's eco values of Eco and Curve; Curve, summation off,
    ' has none; pairings without Apply paired dataset combine nothing. The Summation sheet shows them.
    <Fact>
    Public Sub EcovalueSummationSumsTheEcoValuesOfAllRelationships()
        Dim l_Model As ModelData = BuildProject(WriteInput())
        Dim l_Curve As Criterion = LookupWithCurve(l_Model, "Curve")
        Dim l_Eco As Criterion = l_Model.Criterion("Eco")
        l_Eco.Options(Criterion.Processing.Summations) = True
        ' The summation XML names Alt's regime id, paired with Base's regime on Curve.
        ' ApplyPairedDataset stays unset, so no @paired attribute appears anywhere.
        l_Eco.EcoValueSummation.InnerXml = $"<FlowRegime id='{l_Model.QZData(1).TSID}'><Pairing flowregime='{l_Model.QZData(2).TSID}' relationship='{l_Curve.ID}'/></FlowRegime>"
        Dim l_Doc As XmlDocument = Output(l_Model)
        Dim l_Sums As String = "/output/finalresults/TSrelationship[@name='Eco']/dataset"
        ' Base sums 0.225 and about 0.4519 to give about 0.6769, which the sheet shows as 0.677.
        ' Alt sums 0.45 and 0.75 to give 1.2.
        Assert.Equal(0.225 + 0.25 + 0.25 * 4.2 / 5.2, Attr(l_Doc, l_Sums & "[@name='Base']/@summation"), 4)
        Assert.Equal(0.45 + 0.75, Attr(l_Doc, l_Sums & "[@name='Alt']/@summation"), 4)
        Assert.Null(l_Doc.SelectSingleNode("/output/finalresults/TSrelationship[@name='Curve']/dataset/@summation"))
        Assert.Null(l_Doc.SelectSingleNode("//dataset/@paired"))

        ' The sheet is read from the test's base directory. The pattern allows any whitespace
        ' between the header and the two cells.
        Dim l_Sheet As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EFMbasicSummation.xsl")
        Using l_Html As New StreamReader(EFM.TransformXML2(New XPath.XPathDocument(Path.Combine(mFolder, "out", "efmoutput.xml")), l_Sheet))
            Assert.Matches("summation: Eco</th>\s*<td>0.677</td>\s*<td>1.2</td>", l_Html.ReadToEnd)
        End Using
    End Sub

    ' A style sheet's own accented text reaches the report as written.
    <Fact>
    Public Sub AStyleSheetsAccentedTextReachesTheReport()
        Dim l_Sheet As String = Path.Combine(mFolder, "accent.xsl")
        ' File.WriteAllText writes UTF-8 without a byte order mark, which matches the
        ' declaration's default encoding, so "é" is read back as written.
        File.WriteAllText(l_Sheet, "<?xml version=""1.0""?><xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform""><xsl:template match=""/""><p>Débit</p></xsl:template></xsl:stylesheet>")
        Dim l_Xml As String = Path.Combine(mFolder, "in.xml")
        File.WriteAllText(l_Xml, "<a/>")
        Using l_Html As New StreamReader(EFM.TransformXML2(New XPath.XPathDocument(l_Xml), l_Sheet))
            Assert.Contains("Débit", l_Html.ReadToEnd)
        End Using
    End Sub

    ' Alt paired with Base's Eco in M0 to M3, one a numerical method: its parts are its own eco value
    ' 0.75 and Base's 0.225. M0 writes their total and the parts, M1 the total alone.
    <Fact>
    Public Sub PairedDatasetsCombineByTheNumericalMethod()
        Dim l_Model As ModelData = BuildProject(WriteInput())
        For l_Method As Integer = 0 To 3
            Dim l_Crit As Criterion = LookupWithCurve(l_Model, "M" & l_Method)
            l_Crit.Options(Criterion.Processing.Summations) = True
            l_Crit.ApplyPairedDataset = True
            ' M0 and M1 write totals; M2 and M3 do not.
            l_Crit.OutputTotalsForWholeFlowRegime = l_Method < 2
            l_Crit.ReportParts = l_Method = 0
            Dim l_Analysis As New MultivariateAnalysis With {.NumricalMethod = l_Method}
            ' The pairing maps Alt's regime id to Base's regime id paired with Eco's id, so each M
            ' relationship's Alt dataset combines its own 0.75 with Base's Eco value of 0.225.
            l_Analysis.Pairings.FlowRegimes.Add(l_Model.QZData(1).TSID, New Dictionary(Of Integer, Integer) From {{l_Model.QZData(2).TSID, l_Model.Criterion("Eco").ID}})
            l_Crit.EcoValueSummation = l_Analysis.ToXml(New XmlDocument)
        Next
        Dim l_Doc As XmlDocument = Output(l_Model)
        Dim l_Alt As String = "/output/finalresults/TSrelationship[@name='M{0}']/dataset[@name='Alt']/"
        ' The expected values by method: M0 0.75 × 0.225 = 0.16875, M1 the square root of that
        ' (about 0.4108), M2 the mean 0.4875, and M3 Base's part alone, 0.225.
        Dim l_Expected() As Double = {0.75 * 0.225, Math.Sqrt(0.75 * 0.225), (0.75 + 0.225) / 2, 0.225}
        For l_Method As Integer = 0 To 3
            Assert.Equal(l_Expected(l_Method), Attr(l_Doc, String.Format(l_Alt, l_Method) & "@paired"), 4)
        Next
        Assert.Null(l_Doc.SelectSingleNode("//dataset[@name='Base']/@paired"))
        ' The total is 0.75 + 0.225 = 0.975, written only for M0 and M1.
        Assert.Equal(0.975, Attr(l_Doc, String.Format(l_Alt, 0) & "@total"), 4)
        Assert.Equal(0.975, Attr(l_Doc, String.Format(l_Alt, 1) & "@total"), 4)
        Assert.Null(l_Doc.SelectSingleNode(String.Format(l_Alt, 2) & "@total"))
        Assert.Equal(0.225, Attr(l_Doc, String.Format(l_Alt, 0) & "part[@flowregime='Base'][@relationship='Eco']/@ecovalue"), 4)
        ' With ReportParts on for M0 only, M0 has two part elements, one for each side of the
        ' pairing, and M1 has none.
        Assert.Equal(2, l_Doc.SelectNodes(String.Format(l_Alt, 0) & "part").Count)
        Assert.Null(l_Doc.SelectSingleNode(String.Format(l_Alt, 1) & "part"))
    End Sub
End Class
