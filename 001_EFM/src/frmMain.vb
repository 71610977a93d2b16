' Declares the fields and constants of the main form and contains no methods. Designer controls
' are held in WithEvents fields so handler methods can bind to their events with Handles clauses.
' Typed arrays group related controls so they can be reached by index. Private flags, directory
' and file-name strings, lookup collections and a performance log writer hold state between calls.
' A block of Integer constants gives each column of a grid a fixed index from 1 to 19.
Option Strict Off
Option Explicit On

Imports FlexCell
Imports H5Assist
Imports EFMEngine
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Reflection

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, so a single slot serves the whole application rather than one per form; it holds a
    ''' frmMain reference and is Nothing until something assigns it.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmMain
    ''' <summary>
    ''' Shared Boolean that starts False; like the field above, it belongs to the class, not to any
    ''' one form instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

#Region "Declarations:  clsAttributeMissInfo Objects"

#End Region
    '-----------------------------------------------------------
    ' *** Mixed Module Level Array Declarations
    '-----------------------------------------------------------
    ' *** Also grouping each type of control which is an object

#Region "Declarations:  String Arrays"

    ''' <summary>
    ''' Control-array fields declared without a size or initializer are Nothing, so indexing one
    ''' before it is assigned raises NullReferenceException. The same holds for every array field in
    ''' this class.
    ''' </summary>
    Public Label21() As System.Windows.Forms.Label
    ''' <summary>
    ''' Line2 and Line3 hold Label controls, not line shapes, so any code that reads them works with
    ''' Label members.
    ''' </summary>
    Public Line2() As System.Windows.Forms.Label
    Public Line3() As System.Windows.Forms.Label
    Public lblSeasonLimit() As System.Windows.Forms.Label
    Public lblWaterYearRange() As System.Windows.Forms.Label
    Public lblStar() As System.Windows.Forms.Label
    Public lblfrmto() As System.Windows.Forms.Label
#End Region


#Region "Declarations:  New MEnu Form Items Demonstration"

    ''' <summary>
    ''' An array of ToolStripMenuItem so a group of menu entries can be reached by index instead of
    ''' by separate field names.
    ''' </summary>
    Public mnuArrays() As System.Windows.Forms.ToolStripMenuItem

#End Region


#Region "Declarations:  ToolTip Objects"

#End Region

#Region "Declarations:  Visual Controls For On/Off"

    ''' <summary>
    ''' Holds control names as strings, not control references, so each name has to be matched
    ''' against actual controls before one can be shown, hidden or enabled.
    ''' </summary>
    Private visualControls() As String

#End Region

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared Public without WithEvents, so Handles clauses cannot bind to the tooltip or the two
    ''' file dialogs; their events are only reachable through AddHandler.
    ''' </summary>
    Public ToolTipMain As System.Windows.Forms.ToolTip
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
	''' <summary>
	''' WithEvents fields let methods bind with Handles, and assigning a new control to such a field
	''' moves those bindings to the new instance automatically.
	''' </summary>
	Friend WithEvents lblLocation As System.Windows.Forms.Label
	Friend WithEvents lblPropertiesFileLocation As System.Windows.Forms.Label
	Friend WithEvents lblEFMModelPathname As System.Windows.Forms.Label
	Friend WithEvents lblPropertiesDescription As System.Windows.Forms.Label
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents lblAuthor As System.Windows.Forms.Label
	Friend WithEvents gbModelInformation As System.Windows.Forms.GroupBox
	Friend WithEvents fraBoundingBox2 As System.Windows.Forms.Panel
	Friend WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Friend WithEvents lblRelationShipName As System.Windows.Forms.Label
	Friend WithEvents lblDescription As System.Windows.Forms.Label
	Friend WithEvents cmbCriterionSelector As System.Windows.Forms.ComboBox
	Friend WithEvents txtCriterionDescription As System.Windows.Forms.TextBox
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents txtCntNumPeaksHigh As System.Windows.Forms.TextBox
	Friend WithEvents txtCntNumPeaksBtwLower As System.Windows.Forms.TextBox
	Friend WithEvents ckCntNumPeaks As System.Windows.Forms.CheckBox
	Friend WithEvents lblCntNumPeaksUnits As System.Windows.Forms.Label
	Friend WithEvents lblCntNumOfPeaks_And As System.Windows.Forms.Label
	Friend WithEvents gbOtherQueries As System.Windows.Forms.GroupBox
	''' <summary>
	''' Eight tag text boxes numbered 0 through 7; two more groups of eight, the tag labels and the
	''' dots buttons, follow below with the same numbering.
	''' </summary>
	Friend WithEvents _txtTag_7 As System.Windows.Forms.TextBox
	Friend WithEvents _txtTag_6 As System.Windows.Forms.TextBox
	Friend WithEvents _txtTag_5 As System.Windows.Forms.TextBox
	Friend WithEvents _txtTag_4 As System.Windows.Forms.TextBox
	Friend WithEvents _txtTag_3 As System.Windows.Forms.TextBox
	Friend WithEvents _txtTag_2 As System.Windows.Forms.TextBox
	Friend WithEvents _txtTag_1 As System.Windows.Forms.TextBox
	Friend WithEvents _txtTag_0 As System.Windows.Forms.TextBox
	Friend WithEvents _txtTagLabel_7 As System.Windows.Forms.TextBox
	Friend WithEvents _cmdDots_7 As System.Windows.Forms.Button
	Friend WithEvents _txtTagLabel_6 As System.Windows.Forms.TextBox
	Friend WithEvents _cmdDots_6 As System.Windows.Forms.Button
	Friend WithEvents _txtTagLabel_5 As System.Windows.Forms.TextBox
	Friend WithEvents _cmdDots_5 As System.Windows.Forms.Button
	Friend WithEvents _txtTagLabel_4 As System.Windows.Forms.TextBox
	Friend WithEvents _cmdDots_4 As System.Windows.Forms.Button
	Friend WithEvents _txtTagLabel_3 As System.Windows.Forms.TextBox
	Friend WithEvents _cmdDots_3 As System.Windows.Forms.Button
	Friend WithEvents _txtTagLabel_2 As System.Windows.Forms.TextBox
	Friend WithEvents _cmdDots_2 As System.Windows.Forms.Button
	Friend WithEvents _txtTagLabel_1 As System.Windows.Forms.TextBox
	Friend WithEvents _cmdDots_1 As System.Windows.Forms.Button
	Friend WithEvents _txtTagLabel_0 As System.Windows.Forms.TextBox
	Friend WithEvents _cmdDots_0 As System.Windows.Forms.Button
	Friend WithEvents gbGeoQueries As System.Windows.Forms.GroupBox
	Friend WithEvents optTSSFlowDur As System.Windows.Forms.RadioButton
	Friend WithEvents optTSSFlowFrequ As System.Windows.Forms.RadioButton
	Friend WithEvents fraTSspecOptionLasso As System.Windows.Forms.Panel
	Friend WithEvents optRateOFChangeRising As System.Windows.Forms.RadioButton
	Friend WithEvents optRateOFChangeFalling As System.Windows.Forms.RadioButton
	Friend WithEvents optRateOFChangeAbsolute As System.Windows.Forms.RadioButton
	Friend WithEvents Frame3 As System.Windows.Forms.Panel
	Friend WithEvents txtDurationUserDef_1 As System.Windows.Forms.TextBox
	Friend WithEvents txtDurationUserDef_0 As System.Windows.Forms.TextBox
	Friend WithEvents cmbDurationValues As System.Windows.Forms.ComboBox
	Friend WithEvents cmbDuration As System.Windows.Forms.ComboBox
	Friend WithEvents lblFromComputedValuesSelectThe As System.Windows.Forms.Label
	Friend WithEvents lblForEachDurationCompute As System.Windows.Forms.Label
	Friend WithEvents Frame2 As System.Windows.Forms.Panel
	Friend WithEvents txtTSSIndividualWaterYr As System.Windows.Forms.TextBox
	Friend WithEvents ckTSSRelationshipDefWaterYr As System.Windows.Forms.CheckBox
	Friend WithEvents ckTSSIndividualWaterYr As System.Windows.Forms.CheckBox
	Friend WithEvents txtTSSStartWyRange As System.Windows.Forms.TextBox
	Friend WithEvents ckTSSFromWaterYrRange As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Typed as MyComboBox rather than the standard ComboBox, so members beyond the standard
    ''' ComboBox ones depend on that class.
    ''' </summary>
    Friend WithEvents cmbExceedancePct As MyComboBox
	Friend WithEvents optStageRateOfChange As System.Windows.Forms.RadioButton
	Friend WithEvents optFlowRateOfChange As System.Windows.Forms.RadioButton
	Friend WithEvents cmbPriorCrit As System.Windows.Forms.ComboBox
	Friend WithEvents txtTSSEndWyRange As System.Windows.Forms.TextBox
	Friend WithEvents chkSeasonWanted As System.Windows.Forms.CheckBox
	Friend WithEvents txtDuration As System.Windows.Forms.TextBox
	Friend WithEvents cmbRateOfChangeDays As System.Windows.Forms.ComboBox
	Friend WithEvents chkStatisticalQueryWantedDurationOf As System.Windows.Forms.CheckBox
	Friend WithEvents ckRateOfChange As System.Windows.Forms.CheckBox
	Friend WithEvents txtRateOfChangeValue As System.Windows.Forms.TextBox
	''' <summary>
	''' Season-limit boxes are numbered 1 and 2, not 0 and 1, so any index mapping onto the
	''' txtSeasonLimit array has to account for that offset.
	''' </summary>
	Friend WithEvents _txtSeasonLimit_1 As System.Windows.Forms.TextBox
	Friend WithEvents _txtSeasonLimit_2 As System.Windows.Forms.TextBox
	Friend WithEvents ckTimeSeriesSpecificationsPercentExceedance As System.Windows.Forms.CheckBox
	Friend WithEvents lblTimeSeriesSpecifications As System.Windows.Forms.Label
	''' <summary>
	''' Despite the Line prefix, these numbered fields are Labels, matching the Label type of the
	''' Line2 and Line3 arrays.
	''' </summary>
	Friend WithEvents _Line3_0 As System.Windows.Forms.Label
	Friend WithEvents _Line2_0 As System.Windows.Forms.Label
	Friend WithEvents lblIndividualWaterYr As System.Windows.Forms.Label
	Friend WithEvents lblTSSWaterYrRangeTo As System.Windows.Forms.Label
	Friend WithEvents lblPercentExYear As System.Windows.Forms.Label
	Friend WithEvents _lblWaterYearRange_0 As System.Windows.Forms.Label
	Friend WithEvents lblDurationOfDays As System.Windows.Forms.Label
	Friend WithEvents lblRateOfChangeDays As System.Windows.Forms.Label
	Friend WithEvents lblRelationshipsFrom As System.Windows.Forms.Label
	Friend WithEvents lblRelationshipTo As System.Windows.Forms.Label
	Friend WithEvents lblRateParmFeetPer As System.Windows.Forms.Label
	Friend WithEvents lblFromSeasonLimit As System.Windows.Forms.Label
	Friend WithEvents lblToSeasonLimit As System.Windows.Forms.Label
	Friend WithEvents gbQueries_0 As System.Windows.Forms.GroupBox
	Friend WithEvents fraBoundingBox As System.Windows.Forms.Panel
	Friend WithEvents ckWriteComputationArrays As System.Windows.Forms.CheckBox
	''' <summary>
	''' Four related option buttons: optHypoTrackValuePos, optHypoTrackValueNeg and the numbered
	''' _optHypoTrackValue_2, plus the optHypoTrackValue array declared below.
	''' </summary>
	Friend WithEvents optHypoTrackValuePos As System.Windows.Forms.RadioButton
	Friend WithEvents ckHypoThesisTracking As System.Windows.Forms.CheckBox
	Friend WithEvents ckOptionsConfTrack As System.Windows.Forms.CheckBox
	Friend WithEvents optHypoTrackValueNeg As System.Windows.Forms.RadioButton
	Friend WithEvents _optHypoTrackValue_2 As System.Windows.Forms.RadioButton
	Friend WithEvents cmdHypoCurveEdit As System.Windows.Forms.Button
	''' <summary>
	''' Four separate index check boxes, A through D, alongside the cbIndex array declared below.
	''' </summary>
	Friend WithEvents ckIndexA As System.Windows.Forms.CheckBox
	Friend WithEvents ckIndexB As System.Windows.Forms.CheckBox
	Friend WithEvents ckIndexC As System.Windows.Forms.CheckBox
	Friend WithEvents ckIndexD As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The Public array fields from here to the end of the region let code outside the form reach
    ''' grouped controls by index. Each one stays Nothing until it is assigned.
    ''' </summary>
    Public cbIndex() As System.Windows.Forms.CheckBox
    Public cbOptions() As System.Windows.Forms.CheckBox
    Public cbStatisticalQueryWanted() As System.Windows.Forms.CheckBox
    Public cboAction() As System.Windows.Forms.ComboBox
    Public cboConnectedLayer() As System.Windows.Forms.ComboBox
    Public cboPrimaryLayer() As System.Windows.Forms.ComboBox
    Public fraQueries() As System.Windows.Forms.GroupBox
    Public lblDuration() As System.Windows.Forms.Label
    Public lblInfo() As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolStripMenuItem array holding menu entries that are addressed by position.
    ''' </summary>
    Public mnuFileMRU() As System.Windows.Forms.ToolStripMenuItem
	Public mnuPPfd() As System.Windows.Forms.ToolStripMenuItem
	Public mnuPPfdx() As System.Windows.Forms.ToolStripMenuItem
	Public mnuPPff() As System.Windows.Forms.ToolStripMenuItem
	Public mnuUnits() As System.Windows.Forms.ToolStripMenuItem
    Public optDurType() As System.Windows.Forms.RadioButton
	Public optHypoTrackValue() As System.Windows.Forms.RadioButton
    Public optRateCalcType() As System.Windows.Forms.RadioButton
    Public optRateParam() As System.Windows.Forms.RadioButton
    Public txtDurationUserDef() As System.Windows.Forms.TextBox
    Public txtInfo() As System.Windows.Forms.TextBox
    Public txtSeasonLimit() As System.Windows.Forms.TextBox
    Public txtTsWyRange() As System.Windows.Forms.TextBox
#End Region

    '-----------------------------------------------------------
    ' *** Labels
    '-----------------------------------------------------------

    Public lblFileLocation() As System.Windows.Forms.Label
#Region "Declarations:  Labels"

#End Region

    '-----------------------------------------------------------
    ' *** Command buttons
    '-----------------------------------------------------------

#Region "Declarations:  Buttons:  Command"

    ''' <summary>
    ''' Button array typed like the _cmdDots_0 to _cmdDots_7 fields declared above.
    ''' </summary>
    Public cmdDots() As System.Windows.Forms.Button

