' Applies translated captions, looked up by string ID through EFM_RM, to the main form's menus,
' tabs, group boxes, labels, options, grid headers and combo boxes, and holds a few small
' properties of the form. SetUIChanges is the entry point: it suspends layout, assigns each
' caption, hands the units labels to UpdateUnitsCaptions when a model is loaded, then rebuilds the
' grid headers and the duration and summation combos while mAllowComboUpdate is False, and resumes
' layout. The properties below share form state: NumFilesVisible reads and repairs the active
' column of fgTSGrid with mblnDontSync guarding SyncControls, and StarActive and CurrentStarLevel
' write and read marker characters in the lblStar labels.
Option Strict Off
Option Explicit On

Imports FlexCell.Grid
Imports System.IO

Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every caption is fetched from EFM_RM when this runs, so each call reapplies whatever strings
    ''' the lookup currently returns. Items, grid headers and combo lists are rebuilt as well as
    ''' control captions.
    ''' </summary>
    Public Sub SetUIChanges()
        ' Layout is suspended so the long run of Text changes does not trigger a layout pass per
        ' control. It is paired with ResumeLayout near the end, and everything between must finish
        ' for layout to resume.
        Me.SuspendLayout()

        ckHypoThesisTracking.Text = EFM_RM.GetString("00040")
        ckOptionsConfTrack.Text = EFM_RM.GetString("00042")

        CutToolStripMenuItem.Text = EFM_RM.GetString("00043")
        CopyToolStripMenuItem.Text = EFM_RM.GetString("00044")
        PastToolStripMenuItem.Text = EFM_RM.GetString("00045")
        DeleteToolStripMenuItem.Text = EFM_RM.GetString("00046")
        mnuFile.Text = EFM_RM.GetString("00047")
        mnuFileNew.Text = EFM_RM.GetString("00048")
        mnuFileOpen.Text = EFM_RM.GetString("00049")
        mnuFileSave.Text = EFM_RM.GetString("00050")
        mnuFileSaveAs.Text = EFM_RM.GetString("00051")
        mnuFileReport.Text = EFM_RM.GetString("00052")
        mnuFileResults.Text = EFM_RM.GetString("00053")
        mnuFileDataSummary.Text = EFM_RM.GetString("00054")
        StyleSheetEditorToolStripMenuItem.Text = EFM_RM.GetString("01452")

        ToolStripMenuItemFileRefreshResults.Text = EFM_RM.GetString("01395")
        CopyToolStripMenuItemBrowser.Text = EFM_RM.GetString("00320")
        SelectAllToolStripMenuItemBrowser.Text = EFM_RM.GetString("00097")
        PrintPreviewToolStripMenuItemBrowser.Text = EFM_RM.GetString("01402")
        PrintToolStripMenuItemBrowser.Text = EFM_RM.GetString("01401")
        RefreshResultsToolStripMenuItemBrowser.Text = EFM_RM.GetString("01403")

        mnuFileOpenArray.Text = EFM_RM.GetString("00055")
        mnuFileSelectStyleSheets.Text = EFM_RM.GetString("00056")
        ResultsToolStripMenuItem.Text = EFM_RM.GetString("00057")
        DefaultStandardFlowAndStageToolStripMenuItem.Text = EFM_RM.GetString("00058")
        DefaultStandardFlowOnlyToolStripMenuItem.Text = EFM_RM.GetString("00059")
        DefaultStandardStageOnlyToolStripMenuItem.Text = EFM_RM.GetString("00060")
        DefaultStandardEcovalueToolStripMenuItem.Text = EFM_RM.GetString("00061")
        DefaultBasicFlowAndStageToolStripMenuItem.Text = EFM_RM.GetString("00062")
        DefaultBasicFlowOnlyToolStripMenuItem.Text = EFM_RM.GetString("00063")
        DefaultBasicStageOnlyToolStripMenuItem.Text = EFM_RM.GetString("00064")
        DefaultBasicEcoValueToolStripMenuItem.Text = EFM_RM.GetString("00065")
        DefaultBasicFlowOnlyInvertedToolStripMenuItem.Text = EFM_RM.GetString("00066")
        DefaultBasicStageOnlyInvertedToolStripMenuItem.Text = EFM_RM.GetString("00067")
        DefaultBasicEcoValueInvertedToolStripMenuItem.Text = EFM_RM.GetString("00068")
        DefaultBasicSummationToolStripMenuItem.Text = EFM_RM.GetString("01396")
        DefaultBasicSummationInvertedToolStripMenuItem.Text = EFM_RM.GetString("01397")


        AddCustomStyleSheetToolStripMenuItem.Text = EFM_RM.GetString("00069")
        RemoveCustomStyleSheetToolStripMenuItem.Text = EFM_RM.GetString("00070")

        ReportToolStripMenuItem.Text = EFM_RM.GetString("00071")
        DefaultReportToolStripMenuItem.Text = EFM_RM.GetString("00072")
        AddCustomReportToolStripMenuItem.Text = EFM_RM.GetString("00073")
        RemoveCustomReportToolStripMenuItem.Text = EFM_RM.GetString("00074")
        DataSummaryToolStripMenuItem.Text = EFM_RM.GetString("00075")
        DefaultDataSummaryToolStripMenuItem.Text = EFM_RM.GetString("00076")
        AddCustomDataSummaryToolStripMenuItem.Text = EFM_RM.GetString("00077")
        RemoveCustomDataSummaryToolStripMenuItem.Text = EFM_RM.GetString("00078")
        ArraysToolStripMenuItem.Text = EFM_RM.GetString("00079")
        DefaultArraysToolStripMenuItem.Text = EFM_RM.GetString("00080")
        AddCustomArraysToolStripMenuItem.Text = EFM_RM.GetString("00081")
        RemoveCustomArraysToolStripMenuItem.Text = EFM_RM.GetString("00082")

        mnuFilePrintPreview.Text = EFM_RM.GetString("00083")
        mnuFilePrint.Text = EFM_RM.GetString("00084")
        mnuRecentProjects.Text = EFM_RM.GetString("00085")
        mnuExit.Text = EFM_RM.GetString("00086")
        mnuEdit.Text = EFM_RM.GetString("00087")
        mnuEditFlowRegimes.Text = EFM_RM.GetString("00088")
        mnuEditFlowRegimeAdd.Text = EFM_RM.GetString("00089")
        mnuEditFlowRegimeRename.Text = EFM_RM.GetString("00090")
        mnuEditFlowRegimeReorder.Text = EFM_RM.GetString("00091")
        mnuEditFlowRegimeDuplicate.Text = EFM_RM.GetString("00092")
        mnuEditFlowRegimeDelete.Text = EFM_RM.GetString("00093")
        mnuEditFlowRegimeImport.Text = EFM_RM.GetString("00094")
        mnuEditFlowRegimeOpenDSSCatalog.Text = EFM_RM.GetString("00095")
        mnuEditDeselect.Text = EFM_RM.GetString("00096")
        mnuEditFlowRegimeSelectAll.Text = EFM_RM.GetString("00097")
        mnuEditFlowRegimeDeselectAll.Text = EFM_RM.GetString("00098")
        mnuEditFlowRegimeManageGroups.Text = EFM_RM.GetString("00099")
        mnuEditFlowRegimeSelectGroup.Text = EFM_RM.GetString("00100")
        mnuEditFlowRegimeDeselectGroup.Text = EFM_RM.GetString("00101")
        mnuEditLanguages.Text = EFM_RM.GetString("00102")
        mnuEditLanguagesAddCustom.Text = EFM_RM.GetString("00103")
        mnuEditLanguagesRemoveCustom.Text = EFM_RM.GetString("00104")
        BatchAddToolStripMenuItem.Text = EFM_RM.GetString("00105")
        BatchAddOnForManyToolStripMenuItem.Text = EFM_RM.GetString("00106")
        BatchDeleteToolStripMenuItem.Text = EFM_RM.GetString("00107")
        BatchAddHDF5ToolStripMenuItem.Text = EFM_RM.GetString("00108")
        PreProcessHDF5ToolStripMenuItem.Text = EFM_RM.GetString("00109")
        ReplacePathnamePartsToolStripMenuItem.Text = EFM_RM.GetString("00110")
        ReplaceInputFilesToolStripMenuItem.Text = EFM_RM.GetString("00111")
        BatchRecalculateToolStripMenuItem.Text = EFM_RM.GetString("00112")
        mnuEditRelationships.Text = EFM_RM.GetString("00113")
        mnuEditRelationshipAdd.Text = EFM_RM.GetString("00114")
        mnuEditRelationshipRename.Text = EFM_RM.GetString("00115")
        mnuEditRelationshipReorder.Text = EFM_RM.GetString("00116")
        mnuEditRelationshipDuplicate.Text = EFM_RM.GetString("00117")
        mnuEditRelationshipDelete.Text = EFM_RM.GetString("00118")
        mnuEditRelationshipImport.Text = EFM_RM.GetString("00119")
        mnuEditRelationshipClearAll.Text = EFM_RM.GetString("00120")
        mnuEditRelationshipActiveList.Text = EFM_RM.GetString("00121")
        mnuEditRelationshipSelectAll.Text = EFM_RM.GetString("00122")
        mnuEditRelationshipDeselectAll.Text = EFM_RM.GetString("00123")
        mnuEditRelationshipManageGroups.Text = EFM_RM.GetString("00124")
        mnuEditRelationshipSelectGroup.Text = EFM_RM.GetString("00125")
        mnuEditRelationshipDeselectGroup.Text = EFM_RM.GetString("00126")
        mnuEditCombo.Text = EFM_RM.GetString("00127")
        mnuEditComboAdd.Text = EFM_RM.GetString("00128")
        mnuEditComboRename.Text = EFM_RM.GetString("00129")
        mnuEditComboReorder.Text = EFM_RM.GetString("00130")
        mnuEditComboDelete.Text = EFM_RM.GetString("00131")
        mnuEditComboConnectedLayer.Text = EFM_RM.GetString("00132")
        mnuEditComboConnectedLayerAdd.Text = EFM_RM.GetString("00133")
        mnuEditComboConnectedLayerDelete.Text = EFM_RM.GetString("00134")
        mnuEditGeoqueryTags.Text = EFM_RM.GetString("00135")

        mnuPP.Text = EFM_RM.GetString("00136")
        mnuPPffx.Text = EFM_RM.GetString("00137")
        _mnuPPff_0.Text = EFM_RM.GetString("00138")
        _mnuPPff_1.Text = EFM_RM.GetString("00139")
        _mnuPPff_2.Text = EFM_RM.GetString("00140")
        _mnuPPff_4.Text = EFM_RM.GetString("00142")
        _mnuPPff_5.Text = EFM_RM.GetString("00143")
        _mnuPPfdx_0.Text = EFM_RM.GetString("00144")
        _mnuPPfd_0.Text = EFM_RM.GetString("00145")
        _mnuPPfd_1.Text = EFM_RM.GetString("00146")
        _mnuPPfd_2.Text = EFM_RM.GetString("00147")
        mnuEditUnitSystem.Text = EFM_RM.GetString("00148")
        _mnuUnits_0.Text = EFM_RM.GetString("00149")
        _mnuUnits_1.Text = EFM_RM.GetString("00150")
        mnuArraysFormat.Text = EFM_RM.GetString("00151")
        _mnuArrays_0.Text = EFM_RM.GetString("00152")
        _mnuArrays_1.Text = EFM_RM.GetString("00153")
        _mnuArrays_2.Text = EFM_RM.GetString("00154")
        mnuSetOutputSelectionsToolStrip.Text = EFM_RM.GetString("00155")
        mnuAppyOutputSelectionsToolStrip.Text = EFM_RM.GetString("00156")
        mnuParseOutputToolStrip.Text = EFM_RM.GetString("00157")
        mnuHandleMissingData.Text = EFM_RM.GetString("00158")
        mnuEditMissingDataIdentifiers.Text = EFM_RM.GetString("00159")
        mnuEditRefresh.Text = EFM_RM.GetString("00160")
        mnuPlot.Text = EFM_RM.GetString("00161")
        mnuSpecifyHECEFMPlotterLocation.Text = EFM_RM.GetString("01420")
        mnuActivatePlotter.Text = EFM_RM.GetString("00162")
        mnuHelp.Text = EFM_RM.GetString("00163")
        mnuHelpQuickStart.Text = EFM_RM.GetString("00164")
        mnuHelpInstallDemo.Text = EFM_RM.GetString("00165")
        ManageVersionSpecificLocationsToolStripMenuItem.Text = EFM_RM.GetString("01426")

        ' The About caption is the translated text followed by a space and a fixed name that is
        ' not looked up, so it stays the same in every language.
        mnuHelpAbout.Text = EFM_RM.GetString("00167") & " " & "GARNEMEX-EFM"
        refresh_Renamed.Text = EFM_RM.GetString("00168")
        Me.refresh_Renamed.ToolTipText = EFM_RM.GetString("00278")
        _SSTab1_TabPage0.Text = EFM_RM.GetString("00169")
        gbFlowRegime.Text = EFM_RM.GetString("00170")
        cmdOpenDSS.Text = EFM_RM.GetString("00171")
        gbModelInformation.Text = EFM_RM.GetString("00172")
        lblLocation.Text = EFM_RM.GetString("00173")
        lblPropertiesFileLocation.Text = EFM_RM.GetString("00174")
        lblEFMModelPathname.Text = EFM_RM.GetString("00175")
        lblPropertiesDescription.Text = EFM_RM.GetString("00176")
        lblTitle.Text = EFM_RM.GetString("00177")
        lblAuthor.Text = EFM_RM.GetString("00178")
        _SSTab1_TabPage1.Text = EFM_RM.GetString("00179")
        lblRelationShipName.Text = EFM_RM.GetString("00180")
        lblDescription.Text = EFM_RM.GetString("00181")
        fraBoundingBox.Text = EFM_RM.GetString("00182")
        gbOtherQueries.Text = EFM_RM.GetString("00183")
        ckHandleOutOfRange0Or100.Text = EFM_RM.GetString("00188")
        cmdLookupTableRanges.Text = EFM_RM.GetString("00189")
        lblRangeTo.Text = EFM_RM.GetString("00191")
        ' With no model loaded, the three units labels get generic translated captions. Once a
        ' model is loaded, UpdateUnitsCaptions sets them from the loaded data instead.
        If IsNothing(mobjEFM.LoadedModelData) Then
            lblLookupUnitsRange.Text = EFM_RM.GetString("00193")
            lblLookupUnits.Text = EFM_RM.GetString("00199")
            lblCntNumPeaksUnits.Text = EFM_RM.GetString("00208")
        Else
            UpdateUnitsCaptions()
        End If

        optLookupRange.Text = EFM_RM.GetString("00194")
        optLookupRangeTable.Text = EFM_RM.GetString("00195")

        optLookupSingleValue.Text = EFM_RM.GetString("00196")
        cmdLookupTable.Text = EFM_RM.GetString("00197")
        optLookupTable.Text = EFM_RM.GetString("00203")
        ckLookup.Text = EFM_RM.GetString("00204")
        optLookupFlow.Text = EFM_RM.GetString("00205")
        optLookupStage.Text = EFM_RM.GetString("00206")
        ckCntNumPeaks.Text = EFM_RM.GetString("00207")
        lblCntNumOfPeaks_And.Text = EFM_RM.GetString("00209")
        gbGeoQueries.Text = EFM_RM.GetString("00210")
        gbQueries_0.Text = EFM_RM.GetString("00227")
        optFlowRateOfChange.Text = EFM_RM.GetString("00228")
        optTSSFlowDur.Text = EFM_RM.GetString("00229")
        optTSSFlowFrequ.Text = EFM_RM.GetString("00230")
        optRateOFChangeRising.Text = EFM_RM.GetString("00231")
        optRateOFChangeFalling.Text = EFM_RM.GetString("00232")
        optRateOFChangeAbsolute.Text = EFM_RM.GetString("00233")
        lblFromComputedValuesSelectThe.Text = EFM_RM.GetString("00234")
        lblForEachDurationCompute.Text = EFM_RM.GetString("00235")
        ckTSSRelationshipDefWaterYr.Text = EFM_RM.GetString("00236")
        optStageRateOfChange.Text = EFM_RM.GetString("00237")
        chkSeasonWanted.Text = EFM_RM.GetString("00238")
        chkStatisticalQueryWantedDurationOf.Text = EFM_RM.GetString("00239")
        ckRateOfChange.Text = EFM_RM.GetString("00240")
        lblTimeSeriesSpecifications.Text = EFM_RM.GetString("00241")
        lblIndividualWaterYr.Text = EFM_RM.GetString("00242")
        lblTSSWaterYrRangeTo.Text = EFM_RM.GetString("00243")
        lblPercentExYear.Text = EFM_RM.GetString("00244")
        _lblWaterYearRange_0.Text = EFM_RM.GetString("00245")
        lblDurationOfDays.Text = EFM_RM.GetString("00246")
        lblRateOfChangeDays.Text = EFM_RM.GetString("00247")
        lblRelationshipsFrom.Text = EFM_RM.GetString("00248")
        lblRelationshipTo.Text = EFM_RM.GetString("00249")
        lblRateParmFeetPer.Text = EFM_RM.GetString("00250")
        lblFromSeasonLimit.Text = EFM_RM.GetString("00254")
        lblToSeasonLimit.Text = EFM_RM.GetString("00255")
        fraOptions.Text = EFM_RM.GetString("00256")
        chkActive.Text = EFM_RM.GetString("00257")
        ckWriteComputationArrays.Text = EFM_RM.GetString("00258")
        cmdHypoCurveEdit.Text = EFM_RM.GetString("00259")
        ckIndexA.Text = EFM_RM.GetString("00260")
        ckIndexB.Text = EFM_RM.GetString("00261")
        ckIndexC.Text = EFM_RM.GetString("00262")
        ckIndexD.Text = EFM_RM.GetString("00263")
        cmdIndex.Text = EFM_RM.GetString("00264")
        ckIndexE.Text = EFM_RM.GetString("00265")
        lblOptionsEcoHealth.Text = EFM_RM.GetString("00266")
        _SSTab1_TabPage2.Text = EFM_RM.GetString("00267")
        _SSTab1_TabPage3.Text = EFM_RM.GetString("00269")

        fraCombo.Text = EFM_RM.GetString("00270")
        lblConnectedLayer.Text = EFM_RM.GetString("00271")
        lblAction.Text = EFM_RM.GetString("00272")
        lblPrimaryLayer.Text = EFM_RM.GetString("00273")
        lblCombo.Text = EFM_RM.GetString("00274")
        ' A period is appended in code after the looked-up text, so the resource string itself is
        ' expected to end without one.
        lblFromtheFileMenu.Text = EFM_RM.GetString("00275") & "."


        lblGettingStarted.Text = EFM_RM.GetString("00276")

        mnuEditLanguagesUpdateCustom.Text = EFM_RM.GetString("01295")
        mnuEditLanguagesEditCustom.Text = EFM_RM.GetString("01296")

        ckSummations.Text = EFM_RM.GetString("01369")
        gbCompoundFlowRegimes.Text = EFM_RM.GetString("01375")
        chkApplyPairedDataset.Text = EFM_RM.GetString("01376")
        cmdPairedDatasetTables.Text = EFM_RM.GetString("01377")
        chkOutputTotalsForWholeFlowRegime.Text = EFM_RM.GetString("01378")
        lblReportParts.Text = EFM_RM.GetString("01379")
        optReportPartsYes.Text = EFM_RM.GetString("01380")
        optReportPartsNo.Text = EFM_RM.GetString("01381")

        chkFlowDurationOption.Text = EFM_RM.GetString("01436")
        lblFlowDurationOption1.Text = EFM_RM.GetString("01437")
        ' Grid headers are refreshed here along with the other captions, but UpdateGridHeaders
        ' skips the grid when it has no rows.
        UpdateGridHeaders()
        ' The flag stays False while the combo items are cleared and refilled and their selections
        ' reset. It goes back to True only as the last step, after DoEvents and the repaint.
        ' Clearing and refilling a ComboBox changes SelectedIndex and raises its change events, so
        ' code that checks this flag can tell those programmatic changes from a user's choice.
        mAllowComboUpdate = False
        ' Six display strings are passed, and UpdateComboText pairs them by position with the
        ' values -1 to 4. For example, the empty first entry gets value -1 and the string for ID
        ' 01335 gets value 0. The array must keep at least six entries and this order, or the
        ' pairing shifts or indexing fails.
        UpdateComboText(cmbDurationValues, {$"{""}", $"{EFM_RM.GetString("01335")}", $"{EFM_RM.GetString("01336")}", $"{EFM_RM.GetString("01337")}", $"{EFM_RM.GetString("01338")}", $"{EFM_RM.GetString("01339")}"})
        UpdateComboText(cmbDuration, {$"{""}", $"{EFM_RM.GetString("01340")}", $"{EFM_RM.GetString("01341")}", $"{EFM_RM.GetString("01342")}", $"{EFM_RM.GetString("01343")}", $"{EFM_RM.GetString("01344")}"})

        ' The summation combo gets a single translated entry, and index 0 is then selected
        ' explicitly rather than restored.
        UpdateComboSummation(cbSummations, {$"{EFM_RM.GetString("01361")}"})
        cbSummations.SelectedIndex = 0
        ' Pending window messages, including events raised by the combo changes above, are
        ' processed here while mAllowComboUpdate is still False.
        Application.DoEvents()

        Me.ResumeLayout()
        ' Refresh forces an immediate repaint of the form once layout has resumed.
        Me.Refresh()
        mAllowComboUpdate = True
    End Sub

    ''' <summary>
    ''' Rewrites the nine header texts in row 0 of fgTSGrid, addressing each column through its
    ''' cGridCol constant, so the header follows the column layout whatever order the columns are
    ''' in. It only runs when the grid has at least one row, so row 0 exists. Redraw is turned off
    ''' during the writes and back on with a single Refresh afterwards.
    ''' </summary>
    Private Sub UpdateGridHeaders()
        With fgTSGrid
            If .Rows > 0 Then
                .AutoRedraw = False

                .Cell(0, cGridColRef).Text = EFM_RM.GetString("00014") '<ID = 00014/>Ref.
                .Cell(0, cGridColActive).Text = EFM_RM.GetString("00015") '<ID = 00015/>Active
                .Cell(0, cGridColIdentifier).Text = EFM_RM.GetString("00016") '<ID = 00016/>Flow regime
                .Cell(0, cGridColFileName).Text = EFM_RM.GetString("00017") '<ID = 00017/>Input file
                .Cell(0, cGridColRatingCurve).Text = EFM_RM.GetString("00018") '<ID = 00018/>Rating curve
                .Cell(0, cGridColFullPath).Text = EFM_RM.GetString("00019") '<ID = 00019/>Full path
                .Cell(0, cGridColStart).Text = EFM_RM.GetString("00022")
                .Cell(0, cGridColEnd).Text = EFM_RM.GetString("00023")
                .Cell(0, cGridColID).Text = EFM_RM.GetString("00024")


                .AutoRedraw = True
                .Refresh()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds a combo's items as iValue objects that pair each display string with a fixed value
    ''' from -1 to 4. The previous SelectedIndex is saved first because Items.Clear resets it. It is
    ''' restored by position afterwards, so a combo that was on its third entry stays on the third
    ''' entry in the new language, and a combo with no selection, index -1, stays unselected.
    ''' displayValue must hold at least six entries.
    ''' </summary>
    Private Sub UpdateComboText(ByVal cboin As ComboBox, ByVal displayValue As System.Array)
        Dim selectedValue As Integer = cboin.SelectedIndex
        Dim values As Integer() = {-1, 0, 1, 2, 3, 4}
        Dim hash As List(Of iValue) = New List(Of iValue)()
        cboin.Items.Clear()

        ' values.Count is 6, so exactly six items are built. Any entries of displayValue beyond
        ' the sixth are ignored.
        For i = 0 To values.Count - 1
            hash.Add(New iValue(displayValue(i), values(i)))
        Next
        ' These member names must match the property names of iValue, so that the combo shows
        ' Display and reports Value.
        cboin.DisplayMember = "Display"
        cboin.ValueMember = "Value"
        cboin.Items.AddRange(hash.ToArray())
        ' Restoring the index raises the combo's selection-change event. This is one of the
        ' changes mAllowComboUpdate is held False for in SetUIChanges.
        cboin.SelectedIndex = selectedValue
    End Sub

    ''' <summary>
    ''' Write-only. It only stores the flag in mIsWATOutPut for other members of the form to read.
    ''' </summary>
    Public WriteOnly Property IsWATOutput() As Boolean
        Set(ByVal value As Boolean)
            mIsWATOutPut = value
        End Set
    End Property

    ''' <summary>
    ''' Gives the folder that holds the current source file, or the user's Documents folder when
    ''' there is none. Len returns 0 for an empty or Nothing SourcePathname, so both cases fall back
    ''' to Documents. For example, a source path of C:\proj\model.efm yields C:\proj, with
    ''' GetFullPath resolving any relative part.
    ''' </summary>
    Public ReadOnly Property WorkingFolder() As String
        Get
            Dim strCurDir = String.Empty

            If strCurDir.Length = 0 Then
                If Len(mobjEFM.SourcePathname) = 0 Then
                    strCurDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                Else
                    strCurDir = Path.GetFullPath(Path.GetDirectoryName(mobjEFM.SourcePathname))
                End If
            End If

            Return strCurDir
        End Get
    End Property


    ''' <summary>
    ''' The getter counts the data rows of fgTSGrid, which is all rows minus the header row 0. For
    ''' example, a grid with 4 rows reports 3 files. The setter makes sure at least one file row
    ''' stays active, then resynchronises the dependent controls once.
    ''' </summary>
    Private Property NumFilesVisible() As Integer
        Get
            Return fgTSGrid.Rows - 1
        End Get
        Set(ByVal Value As Integer)


            If Value = 0 Then
                ' If all the files were previous visible then reset 
                ' so that at least the first one stays visible.
                Value = 1
            End If

            ' Sync is suppressed while the active column is inspected and possibly changed, then
            ' run once below after the flag is cleared.
            mblnDontSync = True

            ' At least one data row must exist, so that row 1 below refers to a real file
            ' row.
            If fgTSGrid.Rows > 1 Then
                ' Starts False and is ORed with each row's test, so it ends True if any single row
                ' is active.
                Dim anyVisible As Boolean = False
                ' The active column holds "1" for a visible file. Every data row is checked
                ' before deciding.
                For i = 1 To fgTSGrid.Rows - 1
                    anyVisible = anyVisible Or fgTSGrid.Cell(i, cGridColActive).Text = "1"
                Next

                If Not anyVisible Then
                    ' For example, in a grid with rows 1 and 2 both holding "0" in the active
                    ' column, row 1 is switched to "1" and row 2 is left as it is.
                    fgTSGrid.Cell(1, cGridColActive).Text = "1"
                End If
            End If

            ' The flag must be cleared before SyncControls is called, so that this single sync
            ' actually runs after any change to the active column.
            mblnDontSync = False
            SyncControls()
        End Set
    End Property

    ''' <summary>
    ''' Sets star label Index to one of two marker characters, with « for True and ¶ for False.
    ''' CurrentStarLevel recognises the « character, so both members must use the same characters.
    ''' </summary>
    Private WriteOnly Property StarActive(ByVal Index As Integer) As Boolean
        Set(ByVal Value As Boolean)
            If Value Then
                lblStar(Index).Text = "«".ToString
            Else
                lblStar(Index).Text = "¶".ToString
            End If
        End Set
    End Property


    ''' <summary>
    ''' Scans the star labels from 5 down to 1 and returns the index of the highest label showing «.
    ''' For example, if labels 1 to 3 are set, 5 and 4 are passed over and 3 is returned. If none is
    ''' set, the loop runs out and i ends at 0, so 0 is returned. lblStar must have entries at
    ''' indexes 1 through 5.
    ''' </summary>
    Private ReadOnly Property CurrentStarLevel() As Integer
        Get
            Dim i As Integer
            For i = 5 To 1 Step -1
                If lblStar(i).Text = "«".ToString Then
                    Exit For
                End If
            Next

            Return i
        End Get
    End Property

End Class
