Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Collections.Generic

Imports H5
Imports System.Collections.Specialized
Imports System.Xml.XPath
Imports EFMEngine

''' <summary> Batch edits to sequential equation sets for groups of parameters </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBatchRecalculate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only on an explicit Dispose call; on the finalizer path (disposing False) other
            ' managed objects may already be finalized and must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base Dispose run even if disposing the component list throws, so
            ' the form's handle is still released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkComputeArrays As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cboOutputDSSPathnameParts2x1 As System.Windows.Forms.ComboBox
    Friend WithEvents optOutputDSSPathnamePartsx2 As System.Windows.Forms.RadioButton
    Friend WithEvents cboOutputDSSPathnameParts2x2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtPrefixDSSPathnamePart5 As System.Windows.Forms.TextBox
    Friend WithEvents optPrefixDSSPathPart2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblDSSPathnameParts5 As System.Windows.Forms.Label
    Friend WithEvents cboOutputDSSPathnamePart5x1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboOutputDSSPathnamePart5x2 As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyPathnameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSubFolder As System.Windows.Forms.TextBox
    Friend WithEvents lblSubFolder As System.Windows.Forms.Label

    ''' <summary> # of fixed columns in parts 1-3 grid </summary>
    Private Const cGridColIDentifier As Integer = 0


    ''' <summary> Grid column that stores filename or lookup table name if exists. </summary>
    Private Const cGridColFileName As Integer = 1

    ''' <summary>
    ''' Path part columns follow the two fixed columns in order. There is no column for part D, so
    ''' any code that walks parts A to F must skip it.
    ''' </summary>
    Private Const cGridColPathA As Integer = 2
    Private Const cGridColPathB As Integer = 3
    Private Const cGridColPathC As Integer = 4
    Private Const cGridColPathE As Integer = 5
    Private Const cGridColPathF As Integer = 6

    ''' <summary>
    ''' Must equal the highest column constant above. Adding a column means raising this too, or
    ''' loops bounded by it will miss the new column.
    ''' </summary>
    Private Const cGridLastCol As Integer = 6

    Private Const cGridColWidth As Integer = 100

    Private Const cBATCH_DSS_ARRAYS_FILENAME As String = "Arrays.dss"
    Private Const cEFM_SUMMARY_FILENAME As String = "efmdatasummary.xml"
    Private Const cEFM_ARRAY_BACKGROUND_BMP As String = "efm_arrays_background.bmp"

    ' DSSPathnameParts
    Private mArrDSSPathNamePart As Array
    ''' <summary>
    ''' Untyped Array, so element types are not checked at compile time.
    ''' </summary>
    Private mArrDSSPathNamePartOutput As Array

    'Batch Dss file stor all the computed flow regimes
    Const WORKING_FOLDLER_NAME As String = "BatchRun"
    Private mBatchDSSFileName As String


    Private mBatchFileNameListFileName As Object

    Private mInitDir As String
    Private mstrFileNameSave As String

    'Batch Runs
    Private mdataTableCatalog As System.Data.DataTable      'data table to hold the catalog of computations
    Private mModelData As ModelData 'model data view model
    ''' <summary>
    ''' OrderedDictionary keeps insertion order and allows lookup by key or by index. Keys must be
    ''' unique.
    ''' </summary>
    Private mGroups As OrderedDictionary    'Model data groups

    ''' <summary> List of strings from from summary xml file </summary>
    ''' <remarks>Status to load</remarks>
    Private mstrStatus As List(Of String)               'item status from last run

    Private mDssInfo As System.Xml.XmlElement   'information about the DSS file for the most recent run

    Private mIsRating As Boolean        'data being edited is rating

    Private mintEditRow As Long         'current edit row in batch table

    Private mlngCutRow As Long          'row with value cut from the clipboard

    ''' <summary>
    ''' False until a computation begins. Used to tell whether results from this session exist.
    ''' </summary>
    Private mComputeComplete As Boolean      'computatation status if begun or not

    Private mBatchCanceled As Boolean             'batch operations have been canceled

    ''' <summary>
    ''' Checked by a running loop to end it early. Set it before or after mBatchCanceled as the loop
    ''' expects.
    ''' </summary>
    Private mYoImDone As Boolean          'loop terminator


    ''' <summary>
    ''' stream writer for status information in batch procedures
    ''' </summary>
    Private mstatuswriter As System.IO.StreamWriter

    Private mBatchDSSArrays As String    'dss array results file

    Private mDateTimeStart As Date       'time run began.

    ''' <summary>
    ''' Set while code itself changes controls, so the change handlers skip work the user did not
    ''' start. Clear it again afterwards, or later user edits are ignored too.
    ''' </summary>
    Private mButtonsEventsDisable As Boolean    'disables handlers for db set change events if set in code

    ''' <summary>
    ''' Dictionary keys are unique, so each key holds at most one pathname. Adding an existing key
    ''' throws, and assigning through the indexer replaces the entry.
    ''' </summary>
    Private mPathsFromPickersSelected As Dictionary(Of String, clsDom2Dss.typPathname)
    ''' <summary>
    ''' Unlike the picker dictionary, these lists accept duplicate pathnames.
    ''' </summary>
    Private mPathsFromPartsSelected As List(Of clsDom2Dss.typPathname)
    Private mPathsFromTable As List(Of HECDSSPathname)

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this object's events; assigning a new object
    ''' detaches those handlers from the old one and attaches them to the new one.
    ''' </summary>
    Friend WithEvents mobjEFM As IEFM
    ''' <summary>
    ''' List of files in last run xml summary file
    ''' </summary>
    Private mlstFilesLastRun As List(Of String)


End Class
