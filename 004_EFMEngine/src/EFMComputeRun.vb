Imports System.Globalization
Imports System.Threading

''' <summary>
''' The run: read the active, valid flow regimes, evaluate every active relationship on each,
''' compare each with the reference regime, and write efmoutput.xml (with the confidence indexes)
''' and efmdatasummary.xml into the working folder, and the arrays when a relationship asks.
''' With a synchronization context (a window's thread) the run goes on a worker thread and its
''' events are posted to that context; without one it runs within Init_Now.
''' </summary>
Partial Public Class EFMCompute

    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Shared ReadOnly RelationshipKinds() As String = {"TSrelationship", "FQrelationship", "FDrelationship"}

    Private mContext As SynchronizationContext
    Private mModel As ModelData
    Private mRegimes As New List(Of QZData)
    Private mDoing As String = ""
    Private mRawOutput As XmlElement
    Private mDataSet As XmlElement
    Private mLog As StreamWriter
    Private mLogStart As Date

    ' Per relationship: its result element, and the reference regime's result, eco value and arrays.
    Private mShells As Dictionary(Of Criterion, XmlElement)
    Private mRefResult As Dictionary(Of Criterion, QZ)
    Private mRefEco As Dictionary(Of Criterion, Single)
    Private mRefDump As Dictionary(Of Criterion, XmlElement)
    ' Results by relationship and regime, for relationships that take the water year of an earlier one.
    Private mPriorResults As Dictionary(Of Criterion, Dictionary(Of QZData, List(Of QZ)))

    ''' <summary>One regime's evaluation of a relationship.</summary>
    Private Class Evaluated
        Public Regime As QZData
        Public Dataset As XmlElement
        Public Results As List(Of QZ)
        Public Dump As XmlElement
    End Class

    Private Sub Run()
        mContext = SynchronizationContext.Current
        If mContext Is Nothing Then
            RunAll()
        Else
            Dim worker As New Thread(AddressOf RunAll) With {.IsBackground = True, .Name = "EFM compute"}
            worker.Start()
        End If
    End Sub

    Private Sub DisposeRun()
        mblnCancelRequested = True
    End Sub

