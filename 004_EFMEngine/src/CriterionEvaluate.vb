Imports System.Globalization

''' <summary>
''' The evaluation of a relationship on a flow regime, and its eco-health comparison with the
''' reference regime.
''' <para>
''' Water years run from 1 October to 30 September and are named by the year they end in. The
''' days of a water year are its season (the m/d window that starts in that water year, running
''' into the next calendar year when it ends before it starts) or the whole year; a water year
''' counts when those days lie in the regime's period. The same steps run on the flow (giving Q)
''' and on the stage (giving Z):
''' 1. each day's value, or with a rate of change its change over N days (rising: the rise,
'''    falling: the fall, absolute: either);
''' 2. with a duration of N days, each N-day window of the season without a missing day gives its
'''    mean (average low/high), its maximum (sustained low: the level not exceeded for N days) or
'''    its minimum (sustained high: the level held for N days); otherwise each day is a step;
''' 3. one value a water year from its steps: with the flow-duration option the value of that
'''    % exceedance (-50: the mean); with a duration the "for each duration, compute" choice, or
'''    when blank the minimum for low and the maximum for high types; otherwise the mean;
''' 4. one result: the % exceedance of the water-year values (flow frequency) or of all steps
'''    (flow duration; of the water-year values with the flow-duration option); a lookup's %
'''    exceedance of the value; the "select the" choice of a duration; otherwise the mean of the
'''    water-year values.
''' Freq is a fraction: the exceedance, the lookup's exceedance, the mean count of peaks a water
''' year, or the share of days whose rate of change reaches the value.
''' </para>
''' </summary>
Partial Public Class Criterion

    Private Const Missing As Double = -901
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private mSummary As XmlElement

    Private Structure Span
        Public WY As Integer
        Public First As Date
        Public Last As Date
    End Structure

    ''' <summary>What the steps give for one series (flow or stage).</summary>
    Private Class SeriesStats
        Public ReadOnly YearValues As New List(Of KeyValuePair(Of Integer, Double))
        Public ReadOnly Steps As New List(Of KeyValuePair(Of Date, Double))
        Public ReadOnly Pooled As New List(Of Double)

        Public Function Values() As List(Of Double)
            Return YearValues.Select(Function(y) y.Value).ToList
        End Function
    End Class

#Region "Evaluate"

    ''' <summary>
    ''' Evaluates the relationship on a regime read by Populate: one result, or two (Min, Max) for
    ''' a range lookup. A failure throws with the diagnostic as message; a lookup value outside the
    ''' data with HandleOutOfRange0Or100 throws with the message "0" (above all values) or "100"
    ''' (below all values).
    ''' </summary>
    Public Function Evaluate(ByVal source As QZData, ByVal notUsed As String) As List(Of QZ)
        Dim spec As TimeSeriesSpec = TimeSeriesSpec
        source.IsRangeLookup = spec.mblnLookup AndAlso spec.LookupType >= 2
        Dim flow() As Single = source.Series(False)
        If flow Is Nothing Then Throw New InvalidOperationException($"Flow regime ""{source.TSIdentifier}"" has not been read.")
        Dim stage() As Single = source.Series(True)
        Dim spans As List(Of Span) = SelectSpans(source, flow.Length)

        Dim q As SeriesStats = Analyze(source, flow, spans)
        If q.YearValues.Count = 0 Then Throw New InvalidDataException($"Flow regime ""{source.TSIdentifier}"" has no flow values for relationship ""{CriterionName}"" in the water years chosen.")
        Dim z As SeriesStats = If(stage Is Nothing, Nothing, Analyze(source, stage, spans))
        If z IsNot Nothing AndAlso z.YearValues.Count = 0 Then z = Nothing

        Dim results As New List(Of QZ)
        If spec.mblnLookup Then
            Dim onStage As Boolean = spec.LookupParam = 1
            Dim keyStats As SeriesStats = If(onStage, z, q)
            Dim otherStats As SeriesStats = If(onStage, q, z)
            If keyStats Is Nothing Then Throw New InvalidDataException($"Flow regime ""{source.TSIdentifier}"" has no stage to look up.")
            Dim fd As Boolean = spec.AnalysisType = 1
            For Each x As Double In LookupValues(source)
                Dim sample As List(Of Double) = SortDesc(If(fd, keyStats.Pooled, keyStats.Values))
                Dim outOfRange As Integer
                Dim p As Double = source.ExceedanceOfValue(sample, x, fd, outOfRange)
                If outOfRange >= 0 Then
                    ' The run takes a numeric diagnostic as the percent exceedance to use.
                    If spec.HandleOutOfRange0Or100 Then Throw New Exception(CStr(outOfRange))
                    Throw New InvalidDataException($"The lookup value {Num(x)} lies outside the values of flow regime ""{source.TSIdentifier}"" ({Num(sample(sample.Count - 1))} to {Num(sample(0))}).")
                End If
                Dim other As Double = Missing
                If otherStats IsNot Nothing Then other = source.ValueAtExceedance(SortDesc(If(fd, otherStats.Pooled, otherStats.Values)), p, fd)
                results.Add(New QZ With {.Q = CSng(If(onStage, other, x)), .Z = CSng(If(onStage, x, other)), .Freq = CSng(p), .WY = 0})
            Next
        Else
            Dim wy As Integer, stageWY As Integer
            Dim result As New QZ With {.Q = CSng(FinalValue(source, q, wy))}
            result.WY = wy
            If z IsNot Nothing Then result.Z = CSng(FinalValue(source, z, stageWY))
            If spec.Wanted(0) Then
                result.Freq = CSng(spec.ExceedancePct / 100)
            ElseIf spec.Wanted(5) Then
                result.Freq = CSng(spans.Average(Function(sp) PeakCount(flow, source.FirstDay, sp)))
            ElseIf StatisticalQueryWanted(QueryOptions.Detailed) Then
                result.Freq = CSng(RateShare(source, spans))
            End If
            results.Add(result)
        End If

        WriteDump(source, results(0), q, z)
        mSummary = SummaryOf(source, spans, flow, stage)
        Return results
    End Function

    ''' <summary>The spans of the water years chosen that lie within the regime's period.</summary>
    Private Function SelectSpans(ByVal source As QZData, ByVal dayCount As Integer) As List(Of Span)
        Dim first As Date = source.FirstDay, last As Date = source.FirstDay.AddDays(dayCount - 1)
        Dim years As IEnumerable(Of Integer)
        Select Case TimeSeriesSpec.SpecType
            Case TimeSeriesSpec.enuTsSpecType.eTsSpecRange
                Dim a As Integer = Math.Min(TimeSeriesSpec.WaterYearStart, TimeSeriesSpec.WaterYearEnd)
                years = Enumerable.Range(a, Math.Abs(TimeSeriesSpec.WaterYearEnd - TimeSeriesSpec.WaterYearStart) + 1)
            Case TimeSeriesSpec.enuTsSpecType.eTsSpecIndividual
                years = {TimeSeriesSpec.IndividualWaterYear}
            Case TimeSeriesSpec.enuTsSpecType.eTsSpecPrior
                years = {PriorCritResultWaterYear}
            Case Else
                years = Enumerable.Range(WaterYear(first), WaterYear(last) - WaterYear(first) + 1)
        End Select
        Dim spans As New List(Of Span)
        For Each y As Integer In years
            If y < 2 OrElse y > 9998 Then Continue For
            Dim sp As Span = SeasonSpan(y)
            If sp.First >= first AndAlso sp.Last <= last Then spans.Add(sp)
        Next
        If spans.Count = 0 Then
            Throw New InvalidDataException($"No water year of relationship ""{CriterionName}"" ({String.Join(", ", years)}) lies within the period of flow regime ""{source.TSIdentifier}"".")
        End If
        Return spans
    End Function

    Private Shared Function WaterYear(ByVal d As Date) As Integer
        Return If(d.Month >= 10, d.Year + 1, d.Year)
    End Function

    Private Function SeasonSpan(ByVal wy As Integer) As Span
        Dim sp As New Span With {.WY = wy, .First = New Date(wy - 1, 10, 1), .Last = New Date(wy, 9, 30)}
        If SeasonalLimitWanted Then
            Dim sm, sd, em, ed As Integer
            MonthDay(SeasonStart, sm, sd)
            MonthDay(SeasonEnd, em, ed)
            sp.First = DayOf(If(sm >= 10, wy - 1, wy), sm, sd)
            sp.Last = DayOf(sp.First.Year, em, ed)
            If sp.Last < sp.First Then sp.Last = DayOf(sp.First.Year + 1, em, ed)
        End If
        Return sp
    End Function

    Private Sub MonthDay(ByVal text As String, ByRef month As Integer, ByRef day As Integer)
        Dim parts() As String = If(text, "").Split({"/"c, "-"c})
        If parts.Length < 2 OrElse Not Integer.TryParse(parts(0).Trim, month) OrElse Not Integer.TryParse(parts(1).Trim, day) OrElse
           month < 1 OrElse month > 12 OrElse day < 1 OrElse day > 31 Then
            Throw New FormatException($"The season limit ""{text}"" of relationship ""{CriterionName}"" is not a month/day.")
        End If
    End Sub

    ''' <summary>The date, with a day past the month's end (29 February) taken as its last day.</summary>
    Private Shared Function DayOf(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer) As Date
        Return New Date(year, month, Math.Min(day, Date.DaysInMonth(year, month)))
    End Function

    Private Shared Function ValueAt(ByVal series() As Single, ByVal first As Date, ByVal d As Date) As Double
        Dim i As Integer = (d - first).Days
        If i < 0 OrElse i >= series.Length OrElse series(i) = QZData.Missing Then Return Double.NaN
        Return series(i)
    End Function

    ''' <summary>The change over the rate-of-change days ending on d: the rise, the fall or either.</summary>
    Private Function RateAt(ByVal series() As Single, ByVal first As Date, ByVal d As Date) As Double
        Dim change As Double = ValueAt(series, first, d) - ValueAt(series, first, d.AddDays(-Math.Max(1, RateOfChangeDays)))
        Select Case RateOfChangeCalcType
            Case 0 : Return change
            Case 1 : Return -change
            Case Else : Return Math.Abs(change)
        End Select
    End Function

    ''' <summary>Steps 1 to 3 on one series.</summary>
    Private Function Analyze(ByVal source As QZData, ByVal series() As Single, ByVal spans As List(Of Span)) As SeriesStats
        Dim stats As New SeriesStats
        Dim rate As Boolean = StatisticalQueryWanted(QueryOptions.Detailed)
        Dim durationWanted As Boolean = StatisticalQueryWanted(QueryOptions.AsInteger)
        Dim n As Integer = If(durationWanted, Math.Max(1, DurationDays), 1)
        For Each sp As Span In spans
            Dim days As Integer = (sp.Last - sp.First).Days + 1
            Dim base(days - 1) As Double
            For i As Integer = 0 To days - 1
                base(i) = If(rate, RateAt(series, source.FirstDay, sp.First.AddDays(i)), ValueAt(series, source.FirstDay, sp.First.AddDays(i)))
            Next
            Dim yearSteps As New List(Of Double)
            For i As Integer = 0 To days - n
                Dim window As New ArraySegment(Of Double)(base, i, n)
                If window.Any(Function(w) Double.IsNaN(w)) Then Continue For
                Dim v As Double
                Select Case If(n = 1, 0, DurationType)
                    Case 2 : v = window.Max
                    Case 3 : v = window.Min
                    Case Else : v = window.Average
                End Select
                stats.Steps.Add(New KeyValuePair(Of Date, Double)(sp.First.AddDays(i), v))
                yearSteps.Add(v)
            Next
            If yearSteps.Count = 0 Then Continue For
            stats.Pooled.AddRange(yearSteps)
            stats.YearValues.Add(New KeyValuePair(Of Integer, Double)(sp.WY, YearValue(source, yearSteps, durationWanted)))
        Next
        Return stats
    End Function

    Private Function YearValue(ByVal source As QZData, ByVal steps As List(Of Double), ByVal durationWanted As Boolean) As Double
        If TimeSeriesSpec.Wanted(6) Then
            If TimeSeriesSpec.FlowDurationOption = -50 Then Return steps.Average
            Return source.ValueAtExceedance(SortDesc(steps), TimeSeriesSpec.FlowDurationOption / 100, True)
        End If
        If Not durationWanted Then Return steps.Average
        Dim choice As Integer = DurationCompute
        If choice < 0 Then choice = If(DurationType = 0 OrElse DurationType = 2, 0, 2)
        Return PickValue(source, steps, choice, DurationUserDef(0))
    End Function

    ''' <summary>The duration choices 0 minimum, 1 median, 2 maximum, 3 the value of the user's %
    ''' exceedance (flow-duration plotting positions), 4 mean.</summary>
    Private Shared Function PickValue(ByVal source As QZData, ByVal values As List(Of Double), ByVal choice As Integer, ByVal userPct As Double) As Double
        Select Case choice
            Case 0 : Return values.Min
            Case 1
                Dim s As List(Of Double) = values.OrderBy(Function(v) v).ToList
                Return If(s.Count Mod 2 = 1, s(s.Count \ 2), (s(s.Count \ 2 - 1) + s(s.Count \ 2)) / 2)
            Case 2 : Return values.Max
            Case 3 : Return source.ValueAtExceedance(SortDesc(values), userPct / 100, True)
            Case Else : Return values.Average
        End Select
    End Function

    ''' <summary>Step 4 for a result that is no lookup; wy is the water year the value comes from,
    ''' 0 when it comes from several.</summary>
    Private Function FinalValue(ByVal source As QZData, ByVal stats As SeriesStats, ByRef wy As Integer) As Double
        Dim spec As TimeSeriesSpec = TimeSeriesSpec
        Dim value As Double
        Dim fromYears As Boolean = True
        If spec.Wanted(0) Then
            Dim fd As Boolean = spec.AnalysisType = 1
            fromYears = Not fd OrElse spec.Wanted(6)
            value = source.ValueAtExceedance(SortDesc(If(fromYears, stats.Values, stats.Pooled)), spec.ExceedancePct / 100, fd)
        ElseIf StatisticalQueryWanted(QueryOptions.AsInteger) AndAlso DurationSelect >= 0 Then
            value = PickValue(source, stats.Values, DurationSelect, DurationUserDef(1))
            fromYears = DurationSelect <= 2
        Else
            value = stats.Values.Average
            fromYears = stats.YearValues.Count = 1
        End If
        ' The water year whose value is nearest the result.
        wy = If(fromYears, stats.YearValues.OrderBy(Function(y) Math.Abs(y.Value - value)).First.Key, 0)
        Return value
    End Function

    Private Shared Function SortDesc(ByVal values As IEnumerable(Of Double)) As List(Of Double)
        Return values.OrderByDescending(Function(v) v).ToList
    End Function

    ''' <summary>The lookup value(s) for the regime: the value, the range, or this regime's entry
    ''' of the lookup table (&lt;item id="TSID" value=".." min=".." max=".."/&gt;, or name for id).</summary>
    Private Function LookupValues(ByVal source As QZData) As List(Of Double)
        Dim spec As TimeSeriesSpec = TimeSeriesSpec
        Select Case spec.LookupType
            Case 0 : Return New List(Of Double) From {spec.LookupValue}
            Case 2 : Return New List(Of Double) From {Math.Min(spec.LookupRangeMin, spec.LookupRangeMax), Math.Max(spec.LookupRangeMin, spec.LookupRangeMax)}
        End Select
        For Each item As XmlElement In spec.LookupTable.SelectNodes("item")
            If item.GetAttribute("id") = CStr(source.TSID) OrElse (Not item.HasAttribute("id") AndAlso String.Equals(item.GetAttribute("name"), source.TSIdentifier, StringComparison.OrdinalIgnoreCase)) Then
                If spec.LookupType = 1 Then Return New List(Of Double) From {ParseNumber(item.GetAttribute("value"))}
                Dim a As Double = ParseNumber(item.GetAttribute("min")), b As Double = ParseNumber(item.GetAttribute("max"))
                Return New List(Of Double) From {Math.Min(a, b), Math.Max(a, b)}
            End If
        Next
        Throw New InvalidDataException($"The lookup table of relationship ""{CriterionName}"" has no entry for flow regime ""{source.TSIdentifier}"".")
    End Function

    ''' <summary>Peaks of the flow in the span between the two limits (inclusive): a day higher
    ''' than the day before whose level, held over equal days, is followed by a lower day.</summary>
    Private Function PeakCount(ByVal series() As Single, ByVal first As Date, ByVal sp As Span) As Integer
        Dim count As Integer = 0
        Dim lo As Double = Math.Min(TimeSeriesSpec.PeaksLower, TimeSeriesSpec.PeaksUpper)
        Dim hi As Double = Math.Max(TimeSeriesSpec.PeaksLower, TimeSeriesSpec.PeaksUpper)
        For i As Integer = 0 To (sp.Last - sp.First).Days
            Dim d As Date = sp.First.AddDays(i)
            Dim v As Double = ValueAt(series, first, d)
            If Double.IsNaN(v) OrElse Not (v > ValueAt(series, first, d.AddDays(-1))) Then Continue For
            Dim nextDay As Date = d.AddDays(1)
            Do While ValueAt(series, first, nextDay) = v
                nextDay = nextDay.AddDays(1)
            Loop
            If ValueAt(series, first, nextDay) < v AndAlso v >= lo AndAlso v <= hi Then count += 1
        Next
        Return count
    End Function

    ''' <summary>The share of the days whose rate of change of the chosen parameter (stage or
    ''' flow) reaches the rate-of-change value; -901 without that series.</summary>
    Private Function RateShare(ByVal source As QZData, ByVal spans As List(Of Span)) As Double
        Dim series() As Single = source.Series(RateOfChangeParam = 0)
        If series Is Nothing Then Return Missing
        Dim total As Integer = 0, met As Integer = 0
        For Each sp As Span In spans
            For i As Integer = 0 To (sp.Last - sp.First).Days
                Dim r As Double = RateAt(series, source.FirstDay, sp.First.AddDays(i))
                If Double.IsNaN(r) Then Continue For
                total += 1
                If r >= RateOfChangeValue Then met += 1
            Next
        Next
        Return If(total = 0, Missing, met / total)
    End Function

    ''' <summary>Fills the regime's arrays when they were started for this relationship: the
    ''' result, the water-year values and the steps.</summary>
    Private Sub WriteDump(ByVal source As QZData, ByVal result As QZ, ByVal q As SeriesStats, ByVal z As SeriesStats)
        Dim dump As XmlElement = source.XMLDump
        If dump Is Nothing OrElse dump.GetAttribute("relationship") <> CriterionName Then Return
        Dim res As XmlElement = CType(dump.SelectSingleNode("result"), XmlElement)
        res.SetAttribute("Q", result.Q.ToString(Inv))
        res.SetAttribute("Z", result.Z.ToString(Inv))
        res.SetAttribute("Freq", result.Freq.ToString(Inv))
        res.SetAttribute("WY", CStr(result.WY))
        Dim stageYears As Dictionary(Of Integer, Double) = If(z Is Nothing, New Dictionary(Of Integer, Double), z.YearValues.ToDictionary(Function(y) y.Key, Function(y) y.Value))
        Dim years As XmlElement = AppendNew(dump, "wateryears")
        For Each y As KeyValuePair(Of Integer, Double) In q.YearValues
            Dim e As XmlElement = AppendNew(years, "wy")
            e.SetAttribute("year", CStr(y.Key))
            e.SetAttribute("flow", Fmt(y.Value))
            e.SetAttribute("stage", Fmt(If(stageYears.ContainsKey(y.Key), stageYears(y.Key), Missing)))
        Next
        Dim stageSteps As Dictionary(Of Date, Double) = If(z Is Nothing, New Dictionary(Of Date, Double), z.Steps.ToDictionary(Function(s) s.Key, Function(s) s.Value))
        Dim steps As XmlElement = AppendNew(dump, "steps")
        For Each s As KeyValuePair(Of Date, Double) In q.Steps
            Dim e As XmlElement = AppendNew(steps, "step")
            e.SetAttribute("date", s.Key.ToString(QZData.DayFormat, Inv))
            e.SetAttribute("flow", Fmt(s.Value))
            e.SetAttribute("stage", Fmt(If(stageSteps.ContainsKey(s.Key), stageSteps(s.Key), Missing)))
        Next
    End Sub

    ''' <summary>What the evaluation used of the regime: period, water years, days, missing days
    ''' and the range and mean of flow and stage on those days.</summary>
    Private Function SummaryOf(ByVal source As QZData, ByVal spans As List(Of Span), ByVal flow() As Single, ByVal stage() As Single) As XmlElement
        Dim elt As XmlElement = NewElement("DataSet")
        elt.SetAttribute("relationship", CriterionName)
        elt.SetAttribute("regime", source.TSIdentifier)
        elt.SetAttribute("id", CStr(source.TSID))
        elt.SetAttribute("reference", source.IsReference.ToString.ToLower)
        elt.SetAttribute("starting", source.FirstDay.ToString(QZData.DayFormat, Inv))
        elt.SetAttribute("ending", source.FirstDay.AddDays(flow.Length - 1).ToString(QZData.DayFormat, Inv))
        elt.SetAttribute("wateryears", String.Join(" ", spans.Select(Function(sp) sp.WY)))
        Dim days As Integer = spans.Sum(Function(sp) (sp.Last - sp.First).Days + 1)
        elt.SetAttribute("days", CStr(days))
        For Each kind As String In {"flow", "stage"}
            Dim series() As Single = If(kind = "flow", flow, stage)
            If series Is Nothing Then Continue For
            Dim vals As New List(Of Double)
            For Each sp As Span In spans
                For i As Integer = 0 To (sp.Last - sp.First).Days
                    Dim v As Double = ValueAt(series, source.FirstDay, sp.First.AddDays(i))
                    If Not Double.IsNaN(v) Then vals.Add(v)
                Next
            Next
            elt.SetAttribute(kind & "missing", CStr(days - vals.Count))
            If vals.Count = 0 Then Continue For
            elt.SetAttribute(kind & "min", Fmt(vals.Min))
            elt.SetAttribute(kind & "mean", Fmt(vals.Average))
            elt.SetAttribute(kind & "max", Fmt(vals.Max))
        Next
        Return elt
    End Function

    ''' <summary>The data summary of the last evaluation (&lt;DataSet&gt;).</summary>
    Public ReadOnly Property GetSummaryDataDump As XmlElement
        Get
            Return mSummary
        End Get
    End Property
#End Region

#Region "Eco value and hypothesis"

    ''' <summary>The eco-health value at x on the curve (&lt;item flowfreq|flow value/&gt;), linear
    ''' between points and held at the end values; x is a flow, or for a lookup relationship an
    ''' exceedance fraction, read on the curve in percent (%X). -901 for a missing x or an empty curve.</summary>
    Public Function GetEcoValue(ByVal value As Single, ByVal source As QZData, ByVal isFrequency As Boolean) As Double
        Return EcoValueOn(HypoPoints(), If(isFrequency AndAlso value <> Missing, value * 100, value))
    End Function

    ''' <summary>The points of the eco-health curve, by x.</summary>
    Private Function HypoPoints() As List(Of KeyValuePair(Of Single, Single))
        Dim points As New List(Of KeyValuePair(Of Single, Single))
        If HypoCurve Is Nothing Then Return points
        For Each item As XmlElement In HypoCurve.SelectNodes("item")
            Dim x As String = If(item.HasAttribute("flowfreq"), item.GetAttribute("flowfreq"), item.GetAttribute("flow"))
            points.Add(New KeyValuePair(Of Single, Single)(CSng(ParseNumber(x)), CSng(ParseNumber(item.GetAttribute("value")))))
        Next
        Return points.OrderBy(Function(p) p.Key).ToList
    End Function

    Private Shared Function EcoValueOn(ByVal points As List(Of KeyValuePair(Of Single, Single)), ByVal value As Single) As Double
        If value = Missing OrElse points.Count = 0 Then Return Missing
        Return QZData.Interpolate(points.ConvertAll(Function(p) p.Key), points.ConvertAll(Function(p) p.Value), value)
    End Function

    ''' <summary>
    ''' The change of a result against the reference regime's, read by the hypothesis: +1 when it
    ''' goes the way the hypothesis calls good (+: up, -: down), -1 the other way, 0 for none;
    ''' with the Δ hypothesis the eco values are compared. percentDelta is the size of the change,
    ''' |value - reference| / |reference| × 100.
    ''' </summary>
    Public Function EcoHealthResult(ByVal value As Single, ByVal referenceValue As Single, ByVal source As QZData, ByRef percentDelta As Single, ByVal isFrequency As Boolean) As enuEcoHealthDelta
        If EcoHealthOption = enuEcoHealthDelta.eDeltaDifference Then
            Return ComputeEcoHealthIndexFromEcovalue(CSng(GetEcoValue(value, source, isFrequency)), CSng(GetEcoValue(referenceValue, source, isFrequency)), percentDelta)
        End If
        percentDelta = PercentChange(value, referenceValue)
        Dim change As Integer = Math.Sign(value - referenceValue)
        Return CType(If(EcoHealthOption = enuEcoHealthDelta.eDeltaNegative, -change, change), enuEcoHealthDelta)
    End Function

    ''' <summary>The change of an eco value against the reference regime's: +1 up, -1 down, 0
    ''' none or not computed (-901); percentDelta as for EcoHealthResult.</summary>
    Public Function ComputeEcoHealthIndexFromEcovalue(ByVal ecoValue As Single, ByVal referenceEcoValue As Single, ByRef percentDelta As Single) As enuEcoHealthDelta
        If ecoValue = Missing OrElse referenceEcoValue = Missing Then
            percentDelta = 0
            Return enuEcoHealthDelta.eDeltaNoChange
        End If
        percentDelta = PercentChange(ecoValue, referenceEcoValue)
        Return CType(Math.Sign(ecoValue - referenceEcoValue), enuEcoHealthDelta)
    End Function

    Private Shared Function PercentChange(ByVal value As Double, ByVal reference As Double) As Single
        If reference = 0 Then Return If(value = 0, 0, 100)
        Return CSng(Math.Abs(value - reference) / Math.Abs(reference) * 100)
    End Function

    ''' <summary>
    ''' The eco value of each step and water year of a regime's arrays, with the reference
    ''' regime's of the same date (refecovalue) and the difference (delta); the arrays file is
    ''' written again. A lookup's curve is on exceedance, which steps have not, so it adds none.
    ''' </summary>
    Public Sub ComputeTSEcoValue(ByVal arrayDump As XmlElement, ByVal referenceDump As XmlElement, ByVal source As QZData, ByVal model As ModelData, ByVal notUsed As Object)
        If arrayDump Is Nothing OrElse TimeSeriesSpec.mblnLookup Then Return
        Dim curve As List(Of KeyValuePair(Of Single, Single)) = HypoPoints()
        For Each path As String In {"steps/step", "wateryears/wy"}
            Dim key As String = If(path.StartsWith("steps"), "date", "year")
            Dim reference As New Dictionary(Of String, Double)
            If referenceDump IsNot Nothing Then
                For Each e As XmlElement In referenceDump.SelectNodes(path)
                    reference(e.GetAttribute(key)) = EcoValueOn(curve, CSng(ParseNumber(e.GetAttribute("flow"))))
                Next
            End If
            For Each e As XmlElement In arrayDump.SelectNodes(path)
                Dim eco As Double = EcoValueOn(curve, CSng(ParseNumber(e.GetAttribute("flow"))))
                e.SetAttribute("ecovalue", Fmt(eco))
                Dim refEco As Double
                If reference.TryGetValue(e.GetAttribute(key), refEco) Then
                    e.SetAttribute("refecovalue", Fmt(refEco))
                    e.SetAttribute("delta", Fmt(If(eco = Missing OrElse refEco = Missing, Missing, eco - refEco)))
                End If
            Next
        Next
        Dim doc As New XmlDocument
        For Each node As XmlNode In arrayDump.OwnerDocument.ChildNodes
            If TypeOf node Is XmlDeclaration OrElse TypeOf node Is XmlProcessingInstruction Then doc.AppendChild(doc.ImportNode(node, True))
        Next
        doc.AppendChild(doc.ImportNode(arrayDump, True))
        Dim file As String = QZData.ArraysXmlFile(model.WorkingFolder, CriterionName, source.TSIdentifier)
        Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        doc.Save(file)
    End Sub
