Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Xml
Imports EFMEngine
Imports FlexCell

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations:  Flow Regime Grid aliases"
    ' The grid's editing handlers name the input-file column, which shows the file name of the
    ' full path, and the two date columns of the regime's time window by these names.
    Private Const cGridColHDF5 As Integer = cGridColFileName
    Private Const cGridColTWOpen As Integer = cGridColStart
    Private Const cGridColTWClose As Integer = cGridColEnd
#End Region

#Region "Declarations:  MRU file management"
    Private Const cMRUCount As Integer = 5
    Private Const cMRUSection As String = "Recent Files"
#End Region

#Region "Construction"
    Public Sub New()
        MyBase.New()
        ' The first main window made, by DefInstance, by the program's start or by a host such as
        ' EFMCom, is the default one, so the dialogs that reach the main window through
        ' DefInstance find this window and not a second, empty one.
        If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
            m_vb6FormDefInstance = Me
        End If
        ' Resize fires while the designer sets the size, so the layout code is skipped until the
        ' controls exist.
        isInitializingComponent = True
        InitializeComponent()
        isInitializingComponent = False
        ' Resize, Closing and KeyDown have no Handles clause; ReLoadForm(True) joins them once.
        ReLoadForm(True)

        getCulture = CultureInfo.CurrentCulture
        mMRUFiles = New System.Collections.Specialized.OrderedDictionary
        _mcolFilesToDelete = New System.Collections.Specialized.OrderedDictionary
        ' The four look-up choices sit in two tables, so they don't exclude each other by
        ' themselves; the list gives them one order: single value, table, range, range table.
        moptLookup = New List(Of RadioButton) From {optLookupSingleValue, optLookupTable, optLookupRange, optLookupRangeTable}
        ReadMRUFiles()
        InitializeTSGrid()

        ' SetUIChanges reads mobjEFM.LoadedModelData. A host hands its own IEFM over after New;
        ' until then, and for the program's own window, the IEFM is EFMCom, which EFM cannot
        ' reference and so makes by name.
        mobjEFM = CType(CreateObject("EFMEditorLib.EFMCom"), IEFM)
        SetUIChanges()
        UpdateFileMenu(False)
    End Sub

    ''' <summary>
    ''' The grid of flow regimes: row 0 holds the headers (UpdateGridHeaders writes the translated
    ''' ones), column 0 the row numbers, one row per regime below. The path parts and the rating
    ''' curve are set by the path picker, the ID and the full path are kept out of sight.
    ''' </summary>
    Private Sub InitializeTSGrid()
        With fgTSGrid
            .AutoRedraw = False
            .Cols = cGridLastCol + 1
            .Rows = 1
            .FixedRows = 1
            .FixedCols = 1
            .DisplayRowNumber = True
            .ScrollBars = ScrollBarsEnum.Both
            .Column(0).Width = 24
            For intCol As Integer = 1 To cGridLastCol
                .Column(intCol).Width = cGridColWidth * 3 \ 4
                .Column(intCol).Locked = True
            Next
            .Column(cGridColRef).CellType = CellTypeEnum.CheckBox
            .Column(cGridColRef).Width = 35
            .Column(cGridColRef).Locked = False
            .Column(cGridColActive).CellType = CellTypeEnum.CheckBox
            .Column(cGridColActive).Width = 40
            .Column(cGridColActive).Locked = False
            .Column(cGridColIdentifier).Width = cGridColWidth + 40
            .Column(cGridColIdentifier).Locked = False
            ' The file name is shown beside a browse button; the name is not typed.
            .Column(cGridColFileName).CellType = CellTypeEnum.ComboBox
            .Column(cGridColFileName).Width = cGridColWidth + 40
            .Column(cGridColStart).Locked = False
            .Column(cGridColStart).Width = cGridColWidth
            .Column(cGridColEnd).Locked = False
            .Column(cGridColEnd).Width = cGridColWidth
            .Column(cGridColRatingCurve).CellType = CellTypeEnum.CheckBox
            .Column(cGridColID).Visible = False
            .Column(cGridColFullPath).Visible = False
            ' The DSS pathname parts are named by their letters in every language.
            .Cell(0, cGridColPathA).Text = "A"
            .Cell(0, cGridColPathB).Text = "B"
            .Cell(0, cGridColPathCFlow).Text = "C"
            .Cell(0, cGridColPathF).Text = "F"
            .Cell(0, cGridColPathAStage).Text = "A (Z)"
            .Cell(0, cGridColPathBStage).Text = "B (Z)"
            .Cell(0, cGridColPathCStage).Text = "C (Z)"
            .Cell(0, cGridColPathDStage).Text = "D (Z)"
            .Cell(0, cGridColPathEStage).Text = "E (Z)"
            .Cell(0, cGridColPathFStage).Text = "F (Z)"
            .AutoRedraw = True
        End With
    End Sub
#End Region

#Region "Form events"
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadLanguages()
        ' A project handed over before the window was shown is already on the pages.
        ShowModelPages(Not IsNothing(mobjEFM.LoadedModelData))
        ' A tab set before the window shows raises no change; the page shown first is saved when left.
        SSTab1PreviousTab = SSTab1.SelectedIndex
        frmMain_Resize(Me, EventArgs.Empty)
    End Sub

    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If isInitializingComponent OrElse Me.WindowState = FormWindowState.Minimized Then Exit Sub
        ' The tabs fill the room between the menu and the status bar.
        SSTab1.SetBounds(0, MainMenu1.Bottom, Me.ClientSize.Width, Math.Max(StatusBar1.Top - MainMenu1.Bottom, 0))
    End Sub

    ''' <summary>
    ''' Closing: the pages are saved into the model, and a model that differs from its project file
    ''' is offered for saving; Cancel keeps the window open.
    ''' </summary>
    Private Sub frmMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As CancelEventArgs)
        If Not QuerySaveChanges() Then
            eventArgs.Cancel = True
            Exit Sub
        End If

        tmrFlashCancel.Enabled = False
        For Each strFile As String In _mcolFilesToDelete.Values
            If File.Exists(strFile) Then File.Delete(strFile)
        Next
        _mcolFilesToDelete.Clear()
    End Sub

    ''' <summary>
    ''' While the flow-regime grid has the focus, the keys of its context menu run the same
    ''' commands in the columns that menu serves; elsewhere the grid's own keys apply.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As KeyEventArgs)
        If Not fgTSGrid.Focused Then Exit Sub
        Dim intCol As Integer = fgTSGrid.Selection.FirstCol
        If intCol <> cGridColHDF5 AndAlso intCol <> cGridColTWOpen AndAlso intCol <> cGridColTWClose Then Exit Sub

        Select Case eventArgs.KeyData
            Case Keys.Control Or Keys.X
                CutToolStripMenuItem_Click(fgTSGrid, eventArgs)
            Case Keys.Control Or Keys.C
                CopyToolStripMenuItem_Click(fgTSGrid, eventArgs)
            Case Keys.Control Or Keys.V
                PastToolStripMenuItem_Click(fgTSGrid, eventArgs)
            Case Keys.Delete
                DeleteToolStripMenuItem_Click(fgTSGrid, eventArgs)
            Case Else
                Exit Sub
        End Select
        eventArgs.Handled = True
    End Sub

    Private Sub tmrFlashCancel_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrFlashCancel.Tick
        ' The timer runs from the start; with no message there is nothing to flash, so it stops.
        If Len(msg.Text) = 0 Then
            tmrFlashCancel.Enabled = False
        ElseIf msg.BackColor = System.Drawing.SystemColors.Control Then
            msg.BackColor = System.Drawing.SystemColors.Highlight
            msg.ForeColor = System.Drawing.SystemColors.HighlightText
        Else
            msg.BackColor = System.Drawing.SystemColors.Control
            msg.ForeColor = System.Drawing.SystemColors.ControlText
        End If
    End Sub
#End Region

#Region "Members other windows call"
    ''' <summary>
    ''' Hands the project to the IEFM and shows it: properties, model settings, flow regimes and
    ''' relationships, with the first relationship on its page.
    ''' </summary>
    Public Sub SetModelData(ByVal objModelData As ModelData, ByVal strSourcePathname As String)
        mobjEFM.SetModelData(objModelData, strSourcePathname)
        mstrOutputXmlFilename = ""
        mstrSummaryDataXmlFilename = ""
        If Len(strSourcePathname) > 0 Then
            mInitDir = Path.GetDirectoryName(Path.GetFullPath(strSourcePathname))
            mInitSaveAsDir = mInitDir
        End If

        mblnDontSync = True
        With objModelData
            txtInfo(0).Text = .Title
            txtInfo(1).Text = .Author
            txtInfo(2).Text = .Description
            txtInfo(3).Text = .Location
            txtEFMPathname.Text = strSourcePathname
            txtWorkingFolder.Text = .WorkingFolder
        End With
        CheckModelSettings(objModelData)
        mblnDontSync = False

        TSGridUpdate(False)
        FillRelationshipSelectors()
        SyncRelationshipPageLists()
        InitializeCustomSheets()
        ShowModelPages(True)
        ' The project's own languages join the Languages menu once the window has its list.
        If Not IsNothing(mLanguages) Then LoadLanguages()
    End Sub

    ''' <summary>
    ''' Enables the File entries that need a project, adds the project to the recent files when
    ''' asked (the list is kept between runs), lists them, and names the project in the caption.
    ''' </summary>
    Public Sub UpdateFileMenu(ByVal blnAddToMRU As Boolean)
        Dim strFile As String = mobjEFM.SourcePathname
        Dim blnLoaded As Boolean = Not IsNothing(mobjEFM.LoadedModelData)

        If blnAddToMRU AndAlso Len(strFile) > 0 Then
            strFile = Path.GetFullPath(strFile)
            If mMRUFiles.Contains(strFile.ToUpper) Then mMRUFiles.Remove(strFile.ToUpper)
            mMRUFiles.Insert(0, strFile.ToUpper, strFile)
            While mMRUFiles.Count > cMRUCount
                mMRUFiles.RemoveAt(cMRUCount)
            End While
            For i As Integer = 1 To cMRUCount
                SaveSetting(My.Application.Info.Title, cMRUSection, "File" & i, If(i <= mMRUFiles.Count, CStr(mMRUFiles(i - 1)), ""))
            Next
        End If

        ' Slot 0 of mnuFileMRU is unused; entries 1 to 5 show the files in order.
        For i As Integer = 1 To cMRUCount
            mnuFileMRU(i).Visible = (i <= mMRUFiles.Count)
            If i <= mMRUFiles.Count Then mnuFileMRU(i).Text = String.Format("&{0} {1}", i, mMRUFiles(i - 1))
        Next
        mnuRecentProjects.Enabled = (mMRUFiles.Count > 0)

        For Each item As ToolStripItem In New ToolStripItem() {mnuFileSave, mnuFileSaveAs, mnuFileReport, mnuFileResults, mnuFileDataSummary, mnuFileOpenArray, ToolStripMenuItemFileRefreshResults, mnuFileSelectStyleSheets, mnuFilePrint, mnuFilePrintPreview}
            item.Enabled = blnLoaded
        Next

        If blnLoaded AndAlso Len(mobjEFM.SourcePathname) > 0 Then
            Me.Text = String.Format("{0} - {1}", My.Application.Info.Title, Path.GetFileName(mobjEFM.SourcePathname))
        Else
            Me.Text = My.Application.Info.Title
        End If
    End Sub

    ''' <summary>
    ''' Fills the flow-regime grid from the model, one row per regime. With blnSaveFirst the grid's
    ''' edits go into the model first; every caller that has just changed the model passes False.
    ''' </summary>
    Public Sub TSGridUpdate(ByVal blnSaveFirst As Boolean)
        If blnSaveFirst Then TSGridSave()
        Dim objModel As ModelData = mobjEFM.LoadedModelData

        mblnIgnoreCellChange = True
        With fgTSGrid
            .AutoRedraw = False
            .Rows = 1
            If Not IsNothing(objModel) Then
                .Rows = objModel.TimeSeriesRecordFileCount + 1
                For i As Integer = 1 To objModel.TimeSeriesRecordFileCount
                    Dim objQZData As QZData = objModel.QZData(i)
                    Dim eltInfo As XmlElement = objQZData.DSSInfo
                    .Cell(i, cGridColRef).Text = If(objQZData.IsReference, "1", "0")
                    .Cell(i, cGridColActive).Text = If(objQZData.Active, "1", "0")
                    .Cell(i, cGridColIdentifier).Text = objQZData.TSIdentifier
                    .Cell(i, cGridColFullPath).Text = objModel.TimeSeriesRecordFile(i)
                    .Cell(i, cGridColFileName).Text = Path.GetFileName(objModel.TimeSeriesRecordFile(i))
                    .Cell(i, cGridColPathA).Text = eltInfo.GetAttribute("ApartFlow")
                    .Cell(i, cGridColPathB).Text = eltInfo.GetAttribute("BpartFlow")
                    .Cell(i, cGridColPathCFlow).Text = eltInfo.GetAttribute("CpartFlow")
                    .Cell(i, cGridColPathF).Text = eltInfo.GetAttribute("FpartFlow")
                    .Cell(i, cGridColPathAStage).Text = eltInfo.GetAttribute("ApartStage")
                    .Cell(i, cGridColPathBStage).Text = eltInfo.GetAttribute("BpartStage")
                    .Cell(i, cGridColPathCStage).Text = eltInfo.GetAttribute("CpartStage")
                    .Cell(i, cGridColPathDStage).Text = eltInfo.GetAttribute("DpartStage")
                    .Cell(i, cGridColPathEStage).Text = eltInfo.GetAttribute("EpartStage")
                    .Cell(i, cGridColPathFStage).Text = eltInfo.GetAttribute("FpartStage")
                    .Cell(i, cGridColRatingCurve).Text = If(IsRatingCurve(eltInfo), "1", "0")
                    .Cell(i, cGridColStart).Text = DSSDateText(eltInfo.GetAttribute("starting"))
                    .Cell(i, cGridColEnd).Text = DSSDateText(eltInfo.GetAttribute("ending"))
                    .Cell(i, cGridColID).Text = CStr(objModel.TimeSeriesID(i))
                Next
            End If
            .AutoRedraw = True
            .Refresh()
        End With
        mblnIgnoreCellChange = False
    End Sub

    ''' <summary>
    ''' Writes the grid into the model: each regime's name, active flag, input file and dates, and
    ''' the first row marked as reference as the model's only reference regime.
    ''' </summary>
    Public Sub TSGridSave()
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub

        Dim intReference As Integer = 0
        With fgTSGrid
            For i As Integer = 1 To Math.Min(.Rows - 1, objModel.TimeSeriesRecordFileCount)
                Dim objQZData As QZData = objModel.QZData(i)
                objQZData.TSIdentifier = .Cell(i, cGridColIdentifier).Text
                objQZData.Active = .Cell(i, cGridColActive).BooleanValue
                objModel.set_TimeSeriesRecordFile(i, .Cell(i, cGridColFullPath).Text)
                If intReference = 0 AndAlso .Cell(i, cGridColRef).BooleanValue Then intReference = i

                ' The dates are written back only when they were edited, so a stored time of day
                ' the grid does not show is kept.
                With objQZData.DSSInfo
                    Dim strStart As String = fgTSGrid.Cell(i, cGridColStart).Text
                    Dim strEnd As String = fgTSGrid.Cell(i, cGridColEnd).Text
                    If (strStart <> DSSDateText(.GetAttribute("starting")) OrElse strEnd <> DSSDateText(.GetAttribute("ending"))) _
                        AndAlso (strStart.Length = 0 OrElse IsDate(strStart)) AndAlso (strEnd.Length = 0 OrElse IsDate(strEnd)) Then
                        SetDSSPeriod(objQZData, If(strStart.Length = 0, Date.MinValue, CDate(strStart)), If(strEnd.Length = 0, Date.MinValue, CDate(strEnd)))
                    End If
                End With
            Next
        End With
        objModel.ReferenceTimeSeriesRecord = intReference
    End Sub

    ''' <summary>
    ''' Saves the relationship page into the current relationship (mobjEFM.CurrentCriterion).
    ''' </summary>
    Public Sub SaveCurrent()
        Dim objCriterion As Criterion = mobjEFM.CurrentCriterion
        If IsNothing(objCriterion) OrElse mblnDontSync Then Exit Sub

        With objCriterion
            .Description = txtCriterionDescription.Text
            .Active = chkActive.Checked

            .SeasonalLimitWanted = chkSeasonWanted.Checked
            .SeasonStart = txtSeasonLimit(1).Text
            .SeasonEnd = txtSeasonLimit(2).Text

            .StatisticalQueryWanted(Criterion.QueryOptions.AsInteger) = cbStatisticalQueryWanted(1).Checked
            .DurationDays = CInt(PageNumber(txtDuration.Text))
            .DurationType = Math.Max(0, Array.FindIndex(optDurType, Function(opt) opt.Checked))
            .DurationCompute = SelectedValue(cmbDuration)
            .DurationSelect = SelectedValue(cmbDurationValues)
            .DurationUserDef(0) = PageNumber(txtDurationUserDef(0).Text)
            .DurationUserDef(1) = PageNumber(txtDurationUserDef(1).Text)

            .StatisticalQueryWanted(Criterion.QueryOptions.Detailed) = cbStatisticalQueryWanted(2).Checked
            .RateOfChangeDays = CInt(PageNumber(cmbRateOfChangeDays.Text))
            .RateOfChangeValue = PageNumber(txtRateOfChangeValue.Text)
            .RateOfChangeParam = If(optRateParam(1).Checked, 1, 0)
            .RateOfChangeCalcType = Math.Max(0, Array.FindIndex(optRateCalcType, Function(opt) opt.Checked))

            With .TimeSeriesSpec
                For i As Integer = 0 To cbTimeSeriesSpec.Length - 1
                    .Wanted(i) = cbTimeSeriesSpec(i).Checked
                Next
                .ExceedancePct = PageNumber(cmbExceedancePct.Text)
                .AnalysisType = If(optTSanalysisType(1).Checked, 1, 0)
                .WaterYearStart = CInt(PageNumber(txtTsWyRange(0).Text))
                .WaterYearEnd = CInt(PageNumber(txtTsWyRange(1).Text))
                .IndividualWaterYear = CInt(PageNumber(txtTSSIndividualWaterYr.Text))
                .PriorCriterionNumber = cmbPriorCrit.SelectedIndex + 1
                .LookupParam = If(optLookupStage.Checked, 1, 0)
                .LookupType = Math.Max(0, moptLookup.FindIndex(Function(opt) opt.Checked))
                .LookupValue = PageNumber(txtLookup.Text)
                .LookupRangeMin = PageNumber(txtLookupRangeMin.Text)
                .LookupRangeMax = PageNumber(txtLookupRangeMax.Text)
                .HandleOutOfRange0Or100 = ckHandleOutOfRange0Or100.Checked
                .PeaksLower = PageNumber(txtCntNumPeaksBtwLower.Text)
                .PeaksUpper = PageNumber(txtCntNumPeaksHigh.Text)
                .FlowDurationOption = PageNumber(txtFlowDurationOption.Text)
            End With

            For i As Integer = 0 To cbOptions.Length - 1
                .Options(i) = cbOptions(i).Checked
            Next
            If optHypoTrackValue(0).Checked Then
                .EcoHealthOption = Criterion.enuEcoHealthDelta.eDeltaPositive
            ElseIf optHypoTrackValue(1).Checked Then
                .EcoHealthOption = Criterion.enuEcoHealthDelta.eDeltaNegative
            ElseIf optHypoTrackValue(2).Checked Then
                .EcoHealthOption = Criterion.enuEcoHealthDelta.eDeltaDifference
            End If
            .ConfidenceLevel = CurrentStarLevel
            .IndexesSelected = String.Join(" ", cbIndex.Where(Function(ck) ck.Checked).Select(Function(ck) ck.Text))
            .SummationMethod = Math.Max(0, cbSummations.SelectedIndex)
            .ApplyPairedDataset = chkApplyPairedDataset.Checked
            .OutputTotalsForWholeFlowRegime = chkOutputTotalsForWholeFlowRegime.Checked
            .ReportParts = optReportPartsYes.Checked
        End With
    End Sub

    ''' <summary>
    ''' Shows the current relationship (mobjEFM.CurrentCriterion) on the relationship page; with
    ''' none, the page is disabled.
    ''' </summary>
    Public Sub SyncControls()
        Dim objCriterion As Criterion = mobjEFM.CurrentCriterion
        txtCriterionDescription.Enabled = Not IsNothing(objCriterion)
        fraBoundingBox.Enabled = Not IsNothing(objCriterion)
        fraOptions.Enabled = Not IsNothing(objCriterion)
        If IsNothing(objCriterion) Then Exit Sub

        mblnDontSync = True
        With objCriterion
            txtCriterionDescription.Text = .Description
            chkActive.Checked = .Active

            chkSeasonWanted.Checked = .SeasonalLimitWanted
            txtSeasonLimit(1).Text = .SeasonStart
            txtSeasonLimit(2).Text = .SeasonEnd

            cbStatisticalQueryWanted(1).Checked = .StatisticalQueryWanted(Criterion.QueryOptions.AsInteger)
            txtDuration.Text = NumberText(.DurationDays)
            For i As Integer = 0 To optDurType.Length - 1
                optDurType(i).Checked = (i = .DurationType)
            Next
            SelectValue(cmbDuration, .DurationCompute)
            SelectValue(cmbDurationValues, .DurationSelect)
            txtDurationUserDef(0).Text = NumberText(.DurationUserDef(0))
            txtDurationUserDef(1).Text = NumberText(.DurationUserDef(1))

            cbStatisticalQueryWanted(2).Checked = .StatisticalQueryWanted(Criterion.QueryOptions.Detailed)
            cmbRateOfChangeDays.Text = NumberText(.RateOfChangeDays)
            txtRateOfChangeValue.Text = NumberText(.RateOfChangeValue)
            optRateParam(0).Checked = (.RateOfChangeParam = 0)
            optRateParam(1).Checked = (.RateOfChangeParam = 1)
            For i As Integer = 0 To optRateCalcType.Length - 1
                optRateCalcType(i).Checked = (i = .RateOfChangeCalcType)
            Next

            With .TimeSeriesSpec
                For i As Integer = 0 To cbTimeSeriesSpec.Length - 1
                    cbTimeSeriesSpec(i).Checked = .Wanted(i)
                Next
                cmbExceedancePct.Text = NumberText(.ExceedancePct)
                optTSanalysisType(0).Checked = (.AnalysisType = 0)
                optTSanalysisType(1).Checked = (.AnalysisType = 1)
                ' A water year or flow-duration option of 0 is one not given.
                txtTsWyRange(0).Text = If(.WaterYearStart = 0, "", CStr(.WaterYearStart))
                txtTsWyRange(1).Text = If(.WaterYearEnd = 0, "", CStr(.WaterYearEnd))
                txtTSSIndividualWaterYr.Text = If(.IndividualWaterYear = 0, "", CStr(.IndividualWaterYear))
                cmbPriorCrit.SelectedIndex = If(.PriorCriterionNumber <= cmbPriorCrit.Items.Count, .PriorCriterionNumber - 1, -1)
                optLookupFlow.Checked = (.LookupParam = 0)
                optLookupStage.Checked = (.LookupParam = 1)
                For i As Integer = 0 To moptLookup.Count - 1
                    moptLookup(i).Checked = (i = .LookupType)
                Next
                txtLookup.Text = NumberText(.LookupValue)
                txtLookupRangeMin.Text = NumberText(.LookupRangeMin)
                txtLookupRangeMax.Text = NumberText(.LookupRangeMax)
                ckHandleOutOfRange0Or100.Checked = .HandleOutOfRange0Or100
                txtCntNumPeaksBtwLower.Text = NumberText(.PeaksLower)
                txtCntNumPeaksHigh.Text = NumberText(.PeaksUpper)
                txtFlowDurationOption.Text = If(.FlowDurationOption = 0, "", NumberText(.FlowDurationOption))
            End With

            For i As Integer = 0 To cbOptions.Length - 1
                cbOptions(i).Checked = .Options(i)
            Next
            optHypoTrackValue(0).Checked = (.EcoHealthOption = Criterion.enuEcoHealthDelta.eDeltaPositive)
            optHypoTrackValue(1).Checked = (.EcoHealthOption = Criterion.enuEcoHealthDelta.eDeltaNegative)
            optHypoTrackValue(2).Checked = (.EcoHealthOption = Criterion.enuEcoHealthDelta.eDeltaDifference)
            For i As Integer = 1 To 5
                StarActive(i) = (i <= .ConfidenceLevel)
            Next
            Dim astrIndexes() As String = .IndexesSelected.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            For Each ck As CheckBox In cbIndex
                ck.Checked = astrIndexes.Contains(ck.Text)
            Next
            If cbSummations.Items.Count > 0 Then cbSummations.SelectedIndex = Math.Min(.SummationMethod, cbSummations.Items.Count - 1)
            chkApplyPairedDataset.Checked = .ApplyPairedDataset
            chkOutputTotalsForWholeFlowRegime.Checked = .OutputTotalsForWholeFlowRegime
            optReportPartsYes.Checked = .ReportParts
            optReportPartsNo.Checked = Not .ReportParts
        End With
        mblnDontSync = False

        RefreshCriterionTags()
        UpdateUnitsCaptions()
    End Sub

    ''' <summary>
    ''' Status line: shows the message, flashing it while Flash is True; the flash keeps its beat
    ''' while the messages of a run follow each other.
    ''' </summary>
    Public Sub SetMessage(ByVal Message As String, ByVal Flash As Boolean)
        msg.Text = Message
        If Not Flash Then
            msg.BackColor = System.Drawing.SystemColors.Control
            msg.ForeColor = System.Drawing.SystemColors.ControlText
        End If
        tmrFlashCancel.Enabled = Flash
        StatusBar1.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the program's bitmap of that key (efm_arrays_background, efm_stats_background,
    ''' efm_report_background) to folder\key.bmp, unless it is there, and returns the path. An
    ''' empty folder means the project's working folder.
    ''' </summary>
    Public Function BackgroundImageFilename(ByVal strKey As String, ByVal strFolder As String) As String
        If Len(strFolder) = 0 Then
            strFolder = WorkingFolder
            If Not IsNothing(mobjEFM.LoadedModelData) AndAlso Len(mobjEFM.LoadedModelData.WorkingFolder) > 0 Then strFolder = mobjEFM.LoadedModelData.WorkingFolder
        End If
        Directory.CreateDirectory(strFolder)
        Dim strFile As String = Path.Combine(strFolder, strKey & ".bmp")
        If Not File.Exists(strFile) Then
            CType(My.Resources.ResourceManager.GetObject(strKey, My.Resources.Culture), System.Drawing.Bitmap).Save(strFile, System.Drawing.Imaging.ImageFormat.Bmp)
        End If
        Return strFile
    End Function

    ''' <summary>
    ''' The node a result document holds before its root to name its background image: the
    ''' processing instruction &lt;?background-image href="...\key.bmp"?&gt;.
    ''' </summary>
    Public Function GetBackgroundImage(ByVal doc As XmlDocument, ByVal strKey As String) As XmlNode
        Return doc.CreateProcessingInstruction("background-image", String.Format("href=""{0}""", BackgroundImageFilename(strKey, "")))
    End Function

    ''' <summary>
    ''' Shows the geo tags of the current relationship in the tag slots; slots without a tag are
    ''' hidden.
    ''' </summary>
    Public Sub RefreshCriterionTags()
        Dim objCriterion As Criterion = mobjEFM.CurrentCriterion
        Dim intCount As Integer = 0
        If Not IsNothing(objCriterion) Then
            mobjEFM.CurrentCriterionTags = objCriterion.GeoQueryTags
            intCount = objCriterion.GeoQueryTags.Count
        End If
        For i As Integer = 0 To txtTag.Length - 1
            If i < intCount Then txtTag(i).Text = objCriterion.GeoQueryTags(i + 1).Name
            If i < intCount Then txtTagLabel(i).Text = GeoTagLabel(objCriterion, objCriterion.GeoQueryTags(i + 1).Name)
            txtTag(i).Visible = (i < intCount)
            txtTagLabel(i).Visible = (i < intCount)
            cmdDots(i).Visible = (i < intCount)
        Next
    End Sub

    ''' <summary>
    ''' For a host that only shows results: hides the menus that open, save or edit the project
    ''' and the recalculate button.
    ''' </summary>
    Public Sub HideMenus()
        For Each item As ToolStripItem In New ToolStripItem() {mnuFileNew, mnuFileOpen, mnuFileSave, mnuFileSaveAs, mnuFileDiv6, mnuFileMRUSep, mnuRecentProjects, mnuEdit, refresh_Renamed}
            item.Visible = False
        Next
    End Sub