#End Region

    '-----------------------------------------------------------
    ' *** Textboxes
    '-----------------------------------------------------------

#Region "Declarations:  Text Boxes"

    ''' <summary>
    ''' Two TextBox arrays typed like the numbered _txtTagLabel_n and _txtTag_n fields declared
    ''' above.
    ''' </summary>
    Public txtTagLabel() As System.Windows.Forms.TextBox
    Public txtTag() As System.Windows.Forms.TextBox

#End Region

    '-----------------------------------------------------------
    ' *** Check Boxes
    '-----------------------------------------------------------

#Region "Declarations:  Check Box Arrays"

    ''' <summary>
    ''' CheckBox array grouping time-series specification check boxes by index.
    ''' </summary>
    Public cbTimeSeriesSpec() As System.Windows.Forms.CheckBox

#End Region

    '-----------------------------------------------------------
    ' *** Option Buttons
    '-----------------------------------------------------------

#Region "Declarations:  Option Buttons"

    ''' <summary>
    ''' RadioButton array grouping the time-series analysis type options by index.
    ''' </summary>
    Public optTSanalysisType() As System.Windows.Forms.RadioButton

#End Region

    ''' <summary>
    ''' Declared without WithEvents, so any events of the helper are only reachable through
    ''' AddHandler; Nothing until assigned.
    ''' </summary>
    Private listBoxComboBoxHelper1 As Helpers.Gui.ListControlHelper

