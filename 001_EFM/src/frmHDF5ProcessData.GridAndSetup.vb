' Sets up and maintains the form's FlexCell grid of time-series tables and the form's starting
' control state for processing HDF5 data. The constructors call InitializeComponent and then
' SetUIChanges to load captions from EFM_RM; the parameterless one also runs InitControls, which
' builds the grid and applies defaults that leave the group boxes disabled. Each grid row keeps a
' dataset path in the Tag of column 1, a Guid key in the Tag of column 0 and a count in column 2;
' objSelectDS maps those Guids to dataset entries. UpdateLableCount and GetRowColCount read the
' first selected HDF5 file to refresh a row's count, and clear the row when its dataset is not
' found there.
Imports H5Assist
Imports FlexCell
Imports System.Runtime.InteropServices
Partial Public Class frmHDF5ProcessData
    Inherits System.Windows.Forms.Form

    Public WithEvents txtDateTimeTableName As System.Windows.Forms.TextBox

    Private mButtonsEventsDisable As Boolean = False
    ''' <summary>
    ''' Applied as the CustomFormat of both dtFrom and dtTo in SetDefaults.
    ''' </summary>
    Private mDateFormat As String = "MM/dd/yyyy"
    ''holds a list of all the selected HDF 4 files
    Private mlstFilesHDF As List(Of String) = New List(Of String)
    Public Property lstMissingValues As List(Of String) = New List(Of String)
    Private mcurrentIndex As Integer = -901
    ''' <summary>
    ''' Keyed by the Guid parsed from a row's column 0 Tag; GetRowColCount refreshes the Cols and
    ''' Rows of an existing entry, RemoveFromHDFDict is called when a row is emptied, and ResetTable
    ''' clears every entry.
    ''' </summary>
    Private objSelectDS As Dictionary(Of System.Guid, EFMEngine.HDF5Dataset) = New Dictionary(Of System.Guid, EFMEngine.HDF5Dataset)
    ''holds the user defined status code flag that can be used when making flow regime transition
    Private mstrStatus As List(Of String) = New List(Of String)
    ''holds the initial directory where to load configurations or where save them.


    ''' <summary>
    ''' hold the setting on the type of selection mode we are using for the grid control
    ''' once we select set the type of selection mode when we can select one column and multiple rows and
    ''' when we can select by rows.
    ''' </summary>
    ''' <remarks></remarks>
    Private mSlectionModeUsed As FlexCell.SelectionModeEnum = FlexCell.SelectionModeEnum.Free
    ''' <summary>
    ''' Each entry is "value|label", where the label is a count followed by a space and a localized
    ''' unit word, e.g. "120|2" plus " " plus resource 00031. The value grows with the unit: 60
    ''' pairs with a count of 1 under resource 00030 and 1440 with a count of 1 under resource
    ''' 00034.
    ''' </summary>
    Private mArrIntervals() As String = {"1|1" & String.Format(" {0}", EFM_RM.GetString("00032")), _
                                         "2|2" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "3|3" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "4|4" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "5|5" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "6|6" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "10|10" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "12|12" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "15|15" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "20|20" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "30|30" & String.Format(" {0}", EFM_RM.GetString("00033")), _
                                         "60|1" & String.Format(" {0}", EFM_RM.GetString("00030")), _
                                         "120|2" & String.Format(" {0}", EFM_RM.GetString("00031")), _
                                         "180|3" & String.Format(" {0}", EFM_RM.GetString("00031")), _
                                         "240|4" & String.Format(" {0}", EFM_RM.GetString("00031")), _
                                         "360|6" & String.Format(" {0}", EFM_RM.GetString("00031")), _
                                         "480|8" & String.Format(" {0}", EFM_RM.GetString("00031")), _
                                         "720|12" & String.Format(" {0}", EFM_RM.GetString("00031")), _
                                         "1440|1" & String.Format(" {0}", EFM_RM.GetString("00034"))}
    ''' <summary>
    ''' Same "value|label" layout, but the label part starts with the space from String.Format,
    ''' since nothing precedes it.
    ''' </summary>
    Private mArrUseDailyType() As String = {"0|" & String.Format(" {0}", EFM_RM.GetString("00667")), _
                                            "1|" & String.Format(" {0}", EFM_RM.GetString("00668")), _
                                            "2|" & String.Format(" {0}", EFM_RM.GetString("00669"))}
    Private mArrSkipFirstOrLast() As String = {"0|" & String.Format(" {0}", EFM_RM.GetString("00670")), _
                                               "1|" & String.Format(" {0}", EFM_RM.GetString("00671"))}