#End Region

#Region "Page helpers"
    ''' <summary>
    ''' Units of the look-up and peak-count values: flow or stage, SI or English, as the model and
    ''' the page choose.
    ''' </summary>
    Private Sub UpdateUnitsCaptions()
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        '<ID = 00192/>meters
        '<ID = 00200/>cms
        Dim strLength As String = EFM_RM.GetString(If(objModel.UseSI, "00192", "00193"))
        Dim strFlow As String = EFM_RM.GetString(If(objModel.UseSI, "00200", "00208"))
        lblLookupUnits.Text = If(optLookupStage.Checked, strLength, strFlow)
        lblLookupUnitsRange.Text = lblLookupUnits.Text
        lblCntNumPeaksUnits.Text = strFlow
    End Sub

    ''' <summary>
    ''' Fills a combo box with the texts given, in order, their values being their positions; the
    ''' position selected before stays selected where it still exists.
    ''' </summary>
    Private Sub UpdateComboSummation(ByVal cboin As ComboBox, ByVal displayValue As System.Array)
        Dim selectedValue As Integer = cboin.SelectedIndex
        cboin.Items.Clear()
        For i As Integer = 0 To displayValue.Length - 1
            cboin.Items.Add(New iValue(CStr(displayValue(i)), i))
        Next
        cboin.DisplayMember = "Display"
        cboin.ValueMember = "Value"
        cboin.SelectedIndex = Math.Min(selectedValue, cboin.Items.Count - 1)
    End Sub

    ''' <summary>
    ''' Lists the relationships in the selector and the prior-relationship box, and makes
    ''' objCriterion current (the first one when it is Nothing or gone).
    ''' </summary>
    Private Sub FillRelationshipSelectors(Optional ByVal objCriterion As Criterion = Nothing)
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        Dim intIndex As Integer = 1
        mblnDontSync = True
        cmbCriterionSelector.Items.Clear()
        cmbPriorCrit.Items.Clear()
        For i As Integer = 1 To objModel.CriterionCount
            cmbCriterionSelector.Items.Add(objModel.CriterionByIndex(i).CriterionName)
            cmbPriorCrit.Items.Add(objModel.CriterionByIndex(i).CriterionName)
            If objModel.CriterionByIndex(i) Is objCriterion Then intIndex = i
        Next
        If objModel.CriterionCount > 0 Then
            mobjEFM.CurrentCriterion = objModel.CriterionByIndex(intIndex)
            cmbCriterionSelector.SelectedIndex = intIndex - 1
        Else
            mobjEFM.CurrentCriterion = Nothing
        End If
        mblnDontSync = False
        SyncControls()
    End Sub

    ''' <summary>With a project the tabs are shown; without one, the getting-started note.</summary>
    Private Sub ShowModelPages(ByVal blnLoaded As Boolean)
        SSTab1.Visible = blnLoaded
        fraIntroHelp.Visible = Not blnLoaded
    End Sub

    ''' <summary>
    ''' The model differs from its project file when writing it gives other text. It is written
    ''' beside the file, so paths inside the project folder come out relative in both.
    ''' </summary>
    Private Function ProjectChanged() As Boolean
        Dim strFile As String = Path.GetFullPath(mobjEFM.SourcePathname)
        If Not File.Exists(strFile) Then Return True
        Dim strTemp As String = Path.Combine(Path.GetDirectoryName(strFile), "~" & Guid.NewGuid.ToString("N") & ".efm")
        Try
            mobjEFM.LoadedModelData.WriteTo(strTemp)
            Return File.ReadAllText(strTemp) <> File.ReadAllText(strFile)
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Return True
        Finally
            If File.Exists(strTemp) Then File.Delete(strTemp)
        End Try
    End Function

    Private Sub ReadMRUFiles()
        For i As Integer = 1 To cMRUCount
            Dim strFile As String = GetSetting(My.Application.Info.Title, cMRUSection, "File" & i, "")
            If strFile.Length > 0 AndAlso Not mMRUFiles.Contains(strFile.ToUpper) Then mMRUFiles.Add(strFile.ToUpper, strFile)
        Next
    End Sub

    ''' <summary>The stage record is a rating curve when DSSinfo's RatingCurve is "true" or "1".</summary>
    Private Shared Function IsRatingCurve(ByVal eltInfo As XmlElement) As Boolean
        Dim strValue As String = eltInfo.GetAttribute("RatingCurve").ToLower
        Return strValue = "true" OrElse strValue = "1"
    End Function

    ''' <summary>The period of a regime's DSS records (Date.MinValue leaves it blank); the pathname parts stay.</summary>
    Private Shared Sub SetDSSPeriod(ByVal objQZData As QZData, ByVal datStart As Date, ByVal datEnd As Date)
        With objQZData.DSSInfo
            objQZData.SetDSSInfo(.GetAttribute("ApartFlow"), .GetAttribute("ApartStage"), .GetAttribute("BpartFlow"), .GetAttribute("BpartStage"),
                                 .GetAttribute("CpartFlow"), .GetAttribute("CpartStage"), .GetAttribute("FpartFlow"), .GetAttribute("FpartStage"),
                                 .GetAttribute("DpartStage"), .GetAttribute("EpartStage"), datStart, datEnd, .GetAttribute("RatingCurve"))
        End With
    End Sub

    ''' <summary>
    ''' A DSSinfo date (MM/dd/yyyy, with or without a time) as the grid shows it: the date in the
    ''' user's format. Text that is no date is shown as it is.
    ''' </summary>
    Private Shared Function DSSDateText(ByVal strValue As String) As String
        Dim datValue As Date
        If Date.TryParse(strValue, CultureInfo.InvariantCulture, DateTimeStyles.None, datValue) Then Return datValue.ToShortDateString
        Return strValue
    End Function

    ''' <summary>A number typed on the page, in the user's format; text that is no number is 0.</summary>
    Private Function PageNumber(ByVal strText As String) As Double
        Dim dblValue As Double
        If Double.TryParse(strText, NumberStyles.Any, getCulture, dblValue) Then Return dblValue
        Return 0
    End Function

    Private Function NumberText(ByVal dblValue As Double) As String
        Return dblValue.ToString("#0.################", getCulture)
    End Function

    ''' <summary>The value of the item chosen in a combo box filled by UpdateComboText; -1 for none.</summary>
    Private Shared Function SelectedValue(ByVal cboin As ComboBox) As Integer
        Dim objItem As iValue = TryCast(cboin.SelectedItem, iValue)
        Return If(IsNothing(objItem), -1, objItem.Value)
    End Function

    Private Shared Sub SelectValue(ByVal cboin As ComboBox, ByVal intValue As Integer)
        cboin.SelectedIndex = -1
        For i As Integer = 0 To cboin.Items.Count - 1
            If TypeOf cboin.Items(i) Is iValue AndAlso CType(cboin.Items(i), iValue).Value = intValue Then
                cboin.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub
#End Region

End Class
