' Runs one computation as a timer-driven state machine on a small progress form. It gathers the
' active, valid time series datasets from the model data, evaluates each active criterion against
' each dataset, and saves the results as XML files in the working folder. The timer's Tag holds
' the current step, and each tick runs one step and then increments it. A Tag of 99, set by Cancel
' or the button, ends in the closing branch. ModelData must be set before the first tick.
' Afterwards callers read AllOK, ErrorMessage and the two output filenames.
#Region "Imports statements"

Imports System.Xml


#End Region

Public Class frmCanceller

#Region "Upgrade Support "

    ''' <summary>
    ''' Shared default instance, created lazily by DefInstance.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmCanceller
    Private Shared m_InitializingDefInstance As Boolean
    Private fTerminateCalled_Form_Terminate As Boolean
    Private visualControls() As String = New String() {"components", "ToolTipMain", "Command1", "ProgressBar1", "tmrStateMachine", "lblLatelyDoing", "Label1"}

    ''' <summary>
    ''' Builds a new form when none exists or the last one was disposed. m_InitializingDefInstance
    ''' is raised around the constructor call so the constructor stores itself as the default.
    ''' </summary>
    Public Shared Property DefInstance() As frmCanceller
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmCanceller()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmCanceller)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' The new form becomes the default instance in two cases: DefInstance is building it, or its
    ''' type declares the assembly entry point. The empty Catch ignores any failure of that
    ''' reflection check.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Passing False attaches no handlers, because Load and Closed are already wired through
        ' Handles clauses. Passing True would attach them a second time, so Init_Now and the
        ' cleanup would each run twice.
        ReLoadForm(False)
    End Sub

    Public Sub ReLoadForm(ByVal addEvents As Boolean)
        If addEvents Then
            AddHandler Me.Load, AddressOf Me.frmCanceller_Load
            AddHandler Me.Closed, AddressOf Me.frmCanceller_Closed
        End If
    End Sub

#End Region

#Region "Declarations"

    ''' <summary>
    ''' Empty until PostProcess sets it to efmoutput.xml in the working folder.
    ''' </summary>
    Private mstrOutputXmlFilename As String = ""
    Private mstrSummaryDataXmlFilename As String = ""
    Private mModelData As EFMEngine.ModelData
    ''' <summary>
    ''' Root "output" element built by Initialize. Every step appends to it, and its OwnerDocument
    ''' is the target of each ImportNode.
    ''' </summary>
    Private meltRawOutput As XmlElement
    ''' <summary>
    ''' Datasets to evaluate, keyed by fresh GUIDs so keys never collide. Values keep insertion
    ''' order, which is record-index order from FindAndPopulateQZs.
    ''' </summary>
    Private mcolQZsToRun As Specialized.OrderedDictionary
    ''' <summary>
    ''' Maps a Criterion to its own dictionary of dataset to result list. It exists only while
    ''' LoopThroughAll runs, so only CalcCrit calls made during that step can read it.
    ''' </summary>
    Private mdictPriorResults As IDictionary
    Private mstrErrorMessage As String = ""
    ''' <summary>
    ''' Becomes True only in state 4, after PostProcess has finished without raising an error.
    ''' </summary>
    Private mblnAllOK As Boolean
    Private mProjectName As String = ""
    Private mOutputDssFile As String = ""
    ''' <summary>
    ''' "DataSets" element holding summary dumps. It stays Nothing when no dataset was selected, and
    ''' PostProcess checks for that.
    ''' </summary>
    Private mxmlDataSet As XmlElement

#End Region