#Region "Declarations:  SSTab preserve tab#"

    ''' <summary>
    ''' Integer field that is 0 until first assigned, so code that reads it before any tab change
    ''' sees tab index 0.
    ''' </summary>
    Private SSTab1PreviousTab As Integer
#End Region

    ''' <summary>
    ''' Separator fields between the flow-regime and relationship menu items; as ToolStripSeparator
    ''' they carry no command of their own.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Flow-regime and relationship menus are built in parallel: each has Select All, Deselect All,
    ''' Manage Groups, Select Group and Deselect Group items.
    ''' </summary>
    Friend WithEvents mnuEditFlowRegimeSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditFlowRegimeDeselectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditFlowRegimeManageGroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditFlowRegimeSelectGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditFlowRegimeDeselectGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditRelationshipActiveList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditRelationshipSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRelationshipDeselectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditRelationshipManageGroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditRelationshipSelectGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRelationshipDeselectGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Each of four menus (results, report, data summary and arrays) has one default item, a
    ''' StartCustom and EndCustom separator pair, and Add and Remove items for custom entries.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BatchAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReplacePathnamePartsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceInputFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSelectStyleSheets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultStandardFlowAndStageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultStandardFlowOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultStandardStageOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultBasicFlowAndStageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultBasicFlowOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultBasicStageOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultBasicFlowOnlyInvertedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultBasicStageOnlyInvertedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The StartCustom and EndCustom separators are fields, so their current positions in the menu
    ''' can be looked up to locate the items placed between them.
    ''' </summary>
    Friend WithEvents StartCustomResultsToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EndCustomResultsToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddCustomStyleSheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveCustomStyleSheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartCustomReportToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EndCustomReportToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddCustomReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveCustomReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultDataSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartCustomDataSummaryToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EndCustomDataSummaryToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddCustomDataSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveCustomDataSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArraysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultArraysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartCustomArraysToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EndCustomArraysToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddCustomArraysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveCustomArraysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' Lookup controls: stage, flow and single-value options, a range with minimum and maximum
    ''' boxes, a range-table option with its button, and unit labels, laid out in table panels.
    ''' </summary>
    Friend WithEvents optLookupStage As System.Windows.Forms.RadioButton
    Friend WithEvents optLookupSingleValue As System.Windows.Forms.RadioButton
    Friend WithEvents ckLookup As System.Windows.Forms.CheckBox
    Friend WithEvents txtLookup As System.Windows.Forms.TextBox
    Friend WithEvents optLookupFlow As System.Windows.Forms.RadioButton
    Friend WithEvents lblLookupUnits As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanelLookValues As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' A context menu for the grid with copy, cut, paste and delete items.
    ''' </summary>
    Friend WithEvents contextMenuStripGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanelLookRanges As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtLookupRangeMax As System.Windows.Forms.TextBox
    Friend WithEvents optLookupRange As System.Windows.Forms.RadioButton
    Friend WithEvents optLookupRangeTable As System.Windows.Forms.RadioButton
    Friend WithEvents cmdLookupTableRanges As System.Windows.Forms.Button
    Friend WithEvents txtLookupRangeMin As System.Windows.Forms.TextBox
    Friend WithEvents lblRangeTo As System.Windows.Forms.Label
    Friend WithEvents lblLookupUnitsRange As System.Windows.Forms.Label
    ''' <summary>
    ''' A second context menu for a browser view with select all, copy, refresh, print and print
    ''' preview items.
    ''' </summary>
    Friend WithEvents ContextMenuBrowser As ContextMenuStrip
    Friend WithEvents SelectAllToolStripMenuItemBrowser As ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItemBrowser As ToolStripMenuItem
    Friend WithEvents RefreshResultsToolStripMenuItemBrowser As ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItemBrowser As ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItemBrowser As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents mnuSpecifyHECEFMPlotterLocation As ToolStripMenuItem
    Friend WithEvents ManageVersionSpecificLocationsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents txtFlowDurationOption As TextBox
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents StyleSheetEditorToolStripMenuItem As ToolStripMenuItem

#Region "Declarations:  MRU file management"
    ''' <summary>
    ''' A generic List, unlike the fixed arrays above, so entries can be added and iterated without
    ''' resizing; Nothing until created.
    ''' </summary>
    Private moptLookup As List(Of RadioButton)
#End Region

#Region "Declarations:  Disable automatic base ecology"
    ''' <summary>
    ''' Boolean flag that starts False; the class itself never sets it, so its meaning comes from
    ''' whatever code assigns and reads it.
    ''' </summary>
    Private mblnNavigateIsFromDocumentStream As Boolean
#End Region


#Region "Declarations:  MRU file management"
    ''' <summary>
    ''' Language-related state: mOKUpdateLanguage and mAllowComboUpdate are flags that start False,
    ''' and the menu and language objects stay Nothing until assigned.
    ''' </summary>
    Private mOKUpdateLanguage As Boolean
    Private mMenuCustomLanguages As EFMEngine.MenuCustom
    Private mLanguages As clsLanguages
    Private mAllowComboUpdate As Boolean
    ''' <summary>
    ''' Dim at class level declares a Private field, so getCulture has the same visibility as the
    ''' Private fields around it.
    ''' </summary>
    Dim getCulture As System.Globalization.CultureInfo
#End Region

    ' *** Copied from VB: Form code to central command object

    ' *** Top control event processing
    Private mblnDontSync As Boolean

    ' *** GIS layout diagram control cell change event processing
    Private mblnIgnoreCellChange As Boolean

#Region "Declarations:  Temp file OrderedDictionary"
    ''' <summary>
    ''' An OrderedDictionary keeps entries in insertion order and allows lookup by key; adding a key
    ''' that is already present throws ArgumentException.
    ''' </summary>
    Private _mcolFilesToDelete As System.Collections.Specialized.OrderedDictionary
#End Region

#Region "Declarations:  FlexCell"
    'Base Class Behavior Flags and variables
    Private mblnDeselectEnabled As Boolean

#End Region


#Region "Declarations:  GeoQueryTag Objects"
    ''' <summary>
    ''' Holds a single GeoQueryTag reference, Nothing until assigned.
    ''' </summary>
    Private mGeoQueryTag As GeoQueryTag