#End Region

#Region "Result element"

    ''' <summary>
    ''' A new &lt;TSrelationship&gt; (FQrelationship, FDrelationship by AnalysisCode) describing
    ''' the relationship, with &lt;Options TrackConfidence TrackHypotheses&gt;&lt;IndexesSelected/&gt;
    ''' &lt;Confidence/&gt;&lt;/Options&gt;; Confidence is the stars as a fraction of five.
    ''' </summary>
    Public ReadOnly Property OutputShellXML As XmlElement
        Get
            Dim elt As XmlElement = NewElement(AnalysisCode & "relationship")
            Dim doc As XmlDocument = elt.OwnerDocument
            elt.SetAttribute("name", CriterionName)
            elt.SetAttribute("id", CStr(ID))
            elt.SetAttribute("description", Description)
            elt.SetAttribute("statistic", StatisticText)
            elt.SetAttribute("lookup", TimeSeriesSpec.mblnLookup.ToString.ToLower)
            elt.SetAttribute("hypothesis", If(EcoHealthOption = enuEcoHealthDelta.eDeltaNegative, "-", If(EcoHealthOption = enuEcoHealthDelta.eDeltaDifference, "delta", "+")))
            Dim opts As XmlElement = AppendNew(elt, "Options")
            opts.SetAttribute("TrackConfidence", Me.Options(Processing.Confidence).ToString.ToLower)
            opts.SetAttribute("TrackHypotheses", Me.Options(Processing.EcoValue).ToString.ToLower)
            opts.AppendChild(doc.CreateElement("IndexesSelected")).InnerText = IndexesSelected
            opts.AppendChild(doc.CreateElement("Confidence")).InnerText = Num(ConfidenceLevel / 5)
            Return elt
        End Get
    End Property

    ''' <summary>The relationship's settings in words, for the reports.</summary>
    Private ReadOnly Property StatisticText As String
        Get
            Dim spec As TimeSeriesSpec = TimeSeriesSpec
            Dim parts As New List(Of String)
            If SeasonalLimitWanted Then parts.Add($"season {SeasonStart} to {SeasonEnd}")
            If StatisticalQueryWanted(QueryOptions.AsInteger) Then parts.Add($"{DurationDays}-day {({"average low", "average high", "sustained low", "sustained high"})(Math.Max(0, Math.Min(3, DurationType)))}")
            If StatisticalQueryWanted(QueryOptions.Detailed) Then parts.Add($"{({"rising", "falling", "absolute"})(Math.Max(0, Math.Min(2, RateOfChangeCalcType)))} {If(RateOfChangeParam = 0, "stage", "flow")} rate of change of {Num(RateOfChangeValue)} per {RateOfChangeDays} days")
            Select Case spec.SpecType
                Case TimeSeriesSpec.enuTsSpecType.eTsSpecRange : parts.Add($"water years {spec.WaterYearStart} to {spec.WaterYearEnd}")
                Case TimeSeriesSpec.enuTsSpecType.eTsSpecIndividual : parts.Add($"water year {spec.IndividualWaterYear}")
                Case TimeSeriesSpec.enuTsSpecType.eTsSpecPrior : parts.Add($"water year of relationship {spec.PriorCriterionNumber}")
            End Select
            Dim method As String = If(spec.AnalysisType = 1, "flow duration", "flow frequency")
            If spec.Wanted(0) Then parts.Add($"{Num(spec.ExceedancePct)} % exceedance ({method})")
            If spec.mblnLookup Then parts.Add($"lookup of {If(spec.LookupParam = 1, "stage", "flow")} ({method})")
            If spec.Wanted(5) Then parts.Add($"peaks between {Num(spec.PeaksLower)} and {Num(spec.PeaksUpper)}")
            If spec.Wanted(6) Then parts.Add($"seasons at {Num(spec.FlowDurationOption)} % exceedance")
            Return String.Join("; ", parts)
        End Get
    End Property

    ''' <summary>A value of the arrays and the summary, to the precision of the data (single).</summary>
    Private Shared Function Fmt(ByVal value As Double) As String
        Return CSng(value).ToString(Inv)
    End Function

    Private Shared Function ParseNumber(ByVal text As String) As Double
        Dim v As Double
        If Double.TryParse(text, NumberStyles.Float, Inv, v) OrElse Double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, v) Then Return v
        Return Missing
    End Function
#End Region
End Class