#Region "TS Grid Control"

    ''' <summary>
    ''' Builds a four-column grid with one fixed header row, showing a wait cursor until the layout
    ''' is done.
    ''' </summary>
    Private Sub SetupGrid()
        Me.Cursor = Cursors.WaitCursor
        Dim dColWidth As Integer = 80
        With fgTimeSeriesTables
            'turn off auto repaint until we have finished setting up grid
            .AutoRedraw = False
            ' FixedRows is 1, so cGridDefaultRows includes the header row and the data rows are 1
            ' to Rows - 1.
            .Rows = cGridDefaultRows
            .Cols = 4
            .FixedCols = 0
            .FixedRows = 1
            .StartRowNumber = 1
            .Column(0).Visible = True
            .DisplayFocusRect = False
            .ExtendLastCol = True
            .BoldFixedCell = False
            ' Uses mSlectionModeUsed, which is Free unless changed before the grid is built.
            .SelectionMode = mSlectionModeUsed
            .AllowUserResizing = ResizeEnum.Both
            .MultiSelect = True
            .EnableTabKey = True
            .EnterKeyMoveTo = MoveToEnum.NextRow
            .ScrollBars = ScrollBarsEnum.Both
            .DisplayRowNumber = True
            .AllowDrop = False ''we dont need to drop into control only copy data

            With .Column(0)
                ' 80 - 30 gives a 50-pixel column for the row number and the hidden Guid Tag.
                .Width = dColWidth - 30
                .CellType = CellTypeEnum.TextBox
                .Alignment = AlignmentEnum.RightCenter
            End With

            With .Column(1)
                ' The combo box column whose Tag holds the dataset path that GetRowColCount looks
                ' up in the HDF5 file.
                .Width = dColWidth + 40
                .CellType = CellTypeEnum.ComboBox
                .Alignment = AlignmentEnum.LeftCenter
            End With

            With .Column(2)
                ' 80 / 2 gives 40; locked because its text is written by UpdateLableCount, not
                ' typed by the user.
                .Width = CShort(dColWidth / 2)
                .CellType = CellTypeEnum.TextBox
                .Alignment = AlignmentEnum.LeftCenter
                .Locked = True
            End With

            With .Column(3)
                .Width = dColWidth + 40
                .CellType = CellTypeEnum.TextBox
                .Alignment = AlignmentEnum.LeftCenter
            End With

            'set up column titles
            .Row(0).Height = 25
            With .Cell(0, 0)
                .Text = String.Format(EFM_RM.GetString("00799"))
                .WrapText = True
                .Alignment = AlignmentEnum.RightCenter
            End With
            With .Cell(0, 1)
                .Text = String.Format(EFM_RM.GetString("00800"))
                .WrapText = True
                .Alignment = AlignmentEnum.RightCenter
            End With
            With .Cell(0, 2)
                .Text = String.Format(EFM_RM.GetString("00801"))
                .WrapText = True
                .Locked = True
                .Alignment = AlignmentEnum.RightCenter
            End With

            With .Cell(0, 3)
                .Text = String.Format(EFM_RM.GetString("00802"))
                .WrapText = True
                .Alignment = AlignmentEnum.RightCenter
            End With

            'Set the column gray text to TS milestone and label columns.
            .Range(1, 1, .Rows - 1, 2).ForeColor = System.Drawing.Color.FromArgb(&H808080)
            .Range(1, 1, .Rows - 1, 1).ForeColor = System.Drawing.Color.FromArgb(&H808080)
            'turn auto repaint back on

            .AutoRedraw = True
            ' Redraw was off while the properties were set, so one refresh paints the finished
            ' layout.
            .Refresh()
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shrinking Rows to 1 drops every data row and its Tags, keeping only the header. Growing it
    ''' back gives fresh empty rows, which need the gray text reapplied. The dictionary is cleared
    ''' after that because the Guid keys that pointed into it are gone with the rows.
    ''' </summary>
    Public Sub ResetTable()
        With fgTimeSeriesTables
            .AutoRedraw = False
            .Rows = 1
            .Rows = cGridDefaultRows
            .Range(1, 1, .Rows - 1, 2).ForeColor = System.Drawing.Color.FromArgb(&H808080)
            .Range(1, 1, .Rows - 1, 1).ForeColor = System.Drawing.Color.FromArgb(&H808080)
            .AutoRedraw = True
            .Refresh()
            If Not IsNothing(objSelectDS) Then
                If objSelectDS.Count > 0 Then
                    objSelectDS.Clear()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only the header row and the row-number column 0 change color; the data cells in columns 1 to
    ''' 3 keep whatever color they have. EnableGroupBoxes passes Not IsEnabled, so disabled boxes
    ''' mean gray headers.
    ''' </summary>
    Public Sub FGGreyText(ByVal isGray As Boolean)
        With fgTimeSeriesTables
            If isGray Then
                .Range(0, 0, 0, .Cols - 1).ForeColor = System.Drawing.SystemColors.GrayText
                .Range(1, 0, .Rows - 1, 0).ForeColor = System.Drawing.SystemColors.GrayText
            Else
                .Range(0, 0, 0, .Cols - 1).ForeColor = System.Drawing.SystemColors.ControlText
                .Range(1, 0, .Rows - 1, 0).ForeColor = System.Drawing.SystemColors.ControlText
            End If
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Holds whatever the constructor set: an empty string from the parameterless constructor, or
    ''' strInitDir from the other one.
    ''' </summary>
    Public ReadOnly Property InitDir() As String
        Get
            InitDir = mInitDir
        End Get
    End Property

    ''' <summary>
    ''' The setter replaces the list itself; GetRowColCount only ever reads element 0 of it.
    ''' </summary>
    Public Property FilesHDF() As List(Of String)
        Get
            FilesHDF = mlstFilesHDF
        End Get
        Set(value As List(Of String))
            mlstFilesHDF = value
        End Set
    End Property

    ''' <summary>
    ''' Reads every caption from EFM_RM resource ids, so it needs the controls to exist and runs
    ''' right after InitializeComponent.
    ''' </summary>
    Public Sub SetUIChanges()
        lblTags.Text = String.Format("{0}.", EFM_RM.GetString("00722"))
        gbFlowRegimeFiles.Text = EFM_RM.GetString("00723")
        chkTimeLinkMultHDFFiles.Text = EFM_RM.GetString("00724")
        chkTransitions.Text = EFM_RM.GetString("00725")
        lblSkipNumberOfSteps.Text = EFM_RM.GetString("00726")
        gbDateAndTime.Text = EFM_RM.GetString("00727")
        optSpecifyDateTime.Text = EFM_RM.GetString("00728")
        optUseTableInHDF.Text = EFM_RM.GetString("00729")
        chkDateTimeEndColRow.Text = EFM_RM.GetString("00730")
        chkDateTimeStartOnColRow.Text = EFM_RM.GetString("00731")
        lblFrom.Text = EFM_RM.GetString("00732")
        lblTo.Text = EFM_RM.GetString("00733")
        lblInterval.Text = EFM_RM.GetString("00734")
        gbTimeSeriesTables.Text = EFM_RM.GetString("00735")
        DeleteToolStripMenuItem.Text = EFM_RM.GetString("00736")
        InsertRowToolStripMenuItem.Text = EFM_RM.GetString("00737")
        gbTimeSeriesValues.Text = EFM_RM.GetString("00738")
        optTSVColumns.Text = EFM_RM.GetString("00739")
        optTSVRows.Text = EFM_RM.GetString("00740")
        lblUseDaily.Text = EFM_RM.GetString("00741")
        chkTSVMissingValueScreening.Text = EFM_RM.GetString("00742")
        cmdMissingValueManager.Text = EFM_RM.GetString("00743")
        optTSVInstantaneous.Text = EFM_RM.GetString("00744")
        optTSVPeriodAverage.Text = EFM_RM.GetString("00745")
        gbFlowRegimeNaming.Text = EFM_RM.GetString("00746")
        lblHDFOutputFileName.Text = EFM_RM.GetString("00747")
        lblDestinationFolder.Text = EFM_RM.GetString("00748")
        Me.Text = EFM_RM.GetString("00749")
        Me.cmdApply.Text = EFM_RM.GetString("00002")
        Me.cmdCancel.Text = EFM_RM.GetString("00001")
        Me.cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

#Region "Constructors"
    ''' <summary>
    ''' InitializeComponent must run first because SetUIChanges and InitControls both touch the
    ''' designer-created controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SetUIChanges()
        InitControls()
        mInitDir = ""
    End Sub

    ''' <summary>
    ''' Unlike the parameterless constructor, this one does not call InitControls, so it applies
    ''' neither the grid layout nor the defaults.
    ''' </summary>
    Public Sub New(strInitDir As String)
        InitializeComponent()
        SetUIChanges()
        mInitDir = strInitDir
    End Sub

