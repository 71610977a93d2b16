Imports System.Globalization

''' <summary>
''' The compute side of a flow regime: reading its daily flow and stage for the period (from the
''' DSS file, or from its HDF5 import), the stage from a rating curve, the plotting positions, the
''' dataset element of the results and the computation arrays of one relationship.
''' </summary>
Partial Public Class QZData

    Friend Const Missing As Single = -901
    ''' <summary>Days as the results, the arrays and the messages write them.</summary>
    Friend Const DayFormat As String = "MM/dd/yyyy"
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Const CfsToCms As Double = 0.028316846592
    Private Const FeetToMeters As Double = 0.3048

    ' Generalized plotting-position constants a of (m - a) / (n + 1 - 2a), by flow-frequency method:
    ' Weibull a=0, Normal (Blom) a=0.375, Gumbel (Gringorten) a=0.44, Beard a=0.31, Median a=0.3.
    ' Method 5 (median exact) takes the median of the beta distribution of each rank instead.
    Private Shared ReadOnly PPConstants() As Double = {0, 0.375, 0.44, 0.31, 0.3}

    Private mFirstDay As Date
    Private mFlow() As Single
    Private mStage() As Single
    Private mFlowUnits As String = ""
    Private mStageUnits As String = ""
    Private mWorkingFolder As String = ""
    Private mOutputDSSFile As String = ""
    Private mPPMethodFF As Integer
    Private mPPMethodFD As Integer
    Private mPPGenConst As Double

    ' The arrays of the relationship being evaluated (StartArrayDump .. CloseArrayDump).
    Private mDump As XmlElement
    Private mDumpCriterion As String = ""
    Private mDumpCode As String = ""

    ''' <summary>Eco value of the relationship being evaluated; -901 when there is none.</summary>
    Public Property EcoValue As Single = -901
    ''' <summary>Set by Criterion.Evaluate for a range lookup (results Min and Max).</summary>
    Public Property IsRangeLookup As Boolean
    ''' <summary>Set by the run before Populate: also write the daily flow and stage read to the
    ''' output DSS file (or, without one, to the arrays file).</summary>
    Friend Property WriteInput As Boolean

    ''' <summary>The arrays of the relationship being evaluated: &lt;arrays&gt; with a &lt;result&gt;
    ''' child, the water-year values and the daily steps.</summary>
    Public ReadOnly Property XMLDump As XmlElement
        Get
            Return mDump
        End Get
    End Property

#Region "Reading"

    ''' <summary>
    ''' Reads the daily flow and stage of the period (DSSinfo starting..ending): from the DSS file
    ''' by the DSSinfo pathnames (E part 1DAY), or from the HDF5 import. -901, -902 and the
    ''' missing-data identifiers become -901; with CheckMissing off a missing day is an error.
    ''' Values are converted to the unit system (UseSI) when their units name the other one.
    ''' </summary>
    Public Sub Populate(ByVal workingFolder As String, ByVal outputDSSFile As String, ByVal notUsed As Object)
        ReleaseData()
        mWorkingFolder = workingFolder
        mOutputDSSFile = outputDSSFile
        If IsHDF5Import Then
            ReadHDF5()
        Else
            ReadDss()
        End If
        MarkMissing(mFlow, "flow")
        mFlowUnits = ConvertUnits(mFlow, mFlowUnits)
        If mStage IsNot Nothing Then
            MarkMissing(mStage, "stage")
            mStageUnits = ConvertUnits(mStage, mStageUnits)
        End If
        If WriteInput Then
            If IsHDF5Import Then
                WriteDaily(OutPath("HDF5", "FLOW", "1DAY"), mFlow, mFlowUnits)
                If mStage IsNot Nothing Then WriteDaily(OutPath("HDF5", "STAGE", "1DAY"), mStage, mStageUnits)
            Else
                WriteDaily(FlowPath(), mFlow, mFlowUnits)
                If mStage IsNot Nothing Then WriteDaily(StagePath(), mStage, mStageUnits)
            End If
        End If
    End Sub

    ''' <summary>
    ''' For a regime whose stage record is a rating curve (paired data, C part FLOW-STAGE), the
    ''' daily stage is the curve's stage at the day's flow, interpolated linearly and held at the
    ''' curve's end values beyond it. With store, that stage series is written to the output DSS
    ''' file (or the arrays file) as C part STAGE-RATED.
    ''' </summary>
    Public Sub ComputeRatingCurve(ByVal notUsed As Object, ByVal outputDSSFile As String, ByVal store As Boolean)
        If IsHDF5Import OrElse Not IsRatingCurve OrElse mFlow Is Nothing Then Return
        Dim nord, ncurve, ihoriz, status As Integer
        Dim c1unit As String = "", c1type As String = "", c2unit As String = "", c2type As String = ""
        Dim vals() As Single = Nothing, labels() As String = Nothing
        Using dss As HecDssFile = OpenDss(TimeSeriesRecordFile)
            dss.ZRPD(RatingPath(), nord, ncurve, ihoriz, c1unit, c1type, c2unit, c2type, vals, labels, 0, status)
        End Using
        If status <> 0 OrElse nord < 2 Then
            Throw New InvalidDataException($"The rating curve {RatingPath()} of flow regime ""{TSIdentifier}"" is not in {TimeSeriesRecordFile}.")
        End If
        Dim flows(nord - 1) As Single, stages(nord - 1) As Single
        Array.Copy(vals, 0, flows, 0, nord)
        Array.Copy(vals, nord, stages, 0, nord)
        ConvertUnits(flows, c1unit)
        mStageUnits = ConvertUnits(stages, c2unit)
        Array.Sort(flows, stages)
        ReDim mStage(mFlow.Length - 1)
        For i As Integer = 0 To mFlow.Length - 1
            mStage(i) = If(mFlow(i) = Missing, Missing, CSng(Interpolate(flows, stages, mFlow(i))))
        Next
        If store Then
            mOutputDSSFile = outputDSSFile
            WriteDaily($"/{Part("ApartStage")}/{Part("BpartStage")}/STAGE-RATED//1DAY/{Part("FpartStage")}/", mStage, mStageUnits)
        End If
    End Sub

    Private ReadOnly Property IsRatingCurve As Boolean
        Get
            Dim flag As String = mDSSInfo.GetAttribute("RatingCurve").Trim.ToLowerInvariant
            Return flag = "true" OrElse flag = "1"
        End Get
    End Property

    Private Function Part(ByVal name As String) As String
        Return mDSSInfo.GetAttribute(name).Trim
    End Function

    Private Function FlowPath() As String
        Return $"/{Part("ApartFlow")}/{Part("BpartFlow")}/{Part("CpartFlow")}//1DAY/{Part("FpartFlow")}/"
    End Function

    Private Function StagePath() As String
        Dim e As String = If(Part("EpartStage").Length > 0, Part("EpartStage"), "1DAY")
        Return $"/{Part("ApartStage")}/{Part("BpartStage")}/{Part("CpartStage")}//{e}/{Part("FpartStage")}/"
    End Function

    Private Function RatingPath() As String
        Return $"/{Part("ApartStage")}/{Part("BpartStage")}/{Part("CpartStage")}/{Part("DpartStage")}/{Part("EpartStage")}/{Part("FpartStage")}/"
    End Function

    ''' <summary>Pathname of a series the compute writes for this regime.</summary>
    Private Function OutPath(ByVal b As String, ByVal c As String, ByVal e As String) As String
        Return $"/{DssPart(TSIdentifier)}/{DssPart(b)}/{DssPart(c)}//{e}/{DssPart(ProjectName)}/"
    End Function

    Friend Shared Function DssPart(ByVal text As String) As String
        Return If(text, "").Replace("/", "-").Trim
    End Function

    ''' <summary>The period of the regime (DSSinfo starting and ending), Nothing for a blank date.</summary>
    Private Function PeriodDate(ByVal name As String) As Date?
        Dim text As String = Part(name)
        If text.Length = 0 Then Return Nothing
        Dim d As Date
        For Each fmt As String In {DateFormat, "MM/dd/yyyy HH:mm:ss", "MM/dd/yyyy hh:mm:ss tt", "MM/dd/yyyy", "M/d/yyyy", "ddMMMyyyy", "ddMMMyyyy HH:mm"}
            If Date.TryParseExact(text, fmt, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d.Date
        Next
        If Date.TryParse(text, Inv, DateTimeStyles.AllowWhiteSpaces, d) OrElse Date.TryParse(text, d) Then Return d.Date
        Throw New FormatException($"The {name} date ""{text}"" of flow regime ""{TSIdentifier}"" is not a date.")
    End Function

    Private Shared Function OpenDss(ByVal file As String) As HecDssFile
        Dim dss As New HecDssFile With {.SuppressErrors = True}
        dss.ZSET("PROGRAM", "EFM")
        If dss.ZOPEN(file) <> 0 Then
            dss.Dispose()
            Throw New IOException($"The DSS file {file} can't be read.")
        End If
        Return dss
    End Function

    Private Sub CheckFile(ByVal file As String)
        If Not IO.File.Exists(file) Then
            Throw New FileNotFoundException($"The input file {file} of flow regime ""{TSIdentifier}"" does not exist.", file)
        End If
    End Sub

    Private Sub ReadDss()
        CheckFile(TimeSeriesRecordFile)
        Dim first As Date? = PeriodDate("starting"), last As Date? = PeriodDate("ending")
        If first Is Nothing OrElse last Is Nothing OrElse last < first Then
            Throw New InvalidDataException($"Flow regime ""{TSIdentifier}"" has no period to read (starting and ending).")
        End If
        mFirstDay = first.Value
        Dim count As Integer = (last.Value - first.Value).Days + 1
        Using dss As HecDssFile = OpenDss(TimeSeriesRecordFile)
            mFlow = ReadDaily(dss, FlowPath(), count, mFlowUnits)
            If Not IsRatingCurve AndAlso Part("CpartStage").Length > 0 Then mStage = ReadDaily(dss, StagePath(), count, mStageUnits)
        End Using
    End Sub

    Private Function ReadDaily(ByVal dss As HecDssFile, ByVal path As String, ByVal count As Integer, ByRef units As String) As Single()
        Dim vals(count - 1) As Single
        Dim type As String = "", status As Integer
        dss.ZRRTS(path, mFirstDay, vals, units, type, 0, status)
        If status >= 4 Then
            Throw New InvalidDataException($"No data of {path} in {TimeSeriesRecordFile} for {mFirstDay.ToString(DayFormat, Inv)} to {mFirstDay.AddDays(count - 1).ToString(DayFormat, Inv)} (flow regime ""{TSIdentifier}"").")
        End If
        Return vals
    End Function

    ''' <summary>
    ''' An HDF5 import: the dates of the import, the series of table 0 (flow) and, when named,
    ''' table 1 (stage) in each input file; the regime's series is column
    ''' ColumnRowsStartOnColumnRowValue (row, with ColumnRowsUseRows) of a two-dimensional table.
    ''' Files linked in time are joined with the steps skipped as the dates are; the values are
    ''' then turned into daily ones. The period is DSSinfo's, or that of the dates.
    ''' </summary>
    Private Sub ReadHDF5()
        Dim imp As HDF5Import = HDF5ImportObj
        If imp Is Nothing OrElse imp.FlowRegimeInputFiles.Count = 0 OrElse imp.InputTimesSeriesTables.Count = 0 Then
            Throw New InvalidDataException($"Flow regime ""{TSIdentifier}"" has no HDF5 input file or table.")
        End If
        For Each file As String In imp.FlowRegimeInputFiles
            CheckFile(file)
        Next
        Dim transform As New HDF5Transform
        Dim dates As List(Of Date) = transform.GetDatesHDF5Import(imp)
        If dates.Count < 2 Then Throw New InvalidDataException($"The HDF5 import of flow regime ""{TSIdentifier}"" has fewer than two dates.")
        mFirstDay = If(PeriodDate("starting"), dates(0).Date)
        ' The last day is the one the last reading closes: a reading at 00:00 closes the day before.
        Dim last As Date = If(PeriodDate("ending"), dates(dates.Count - 1).AddTicks(-1).Date)
        mFlow = ReadHDF5Daily(transform, imp, 0, dates, last)
        mFlowUnits = imp.InputTimesSeriesTables(0).Units
        mStageUnits = ""
        If imp.InputTimesSeriesTables.Count > 1 AndAlso imp.InputTimesSeriesTables(1).Name.Length > 0 Then
            mStage = ReadHDF5Daily(transform, imp, 1, dates, last)
            mStageUnits = imp.InputTimesSeriesTables(1).Units
        End If
    End Sub

    Private Function ReadHDF5Daily(ByVal transform As HDF5Transform, ByVal imp As HDF5Import, ByVal table As Integer, ByVal dates As List(Of Date), ByVal last As Date) As Single()
        Dim tsv As HDF5TimeSeriesValues = imp.InputTimeSeriesValues
        Dim values As List(Of Double) = HDF5Transform.LinkedRows(imp, Function(file) ReadHDF5Series(file, imp.InputTimesSeriesTables(table).Name, CInt(tsv.ColumnRowsStartOnColumnRowValue), tsv.ColumnRowsUseRows))
        If values.Count <> dates.Count Then
            Throw New InvalidDataException($"The HDF5 table {imp.InputTimesSeriesTables(table).Name} of flow regime ""{TSIdentifier}"" has {values.Count} values for {dates.Count} dates.")
        End If
        Dim missingValues As New List(Of Double)
        For Each text As String In tsv.MissingDataIdentifiers
            Dim v As Double
            If Double.TryParse(text, NumberStyles.Float, Inv, v) Then missingValues.Add(v)
        Next
        Dim daily As SortedDictionary(Of Date, Double) = transform.ConvertToDaily(mFirstDay, last.AddDays(1), dates.ToArray, values.ToArray,
                                                                             tsv.TimeSeriesTransformType, tsv.TimeSeriesType, missingValues, tsv.UseMissingDataIdentifiers)
        Dim result((last - mFirstDay).Days) As Single
        For i As Integer = 0 To result.Length - 1
            Dim v As Double
            result(i) = If(daily.TryGetValue(mFirstDay.AddDays(i), v), CSng(v), Missing)
        Next
        Return result
    End Function

    ''' <summary>One series of an HDF5 table: the whole of a one-dimensional table, or column
    ''' (row) index of a two-dimensional one, read alone.</summary>
    Private Shared Function ReadHDF5Series(ByVal file As String, ByVal table As String, ByVal index As Integer, ByVal useRows As Boolean) As List(Of Double)
        Using reader As New H5Assist.H5Reader(file)
            If reader.GetDatasetType(table) Is GetType(Single) Then
                Return ReadHDF5Series(Of Single)(reader, table, index, useRows).ConvertAll(Function(v) CDbl(v))
            End If
            Return ReadHDF5Series(Of Double)(reader, table, index, useRows)
        End Using
    End Function

    Private Shared Function ReadHDF5Series(Of T)(ByVal reader As H5Assist.H5Reader, ByVal table As String, ByVal index As Integer, ByVal useRows As Boolean) As List(Of T)
        If reader.GetDatasetNDims(table) = 1 Then
            Dim all() As T = Nothing
            reader.ReadDataset(table, all)
            Return all.ToList
        End If
        Dim one(,) As T = Nothing
        If useRows Then
            reader.ReadRows(table, index, 1, one)
        Else
            reader.ReadColumns(table, index, 1, one)
        End If
        Return one.Cast(Of T).ToList
    End Function

    ''' <summary>Flow in cfs or cms and stage in feet or meters are converted to the unit system
    ''' of the project; returns the units of the values as they now are.</summary>
    Private Function ConvertUnits(ByVal vals() As Single, ByVal units As String) As String
        Dim u As String = If(units, "").Trim.ToUpperInvariant
        Dim factor As Double = 1
        Dim result As String = units
        Select Case u
            Case "CFS" : If UseSI Then factor = CfsToCms : result = "CMS"
            Case "CMS" : If Not UseSI Then factor = 1 / CfsToCms : result = "CFS"
            Case "FT", "FEET" : If UseSI Then factor = FeetToMeters : result = "M"
            Case "M", "METERS" : If Not UseSI Then factor = 1 / FeetToMeters : result = "FT"
        End Select
        If factor <> 1 Then
            For i As Integer = 0 To vals.Length - 1
                If vals(i) <> Missing Then vals(i) = CSng(vals(i) * factor)
            Next
        End If
        Return result
    End Function

    Private Sub MarkMissing(ByVal vals() As Single, ByVal what As String)
        Dim codes As New HashSet(Of Single)
        If MissingDataIdentifiers IsNot Nothing Then
            For Each entry As DictionaryEntry In MissingDataIdentifiers
                Dim v As Double
                If TypeOf entry.Value Is String Then
                    If Double.TryParse(CStr(entry.Value), NumberStyles.Float, Inv, v) Then codes.Add(CSng(v))
                ElseIf entry.Value IsNot Nothing Then
                    codes.Add(CSng(CDbl(entry.Value)))
                End If
            Next
        End If
        For i As Integer = 0 To vals.Length - 1
            If HDF5Transform.IsMissing(vals(i)) OrElse codes.Contains(vals(i)) Then
                If Not CheckMissing Then
                    Throw New InvalidDataException($"Flow regime ""{TSIdentifier}"" has no {what} on {mFirstDay.AddDays(i).ToString(DayFormat, Inv)}; turn on Handle Missing Data to leave such days out.")
                End If
                vals(i) = Missing
            End If
        Next
    End Sub

    ''' <summary>Writes a daily series from the first day to the output DSS file, or to the
    ''' arrays file of the working folder when there is no output file.</summary>
    Private Sub WriteDaily(ByVal path As String, ByVal vals() As Single, ByVal units As String)
        Dim status As Integer
        Using dss As HecDssFile = OpenDss(TargetDss())
            dss.ZSRTS(path, mFirstDay, vals, units, "PER-AVG", 0, status)
        End Using
        If status <> 0 Then Throw New IOException($"{path} can't be written to {TargetDss()}.")
    End Sub

    Private Function TargetDss() As String
        If Not String.IsNullOrEmpty(mOutputDSSFile) Then Return mOutputDSSFile
        Return ArraysDss(mWorkingFolder)
    End Function

    Friend Shared Function ArraysDss(ByVal workingFolder As String) As String
        Dim folder As String = Path.Combine(workingFolder, "Arrays")
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, "arrays.dss")
    End Function

    ''' <summary>Frees the series once the run no longer needs them.</summary>
    Friend Sub ReleaseData()
        mFlow = Nothing
        mStage = Nothing
        mDump = Nothing
    End Sub

    Friend ReadOnly Property FirstDay As Date
        Get
            Return mFirstDay
        End Get
    End Property

    ''' <summary>The daily flow (or stage) from FirstDay, -901 for a missing day; Nothing when
    ''' there is no such series.</summary>
    Friend Function Series(ByVal stage As Boolean) As Single()
        Return If(stage, mStage, mFlow)
    End Function

    ''' <summary>y at x on the curve (xs ascending), linear between points, held at the ends.</summary>
    Friend Shared Function Interpolate(ByVal xs As IList(Of Single), ByVal ys As IList(Of Single), ByVal x As Double) As Double
        If x <= xs(0) Then Return ys(0)
        For i As Integer = 1 To xs.Count - 1
            If x <= xs(i) Then
                If xs(i) = xs(i - 1) Then Return ys(i)
                Return ys(i - 1) + (ys(i) - ys(i - 1)) * (x - xs(i - 1)) / (xs(i) - xs(i - 1))
            End If
        Next
        Return ys(xs.Count - 1)
    End Function
#End Region

#Region "Plotting positions"

    ''' <summary>Flow-frequency method 0..5 (Weibull, Normal, Gumbel, Beard, Median a=0.3, Median
    ''' exact) and flow-duration method 0..2 (Weibull, California, Discrete).</summary>
    Public Sub SetPlotPostionOptions(ByVal methodFF As Integer, ByVal methodFD As Integer)
        mPPMethodFF = methodFF
        mPPMethodFD = methodFD
    End Sub

    ''' <summary>The constant a of the generalized plotting position (m - a) / (n + 1 - 2a) for
    ''' the flow-frequency method; NaN for the exact median, which has none.</summary>
    Public Sub SetPPGenConst()
        mPPGenConst = If(mPPMethodFF >= 0 AndAlso mPPMethodFF < PPConstants.Length, PPConstants(mPPMethodFF), Double.NaN)
    End Sub

    ''' <summary>
    ''' Exceedance probability of each rank m = 1..n (largest first). Flow frequency: (m - a) /
    ''' (n + 1 - 2a), or for the exact median the median of Beta(m, n - m + 1). Flow duration:
    ''' Weibull m / (n + 1), California and Discrete m / n.
    ''' </summary>
    Friend Function PlottingPositions(ByVal n As Integer, ByVal flowDuration As Boolean) As Double()
        Dim p(n - 1) As Double
        For m As Integer = 1 To n
            If flowDuration Then
                p(m - 1) = If(mPPMethodFD = 0, m / (n + 1), m / n)
            ElseIf Double.IsNaN(mPPGenConst) Then
                p(m - 1) = BetaMedian(m, n)
            Else
                p(m - 1) = (m - mPPGenConst) / (n + 1 - 2 * mPPGenConst)
            End If
        Next
        Return p
    End Function

    ''' <summary>The x where P(Binomial(n, x) >= m) = 1/2, i.e. the median of Beta(m, n - m + 1),
    ''' found by bisection.</summary>
    Private Shared Function BetaMedian(ByVal m As Integer, ByVal n As Integer) As Double
        Dim lo As Double = 0, hi As Double = 1
        For iteration As Integer = 1 To 60
            Dim x As Double = (lo + hi) / 2
            Dim term As Double = Math.Pow(1 - x, n), sum As Double = 0
            For j As Integer = 0 To n
                If j >= m Then sum += term
                If j < n Then term = term * (n - j) / (j + 1) * x / (1 - x)
            Next
            If sum < 0.5 Then lo = x Else hi = x
        Next
        Return (lo + hi) / 2
    End Function

    Private ReadOnly Property IsDiscrete(ByVal flowDuration As Boolean) As Boolean
        Get
            Return flowDuration AndAlso mPPMethodFD = 2
        End Get
    End Property

    ''' <summary>The value exceeded with probability p (0..1) among values sorted largest first:
    ''' linear between plotting positions, held at the end values beyond them; Discrete takes
    ''' the value of rank ceiling(p n).</summary>
    Friend Function ValueAtExceedance(ByVal sortedDesc As IList(Of Double), ByVal p As Double, ByVal flowDuration As Boolean) As Double
        Dim n As Integer = sortedDesc.Count
        If IsDiscrete(flowDuration) Then
            Return sortedDesc(Math.Min(n, Math.Max(1, CInt(Math.Ceiling(p * n - 0.000000001)))) - 1)
        End If
        Dim pp() As Double = PlottingPositions(n, flowDuration)
        If p <= pp(0) Then Return sortedDesc(0)
        For i As Integer = 1 To n - 1
            If p <= pp(i) Then Return sortedDesc(i - 1) + (sortedDesc(i) - sortedDesc(i - 1)) * (p - pp(i - 1)) / (pp(i) - pp(i - 1))
        Next
        Return sortedDesc(n - 1)
    End Function

    ''' <summary>The exceedance probability (0..1) of x among values sorted largest first, linear
    ''' between plotting positions; Discrete counts the values at or above x. A value above the
    ''' largest gives outOfRange 0 (never exceeded), below the smallest 100.</summary>
    Friend Function ExceedanceOfValue(ByVal sortedDesc As IList(Of Double), ByVal x As Double, ByVal flowDuration As Boolean, ByRef outOfRange As Integer) As Double
        Dim n As Integer = sortedDesc.Count
        outOfRange = -1
        If x > sortedDesc(0) Then outOfRange = 0 : Return 0
        If x < sortedDesc(n - 1) Then outOfRange = 100 : Return 1
        If IsDiscrete(flowDuration) Then Return sortedDesc.Where(Function(v) v >= x).Count / n
        Dim pp() As Double = PlottingPositions(n, flowDuration)
        For i As Integer = 0 To n - 2
            If sortedDesc(i + 1) < x Then
                If sortedDesc(i) = sortedDesc(i + 1) Then Return pp(i)
                Return pp(i) + (pp(i + 1) - pp(i)) * (sortedDesc(i) - x) / (sortedDesc(i) - sortedDesc(i + 1))
            End If
        Next
        Return pp(n - 1)
    End Function
#End Region

#Region "Results and arrays"

    ''' <summary>The regime's &lt;dataset&gt; element of the results: id, reference (-1 for the
    ''' reference regime, as CInt(True), else 0), name, file, period and pathnames.</summary>
    Public Function NewOutputTSElt(ByVal isReference As Boolean) As XmlElement
        Dim elt As XmlElement = NewElement("dataset")
        elt.SetAttribute("id", CStr(TSID))
        elt.SetAttribute("reference", CStr(CInt(isReference)))
        elt.SetAttribute("name", TSIdentifier)
        elt.SetAttribute("file", TimeSeriesRecordFile)
        If mFlow IsNot Nothing Then
            elt.SetAttribute("starting", mFirstDay.ToString(DayFormat, Inv))
            elt.SetAttribute("ending", mFirstDay.AddDays(mFlow.Length - 1).ToString(DayFormat, Inv))
        End If
        If IsHDF5Import Then
            elt.SetAttribute("source", "HDF5")
        Else
            elt.SetAttribute("flow", FlowPath())
            elt.SetAttribute("stage", If(IsRatingCurve, RatingPath(), If(Part("CpartStage").Length > 0, StagePath(), "")))
            elt.SetAttribute("rating", IsRatingCurve.ToString.ToLower)
        End If
        Return elt
    End Function

    ''' <summary>Starts the arrays of a relationship on this regime: a document with the arrays
    ''' style sheet (as the result documents name theirs) and the root &lt;arrays&gt;.</summary>
    Public Sub StartArrayDump(ByVal isNetworkDrive As Boolean, ByVal workingFolder As String, ByVal criterionName As String, ByVal backgroundImageFileName As String, ByVal xslFilename As String)
        If isNetworkDrive Then
            ' The arrays sit in the Arrays folder; a relative style sheet is copied there.
            Dim folder As String = Path.Combine(workingFolder, "Arrays")
            Directory.CreateDirectory(folder)
            ModelData.CopyStyleSheet(folder, xslFilename)
        End If
        Dim doc As XmlDocument = ModelData.NewOutputDocument("arrays", isNetworkDrive, xslFilename)
        mDump = doc.DocumentElement
        mDump.SetAttribute("project", ProjectName)
        mDump.SetAttribute("relationship", criterionName)
        mDump.SetAttribute("regime", TSIdentifier)
        mDump.SetAttribute("id", CStr(TSID))
        mDump.SetAttribute("reference", IsReference.ToString.ToLower)
        If Not String.IsNullOrEmpty(backgroundImageFileName) Then mDump.SetAttribute("background", backgroundImageFileName)
        mDump.AppendChild(doc.CreateElement("result"))
        mDumpCriterion = criterionName
    End Sub

    ''' <summary>The XML file of the arrays of a relationship on a regime.</summary>
    Friend Shared Function ArraysXmlFile(ByVal workingFolder As String, ByVal criterionName As String, ByVal regimeName As String) As String
        Dim name As String = criterionName & "_" & regimeName
        For Each c As Char In Path.GetInvalidFileNameChars
            name = name.Replace(c, "_"c)
        Next
        Return Path.Combine(workingFolder, "Arrays", name & ".xml")
    End Function

    ''' <summary>
    ''' Writes the arrays: as XML (Arrays\relationship_regime.xml) and/or to Arrays\arrays.dss,
    ''' where the plotter and the batch read them: the daily steps as /regime/relationship/
    ''' code-FLOW (and -STAGE)//1DAY/project/ and the water-year values as paired data
    ''' /regime/relationship/code-WATERYEAR///project/ (curves FLOW and STAGE).
    ''' </summary>
    Public Sub CloseArrayDump(ByVal workingFolder As String, ByVal analysisCode As String, ByVal format As enuArraysFormat, ByVal outputDSSFile As String, ByVal notUsed As Object)
        If mDump Is Nothing Then Return
        mDumpCode = analysisCode
        If format <> enuArraysFormat.eETabDat Then
            Dim file As String = ArraysXmlFile(workingFolder, mDumpCriterion, TSIdentifier)
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            mDump.OwnerDocument.Save(file)
        End If
        If format <> enuArraysFormat.eXML Then
            Dim steps As XmlNodeList = mDump.SelectNodes("steps/step")
            Using dss As HecDssFile = OpenDss(ArraysDss(workingFolder))
                Dim status As Integer
                If steps.Count > 0 Then
                    Dim first As Date = StepDate(steps(0))
                    Dim last As Date = StepDate(steps(steps.Count - 1))
                    For Each kind As String In {"flow", "stage"}
                        Dim vals() As Single = Enumerable.Repeat(Missing, (last - first).Days + 1).ToArray
                        For Each s As XmlElement In steps
                            vals((StepDate(s) - first).Days) = ReadSingle(s, kind)
                        Next
                        dss.ZSRTS(OutPath(mDumpCriterion, analysisCode & "-" & kind.ToUpperInvariant, "1DAY"), first, vals, "", "INST-VAL", 0, status)
                    Next
                End If
                Dim years As XmlNodeList = mDump.SelectNodes("wateryears/wy")
                If years.Count > 0 Then
                    Dim n As Integer = years.Count
                    Dim vals(3 * n - 1) As Single
                    For i As Integer = 0 To n - 1
                        Dim y As XmlElement = CType(years(i), XmlElement)
                        vals(i) = ReadSingle(y, "year")
                        vals(n + i) = ReadSingle(y, "flow")
                        vals(2 * n + i) = ReadSingle(y, "stage")
                    Next
                    dss.ZSPD(OutPath(mDumpCriterion, analysisCode & "-WATERYEAR", ""), n, 2, 0, "", "YEAR", mFlowUnits, "UNT", vals, {"FLOW", "STAGE"}, 0, status)
                End If
            End Using
        End If
    End Sub

    ''' <summary>After the eco values are known: the regime's eco value of the relationship goes
    ''' to Arrays\arrays.dss as paired data /regime/relationship/code-ECOVALUE///project/
    ''' (ordinate the result's water year).</summary>
    Public Sub PostArrayDump(ByVal workingFolder As String, ByVal criterionName As String)
        Dim wy As Single = 0
        If mDump IsNot Nothing AndAlso mDumpCriterion = criterionName Then wy = ReadSingle(CType(mDump.SelectSingleNode("result"), XmlElement), "WY")
        Dim status As Integer
        Using dss As HecDssFile = OpenDss(ArraysDss(workingFolder))
            dss.ZSPD(OutPath(criterionName, mDumpCode & "-ECOVALUE", ""), 1, 1, 0, "", "YEAR", "", "UNT", {If(wy = Missing, 0, wy), EcoValue}, {"ECOVALUE"}, 0, status)
        End Using
    End Sub

    Private Shared Function StepDate(ByVal node As XmlNode) As Date
        Return Date.ParseExact(CType(node, XmlElement).GetAttribute("date"), DayFormat, Inv)
    End Function

    Private Shared Function ReadSingle(ByVal elt As XmlElement, ByVal name As String) As Single
        Dim v As Single
        If elt IsNot Nothing AndAlso Single.TryParse(elt.GetAttribute(name), NumberStyles.Float, Inv, v) Then Return v
        Return Missing
    End Function
#End Region
End Class
