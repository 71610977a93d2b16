' Gives the form indexable control arrays by filling fixed-size arrays with references to its
' individually named controls, so other code can reach related text boxes, radio buttons, menu
' items, labels, check boxes and combo boxes by position. ReLoadForm runs every Initialize
' routine, then sets SSTab1PreviousTab to the current tab, and can attach the form's resize,
' closing and key-down handlers. Each Initialize routine allocates a new array and replaces the
' field, so a reference to an earlier array keeps pointing at the old one. Several arrays leave
' some indexes unfilled; those slots hold Nothing.
Imports System.ComponentModel

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every control array in a fixed sequence. AddHandler adds one more subscription on
    ''' each call, so calling this twice with addEvents True would run each handler twice per event.
    ''' </summary>
    Public Sub ReLoadForm(ByVal addEvents As Boolean)
        InitializetxtTsWyRange()
        InitializetxtTagLabel()
        InitializetxtTag()
        InitializetxtSeasonLimit()
        InitializetxtInfo()
        InitializetxtDurationUserDef()
        InitializeoptTSanalysisType()
        InitializeoptRateParam()
        InitializeoptRateCalcType()
        InitializeoptHypoTrackValue()
        InitializeoptDurType()
        InitializemnuUnits()
        InitializemnuPPff()
        InitializemnuPPfdx()
        InitializemnuPPfd()
        InitializemnuFileMRU()
        InitializemnuArrays()
        Initializelblfrmto()
        InitializelblWaterYearRange()
        InitializelblStar()
        InitializelblSeasonLimit()
        InitializelblInfo()
        InitializelblFileLocation()
        InitializelblDuration()
        InitializefraQueries()
        InitializecmdDots()
        InitializecboPrimaryLayer()
        InitializecboConnectedLayer()
        InitializecboAction()
        InitializecbTimeSeriesSpec()
        InitializecbStatisticalQueryWanted()
        InitializecbOptions()
        InitializecbIndex()
        InitializeLine3()
        InitializeLine2()
        InitializeLabel21()

        ' Set only after the arrays are rebuilt, so SSTab1PreviousTab starts equal to the tab
        ' selected now rather than keeping an older value.
        SSTab1PreviousTab = SSTab1.SelectedIndex

        If addEvents Then
            AddHandler Me.Resize, New System.EventHandler(AddressOf frmMain_Resize)
            ' Closing is raised before the form closes, and the CancelEventHandler signature lets
            ' frmMain_Closed stop the close by setting e.Cancel.
            AddHandler Closing, New CancelEventHandler(AddressOf frmMain_Closed)
            AddHandler Me.KeyDown, New KeyEventHandler(AddressOf frmMain_KeyDown)
        End If

    End Sub

    Public Sub InitializetxtTsWyRange()
        ' In VB the number in New TextBox(1) {} is the upper bound, not the count, so this array
        ' has two slots: 0 for the start water-year box and 1 for the end box.
        txtTsWyRange = New TextBox(1) {}
        Me.txtTsWyRange(0) = Me.txtTSSStartWyRange
        Me.txtTsWyRange(1) = Me.txtTSSEndWyRange
    End Sub

    Public Sub InitializetxtTagLabel()
        txtTagLabel = New TextBox(7) {}
        Me.txtTagLabel(7) = Me._txtTagLabel_7
        Me.txtTagLabel(6) = Me._txtTagLabel_6
        Me.txtTagLabel(5) = Me._txtTagLabel_5
        Me.txtTagLabel(4) = Me._txtTagLabel_4
        Me.txtTagLabel(3) = Me._txtTagLabel_3
        Me.txtTagLabel(2) = Me._txtTagLabel_2
        Me.txtTagLabel(1) = Me._txtTagLabel_1
        Me.txtTagLabel(0) = Me._txtTagLabel_0
    End Sub

    Public Sub InitializetxtTag()
        txtTag = New TextBox(7) {}
        Me.txtTag(7) = Me._txtTag_7
        Me.txtTag(6) = Me._txtTag_6
        Me.txtTag(5) = Me._txtTag_5
        Me.txtTag(4) = Me._txtTag_4
        Me.txtTag(3) = Me._txtTag_3
        Me.txtTag(2) = Me._txtTag_2
        Me.txtTag(1) = Me._txtTag_1
        Me.txtTag(0) = Me._txtTag_0
    End Sub

    Public Sub InitializetxtSeasonLimit()
        ' Upper bound 2 gives slots 0 to 2, but only 1 and 2 are filled. Slot 0 stays Nothing, so
        ' code using this array must start at index 1.
        txtSeasonLimit = New TextBox(2) {}
        Me.txtSeasonLimit(1) = Me._txtSeasonLimit_1
        Me.txtSeasonLimit(2) = Me._txtSeasonLimit_2
    End Sub
    Public Sub InitializetxtInfo()
        ' The order of assignment does not matter. Only the index matters, so lblInfo and txtInfo
        ' share the same 0 to 3 layout.
        txtInfo = New TextBox(3) {}
        Me.txtInfo(3) = Me._txtInfo_3
        Me.txtInfo(2) = Me._txtInfo_2
        Me.txtInfo(0) = Me._txtInfo_0
        Me.txtInfo(1) = Me._txtInfo_1
    End Sub
    Public Sub InitializetxtDurationUserDef()
        txtDurationUserDef = New TextBox(1) {}
        Me.txtDurationUserDef(1) = Me.txtDurationUserDef_1
        Me.txtDurationUserDef(0) = Me.txtDurationUserDef_0
    End Sub
    Public Sub InitializeoptTSanalysisType()
        optTSanalysisType = New RadioButton(1) {}
        Me.optTSanalysisType(1) = Me.optTSSFlowDur
        Me.optTSanalysisType(0) = Me.optTSSFlowFrequ
    End Sub
    Public Sub InitializeoptRateParam()
        optRateParam = New RadioButton(1) {}
        Me.optRateParam(0) = Me.optStageRateOfChange
        Me.optRateParam(1) = Me.optFlowRateOfChange
    End Sub
    Public Sub InitializeoptRateCalcType()
        ' Three slots. Index 0 is rising, 1 is falling and 2 is absolute rate of change, so a
        ' selected index maps directly to a calculation type.
        optRateCalcType = New RadioButton(2) {}
        Me.optRateCalcType(0) = Me.optRateOFChangeRising
        Me.optRateCalcType(1) = Me.optRateOFChangeFalling
        Me.optRateCalcType(2) = Me.optRateOFChangeAbsolute
    End Sub
    Public Sub InitializeoptHypoTrackValue()
        optHypoTrackValue = New RadioButton(2) {}
        Me.optHypoTrackValue(0) = Me.optHypoTrackValuePos
        Me.optHypoTrackValue(1) = Me.optHypoTrackValueNeg
        Me.optHypoTrackValue(2) = Me._optHypoTrackValue_2
    End Sub
    Public Sub InitializeoptDurType()
        optDurType = New RadioButton(3) {}
        Me.optDurType(0) = Me.optAvgLow
        Me.optDurType(1) = Me.optAvgHigh
        Me.optDurType(2) = Me.optSustainedLow
        Me.optDurType(3) = Me.optSustainedHigh
    End Sub
    Public Sub InitializemnuUnits()
        mnuUnits = New ToolStripMenuItem(1) {}
        Me.mnuUnits(0) = Me._mnuUnits_0
        Me.mnuUnits(1) = Me._mnuUnits_1
    End Sub
    Public Sub InitializemnuPPff()
        mnuPPff = New ToolStripMenuItem(5) {}
        Me.mnuPPff(0) = Me._mnuPPff_0
        Me.mnuPPff(1) = Me._mnuPPff_1
        Me.mnuPPff(2) = Me._mnuPPff_2
        Me.mnuPPff(3) = Me._mnuPPff_3
        Me.mnuPPff(4) = Me._mnuPPff_4
        Me.mnuPPff(5) = Me._mnuPPff_5
    End Sub
    Public Sub InitializemnuPPfdx()
        ' A one-element array with upper bound 0. It still gives the single menu item an index, so
        ' it can be used like the larger menu arrays.
        mnuPPfdx = New ToolStripMenuItem(0) {}
        Me.mnuPPfdx(0) = Me._mnuPPfdx_0
    End Sub
    Public Sub InitializemnuPPfd()
        mnuPPfd = New ToolStripMenuItem(2) {}
        Me.mnuPPfd(0) = Me._mnuPPfd_0
        Me.mnuPPfd(1) = Me._mnuPPfd_1
        Me.mnuPPfd(2) = Me._mnuPPfd_2
    End Sub
    Public Sub InitializemnuFileMRU()
        ' Six slots, but only 1 to 5 are filled. mnuFileMRU(0) is Nothing, so the recent-file
        ' entries are numbered from 1.
        mnuFileMRU = New ToolStripMenuItem(5) {}
        Me.mnuFileMRU(1) = Me._mnuFileMRU_1
        Me.mnuFileMRU(2) = Me._mnuFileMRU_2
        Me.mnuFileMRU(3) = Me._mnuFileMRU_3
        Me.mnuFileMRU(4) = Me._mnuFileMRU_4
        Me.mnuFileMRU(5) = Me._mnuFileMRU_5
    End Sub
    Public Sub InitializemnuArrays()
        mnuArrays = New ToolStripMenuItem(2) {}
        Me.mnuArrays(0) = Me._mnuArrays_0
        Me.mnuArrays(1) = Me._mnuArrays_1
        Me.mnuArrays(2) = Me._mnuArrays_2
    End Sub
    Public Sub Initializelblfrmto()
        lblfrmto = New Label(1) {}
        Me.lblfrmto(0) = Me.lblRelationshipsFrom
        Me.lblfrmto(1) = Me.lblRelationshipTo
    End Sub
    Public Sub InitializelblWaterYearRange()
        ' Only slots 0 and 2 are assigned. lblWaterYearRange(1) is Nothing, and slot 2 holds
        ' lblOptionsEcoHealth rather than a control named with this array's prefix.
        lblWaterYearRange = New Label(2) {}
        Me.lblWaterYearRange(2) = Me.lblOptionsEcoHealth
        Me.lblWaterYearRange(0) = Me._lblWaterYearRange_0
    End Sub
    Public Sub InitializelblStar()
        ' Slots 1 to 5 hold the star labels. lblStar(0) is left as Nothing.
        lblStar = New Label(5) {}
        Me.lblStar(1) = Me._lblStar_1
        Me.lblStar(2) = Me._lblStar_2
        Me.lblStar(3) = Me._lblStar_3
        Me.lblStar(4) = Me._lblStar_4
        Me.lblStar(5) = Me._lblStar_5
    End Sub
    Public Sub InitializelblSeasonLimit()
        lblSeasonLimit = New Label(1) {}
        Me.lblSeasonLimit(0) = Me.lblFromSeasonLimit
        Me.lblSeasonLimit(1) = Me.lblToSeasonLimit
    End Sub
    Public Sub InitializelblInfo()
        lblInfo = New Label(3) {}
        Me.lblInfo(3) = Me.lblLocation
        Me.lblInfo(2) = Me.lblPropertiesDescription
        Me.lblInfo(0) = Me.lblTitle
        Me.lblInfo(1) = Me.lblAuthor
    End Sub
    Public Sub InitializelblFileLocation()
        lblFileLocation = New Label(0) {}
        Me.lblFileLocation(0) = Me.lblPropertiesFileLocation
    End Sub
    Public Sub InitializelblDuration()
        lblDuration = New Label(1) {}
        Me.lblDuration(1) = Me.lblFromComputedValuesSelectThe
        Me.lblDuration(0) = Me.lblForEachDurationCompute
    End Sub
    Public Sub InitializefraQueries()
        ' Index 0 is the general query group, 1 is the geographic group and 2 is the other-queries
        ' group. Callers can show or enable one group by its index.
        fraQueries = New GroupBox(2) {}
        Me.fraQueries(2) = Me.gbOtherQueries
        Me.fraQueries(1) = Me.gbGeoQueries
        Me.fraQueries(0) = Me.gbQueries_0
    End Sub
    Public Sub InitializecmdDots()
        ' Eight slots, 0 to 7, all filled. The indexes line up with the eight txtTag and
        ' txtTagLabel slots.
        cmdDots = New Button(7) {}
        Me.cmdDots(7) = Me._cmdDots_7
        Me.cmdDots(6) = Me._cmdDots_6
        Me.cmdDots(5) = Me._cmdDots_5
        Me.cmdDots(4) = Me._cmdDots_4
        Me.cmdDots(3) = Me._cmdDots_3
        Me.cmdDots(2) = Me._cmdDots_2
        Me.cmdDots(1) = Me._cmdDots_1
        Me.cmdDots(0) = Me._cmdDots_0
    End Sub
    Public Sub InitializecboPrimaryLayer()
        cboPrimaryLayer = New ComboBox(0) {}
        Me.cboPrimaryLayer(0) = Me._cboPrimaryLayer_0
    End Sub
    Public Sub InitializecboConnectedLayer()
        ' The upper bound cGridColRatingCurve - 1 makes one slot per grid column below the
        ' rating-curve column; for example, if cGridColRatingCurve were 15, the slots would be 0
        ' to 14. Each cGridColPath constant must be inside that range, or the assignment throws
        ' IndexOutOfRangeException. It must also differ from 0 to 9, or a later literal assignment
        ' overwrites that slot.
        cboConnectedLayer = New ComboBox(cGridColRatingCurve - 1) {}
        Me.cboConnectedLayer(cGridColPathAStage) = Me._cboConnectedLayer_10
        Me.cboConnectedLayer(cGridColPathBStage) = Me._cboConnectedLayer_11
        Me.cboConnectedLayer(cGridColPathFStage) = Me._cboConnectedLayer_12
        Me.cboConnectedLayer(cGridColPathCFlow) = Me._cboConnectedLayer_13
        Me.cboConnectedLayer(cGridColPathCStage) = Me._cboConnectedLayer_14
        Me.cboConnectedLayer(5) = Me._cboConnectedLayer_5
        Me.cboConnectedLayer(6) = Me._cboConnectedLayer_6
        Me.cboConnectedLayer(7) = Me._cboConnectedLayer_7
        Me.cboConnectedLayer(8) = Me._cboConnectedLayer_8
        Me.cboConnectedLayer(9) = Me._cboConnectedLayer_9
        Me.cboConnectedLayer(4) = Me._cboConnectedLayer_4
        Me.cboConnectedLayer(3) = Me._cboConnectedLayer_3
        Me.cboConnectedLayer(2) = Me._cboConnectedLayer_2
        Me.cboConnectedLayer(1) = Me._cboConnectedLayer_1
        Me.cboConnectedLayer(0) = Me._cboConnectedLayer_0
    End Sub
    Public Sub InitializecboAction()
        ' Uses the same size and index layout as cboConnectedLayer, so the combo boxes at index i
        ' in the two arrays belong to the same grid column.
        cboAction = New ComboBox(cGridColRatingCurve - 1) {}
        Me.cboAction(cGridColPathAStage) = Me._cboAction_10
        Me.cboAction(cGridColPathBStage) = Me._cboAction_11
        Me.cboAction(cGridColPathFStage) = Me._cboAction_12
        Me.cboAction(cGridColPathCFlow) = Me._cboAction_13
        Me.cboAction(cGridColPathCStage) = Me._cboAction_14
        Me.cboAction(5) = Me._cboAction_5
        Me.cboAction(6) = Me._cboAction_6
        Me.cboAction(7) = Me._cboAction_7
        Me.cboAction(8) = Me._cboAction_8
        Me.cboAction(9) = Me._cboAction_9
        Me.cboAction(4) = Me._cboAction_4
        Me.cboAction(3) = Me._cboAction_3
        Me.cboAction(2) = Me._cboAction_2
        Me.cboAction(1) = Me._cboAction_1
        Me.cboAction(0) = Me._cboAction_0
    End Sub
    Public Sub InitializecbTimeSeriesSpec()
        ' Seven slots, 0 to 6, all filled. Code that reads these check boxes by index depends on
        ' this fixed order.
        cbTimeSeriesSpec = New CheckBox(6) {}
        Me.cbTimeSeriesSpec(6) = Me.chkFlowDurationOption
        Me.cbTimeSeriesSpec(5) = Me.ckCntNumPeaks
        Me.cbTimeSeriesSpec(4) = Me.ckLookup
        Me.cbTimeSeriesSpec(3) = Me.ckTSSRelationshipDefWaterYr
        Me.cbTimeSeriesSpec(2) = Me.ckTSSIndividualWaterYr
        Me.cbTimeSeriesSpec(1) = Me.ckTSSFromWaterYrRange
        Me.cbTimeSeriesSpec(0) = Me.ckTimeSeriesSpecificationsPercentExceedance
    End Sub
    Public Sub InitializecbStatisticalQueryWanted()
        ' Only indexes 1 and 2 are filled. cbStatisticalQueryWanted(0) stays Nothing, so loops
        ' over this array must skip it or start at 1.
        cbStatisticalQueryWanted = New CheckBox(2) {}
        Me.cbStatisticalQueryWanted(1) = Me.chkStatisticalQueryWantedDurationOf
        Me.cbStatisticalQueryWanted(2) = Me.ckRateOfChange
    End Sub
    Public Sub InitializecbOptions()
        ' Each index stands for one option: 0 writes computation arrays, 1 is hypothesis tracking,
        ' 2 is confidence tracking and 3 is summations.
        cbOptions = New CheckBox(3) {}
        Me.cbOptions(0) = Me.ckWriteComputationArrays
        Me.cbOptions(1) = Me.ckHypoThesisTracking
        Me.cbOptions(2) = Me.ckOptionsConfTrack
        Me.cbOptions(3) = Me.ckSummations
    End Sub
    Public Sub InitializecbIndex()
        cbIndex = New CheckBox(4) {}
        Me.cbIndex(0) = Me.ckIndexA
        Me.cbIndex(1) = Me.ckIndexB
        Me.cbIndex(2) = Me.ckIndexC
        Me.cbIndex(3) = Me.ckIndexD
        Me.cbIndex(4) = Me.ckIndexE
    End Sub
    Public Sub InitializeLine3()
        Line3 = New Label(0) {}
        Me.Line3(0) = Me._Line3_0
    End Sub
    Public Sub InitializeLine2()
        Line2 = New Label(0) {}
        Me.Line2(0) = Me._Line2_0
    End Sub
    Public Sub InitializeLabel21()
        ' Two slots, but only index 1 is assigned. Label21(0) is Nothing.
        Label21 = New Label(1) {}
        Me.Label21(1) = Me.lblTSSWaterYrRangeTo
    End Sub

    ''' <summary>
    ''' Because the field is declared WithEvents, any methods with Handles shpBorder clauses are
    ''' attached when a ShapeHelper is assigned to it, and detached when it is replaced or set to
    ''' Nothing.
    ''' </summary>
    Public WithEvents shpBorder As Helpers.Gui.ShapeHelper
End Class