#Region "Events"

    ''' <summary>
    ''' Every call shown passes Flash as False.
    ''' </summary>
    Public Event StatusMessage(ByVal Message As String, ByVal Flash As Boolean)
    ''' <summary>
    ''' Percent complete, from 0 to 100.
    ''' </summary>
    Public Event ComputeStatus(ByVal sngPercent As Single)
    ''' <summary>
    ''' Raised once, at the end of PostProcess, after both output files have been saved.
    ''' </summary>
    Public Event YoImDone()

#End Region

#Region "Properties"
    ''' <summary>
    ''' Passed on to Populate, ComputeRatingCurve and CloseArrayDump.
    ''' </summary>
    Public WriteOnly Property OutputDSSFile() As String
        Set(ByVal Value As String)

            'save name of output file
            mOutputDssFile = Value

        End Set
    End Property

    Public WriteOnly Property ProjectName() As String
        Set(ByVal Value As String)

            mProjectName = Value

        End Set
    End Property

    Public ReadOnly Property AllOK() As Boolean
        Get
            AllOK = mblnAllOK
        End Get
    End Property

    Public WriteOnly Property ModelData() As EFMEngine.ModelData
        Set(ByVal Value As EFMEngine.ModelData)

            mModelData = Value

        End Set
    End Property

    ''' <summary>
    ''' Holds the error description plus the status label text at the moment of failure, so it shows
    ''' which step or dataset was running.
    ''' </summary>
    Public ReadOnly Property ErrorMessage() As String
        Get
            ErrorMessage = mstrErrorMessage
        End Get
    End Property

    Public ReadOnly Property LastOutputXMLFilename() As String
        Get
            LastOutputXMLFilename = mstrOutputXmlFilename
        End Get
    End Property

    Public ReadOnly Property LastSummaryDataXMLFilename() As String
        Get
            LastSummaryDataXMLFilename = mstrSummaryDataXmlFilename
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Walks record indexes 1 through TimeSeriesRecordFileCount and keeps only datasets that are
    ''' both active and valid. Each kept dataset gets the model-wide missing-data, unit and
    ''' missing-check settings before Populate reads its data. Its rating curve is then computed,
    ''' and its element is added under a new "datasetinfo" node. SetIndexes later searches that node
    ''' inside "finalresults".
    ''' </summary>
    Private Sub FindAndPopulateQZs()

        Dim objQZ As EFMEngine.QZData
        Dim n As Integer
        Dim modelResultNode As XmlElement
        Dim datasetinfo As XmlElement

        lblLatelyDoing.Text = "Populating datasets"

        ' Created even when no dataset qualifies, so the output always contains a datasetinfo
        ' element.
        modelResultNode = CType(meltRawOutput.AppendChild(meltRawOutput.OwnerDocument.CreateElement("datasetinfo")), XmlElement)

        ' add datasets to collection
        For n = 1 To mModelData.TimeSeriesRecordFileCount
            objQZ = mModelData.get_QZData(n)
            If objQZ.Active And objQZ.Valid Then
                objQZ.MissingDataIdentifiers = mModelData.MissingDataIdentifiers

                mcolQZsToRun.Add(System.Guid.NewGuid.ToString, objQZ)

                lblLatelyDoing.Text = "Populating " & objQZ.TSIdentifier
                RaiseEvent StatusMessage("Reading from time series record """ & objQZ.TSIdentifier & """", False)

                ' Lets the label repaint and lets a Cancel click be handled. Cancel only changes
                ' Tag, so the rest of the step still runs.
                Application.DoEvents()

                objQZ.UseSI = mModelData.UseSI

                objQZ.CheckMissing = mModelData.CheckMissing

                ' UseSI, CheckMissing and MissingDataIdentifiers are all assigned above, before
                ' this read, so Populate can use them.
                objQZ.Populate(mModelData.WorkingFolder, mOutputDssFile, Nothing)

                objQZ.ComputeRatingCurve(Nothing, mOutputDssFile, True)

                ' store elt in modelResultNode
                datasetinfo = CType(modelResultNode.AppendChild(modelResultNode.OwnerDocument.ImportNode(objQZ.NewOutputTSElt(objQZ.IsReference), True)), XmlElement)

                ' Plotting-position options are set after the data and rating curve exist.
                objQZ.SetPlotPostionOptions(mModelData.PlottingPositionMethodFF, mModelData.PlottingPositionMethodFD)
                objQZ.SetPPGenConst()
            End If
        Next n
        lblLatelyDoing.Text = "Finished reading data"
    End Sub
    ''' <summary>
    ''' Has three passes per criterion. The first evaluates every dataset, writes its XML and eco
    ''' value, and remembers the reference dataset's result in sourceQZ. The second computes deltas
    ''' and hypotheses for each dataset against that reference. The third computes array eco values
    ''' and stores results for criteria that refer back to this one. Only active criteria that want
    ''' a seasonal limit or a statistical query are evaluated.
    ''' </summary>
    Private Sub LoopThroughAll()

        Dim llistQZsGenerated As List(Of EFMEngine.QZ)
        Dim entry As DictionaryEntry

        ' Carries over from criterion to criterion. It is set only when a reference dataset is
        ' processed.
        Dim sourceQZData As EFMEngine.QZData = Nothing

        ' iterate through criteria
        Dim dataset As XmlElement
        Dim criterionName As String = ""
        Dim modelResultNode As XmlElement
        Dim criterion As EFMEngine.Criterion
        Dim hypothesis As EFMEngine.Criterion.enuEcoHealthDelta
        Dim sourceQZ As EFMEngine.QZ = Nothing
        Dim colArrayDumps As IDictionary
        Dim colResult As IDictionary
        Dim criteranodes As XmlElement
        Dim colShell As IDictionary
        Dim percentdelta As Single
        Dim computeArrayDump As XmlElement
        Dim existentcomputeArrayDump As XmlElement
        Dim existentDataset As XmlElement
        Dim errmsg As String = ""
        Dim intCriterionCount As Integer

        llistQZsGenerated = New List(Of EFMEngine.QZ)

        ' Leaves mxmlDataSet as Nothing, so PostProcess adds no DataSets element.
        If mcolQZsToRun.Count = 0 Then Return

        Dim xml As New XmlDocument
        mxmlDataSet = xml.CreateElement("DataSets")
        xml = Nothing

        Me.ProgressBar1.Value = 0
        ' One bar step per criterion and dataset pair. For example, 4 criteria and 5 datasets give
        ' a maximum of 20. Skipped criteria never advance the bar.
        Me.ProgressBar1.Maximum = mModelData.CriterionNames.Count * mcolQZsToRun.Count()

        RaiseEvent ComputeStatus(0)

        Dim sngProgressStep As Integer = CType(100 / mModelData.CriterionNames.Count() / mcolQZsToRun.Count, Integer)

        mdictPriorResults = New EFMEngine.SortedDictionary

        ' Entries are DictionaryEntry values holding criterion names, and each Criterion object is
        ' looked up by its name.
        For Each entry In mModelData.CriterionNames  ' loop across each criterion
            errmsg = ""
            criterionName = CStr(entry.Value)
            criterion = mModelData.Criterion(CStr(entry.Value))
            If criterion.Active Then ' computed only if the criterion is active

                If criterion.SeasonalLimitWanted Or
                            criterion.StatisticalQueryWanted(EFMEngine.Criterion.QueryOptions.AsInteger) Or
                                criterion.StatisticalQueryWanted(EFMEngine.Criterion.QueryOptions.Detailed) Then

                    colResult = New EFMEngine.SortedDictionary
                    colShell = New EFMEngine.SortedDictionary
                    colArrayDumps = New EFMEngine.SortedDictionary

                    ' The criterion's output shell is imported into the raw output document, and
                    ' each dataset's element is appended under it.
                    modelResultNode = criterion.OutputShellXML

                    modelResultNode = CType(meltRawOutput.OwnerDocument.ImportNode(modelResultNode, True), XmlElement)
                    meltRawOutput.AppendChild(modelResultNode)

                    ' First pass. Datasets are visited in insertion order, so a dataset that comes
                    ' before the reference compares against whatever sourceQZData already holds.
                    For Each objQZ As EFMEngine.QZData In mcolQZsToRun.Values

                        lblLatelyDoing.Text = "Evaluating: " & criterionName
                        RaiseEvent StatusMessage("Evaluating: " & criterionName, False)

                        Me.ProgressBar1.Value += 1

                        Application.DoEvents()
                        dataset = CType(modelResultNode.AppendChild(modelResultNode.OwnerDocument.ImportNode(objQZ.NewOutputTSElt(objQZ.IsReference), True)), XmlElement)
                        objQZ.ProjectName = mProjectName

                        ' With the Arrays option, arrays.xsl is replaced by the first checked item
                        ' of the arrays menu. Recording then starts before the evaluation.
                        If criterion.Options(EFMEngine.Criterion.Processing.Arrays) Then
                            Dim xslFilename As String = "arrays.xsl"

                            ' use Arrays.xsl in script dir?
                            Dim menu As EFMEngine.SubMenu = mModelData.MenuCustom.Menus.Item("ArraysToolStripMenuItem")
                            For Each item As EFMEngine.MenuItem In menu.Items.Values
                                If item.IsChecked Then
                                    xslFilename = item.Value
                                    Exit For
                                End If
                            Next

                            objQZ.StartArrayDump(IsNetworkDrive(mModelData.WorkingFolder), mModelData.WorkingFolder, criterion.CriterionName, frmMain.DefInstance.BackgroundImageFilename("efm_arrays_background", ""), xslFilename)
                        End If

                        ' Lets a failing evaluation leave an empty list and record its message in
                        ' errmsg instead of aborting the whole run.
                        On Error Resume Next

                        ' Starting from a new empty list makes sure a failed call never leaves the
                        ' previous dataset's results in the list.
                        llistQZsGenerated = New List(Of EFMEngine.QZ)

                        llistQZsGenerated = CalcCrit(criterion, objQZ)
                        errmsg = Err.Description

                        On Error GoTo 0
                        RaiseEvent StatusMessage("Writing computation arrays", False)

                        Application.DoEvents()

                        ' The dump is deep-copied into colArrayDumps before it is closed. The
                        ' later passes read that copy's "result" element, and ComputeTSEcoValue
                        ' uses it too.
                        If criterion.Options(EFMEngine.Criterion.Processing.Arrays) Then
                            If llistQZsGenerated.Count > 0 Then
                                computeArrayDump = CType(objQZ.XMLDump.CloneNode(True), XmlElement)
                                colArrayDumps.Add(objQZ, computeArrayDump)
                                objQZ.CloseArrayDump(mModelData.WorkingFolder, criterion.AnalysisCode, mModelData.ArraysFormat, mOutputDssFile, Nothing)
                            End If
                        End If

                        ' with criteria computed; write out all results or errors


                        If llistQZsGenerated.Count = 0 Then ' nothing computed--leave Q, Z --> -901
                            ' With a failed reference, sourceQZ is Nothing, so the second pass
                            ' writes no deltas for this criterion.
                            If objQZ.IsReference Then
                                sourceQZ = Nothing
                            End If
                            ' hmmm; in Pascal, this is sub-branched on error
                            dataset.SetAttribute("ok", "false")
                            dataset.SetAttribute("diagnostic", errmsg)
                            ' Here a numeric message is a percentage and is divided by 100 before
                            ' GetEcoValue. For example, "100" becomes 1.0.
                            If criterion.TimeSeriesSpec.HandleOutOfRange0Or100 AndAlso IsNumeric(errmsg) Then
                                Dim ecovalue As Double = criterion.GetEcoValue(CSng(Convert.ToDouble(CDbl(errmsg) / 100)), objQZ, True)
                                objQZ.EcoValue = CSng(ecovalue)
                                dataset.SetAttribute("ecovalue", ecovalue)
                                ' A delta is computed only when a reference dataset has already
                                ' been seen and this dataset is not the reference. Otherwise the
                                ' hypothesis is "n/a".
                                If Not IsNothing(sourceQZData) AndAlso Not objQZ.IsReference Then
                                    hypothesis = criterion.ComputeEcoHealthIndexFromEcovalue(objQZ.EcoValue, sourceQZData.EcoValue, percentdelta)

                                    dataset.SetAttribute("deltafactor", hypothesis)

                                    dataset.SetAttribute("deltapercent", percentdelta)
                                    ' The sign of the delta factor (-1, 0 or 1) is cast to the
                                    ' enum, and FactorString turns it into text.
                                    dataset.SetAttribute("hypothesis", Me.FactorString(CType(System.Math.Sign(hypothesis), EFMEngine.Criterion.enuEcoHealthDelta)))
                                Else
                                    dataset.SetAttribute("hypothesis", "n/a")
                                End If
                            Else
                                dataset.SetAttribute("hypothesis", "n/a")
                            End If
                            ' Written in lowercase, as "true" or "false".
                            dataset.SetAttribute("range", objQZ.IsRangeLookup.ToString.ToLower)
                        Else

                            If objQZ.IsReference Then
                                ' For a reference range lookup with Min and Max results, the
                                ' reference value is a clone of the first result with Z, Q and
                                ' Freq set to the absolute difference of the two. A -901 on either
                                ' side gives -901. For example, Freq values 0.8 and 0.3 give 0.5,
                                ' while 0.8 and -901 give -901.
                                If objQZ.IsRangeLookup AndAlso llistQZsGenerated.Count > 1 Then
                                    sourceQZ = llistQZsGenerated(0).Clone
                                    With sourceQZ
                                        If llistQZsGenerated(0).Z = -901 OrElse llistQZsGenerated(1).Z = -901 Then
                                            .Z = -901
                                        Else
                                            .Z = Math.Abs(llistQZsGenerated(0).Z - llistQZsGenerated(1).Z)
                                        End If
                                        If llistQZsGenerated(0).Q = -901 OrElse llistQZsGenerated(1).Q = -901 Then
                                            .Q = -901
                                        Else
                                            .Q = Math.Abs(llistQZsGenerated(0).Q - llistQZsGenerated(1).Q)
                                        End If
                                        If llistQZsGenerated(0).Freq = -901 OrElse llistQZsGenerated(1).Freq = -901 Then
                                            .Freq = -901
                                        Else
                                            .Freq = Math.Abs(llistQZsGenerated(0).Freq - llistQZsGenerated(1).Freq)
                                        End If
                                    End With
                                Else
                                    ' Otherwise the reference value is the first result itself.
                                    sourceQZ = llistQZsGenerated.Item(0)
                                End If
                            End If
                            errmsg = ""

                            On Error Resume Next

                            ' Starts as -901, so a skipped or failed eco computation leaves that
                            ' marker.
                            objQZ.EcoValue = -901

                            If llistQZsGenerated.Count > 0 AndAlso criterion.Options(EFMEngine.Criterion.Processing.EcoValue) Then

                                ' Lookup specs take the eco value from frequency, and flow specs
                                ' take it from Q. Lookup types 2 and 3 use the width between the
                                ' first two frequencies. With only one result, indexing the second
                                ' one raises an error, which On Error Resume Next catches into
                                ' errmsg.
                                If criterion.TimeSeriesSpec.mblnLookup Then
                                    Dim freq As Single = llistQZsGenerated.Item(0).Freq ' for nonrange retention (mast have at least one)
                                    If (criterion.TimeSeriesSpec.LookupType = 2 OrElse criterion.TimeSeriesSpec.LookupType = 3) Then
                                        freq = (Math.Abs(llistQZsGenerated(0).Freq - llistQZsGenerated(1).Freq))
                                    End If
                                    objQZ.EcoValue = criterion.GetEcoValue(freq, objQZ, True)
                                Else ' flow
                                    objQZ.EcoValue = criterion.GetEcoValue(llistQZsGenerated.Item(0).Q, objQZ, False)
                                End If
                            End If

                            errmsg = Err.Description
                            If errmsg.Length > 0 Then objQZ.EcoValue = -901

                            On Error GoTo 0

                            ' Error 774 leaves LoopThroughAll, since no handler is active after On
                            ' Error GoTo 0. The tick handler then records the message and closes
                            ' the form.
                            If errmsg.Length > 0 Then
                                Err.Raise(774, , String.Format("{0}", errmsg))
                            End If

                            If errmsg.Length > 0 Then
                                dataset.SetAttribute("diagnostic", errmsg)
                                dataset.SetAttribute("hypothesis", "n/a")
                            End If

                            dataset.SetAttribute("ecovalue", CStr(objQZ.EcoValue))

                            ' A deep copy of the criterion's summary dump is appended once for
                            ' each dataset that produced results.
                            mxmlDataSet.AppendChild(mxmlDataSet.OwnerDocument.ImportNode(criterion.GetSummaryDataDump.CloneNode(True), True))

                            ' A range lookup writes the first result labelled Min and the second
                            ' labelled Max. "ok" is true only when both exist.
                            If objQZ.IsRangeLookup Then
                                dataset.SetAttribute("range", "true")
                                dataset.AppendChild(dataset.OwnerDocument.ImportNode(llistQZsGenerated.Item(0).AsXML, True))
                                criteranodes = CType(dataset.LastChild, XmlElement)
                                criteranodes.SetAttribute("range_value", "Min")
                                If llistQZsGenerated.Count > 1 Then
                                    dataset.AppendChild(dataset.OwnerDocument.ImportNode(llistQZsGenerated.Item(1).AsXML, True))
                                    criteranodes = CType(dataset.LastChild, XmlElement)
                                    criteranodes.SetAttribute("range_value", "Max")
                                    dataset.SetAttribute("ok", "true")
                                Else
                                    dataset.SetAttribute("ok", "false")
                                End If
                            Else
                                dataset.AppendChild(dataset.OwnerDocument.ImportNode(llistQZsGenerated.Item(0).AsXML, True))
                                dataset.SetAttribute("ok", "true")
                            End If

                        End If

                        'typeSpec  that is, the base comparison data set q, z, etc
                        colResult.Add(objQZ, New List(Of EFMEngine.QZ))

                        If llistQZsGenerated.Count > 0 Then
                            For Each qzent As EFMEngine.QZ In llistQZsGenerated
                                colResult.Item(objQZ).Add(qzent)
                            Next
                        End If

                        ' Keeps the dataset's XML element so the second pass can add deltas to it.
                        colShell.Add(objQZ, dataset)

                        ' Later datasets in this pass, and the whole second pass, compare against
                        ' this reference.
                        If objQZ.IsReference Then sourceQZData = objQZ

                    Next objQZ

                    ' Second pass. By now the reference has been seen wherever it sits in the
                    ' order, so every dataset with results is compared again, including the
                    ' reference against itself.
                    If mcolQZsToRun.Count >= 1 Then

                        ' reevaluate hypothesis and deltas for results from computations

                        For Each objQZ As EFMEngine.QZData In mcolQZsToRun.Values
                            If colResult.Contains(objQZ) Then
                                llistQZsGenerated = CType(colResult.Item(objQZ), List(Of EFMEngine.QZ))
                                If llistQZsGenerated.Count > 0 AndAlso Not sourceQZ Is Nothing Then

                                    ' If Q or Z on either side is -901, the dataset gets a zero
                                    ' delta factor and a zero delta percent instead.
                                    If llistQZsGenerated(0).Q <> -901 AndAlso sourceQZ.Q <> -901 AndAlso _
                                llistQZsGenerated(0).Z <> -901 AndAlso sourceQZ.Z <> -901 Then
                                        dataset = CType(colShell.Item(objQZ), XmlElement)
                                        If criterion.Options(EFMEngine.Criterion.Processing.EcoValue) Then
                                            ' eDeltaDifference compares eco values. Otherwise
                                            ' lookup specs compare frequency (the range width for
                                            ' range lookups) and flow specs compare Q.
                                            If criterion.EcoHealthOption = EFMEngine.Criterion.enuEcoHealthDelta.eDeltaDifference Then
                                                hypothesis = criterion.ComputeEcoHealthIndexFromEcovalue(objQZ.EcoValue, sourceQZData.EcoValue, percentdelta)
                                            ElseIf criterion.TimeSeriesSpec.mblnLookup Then
                                                Dim freq As Single = llistQZsGenerated(0).Freq
                                                If objQZ.IsRangeLookup AndAlso llistQZsGenerated.Count > 1 Then
                                                    freq = Math.Abs(llistQZsGenerated(0).Freq - llistQZsGenerated(1).Freq)
                                                End If
                                                hypothesis = criterion.EcoHealthResult(freq, sourceQZ.Freq, objQZ, percentdelta, True)
                                            Else
                                                hypothesis = criterion.EcoHealthResult(llistQZsGenerated(0).Q, sourceQZ.Q, objQZ, percentdelta, False)
                                            End If

                                            dataset.SetAttribute("deltafactor", hypothesis)

                                            dataset.SetAttribute("deltapercent", percentdelta)
                                            dataset.SetAttribute("hypothesis", Me.FactorString(CType(System.Math.Sign(hypothesis), EFMEngine.Criterion.enuEcoHealthDelta)))


                                            ' For the ETabDat formats, the eco value is written
                                            ' into the saved dump copy's "result" element before
                                            ' PostArrayDump.
                                            If criterion.Options(EFMEngine.Criterion.Processing.Arrays) Then
                                                If mModelData.ArraysFormat = EFMEngine.QZData.enuArraysFormat.eETabDat OrElse _
                                                    mModelData.ArraysFormat = EFMEngine.QZData.enuArraysFormat.eXMLAndETabDat Then
                                                    computeArrayDump = CType(colArrayDumps.Item(objQZ), XmlElement)
                                                    existentcomputeArrayDump = CType(computeArrayDump.SelectSingleNode("result"), XmlElement)
                                                    existentcomputeArrayDump.SetAttribute("ecovalue", CStr(objQZ.EcoValue))
                                                    If llistQZsGenerated.Count > 0 Then objQZ.PostArrayDump(mModelData.WorkingFolder, criterionName)
                                                End If
                                            End If
                                        Else
                                            dataset.SetAttribute("hypothesis", "n/a")
                                        End If
                                    Else
                                        dataset = CType(colShell.Item(objQZ), XmlElement)
                                        dataset.SetAttribute("deltafactor", CStr(0))
                                        dataset.SetAttribute("deltapercent", CStr(0))
                                    End If
                                End If
                            End If
                        Next objQZ

                    End If
                    ' Third pass. It runs only when both Arrays and EcoValue are on and the arrays
                    ' format includes XML. The first reference dataset's dump is the baseline for
                    ' every dataset's ComputeTSEcoValue.
                    If criterion.Options(EFMEngine.Criterion.Processing.Arrays) AndAlso _
                    criterion.Options(EFMEngine.Criterion.Processing.EcoValue) Then
                        'compute ecoval for the reference tses (to facilitate post analyis); here's a reasonable place to do it

                        ' find reference ts results to compare others against

                        If mModelData.ArraysFormat = EFMEngine.QZData.enuArraysFormat.eXML OrElse _
                        mModelData.ArraysFormat = EFMEngine.QZData.enuArraysFormat.eXMLAndETabDat Then
                            If mcolQZsToRun.Count >= 1 Then
                                For Each objQZ As EFMEngine.QZData In mcolQZsToRun.Values
                                    If objQZ.IsReference Then
                                        existentDataset = CType(colArrayDumps.Item(objQZ), XmlElement)
                                        Exit For
                                    End If
                                Next objQZ

                                For Each objQZ As EFMEngine.QZData In mcolQZsToRun.Values
                                    computeArrayDump = CType(colArrayDumps.Item(objQZ), XmlElement)
                                    criterion.ComputeTSEcoValue(computeArrayDump, existentDataset, objQZ, mModelData, Nothing)
                                Next objQZ
                            End If
                            ' release dom
                            existentDataset = Nothing
                            computeArrayDump = Nothing
                            ' Results are stored for later criteria only on this path. A later
                            ' criterion that refers to one stored nowhere gets no
                            ' PriorCritResultWaterYear from CalcCrit.
                            mdictPriorResults.Add(criterion, colResult)
                        End If
                    End If
                End If
            End If

            intCriterionCount += 1

            ' For example with Maximum 20 and Value 5 after the first criterion, this
            ' reports 25.
            RaiseEvent ComputeStatus(CSng(Me.ProgressBar1.Value * 100 / Me.ProgressBar1.Maximum))
        Next entry
        ' Discards the prior results, so CalcCrit can read them only during this step.
        mdictPriorResults = Nothing
    End Sub
    ''' <summary>
    ''' Saves efmoutput.xml from Summarize's result, then builds and saves efmdatasummary.xml with
    ''' the DataSets element. Each stylesheet is chosen from its menu, and it is copied into the
    ''' working folder when that folder is on a network drive and the file is missing. The
    ''' completion events come last, so listeners can already read both filenames.
    ''' </summary>
    Private Sub PostProcess()

        Dim outputXMLDoc As XmlDocument
        Dim raw As XmlElement
        Dim xslDataSummaryFilename As String
        Dim menu As EFMEngine.SubMenu
        Dim item As EFMEngine.MenuItem

        raw = Summarize()

        ' write results
        lblLatelyDoing.Text = "Writing final results"
        RaiseEvent StatusMessage(lblLatelyDoing.Text, False)
        Application.DoEvents()

        mstrOutputXmlFilename = mModelData.WorkingFolder & "\efmoutput.xml"

        Dim xslFilename As String = "EFMstats.xsl"
        ' use EFMstats.xsl in script dir?
        menu = mModelData.MenuCustom.Menus.Item("ResultsToolStripMenuItem")
        For Each item In menu.Items.Values
            If item.IsChecked Then
                xslFilename = item.Value
                Exit For
            End If
        Next

        ' The stylesheet reference inside the document was set in Initialize. The menu choice here
        ' decides only which file is copied.
        If IsNetworkDrive(mstrOutputXmlFilename) Then
            If Not System.IO.File.Exists(mModelData.WorkingFolder & System.IO.Path.DirectorySeparatorChar & xslFilename) Then
                CopyStyleSheet(mModelData.WorkingFolder, xslFilename)
            End If
        End If
        raw.OwnerDocument.Save(mstrOutputXmlFilename)

        'Also save the dataset info in a separate file.
        mstrSummaryDataXmlFilename = mModelData.WorkingFolder & "\efmdatasummary.xml"

        xslDataSummaryFilename = "datasummary.xsl"
        ' use datasummary.xsl in script dir?
        menu = mModelData.MenuCustom.Menus.Item("DataSummaryToolStripMenuItem")
        For Each item In menu.Items.Values
            If item.IsChecked Then
                xslDataSummaryFilename = item.Value
                Exit For
            End If
        Next
        outputXMLDoc = mModelData.NewSummaryDataOutputElt("Summary", mProjectName & ".efm", IsNetworkDrive(mstrSummaryDataXmlFilename), xslDataSummaryFilename)
        If mxmlDataSet IsNot Nothing Then
            outputXMLDoc.DocumentElement.AppendChild(outputXMLDoc.ImportNode(mxmlDataSet, True))
        End If
        If IsNetworkDrive(mstrSummaryDataXmlFilename) Then
            If Not System.IO.File.Exists(mModelData.WorkingFolder & System.IO.Path.DirectorySeparatorChar & xslDataSummaryFilename) Then
                CopyStyleSheet(mModelData.WorkingFolder, xslDataSummaryFilename)
            End If
        End If
        outputXMLDoc.Save(mstrSummaryDataXmlFilename)

        outputXMLDoc = Nothing

        RaiseEvent ComputeStatus(100)
        RaiseEvent StatusMessage("Completed", False)
        RaiseEvent YoImDone()
        lblLatelyDoing.Text = ""

    End Sub
    ''' <summary>
    ''' For a prior-type spec with a positive prior criterion number, the earlier criterion's first
    ''' result for this same dataset supplies the water year that Evaluate uses. If that result list
    ''' is empty, indexing it raises an error, which the caller's On Error Resume Next catches into
    ''' errmsg.
    ''' </summary>
    Private Function CalcCrit(ByRef Crit As EFMEngine.Criterion,
                             ByRef sourceQZData As EFMEngine.QZData) As List(Of EFMEngine.QZ)

        Dim priorCrit As EFMEngine.Criterion
        Dim priorcu As EFMEngine.QZ
        Dim dictNonprimary As IDictionary

        If Crit.TimeSeriesSpec.SpecType = EFMEngine.TimeSeriesSpec.enuTsSpecType.eTsSpecPrior AndAlso Crit.TimeSeriesSpec.PriorCriterionNumber > 0 Then
            priorCrit = mModelData.CriterionByIndex(Crit.TimeSeriesSpec.PriorCriterionNumber)
            If mdictPriorResults.Contains(priorCrit) Then
                dictNonprimary = CType(mdictPriorResults.Item(priorCrit), IDictionary)
                priorcu = CType(dictNonprimary.Item(sourceQZData), List(Of EFMEngine.QZ))(0)
                Crit.PriorCritResultWaterYear = priorcu.WY
            End If
        End If
        lblLatelyDoing.Text = "Evaluating " & Crit.CriterionName
        Return Crit.Evaluate(sourceQZData, "")

    End Function
    ''' <summary>
    ''' Only changes Tag. For example, clicking during step 2 lets LoopThroughAll finish.
    ''' SetNextState then makes Tag 100, which falls into Case Else and closes the form without
    ''' PostProcess.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        lblLatelyDoing.Text = "User chose to cancel"
        tmrStateMachine.Tag = 99
    End Sub