#End Region

#Region "Declarations:  New Features for Form"

#Region "Declarations:  var mblnValid"
    ''' <summary>
    ''' Two validation flags that both start False.
    ''' </summary>
    Private mblnValid As Boolean
    Private mblnValidated As Boolean
    ''' <summary>
    ''' A second OrderedDictionary, so MRU entries keep the order in which they were added while
    ''' still being reachable by key.
    ''' </summary>
    Private mMRUFiles As System.Collections.Specialized.OrderedDictionary

    ''' <summary>
    ''' Boolean that starts False until assigned.
    ''' </summary>
    Private mIsWATOutPut As Boolean
#End Region

#End Region


#Region "Declarations:  Initial Dirs"

    ''' <summary>
    ''' Four directory strings, each Nothing until assigned.
    ''' </summary>
    Private mInitDir As String
    Private minitDirArrays As String
    Private mLastStyleSheetDir As String
    Private mInitSaveAsDir As String

#End Region

#Region "Declarations:  TEMP"

#Region "Declarations:  var used for View as XLSX"
    ''' <summary>
    ''' Holds the file names of two XML files: summary data and output.
    ''' </summary>
    Private mstrSummaryDataXmlFilename As String
    Private mstrOutputXmlFilename As String
#End Region

#End Region

#Region "Declarations:  Code for fade:  cr2013003"
    ''' <summary>
    ''' Two more validation flags, both False by default.
    ''' </summary>
    Private mblnDoNotValidate As Boolean
    Private mblnValidateFileName As Boolean

#End Region

#Region "Declarations:  Logging Error and Performance Messages"
    '-----------------------------------------------------------
    ' *** Error and Performance logging
    '-----------------------------------------------------------
    Private mFileLoggerPerformance As String

    '-----------------------------------------------------------
    ' *** Dim a Stream to a file location
    '-----------------------------------------------------------

    Private mLoggerPerformance As System.IO.StreamWriter

#End Region

#Region "Declarations:  Star Bitmaps"

    ''' <summary>
    ''' Constants with no As clause take the type of their literal, so both of these are Integer
    ''' even under Option Strict Off.
    ''' </summary>
    Private Const cStarActive = 171
    Private Const cStarInactive = 182

#End Region


#Region "Declarations:  Flow Regime StdToBasic Data Grid"
    'This is the structure of the data grid that contains detailed information about the relationships associated
    'with a particular flow regime.  This is provided in hiddent columns for reference within the system.

    Private Const cGridColRef As Integer = 1

    'Specific flow regime control object columns - low level data about the relationship
    Public Const cGridColActive As Integer = 2

    ''' <summary>
    ''' Grid column indices run from 1 to 19, and each index is used by exactly one column constant,
    ''' so column 0 has no named role.
    ''' </summary>
    Private Const cGridColIdentifier As Integer = 3
    Private Const cGridColFileName As Integer = 4

    'Path roles and userdeftext
    Private Const cGridColPathA As Integer = 5

    ''' <summary>
    ''' The flow path columns A, B and F take 5, 6 and 7, while their stage counterparts below take
    ''' 10, 11 and 12, each offset by 5.
    ''' </summary>
    Private Const cGridColPathB As Integer = 6
    Private Const cGridColPathF As Integer = 7

    'Criteria values or data ranges
    Private Const cGridColStart As Integer = 8

    ''' <summary>
    ''' Start and end sit in adjacent columns 8 and 9.
    ''' </summary>
    Private Const cGridColEnd As Integer = 9

    'Path roles and userdeftext for stage values
    Private Const cGridColPathAStage As Integer = 10

    ''' <summary>
    ''' Stage columns for paths B and F; path C has separate flow and stage columns at 13 and 14,
    ''' and stage columns for paths D and E come after column 17.
    ''' </summary>
    Private Const cGridColPathBStage As Integer = 11
    Private Const cGridColPathFStage As Integer = 12

    'Path roles and userdeftext for Relationship values
    Private Const cGridColPathCFlow As Integer = 13  'Id of the path name for PathC Flow
    Private Const cGridColPathCStage As Integer = 14  'Id of the DEM layer name for PathC Stage

    'Calculated and non calculated value
    Private Const cGridColRatingCurve As Integer = 15

    'For the grid cells that will get set with custom-cell, where is the app to locate the data that goes into the cells.

    'Value will be pathfilename category and needed to get data output file name
    Private Const cGridColID As Integer = 16

    'Value will be the id of the path, Id = #
    Private Const cGridColFullPath As Integer = 17

    ''' <summary>
    ''' Columns 18 and 19 were numbered after the ID and FullPath columns at 16 and 17, so the stage
    ''' columns for paths A to E are not contiguous.
    ''' </summary>
    Private Const cGridColPathDStage As Integer = 18 'Id of the DEM layer name for PathD Stage
    Private Const cGridColPathEStage As Integer = 19 'Id of the DEM layer name for PathE Stage
    ''' <summary>
    ''' Equals the highest column index, cGridColPathEStage. A grid sized cGridLastCol + 1 has 20
    ''' columns, indices 0 through 19. A column added beyond 19 needs this value raised, or loops
    ''' bounded by it will skip the new column.
    ''' </summary>
    Private Const cGridLastCol As Integer = 19 'last column

    ''' <summary>
    ''' A single width constant rather than a per-column value, so every place that reads it uses
    ''' the same 80.
    ''' </summary>
    Private Const cGridColWidth As Integer = 80

#End Region

    ''' <summary>
    ''' Initialization flag that starts False.
    ''' </summary>
    Private isInitializingComponent As Boolean
    ''' <summary>
    ''' Integer coordinates that both start at 0 until first assigned.
    ''' </summary>
    Private previousX As Integer
    Private previousY As Integer

End Class