#End Region

#Region "Init"

    ''' <summary>
    ''' SetupGrid runs before SetDefaults because SetDefaults ends in EnableGroupBoxes, which
    ''' recolors grid ranges through FGGreyText using the grid's Rows and Cols.
    ''' </summary>
    Private Sub InitControls()
        InitTextBoxes()
        SetupGrid()
        SetDefaults()
        'Set focus to cancel button on open
        cmdCancel.Focus()
    End Sub

    Private Sub SetDefaults()
        dtFrom.CustomFormat = mDateFormat
        dtTo.CustomFormat = mDateFormat
        dtTo.Value = Now()
        ' The default range is one day long, ending at the current time; both pickers show it in
        ' mDateFormat.
        dtFrom.Value = DateAdd(DateInterval.Day, -1, Now())
        optSpecifyDateTime.Checked = True
        chkTSVMissingValueScreening.Checked = False
        ' The missing value list and its manager button follow the screening check box, so both
        ' start disabled.
        txtMissingValueList.Enabled = chkTSVMissingValueScreening.Checked
        cmdMissingValueManager.Enabled = chkTSVMissingValueScreening.Checked
        optTSVColumns.Checked = True
        optTSVInstantaneous.Checked = True
        txtFlowRegimeInputFileName.Text = ""
        txtFlowRegimeInputFileName.Tag = ""
        SetDefaultCombos()
        ' OK and Apply start disabled along with the Transitions check box, even though
        ' Transitions is checked below.
        cmdOK.Enabled = False
        cmdApply.Enabled = False
        chkTransitions.Enabled = False
        ' The integer 1 is converted to the text "1" on assignment.
        txtNumberTimeStepToSkip.Text = 1
        cboFirstLast.SelectedIndex = 0
        chkTransitions.Checked = True
        ' Disables the four group boxes and grays the grid's header row and row-number column.
        EnableGroupBoxes(False)
    End Sub

    Public Sub EnableGroupBoxes(ByVal IsEnabled As Boolean)
        gbDateAndTime.Enabled = IsEnabled
        gbTimeSeriesTables.Enabled = IsEnabled
        gbFlowRegimeNaming.Enabled = IsEnabled
        gbTimeSeriesValues.Enabled = IsEnabled
        FGGreyText(Not IsEnabled)
    End Sub