#End Region

#Region "APIs"

    Public Sub Cancel()
        tmrStateMachine.Tag = 99
    End Sub

    Private Sub frmCanceller_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Init_Now()
    End Sub

    ''' <summary>
    ''' Restarts the state machine at 0, so the next tick runs Initialize. It also clears the
    ''' success flag and the dataset summary, so a reused form starts over. Load calls it.
    ''' </summary>
    Public Sub Init_Now()

        Me.Icon = frmMain.DefInstance.Icon

        tmrStateMachine.Tag = 0
        tmrStateMachine.Enabled = True
        lblLatelyDoing.Text = ""
        mblnAllOK = False
        mxmlDataSet = Nothing

    End Sub
#End Region
    Private Sub Form_Terminate()
    End Sub
    ''' <summary>
    ''' Any value other than the three handled ones returns an empty string.
    ''' </summary>
    Private Function FactorString(ByVal eco As EFMEngine.Criterion.enuEcoHealthDelta) As String
        Dim ret As String = String.Empty

        If eco = EFMEngine.Criterion.enuEcoHealthDelta.eDeltaNegative Then
            ret = "Neg"
        ElseIf eco = EFMEngine.Criterion.enuEcoHealthDelta.eDeltaPositive Then
            ret = "Pos"
        ElseIf eco = EFMEngine.Criterion.enuEcoHealthDelta.eDeltaNoChange Then
            ret = "NC"
        End If

        Return ret
    End Function
    ''' <summary>
    ''' Releases the model data and result references when the form closes.
    ''' </summary>
    Private Sub frmCanceller_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        mdictPriorResults = Nothing
        mcolQZsToRun = Nothing
        mModelData = Nothing
    End Sub
    ''' <summary>
    ''' Moves every child of meltRawOutput under a new "rawresults" element and keeps an unsorted
    ''' deep copy of it. It then regroups the TSrelationship, FQrelationship and FDrelationship
    ''' elements at the end, in that order. A copy of the result becomes "finalresults" under
    ''' meltRawOutput. The unsorted copy is appended too, but only when the reordering changed the
    ''' concatenated text. SetIndexes finally adds the confidence items.
    ''' </summary>
    Private Function Summarize() As XmlElement

        Dim xout As XmlElement = Nothing

        If Not IsNothing(mModelData.ConfTrackDesc) Then
            meltRawOutput.AppendChild(meltRawOutput.OwnerDocument.ImportNode(mModelData.ConfTrackDesc, True))
        End If

        Try
            Dim raw_xml_elt As XmlElement
            raw_xml_elt = mModelData.NewResultOutputElt("rawresults", IsNetworkDrive(mModelData.WorkingFolder), "EFMstats.xsl")
            raw_xml_elt = CType(meltRawOutput.OwnerDocument.ImportNode(raw_xml_elt, True), XmlElement)
            ' AppendChild moves a node that is already in the tree, so meltRawOutput loses one
            ' child each time until it is empty.
            While meltRawOutput.HasChildNodes
                raw_xml_elt.AppendChild(meltRawOutput.ChildNodes(0))
            End While
            Dim raw_unsorted_clone As XmlNode = raw_xml_elt.CloneNode(True)

            Dim nllistTSRelationships As XmlNodeList
            Dim nllistFQRelationships As XmlNodeList
            Dim nllistFDRelationships As XmlNodeList

            nllistTSRelationships = raw_xml_elt.GetElementsByTagName("TSrelationship")
            nllistFQRelationships = raw_xml_elt.GetElementsByTagName("FQrelationship")
            nllistFDRelationships = raw_xml_elt.GetElementsByTagName("FDrelationship")
            Dim nodeTSrelationship As XmlNode
            Dim nodeQFrelationship As XmlNode
            Dim nodeFDrelationship As XmlNode
            ' The node lists from GetElementsByTagName are live, so they are copied first to stay
            ' stable while nodes are removed. RemoveChild needs each match to be a direct child of
            ' raw_xml_elt.
            Dim collTSrelationships As IList = New ArrayList
            Dim collQFrelationships As IList = New ArrayList
            Dim collFDrelationships As IList = New ArrayList

            Dim nListCount As Integer = nllistTSRelationships.Count
            For Each nodeTSrelationship In nllistTSRelationships
                collTSrelationships.Add(nodeTSrelationship)
            Next

            For Each nodeQFrelationship In nllistFQRelationships
                collQFrelationships.Add(nodeQFrelationship)
            Next

            For Each nodeFDrelationship In nllistFDRelationships
                collFDrelationships.Add(nodeFDrelationship)
            Next

            ' Removing and then re-appending puts each group after the remaining children, in
            ' tag-group order.
            For i As Integer = 0 To nListCount - 1
                raw_xml_elt.RemoveChild(CType(collTSrelationships(i), XmlNode))
            Next

            nListCount = collQFrelationships.Count
            For i As Integer = 0 To nListCount - 1
                raw_xml_elt.RemoveChild(CType(collQFrelationships(i), XmlNode))
            Next

            nListCount = collFDrelationships.Count
            For i As Integer = 0 To nListCount - 1
                raw_xml_elt.RemoveChild(CType(collFDrelationships(i), XmlNode))
            Next

            nListCount = collTSrelationships.Count
            For i As Integer = 0 To nListCount - 1
                raw_xml_elt.AppendChild(CType(collTSrelationships(i), XmlNode))
            Next

            nListCount = collQFrelationships.Count
            For i As Integer = 0 To nListCount - 1
                raw_xml_elt.AppendChild(CType(collQFrelationships(i), XmlNode))
            Next

            nListCount = collFDrelationships.Count
            For i As Integer = 0 To nListCount - 1
                raw_xml_elt.AppendChild(CType(collFDrelationships(i), XmlNode))
            Next

            Dim raw_xml_elt_clone As XmlNode = raw_xml_elt.CloneNode(True)
            Dim rawresultstext As String = raw_unsorted_clone.InnerText
            Dim nodeChild As XmlNode
            raw_xml_elt = mModelData.NewResultOutputElt("finalresults", IsNetworkDrive(mModelData.WorkingFolder), "EFMstats.xsl")
            raw_xml_elt = CType(meltRawOutput.OwnerDocument.ImportNode(raw_xml_elt, True), XmlElement)
            For Each nodeChild In raw_xml_elt_clone.ChildNodes
                raw_xml_elt.AppendChild(nodeChild.CloneNode(True))
            Next

            meltRawOutput.AppendChild(raw_xml_elt)
            ' InnerText joins text in document order, so it differs only when the regrouping moved
            ' text.
            If raw_xml_elt.InnerText <> rawresultstext Then meltRawOutput.AppendChild(meltRawOutput.OwnerDocument.ImportNode(raw_unsorted_clone, True))

            xout = meltRawOutput
        Catch ex As System.Exception
            Throw
        End Try
        SetIndexes(CType(xout.SelectSingleNode("finalresults"), XmlElement))
        Summarize = xout

    End Function

    ''' <summary>
    ''' Resets the error text and the dataset collection, then creates the "output" root with the
    ''' stylesheet chosen from the Results menu. It inserts a background image node before that
    ''' root, which requires the root returned by NewResultOutputElt to already have a parent.
    ''' </summary>
    Private Sub Initialize()

        lblLatelyDoing.Text = "Initializing"

        mstrErrorMessage = ""
        mcolQZsToRun = New Specialized.OrderedDictionary

        Dim xslFilename As String = "EFMStats.xsl"

        ' use EFMstats.xsl in script dir?
        Dim menu As EFMEngine.SubMenu = mModelData.MenuCustom.Menus.Item("ResultsToolStripMenuItem")
        For Each item As EFMEngine.MenuItem In menu.Items.Values
            If item.IsChecked Then
                xslFilename = item.Value
                Exit For
            End If
        Next
        meltRawOutput = mModelData.NewResultOutputElt("output", IsNetworkDrive(mModelData.WorkingFolder), xslFilename)
        meltRawOutput.ParentNode.InsertBefore(frmMain.DefInstance.GetBackgroundImage(meltRawOutput.OwnerDocument, "efm_stats_background"), meltRawOutput)

    End Sub

    Private Sub SetNextState()
        ' Tag is an Object, so this is late-bound numeric addition. For example, 2 becomes 3.
        tmrStateMachine.Tag = tmrStateMachine.Tag + 1
    End Sub


    ''' <summary>
    ''' Prevents re-entry. DoEvents inside a step can let further Tick events fire, and those return
    ''' at once while the flag is set.
    ''' </summary>
    Dim insideTick As Boolean = False
    ''' <summary>
    ''' Runs one step per tick: Initialize, FindAndPopulateQZs, LoopThroughAll, PostProcess, then
    ''' setting AllOK. The next tick closes the form. Any error skips the rest of the step and
    ''' closes the form with AllOK still False.
    ''' </summary>
    Private Sub tmrStateMachine_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrStateMachine.Tick

        On Error GoTo Err_Renamed
        If insideTick Then Return
        insideTick = True

        Select Case tmrStateMachine.Tag
            ' Catches the 0 set by Init_Now.
            Case Is < 1
                Initialize()
                SetNextState()
            Case 1

                FindAndPopulateQZs()
                SetNextState()
            Case 2
                LoopThroughAll()
                SetNextState()
            Case 3
                PostProcess()
                SetNextState()
            Case 4
                mblnAllOK = True
                SetNextState()
            Case Else
                tmrStateMachine.Enabled = False
                On Error Resume Next
                Me.Close()
        End Select
        insideTick = False
        Exit Sub

Err_Renamed:
        ' The label text names the step or dataset that was running when the error happened.
        mstrErrorMessage = Err.Description & " (" & Me.lblLatelyDoing.Text & ")"
        RaiseEvent StatusMessage(mstrErrorMessage, False)
        Me.Close()

    End Sub
    ''' <summary>
    ''' Takes index names from the "index" attributes of the tracking items, or uses A through E
    ''' when there are none. For each dataset whose reference attribute is not -1, and for each
    ''' index, it averages deltapercent times Confidence times deltafactor over TSrelationships that
    ''' select the index and track both confidence and hypotheses. The result is appended as an item
    ''' whose value is the average or "n/a".
    ''' </summary>
    Private Sub SetIndexes(ByRef elemsummary As XmlElement)
        Dim numOfTrackingItems As Integer
        Dim i As Integer
        Dim index() As String 'Contains the list of the tracking items index.
        Dim xn_confElement As XmlElement
        Dim xn_foutput As XmlElement
        Dim xn_tlist As XmlNodeList
        Dim xn_ts As XmlElement
        Dim xn_TSs As XmlElement
        Dim xn_indexes As XmlElement
        Dim xn_result As XmlElement
        Dim hasBeenDotted As Boolean
        Dim confObj As XmlElement = mModelData.ConfTrackDesc
        Dim tally As Double
        Dim tallyCount As Integer

        'Parse the conf tracking item string.
        Dim strTrackingDesc As String

        If confObj IsNot Nothing Then xn_tlist = confObj.GetElementsByTagName("item")
        If xn_tlist Is Nothing OrElse xn_tlist.Count = 0 Then
            ReDim index(4)
            index(0) = "A"
            index(1) = "B"
            index(2) = "C"
            index(3) = "D"
            index(4) = "E"
        Else
            ' Starting at -1 makes the first ReDim Preserve create slot 0. Three items, for
            ' example, fill index(0) to index(2).
            numOfTrackingItems = - 1
            For i = 1 To xn_tlist.Count
                xn_confElement = CType(xn_tlist(i - 1), XmlElement)
                numOfTrackingItems = numOfTrackingItems + 1
                ReDim Preserve index(numOfTrackingItems)
                index(numOfTrackingItems) = xn_confElement.GetAttribute("index")
            Next i
        End If

        'For each analysis code selected, loop through for which TKs were selected and, where deltapercent and deltafactor are present
        'and non-zero, multiply and add up. At the end, divide by number of datasets evaluated to get a weighted-average confidence value.



        For Each xn_foutput In elemsummary.SelectNodes("datasetinfo/dataset[@reference != -1]")
            For Each strTrackingDesc In index
                For Each trackrelationship As XmlElement In elemsummary.SelectNodes("TSrelationship")
                    xn_indexes = CType(trackrelationship.SelectSingleNode("Options"), XmlElement)
                    If IndexSelected(xn_indexes.SelectSingleNode("IndexesSelected").InnerText, strTrackingDesc) AndAlso CType(xn_indexes.GetAttribute("TrackConfidence"), System.Boolean) AndAlso (xn_indexes.GetAttribute("TrackHypotheses") = "true") Then
                        hasBeenDotted = False ' reset this;

                        For Each xn_TSs In trackrelationship.SelectNodes("dataset")

                            ' set cum only if all nondotted deltas are present
                            If Val(xn_TSs.GetAttribute("reference")) = 0 AndAlso Val(xn_TSs.GetAttribute("deltafactor")) = 0 Then
                                hasBeenDotted = True
                            End If
                        Next

                        If hasBeenDotted Then
                            ' Leaves the relationship loop, so the remaining relationships add
                            ' nothing for this index.
                            Exit For
                        End If

                        xn_result = CType(trackrelationship.SelectSingleNode("dataset[@id='" & xn_foutput.GetAttribute("id") & "']"), XmlElement)
                        If xn_result.HasAttribute("deltapercent") AndAlso xn_result.HasAttribute("deltafactor") Then
                            tallyCount += 1
                            ' Worked example: 20 × 0.5 × 1 = 10 and 30 × 0.5 × -1 = -15 give a
                            ' tally of -5 over 2 relationships. The average is -2.5, written with
                            ' one decimal.
                            tally += Val(xn_result.GetAttribute("deltapercent")) *
                            Val(trackrelationship.SelectSingleNode("Options/Confidence").InnerText) *
                            Val(xn_result.GetAttribute("deltafactor"))
                        End If
                    End If
                Next trackrelationship
                ' A throwaway document just creates the element. ImportNode then copies it into
                ' the output document.
                Dim xDoc As New xmlDocument
                xn_ts = xDoc.CreateElement("item")
                xDoc = Nothing
                xn_ts.SetAttribute("index", strTrackingDesc)
                If tallyCount = 0 Then
                    xn_ts.SetAttribute("value", "n/a")
                Else
                    tally = (1 / tallyCount) * tally
                    xn_ts.SetAttribute("value", tally.ToString("N1"))
                End If
                xn_foutput.AppendChild(xn_foutput.OwnerDocument.ImportNode(xn_ts.CloneNode(True), True))
                ' Reset so each index is averaged on its own.
                tallyCount = 0
                tally = 0.0#
            Next strTrackingDesc
        Next xn_foutput


    End Sub
    ''' <summary>
    ''' Filter keeps the split items that contain strIndex as a substring, ignoring case. The result
    ''' is True only when exactly one item matches. With items A, B and AB, searching for B matches
    ''' two items, so the upper bound is 1 and the result is False. No match gives an upper bound of
    ''' -1, which is also False.
    ''' </summary>
    Private Function IndexSelected(ByRef strIndices As String, ByRef strIndex As String) As Boolean
        Dim strTempArray() As String

        SplitItems(strIndices, strTempArray)
        Return Filter(strTempArray, strIndex, True, CompareMethod.Text).GetUpperBound(0) = 0
    End Function

End Class