#Region "Events"

    Private Sub Raise(ByVal raiseIt As Action)
        If mContext Is Nothing Then
            raiseIt()
        Else
            mContext.Post(Sub(state) raiseIt(), Nothing)
        End If
    End Sub

    Private Sub Doing(ByVal message As String)
        mDoing = message
        Log(message)
        Raise(Sub() RaiseEvent LatelyDoing(message))
    End Sub

    ''' <summary>The status of a running step flashes, so that a click on it cancels the run.</summary>
    Private Sub Status(ByVal message As String, Optional ByVal flash As Boolean = True)
        Raise(Sub() RaiseEvent StatusMessage(message, flash))
    End Sub

    Private Sub Percent(ByVal value As Single)
        Raise(Sub() RaiseEvent ComputeStatus(value))
    End Sub

    Private Sub Evaluations(ByVal count As Integer, ByVal max As Integer)
        Raise(Sub() RaiseEvent Progress(count, max))
    End Sub

    Private Sub Readings(ByVal count As Integer, ByVal max As Integer)
        Raise(Sub() RaiseEvent Progress_Populate(count, max))
    End Sub
#End Region

    ''' <summary>The steps of a run; Close ends every run, YoImDone only one that wrote its results.</summary>
    Private Sub RunAll()
        Try
            mModel = ModelData
            If mModel Is Nothing Then Throw New InvalidOperationException("There is no project to compute.")
            StartLog()
            Initialize()
            EvaluateAll()
            If mblnCancelRequested Then
                Doing("User chose to cancel")
                Status("Computation cancelled", False)
            Else
                Summations()
                PostProcess()
                mblnAllOK = True
                Percent(100)
                Status("Completed", False)
                Raise(Sub() RaiseEvent YoImDone())
                Doing("")
            End If
        Catch ex As Exception
            mstrErrorMessage = ex.Message & " (" & mDoing & ")"
            Log(mstrErrorMessage)
            Status(mstrErrorMessage, False)
        Finally
            For Each regime As QZData In mRegimes
                regime.ReleaseData()
            Next
            If mLog IsNot Nothing Then mLog.Dispose()
            mLog = Nothing
            Raise(Sub() RaiseEvent Close())
        End Try
    End Sub

    Private Sub Initialize()
        Doing("Initializing")
        If String.IsNullOrEmpty(mModel.WorkingFolder) Then Throw New InvalidDataException("The project has no working folder.")
        Directory.CreateDirectory(mModel.WorkingFolder)
        mRawOutput = mModel.NewResultOutputElt("output", IsNetworkDrive(mModel.WorkingFolder), CheckedStyleSheet("ResultsToolStripMenuItem", "EFMstats.xsl"))
        mDataSet = Nothing
        mShells = New Dictionary(Of Criterion, XmlElement)
        mRefResult = New Dictionary(Of Criterion, QZ)
        mRefEco = New Dictionary(Of Criterion, Single)
        mRefDump = New Dictionary(Of Criterion, XmlElement)
        mPriorResults = New Dictionary(Of Criterion, Dictionary(Of QZData, List(Of QZ)))
    End Sub

    ''' <summary>The style sheet of the first checked entry of a style-sheet menu, else the default.</summary>
    Private Function CheckedStyleSheet(ByVal menuName As String, ByVal defaultSheet As String) As String
        Dim menu As SubMenu = Nothing
        If mModel.MenuCustom IsNot Nothing AndAlso mModel.MenuCustom.Menus.TryGetValue(menuName, menu) Then
            For Each item As MenuItem In menu.Items.Values
                If item.IsChecked Then Return item.Value
            Next
        End If
        Return defaultSheet
    End Function

    ''' <summary>
    ''' Reads the regimes and evaluates the relationships a chunk of MaxQZJobSize regimes at a time
    ''' (all at once when not set), each chunk's data released after it. The reference regime
    ''' goes first and stays read, so every chunk's deltas are taken against its results.
    ''' </summary>
    Private Sub EvaluateAll()
        mRegimes = New List(Of QZData)
        For n As Integer = 1 To mModel.TimeSeriesRecordFileCount
            Dim regime As QZData = mModel.get_QZData(n)
            If regime.Active AndAlso regime.Valid Then mRegimes.Add(regime)
        Next
        Dim reference As QZData = mRegimes.FirstOrDefault(Function(r) r.IsReference)
        If reference IsNot Nothing Then
            mRegimes.Remove(reference)
            mRegimes.Insert(0, reference)
        End If
        Dim info As XmlElement = AppendNew(mRawOutput, "datasetinfo")
        If mRegimes.Count = 0 Then Return

        ' Only active relationships with a season, a duration or a rate of change are evaluated.
        Dim criteria As New List(Of Criterion)
        For Each entry As DictionaryEntry In mModel.CriterionNames
            Dim crit As Criterion = mModel.Criterion(CStr(entry.Value))
            If crit.Active AndAlso (crit.SeasonalLimitWanted OrElse crit.StatisticalQueryWanted(Criterion.QueryOptions.AsInteger) OrElse
                                    crit.StatisticalQueryWanted(Criterion.QueryOptions.Detailed)) Then
                criteria.Add(crit)
                mShells(crit) = CType(mRawOutput.AppendChild(mRawOutput.OwnerDocument.ImportNode(crit.OutputShellXML, True)), XmlElement)
                mPriorResults(crit) = New Dictionary(Of QZData, List(Of QZ))
            End If
        Next
        mDataSet = NewElement("DataSets")

        Dim chunkSize As Integer = If(MaxQZJobSize > 0, MaxQZJobSize, mRegimes.Count)
        Dim total As Integer = Math.Max(1, criteria.Count * mRegimes.Count)
        Dim evaluated As Integer = 0
        Percent(0)
        For start As Integer = 0 To mRegimes.Count - 1 Step chunkSize
            Dim chunk As List(Of QZData) = mRegimes.Skip(start).Take(chunkSize).ToList
            For Each regime As QZData In chunk
                If mblnCancelRequested Then Return
                Populate(regime, info)
                Readings(mRegimes.IndexOf(regime) + 1, mRegimes.Count)
            Next
            For Each crit As Criterion In criteria
                If mblnCancelRequested Then Return
                EvaluateCriterion(crit, chunk)
                evaluated += chunk.Count
                Evaluations(evaluated, total)
                Percent(CSng(100 * evaluated / total))
            Next
            For Each regime As QZData In chunk
                If regime IsNot reference Then regime.ReleaseData()
            Next
        Next
    End Sub

    Private Sub Populate(ByVal regime As QZData, ByVal info As XmlElement)
        regime.MissingDataIdentifiers = mModel.MissingDataIdentifiers
        Doing("Populating " & regime.TSIdentifier)
        Status("Reading from time series record """ & regime.TSIdentifier & """")
        regime.UseSI = mModel.UseSI
        regime.CheckMissing = mModel.CheckMissing
        regime.ProjectName = ProjectName
        regime.WriteInput = If(regime.IsHDF5Import, WriteRatingsToArraysHDF, WriteInputToDSS)
        regime.Populate(mModel.WorkingFolder, OutputDSSFile, Nothing)
        regime.ComputeRatingCurve(Nothing, OutputDSSFile, WriteRatingCurvesToDSS)
        info.AppendChild(info.OwnerDocument.ImportNode(regime.NewOutputTSElt(regime.IsReference), True))
        regime.SetPlotPostionOptions(mModel.PlottingPositionMethodFF, mModel.PlottingPositionMethodFD)
        regime.SetPPGenConst()
    End Sub

    ''' <summary>One relationship on the regimes of a chunk: each dataset with its results or its
    ''' diagnostic and eco value, then the hypothesis against the reference regime, then the eco
    ''' values of the arrays.</summary>
    Private Sub EvaluateCriterion(ByVal crit As Criterion, ByVal chunk As List(Of QZData))
        Dim shell As XmlElement = mShells(crit)
        Dim doc As XmlDocument = shell.OwnerDocument
        Dim wf As String = mModel.WorkingFolder
        Dim arrays As Boolean = crit.Options(Criterion.Processing.Arrays)
        Dim track As Boolean = crit.Options(Criterion.Processing.EcoValue)
        Dim items As New List(Of Evaluated)
        Dim pct As Single

        For Each regime As QZData In chunk
            Doing("Evaluating: " & crit.CriterionName)
            Status("Evaluating: " & crit.CriterionName)
            Dim dataset As XmlElement = CType(shell.AppendChild(doc.ImportNode(regime.NewOutputTSElt(regime.IsReference), True)), XmlElement)
            regime.ProjectName = ProjectName
            ' A regime imported from HDF5 writes its arrays only when its batch did not limit them to other rows or columns.
            Dim regimeArrays As Boolean = arrays AndAlso (Not regime.IsHDF5Import OrElse regime.HDF5ImportObj.WriteArrays)
            If regimeArrays Then regime.StartArrayDump(IsNetworkDrive(wf), wf, crit.CriterionName, BackgroundImageFileName, CheckedStyleSheet("ArraysToolStripMenuItem", "arrays.xsl"))

            Dim item As New Evaluated With {.Regime = regime, .Dataset = dataset, .Results = New List(Of QZ)}
            Dim errmsg As String = ""
            Try
                item.Results = CalcCrit(crit, regime)
            Catch ex As Exception
                errmsg = ex.Message
            End Try
            Status("Writing computation arrays")
            Dim results As List(Of QZ) = item.Results
            If regimeArrays AndAlso results.Count > 0 Then
                item.Dump = CType(regime.XMLDump.CloneNode(True), XmlElement)
                regime.CloseArrayDump(wf, crit.AnalysisCode, mModel.ArraysFormat, OutputDSSFile, Nothing)
            End If

            regime.EcoValue = QZData.Missing
            If results.Count = 0 Then
                If regime.IsReference Then mRefResult.Remove(crit)
                dataset.SetAttribute("ok", "false")
                dataset.SetAttribute("diagnostic", errmsg)
                dataset.SetAttribute("hypothesis", "n/a")
                ' A lookup outside the data gives its exceedance in percent as the diagnostic.
                If track AndAlso crit.TimeSeriesSpec.HandleOutOfRange0Or100 AndAlso IsNumeric(errmsg) Then
                    regime.EcoValue = CSng(crit.GetEcoValue(CSng(CDbl(errmsg) / 100), regime, True))
                    dataset.SetAttribute("ecovalue", Txt(regime.EcoValue))
                    If mRefEco.ContainsKey(crit) AndAlso Not regime.IsReference Then
                        SetHypothesis(dataset, crit.ComputeEcoHealthIndexFromEcovalue(regime.EcoValue, mRefEco(crit), pct), pct)
                    End If
                End If
                dataset.SetAttribute("range", regime.IsRangeLookup.ToString.ToLower)
            Else
                If regime.IsReference Then mRefResult(crit) = If(regime.IsRangeLookup AndAlso results.Count > 1, RangeSpan(results), results(0))
                If track Then
                    If crit.TimeSeriesSpec.mblnLookup Then
                        regime.EcoValue = CSng(crit.GetEcoValue(LookupFrequency(crit, results), regime, True))
                    Else
                        regime.EcoValue = CSng(crit.GetEcoValue(results(0).Q, regime, False))
                    End If
                End If
                dataset.SetAttribute("ecovalue", Txt(regime.EcoValue))
                mDataSet.AppendChild(mDataSet.OwnerDocument.ImportNode(crit.GetSummaryDataDump, True))
                dataset.AppendChild(doc.ImportNode(results(0).AsXML, True))
                If regime.IsRangeLookup Then
                    dataset.SetAttribute("range", "true")
                    CType(dataset.LastChild, XmlElement).SetAttribute("range_value", "Min")
                    If results.Count > 1 Then
                        CType(dataset.AppendChild(doc.ImportNode(results(1).AsXML, True)), XmlElement).SetAttribute("range_value", "Max")
                    End If
                    ' A range lookup with only its minimum is written but not ok.
                    dataset.SetAttribute("ok", (results.Count > 1).ToString.ToLower)
                Else
                    dataset.SetAttribute("ok", "true")
                End If
            End If
            If regime.IsReference Then
                mRefEco(crit) = regime.EcoValue
                mRefDump(crit) = item.Dump
            End If
            mPriorResults(crit)(regime) = results
            items.Add(item)
        Next

        ' The hypothesis of each result against the reference regime's.
        Dim reference As QZ = Nothing
        mRefResult.TryGetValue(crit, reference)
        For Each item As Evaluated In items
            Dim results As List(Of QZ) = item.Results
            If results.Count = 0 OrElse reference Is Nothing Then Continue For
            Dim dataset As XmlElement = item.Dataset
            ' Deltas need flow and stage of both; otherwise they are written as 0.
            If results(0).Q = QZData.Missing OrElse reference.Q = QZData.Missing OrElse results(0).Z = QZData.Missing OrElse reference.Z = QZData.Missing Then
                dataset.SetAttribute("deltafactor", "0")
                dataset.SetAttribute("deltapercent", "0")
            ElseIf Not track Then
                dataset.SetAttribute("hypothesis", "n/a")
            Else
                Dim hypothesis As Criterion.enuEcoHealthDelta
                If crit.EcoHealthOption = Criterion.enuEcoHealthDelta.eDeltaDifference Then
                    hypothesis = crit.ComputeEcoHealthIndexFromEcovalue(item.Regime.EcoValue, mRefEco(crit), pct)
                ElseIf crit.TimeSeriesSpec.mblnLookup Then
                    hypothesis = crit.EcoHealthResult(LookupFrequency(crit, results), reference.Freq, item.Regime, pct, True)
                Else
                    hypothesis = crit.EcoHealthResult(results(0).Q, reference.Q, item.Regime, pct, False)
                End If
                SetHypothesis(dataset, hypothesis, pct)
                If crit.Options(Criterion.Processing.Arrays) AndAlso mModel.ArraysFormat <> QZData.enuArraysFormat.eXML AndAlso item.Dump IsNot Nothing Then
                    CType(item.Dump.SelectSingleNode("result"), XmlElement).SetAttribute("ecovalue", Txt(item.Regime.EcoValue))
                    item.Regime.PostArrayDump(wf, crit.CriterionName)
                End If
            End If
        Next

        ' The eco value of each step of the arrays, against the reference regime's.
        If arrays AndAlso track AndAlso mModel.ArraysFormat <> QZData.enuArraysFormat.eETabDat Then
            Dim referenceDump As XmlElement = Nothing
            mRefDump.TryGetValue(crit, referenceDump)
            For Each item As Evaluated In items
                crit.ComputeTSEcoValue(item.Dump, referenceDump, item.Regime, mModel, Nothing)
            Next
        End If
    End Sub

    ''' <summary>The reference of a range lookup: the span between its minimum and maximum results.</summary>
    Private Shared Function RangeSpan(ByVal results As List(Of QZ)) As QZ
        Dim span As QZ = results(0).Clone
        Dim a As QZ = results(0), b As QZ = results(1)
        span.Z = If(a.Z = QZData.Missing OrElse b.Z = QZData.Missing, QZData.Missing, Math.Abs(a.Z - b.Z))
        span.Q = If(a.Q = QZData.Missing OrElse b.Q = QZData.Missing, QZData.Missing, Math.Abs(a.Q - b.Q))
        span.Freq = If(a.Freq = QZData.Missing OrElse b.Freq = QZData.Missing, QZData.Missing, Math.Abs(a.Freq - b.Freq))
        Return span
    End Function

    ''' <summary>A lookup's frequency: that of its result, or the span of a range lookup's two.</summary>
    Private Shared Function LookupFrequency(ByVal crit As Criterion, ByVal results As List(Of QZ)) As Single
        If (crit.TimeSeriesSpec.LookupType = 2 OrElse crit.TimeSeriesSpec.LookupType = 3) AndAlso results.Count > 1 Then
            Return Math.Abs(results(0).Freq - results(1).Freq)
        End If
        Return results(0).Freq
    End Function

    Private Shared Sub SetHypothesis(ByVal dataset As XmlElement, ByVal hypothesis As Criterion.enuEcoHealthDelta, ByVal pct As Single)
        dataset.SetAttribute("deltafactor", CStr(CInt(hypothesis)))
        dataset.SetAttribute("deltapercent", Txt(pct))
        Select Case Math.Sign(CInt(hypothesis))
            Case 1 : dataset.SetAttribute("hypothesis", "Pos")
            Case -1 : dataset.SetAttribute("hypothesis", "Neg")
            Case Else : dataset.SetAttribute("hypothesis", "NC")
        End Select
    End Sub

    ''' <summary>A relationship whose water year comes from an earlier one takes that one's result
    ''' for the same regime.</summary>
    Private Function CalcCrit(ByVal crit As Criterion, ByVal regime As QZData) As List(Of QZ)
        Dim spec As TimeSeriesSpec = crit.TimeSeriesSpec
        If spec.SpecType = TimeSeriesSpec.enuTsSpecType.eTsSpecPrior AndAlso spec.PriorCriterionNumber > 0 Then
            Dim prior As Criterion = mModel.CriterionByIndex(spec.PriorCriterionNumber)
            Dim byRegime As Dictionary(Of QZData, List(Of QZ)) = Nothing
            Dim results As List(Of QZ) = Nothing
            If Not (mPriorResults.TryGetValue(prior, byRegime) AndAlso byRegime.TryGetValue(regime, results) AndAlso results.Count > 0) Then
                Throw New InvalidOperationException($"Relationship ""{prior.CriterionName}"", which gives the water year, has no result for flow regime ""{regime.TSIdentifier}"".")
            End If
            crit.PriorCritResultWaterYear = results(0).WY
        End If
        Doing("Evaluating " & crit.CriterionName)
        Return crit.Evaluate(regime, "")
    End Function

    ''' <summary>
    ''' Each dataset of a relationship with Ecovalue summation on gets summation by the summation
    ''' method, 0 (the only one): the sum of the regime's eco values over all relationships, Σe.
    ''' A regime with pairings in the paired-data settings is a compound flow regime: its parts are
    ''' its own eco value and that of each paired regime and relationship. With Apply paired dataset,
    ''' paired is the parts combined by the numerical method; with Output total, total is the sum of
    ''' the parts, and with Report parts each part is written too. Eco values of -901 are left out.
    ''' </summary>
    Private Sub Summations()
        For Each crit As Criterion In mShells.Keys
            If Not crit.Options(Criterion.Processing.Summations) Then Continue For
            Dim analysis As MultivariateAnalysis = MultivariateAnalysis.FromXml(crit.EcoValueSummation)
            For Each dataset As XmlElement In mShells(crit).SelectNodes("dataset")
                Dim id As String = dataset.GetAttribute("id")
                Dim values As List(Of Single) = EcoValues(mRawOutput.SelectNodes($"*[Options]/dataset[@id='{id}']"))
                dataset.SetAttribute("summation", Txt(If(values.Count = 0, QZData.Missing, values.Sum)))
                Dim pairs As Dictionary(Of Integer, Integer) = Nothing
                If Not analysis.Pairings.FlowRegimes.TryGetValue(CInt(id), pairs) OrElse pairs.Count = 0 Then Continue For
                Dim parts As New List(Of XmlElement) From {dataset}
                For Each pair As KeyValuePair(Of Integer, Integer) In pairs
                    Dim part As XmlElement = CType(mRawOutput.SelectSingleNode($"*[Options][@id='{pair.Value}']/dataset[@id='{pair.Key}']"), XmlElement)
                    If part IsNot Nothing Then parts.Add(part)
                Next
                values = EcoValues(parts)
                If crit.ApplyPairedDataset Then dataset.SetAttribute("paired", Txt(Combine(values, analysis.NumricalMethod)))
                If Not crit.OutputTotalsForWholeFlowRegime Then Continue For
                dataset.SetAttribute("total", Txt(If(values.Count = 0, QZData.Missing, values.Sum)))
                If Not crit.ReportParts Then Continue For
                For Each part As XmlElement In parts
                    Dim elt As XmlElement = AppendNew(dataset, "part")
                    elt.SetAttribute("flowregime", part.GetAttribute("name"))
                    elt.SetAttribute("relationship", CType(part.ParentNode, XmlElement).GetAttribute("name"))
                    elt.SetAttribute("ecovalue", If(part.HasAttribute("ecovalue"), part.GetAttribute("ecovalue"), "-901"))
                Next
            Next
        Next
    End Sub

    ''' <summary>The eco values of the datasets, those without one (or -901) left out.</summary>
    Private Shared Function EcoValues(ByVal datasets As IEnumerable) As List(Of Single)
        Return datasets.Cast(Of XmlElement).Where(Function(d) d.HasAttribute("ecovalue")).Select(Function(d) Single.Parse(d.GetAttribute("ecovalue"), Inv)).Where(Function(v) v <> QZData.Missing).ToList
    End Function

    ''' <summary>The parts' eco values e1..en combined by the numerical method: 0 product Πe,
    ''' 1 product to the nth root (Πe)^(1/n), 2 mean Σe/n, 3 minimum; -901 for none.</summary>
    Private Shared Function Combine(ByVal values As List(Of Single), ByVal method As Integer) As Single
        If values.Count = 0 Then Return QZData.Missing
        Dim product As Double = values.Aggregate(1.0, Function(p, v) p * v)
        Select Case method
            Case 1 : Return CSng(product ^ (1 / values.Count))
            Case 2 : Return values.Average
            Case 3 : Return values.Min
            Case Else : Return CSng(product)
        End Select
    End Function

    ''' <summary>Writes efmoutput.xml and efmdatasummary.xml.</summary>
    Private Sub PostProcess()
        Dim raw As XmlElement = Summarize()
        Dim wf As String = mModel.WorkingFolder
        Doing("Writing final results")
        Status("Writing final results")

        mstrOutputXmlFilename = Path.Combine(wf, "efmoutput.xml")
        If IsNetworkDrive(mstrOutputXmlFilename) Then ModelData.CopyStyleSheet(wf, CheckedStyleSheet("ResultsToolStripMenuItem", "EFMstats.xsl"))
        raw.OwnerDocument.Save(mstrOutputXmlFilename)

        mstrSummaryDataXmlFilename = Path.Combine(wf, "efmdatasummary.xml")
        Dim xsl As String = CheckedStyleSheet("DataSummaryToolStripMenuItem", "datasummary.xsl")
        Dim summary As XmlDocument = mModel.NewSummaryDataOutputElt("Summary", ProjectName & ".efm", IsNetworkDrive(mstrSummaryDataXmlFilename), xsl)
        If mDataSet IsNot Nothing Then summary.DocumentElement.AppendChild(summary.ImportNode(mDataSet, True))
        If IsNetworkDrive(mstrSummaryDataXmlFilename) Then ModelData.CopyStyleSheet(wf, xsl)
        summary.Save(mstrSummaryDataXmlFilename)
    End Sub

    ''' <summary>
    ''' Puts the results in &lt;finalresults&gt;: datasetinfo, ConfTrackDesc, then the
    ''' relationships, TS ones first, then FQ, then FD; the confidence indexes are added to each
    ''' dataset of datasetinfo. When that order differs from the run's, the run's order is kept
    ''' as well in &lt;rawresults&gt;.
    ''' </summary>
    Private Function Summarize() As XmlElement
        Dim doc As XmlDocument = mRawOutput.OwnerDocument
        If mModel.ConfTrackDesc IsNot Nothing Then mRawOutput.AppendChild(doc.ImportNode(mModel.ConfTrackDesc, True))
        Dim final As XmlElement = doc.CreateElement("finalresults")
        While mRawOutput.HasChildNodes
            final.AppendChild(mRawOutput.FirstChild)
        End While
        Dim raw As XmlElement = doc.CreateElement("rawresults")
        raw.InnerXml = final.InnerXml
        For Each kind As String In RelationshipKinds
            For Each node As XmlNode In final.SelectNodes(kind).Cast(Of XmlNode).ToList
                final.AppendChild(node)
            Next
        Next
        mRawOutput.AppendChild(final)
        If raw.InnerXml <> final.InnerXml Then mRawOutput.AppendChild(raw)
        SetIndexes(final)
        Return mRawOutput
    End Function

    ''' <summary>
    ''' The confidence index of each regime but the reference, for each index letter: the mean,
    ''' over the relationships that track confidence and hypotheses and have that index, of
    ''' deltapercent × Confidence × deltafactor; "n/a" when there is none. A relationship where a
    ''' regime other than the reference has no delta (deltafactor 0 or none) is left out.
    ''' </summary>
    Private Sub SetIndexes(ByVal summary As XmlElement)
        Dim letters As New List(Of String)
        For Each item As XmlElement In mModel.ConfTrackDesc.GetElementsByTagName("item")
            letters.Add(item.GetAttribute("index"))
        Next
        If letters.Count = 0 Then letters.AddRange({"A", "B", "C", "D", "E"})
        Dim relationships As New List(Of XmlElement)
        For Each kind As String In RelationshipKinds
            relationships.AddRange(summary.SelectNodes(kind).Cast(Of XmlElement))
        Next
        For Each regime As XmlElement In summary.SelectNodes("datasetinfo/dataset[@reference != -1]")
            For Each letter As String In letters
                Dim tally As Double = 0
                Dim tallyCount As Integer = 0
                For Each rel As XmlElement In relationships
                    Dim opts As XmlElement = CType(rel.SelectSingleNode("Options"), XmlElement)
                    Dim selected() As String = opts.SelectSingleNode("IndexesSelected").InnerText.Split({" "c, ","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                    If selected.Count(Function(s) String.Equals(s, letter, StringComparison.OrdinalIgnoreCase)) <> 1 OrElse
                       opts.GetAttribute("TrackConfidence") <> "true" OrElse opts.GetAttribute("TrackHypotheses") <> "true" Then Continue For
                    If rel.SelectNodes("dataset").Cast(Of XmlElement).Any(Function(d) Val(d.GetAttribute("reference")) = 0 AndAlso Val(d.GetAttribute("deltafactor")) = 0) Then Continue For
                    Dim result As XmlElement = CType(rel.SelectSingleNode("dataset[@id='" & regime.GetAttribute("id") & "']"), XmlElement)
                    If result IsNot Nothing AndAlso result.HasAttribute("deltapercent") AndAlso result.HasAttribute("deltafactor") Then
                        tallyCount += 1
                        tally += Val(result.GetAttribute("deltapercent")) * Val(opts.SelectSingleNode("Confidence").InnerText) * Val(result.GetAttribute("deltafactor"))
                    End If
                Next
                Dim elt As XmlElement = AppendNew(regime, "item")
                elt.SetAttribute("index", letter)
                elt.SetAttribute("value", If(tallyCount = 0, "n/a", (tally / tallyCount).ToString("0.0", Inv)))
            Next
        Next
    End Sub

#Region "Helpers"

    Private Shared Function Txt(ByVal value As Single) As String
        Return value.ToString(Inv)
    End Function

    ''' <summary>A UNC path, or a path on a drive the system reports as a network drive.</summary>
    Private Shared Function IsNetworkDrive(ByVal folder As String) As Boolean
        If folder.StartsWith("\\") OrElse folder.StartsWith("//") Then Return True
        Try
            Dim root As String = Path.GetPathRoot(Path.GetFullPath(folder))
            Return Not String.IsNullOrEmpty(root) AndAlso New DriveInfo(root).DriveType = DriveType.Network
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is NotSupportedException
            Return False
        End Try
    End Function

    Private Sub StartLog()
        mstrPerformanceLogFileName = ""
        If Not EnablePerformanceLogging OrElse String.IsNullOrEmpty(mModel.WorkingFolder) Then Return
        Directory.CreateDirectory(mModel.WorkingFolder)
        mstrPerformanceLogFileName = Path.Combine(mModel.WorkingFolder, "EFMPerformance.log")
        mLog = New StreamWriter(mstrPerformanceLogFileName, False)
        mLogStart = Date.Now
        mLog.WriteLine($"Compute of {ProjectName} started {mLogStart.ToString("yyyy-MM-dd HH:mm:ss", Inv)}")
    End Sub

    ''' <summary>A line of the performance log: seconds since the start and the step.</summary>
    Private Sub Log(ByVal message As String)
        If mLog Is Nothing OrElse message.Length = 0 Then Return
        mLog.WriteLine($"{(Date.Now - mLogStart).TotalSeconds.ToString("0.000", Inv),10} s  {message}")
    End Sub
#End Region
End Class