#End Region

#Region "Screen and Validate"

    ''' <summary>
    ''' When IsSpecifyStartAndEnd is True, the date pickers, time boxes, interval combo and their
    ''' labels follow IsEnabled. Otherwise the start and end column/row boxes follow their own check
    ''' boxes whatever IsEnabled is, while the table button and table name box follow IsEnabled.
    ''' </summary>
    Private Sub HandleDateAndTimeEnableControls(ByVal IsSpecifyStartAndEnd As Boolean, ByVal IsEnabled As Boolean)
        If IsSpecifyStartAndEnd Then
            dtFrom.Enabled = IsEnabled
            dtTo.Enabled = IsEnabled
            txtTimeFrom.Enabled = IsEnabled
            txtTimeTo.Enabled = IsEnabled
            cboInterval.Enabled = IsEnabled
            lblInterval.Enabled = IsEnabled
            lblFrom.Enabled = IsEnabled
            lblTo.Enabled = IsEnabled
        Else
            'enable and dissable the columns text boxes.
            txtDateTimeEndOnColRow.Enabled = chkDateTimeEndColRow.Checked
            txtDateTimeStartOnColRow.Enabled = chkDateTimeStartOnColRow.Checked
            cmdUseTableHDF.Enabled = IsEnabled
            txtDateTimeTableName.Enabled = IsEnabled
        End If
    End Sub

#End Region

    Public Sub UpdateLableCount(ByVal rowNumber As Long)
        ' GetRowColCount may itself clear the column 1 Tag when the dataset is missing, so the
        ' check below must come after this call.
        fgTimeSeriesTables.Cell(rowNumber, 2).Text = CStr(GetRowColCount(rowNumber))
        ' Worked case: if the dataset is absent from the file, GetRowColCount returns 0 and
        ' empties the column 1 Tag. This line then writes "0", the branch is taken, and column 2
        ' ends up blank.
        If fgTimeSeriesTables.Cell(rowNumber, 1).Tag = "" Then
            'the value in the first dropdown list for the time series table is empty so the data table is 
            'not being used.  Make sure the data in the open hdf5 file dictionary matching it if not
            'remove it from the list.
            RemoveFromHDFDict(rowNumber)
            fgTimeSeriesTables.Cell(rowNumber, 0).Tag = ""
            fgTimeSeriesTables.Cell(rowNumber, 2).Text = ""
            fgTimeSeriesTables.Cell(rowNumber, 3).BackColor = System.Drawing.Color.White
            fgTimeSeriesTables.Cell(rowNumber, 3).ForeColor = SystemColors.ControlText
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when no file is selected, when the first file does not exist or when the dataset
    ''' is not in it. Only the first file in mlstFilesHDF is opened, and the Using block disposes
    ''' the reader on every path.
    ''' </summary>
    Private Function GetRowColCount(ByVal rowNumber As Long) As Long
        Dim rowcolID As Long = 0
        'check if then used rows or columns to sample.
        'get the total number of columns in the data set
        If mlstFilesHDF.Count > 0 Then
            If IO.File.Exists(mlstFilesHDF(0)) = True Then
                Using cH5File As H5Reader = New H5Reader(mlstFilesHDF(0))
                    If cH5File.ExistsAsDataset(fgTimeSeriesTables.Cell(rowNumber, 1).Tag) Then
                        ''get number of columns or rows
                        rowcolID = ModHDF5.GetRowOrColCount(cH5File, fgTimeSeriesTables.Cell(rowNumber, 1).Tag, optTSVRows.Checked)
                        'check if the dataset is already in the dictionary and update number of rows and or columns
                        Dim Key As Guid
                        ' The dictionary entry is refreshed only when column 0 holds a parsable
                        ' Guid that is already a key. Both Cols and Rows are stored whatever the
                        ' rows/columns option is.
                        If Guid.TryParse(fgTimeSeriesTables.Cell(rowNumber, 0).Tag, Key) Then
                            If objSelectDS.ContainsKey(Key) Then
                                objSelectDS(Key).Cols = ModHDF5.GetRowOrColCount(cH5File, fgTimeSeriesTables.Cell(rowNumber, 1).Tag, False)
                                objSelectDS(Key).Rows = ModHDF5.GetRowOrColCount(cH5File, fgTimeSeriesTables.Cell(rowNumber, 1).Tag, True)
                            End If
                        End If
                    Else
                        'the value in the first dropdown list for the time series table is empty so the data table is 
                        'not being used.  Make sure the data in the open hdf5 file dictionary matching it if not
                        'remove it from the list.
                        RemoveFromHDFDict(rowNumber)
                        fgTimeSeriesTables.Cell(rowNumber, 2).Text = ""
                        fgTimeSeriesTables.Cell(rowNumber, 3).Text = ""
                        fgTimeSeriesTables.Cell(rowNumber, 3).Tag = ""
                        fgTimeSeriesTables.Cell(rowNumber, 1).Tag = ""
                        fgTimeSeriesTables.Cell(rowNumber, 3).BackColor = System.Drawing.Color.White
                        fgTimeSeriesTables.Cell(rowNumber, 3).ForeColor = SystemColors.ControlText
                    End If
                End Using
            End If
        End If
        ' Stays 0 unless the dataset was found and counted.
        GetRowColCount = rowcolID

    End Function
End Class
