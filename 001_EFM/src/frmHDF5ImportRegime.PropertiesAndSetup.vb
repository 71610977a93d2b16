' Partial form class that sets up a dialog for importing flow regimes from HDF5 files. It fills
' control captions from localized resources and sets default control states. It also keeps row and
' column counts in step with the selected time-series dataset in the first file of MlstFilesHDF1.
' The time-series and date-time text boxes keep their dataset in Tag, and the counting helpers
' read it from there. They clear it through ResetFields when the file or dataset can no longer be
' found. Each constructor calls SetUIChanges right after InitializeComponent, and InitControls
' requires ModelData to be assigned first.
Imports System.IO
Imports EFMEngine

Partial Public Class frmHDF5ImportRegime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Besides showing the table name, each of these boxes keeps the chosen EFMEngine.HDF5Dataset
    ''' in Tag; Nothing in Tag means no table is chosen.
    ''' </summary>
    Public WithEvents txtDateTimeTableName As System.Windows.Forms.TextBox
    Public WithEvents txtTimeSeriesTableName2 As System.Windows.Forms.TextBox
    Public WithEvents txtTimeSeriesTableName1 As System.Windows.Forms.TextBox

    Public Property lstMissingValues As List(Of String) = New List(Of String)
    Public Property ModelData As ModelData
    Public ReadOnly Property InitDir As String
        Get
            Return mInitDir
        End Get
    End Property

    ''' <summary>
    ''' Reads and replaces the same list held by MlstFilesHDF1; assigning a new list swaps the
    ''' reference that every count helper below reads.
    ''' </summary>
    Public Property FilesHDF As List(Of String)
        Get
            Return Me.MlstFilesHDF1
        End Get
        Set(value As List(Of String))
            Me.MlstFilesHDF1 = value
        End Set
    End Property

    Dim mButtonsEventsDisable As Boolean = False
    ''' <summary>
    ''' Custom display format applied to dtFrom and dtTo in SetDefaults.
    ''' </summary>
    Dim mDateFormat As String = "MM/dd/yyyy"
    Dim mGroups As System.Collections.Specialized.OrderedDictionary = New System.Collections.Specialized.OrderedDictionary
    Dim mLastGroup As String = ""
    ''' <summary>
    ''' Placeholder index, kept unless the three-argument constructor supplies one.
    ''' </summary>
    Dim mcurrentIndex As Integer = -901
    Dim getCulture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

    Public Property SelectedColRows As List(Of Long) = New List(Of Long)
    Public Property LimitArraySelectedColRows As List(Of Long) = New List(Of Long)
    Public Property MlstFilesHDF1 As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Each entry is "value|label": the number before the bar is the interval value, and the text
    ''' after it is a count plus a localized unit word. For example, "120|2 …" stores 120 and shows
    ''' a label starting with 2.
    ''' </summary>
    Dim mArrIntervals() As String = {"1|1" & String.Format(" {0}", EFM_RM.GetString("00032")), _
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
    ''' These lists use the same "value|label" form with nothing between the bar and the localized
    ''' text, so the stored values are 0, 1 and, for the daily-type list, 2.
    ''' </summary>
    Dim mArrNumberOfVariablesToUse() As String = {"0|" & String.Format(" {0}", EFM_RM.GetString("00665")), _
                                                  "1|" & String.Format(" {0}", EFM_RM.GetString("00666"))}
    Dim mArrUseDailyType() As String = {"0|" & String.Format(" {0}", EFM_RM.GetString("00667")), _
                                        "1|" & String.Format(" {0}", EFM_RM.GetString("00668")), _
                                        "2|" & String.Format(" {0}", EFM_RM.GetString("00669"))}
    Dim mArrSkipFirstOrLast() As String = {"0|" & String.Format(" {0}", EFM_RM.GetString("00670")), _
                                           "1|" & String.Format(" {0}", EFM_RM.GetString("00671"))}

    ''' <summary>
    ''' Captions come from resource IDs, so the controls created by InitializeComponent must already
    ''' exist. Each constructor calls this before any other setup.
    ''' </summary>
    Public Sub SetUIChanges()
        lblDescription.Text = EFM_RM.GetString("00620")
        gbFlowRegimesInput.Text = EFM_RM.GetString("00621")
        chkTimeLinkMultHDFFiles.Text = EFM_RM.GetString("00622")
        chkTransitions.Text = EFM_RM.GetString("00623")
        lblSkipNumberOfSteps.Text = EFM_RM.GetString("00624")
        gbDateAndTime.Text = EFM_RM.GetString("00625")
        optSpecifyDateTime.Text = EFM_RM.GetString("00626")
        optUseTableInHDF.Text = EFM_RM.GetString("00627")
        chkDateTimeEndColRow.Text = EFM_RM.GetString("00628")
        chkDateTimeStartOnColRow.Text = EFM_RM.GetString("00629")
        lblFrom.Text = EFM_RM.GetString("00630")
        lblTo.Text = EFM_RM.GetString("00631")
        lblInterval.Text = EFM_RM.GetString("00632")
        txtDateTimeStartOnColRow.Text = EFM_RM.GetString("00633")
        txtDateTimeEndOnColRow.Text = EFM_RM.GetString("00634")
        gbTimeSeriesTables.Text = EFM_RM.GetString("00635")
        lblTable1.Text = EFM_RM.GetString("00636")
        lblData1.Text = EFM_RM.GetString("00637")
        lblData2.Text = EFM_RM.GetString("00637")
        lblTable2.Text = EFM_RM.GetString("00638")
        gbTimeSeriesValues.Text = EFM_RM.GetString("00639")
        optTSVSelection.Text = EFM_RM.GetString("00640")
        optTSVUseAll.Text = EFM_RM.GetString("00641")
        cmdPicker.Text = EFM_RM.GetString("00642")
        optTSVInstantaneous.Text = EFM_RM.GetString("00643")
        optTSVPeriodAverage.Text = EFM_RM.GetString("00644")
        optTSVColumns.Text = EFM_RM.GetString("00645")
        optTSVRows.Text = EFM_RM.GetString("00646")
        lblUseDaily.Text = EFM_RM.GetString("00647")
        chkTSVStartOn.Text = EFM_RM.GetString("00648")
        chkTSVMissingValueScreening.Text = EFM_RM.GetString("00649")
        cmdMissingValueManager.Text = EFM_RM.GetString("00650")
        txtTSVStartOn.Text = EFM_RM.GetString("00651")
        gbFlowRegimeNaming.Text = EFM_RM.GetString("00652")
        lblIdentifier.Text = EFM_RM.GetString("00653")
        lblPrefix.Text = EFM_RM.GetString("00654")
        optFlowRegimeNamingHDFLabel.Text = EFM_RM.GetString("00655")
        lblSuffix.Text = EFM_RM.GetString("00656")
        optFlowRegimeNamingHDFInteger.Text = EFM_RM.GetString("00657")
        gbActivateAddedFlowRegimes.Text = EFM_RM.GetString("00658")
        chkMakeActive.Text = EFM_RM.GetString("00659")
        gbAssociateWithGroup.Text = EFM_RM.GetString("00660")
        gbSetPeriodOfRecord.Text = EFM_RM.GetString("00661")
        lblEnding.Text = EFM_RM.GetString("00662")
        lblStarting.Text = EFM_RM.GetString("00663")
        Me.Text = EFM_RM.GetString("00664")
        ' These two captions are read with GetObject, unlike the rest, and the result is assigned
        ' straight to Text.
        Me.chkLimitArrays.Text = EFM_RM.GetObject("01367")
        Me.cmdPickerLimitArrays.Text = EFM_RM.GetObject("01368")
        Me.cmdApply.Text = EFM_RM.GetString("00002")
        Me.cmdCancel.Text = EFM_RM.GetString("00001")
        Me.cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    ''' <summary>
    ''' Load fills the controls (InitControls), once the caller has set ModelData.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        SetUIChanges()
        mInitDir = ""
    End Sub

    Public Sub New(ByVal strInitDir As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        SetUIChanges()
        ' Add any initialization after the InitializeComponent() call.
        mInitDir = strInitDir
    End Sub

    ''' <summary>
    ''' Also keeps the QZData instance and its index for later use; the shorter constructors leave
    ''' mcurrentIndex at its placeholder.
    ''' </summary>
    Public Sub New(ByVal strInitDir As String, ByVal oQZData As QZData, ByVal Index As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        SetUIChanges()
        ' Add any initialization after the InitializeComponent() call.
        mQZData = oQZData
        mcurrentIndex = Index
        mInitDir = strInitDir
    End Sub

    Private Sub InitControls()
        ' Reads from ModelData, so ModelData must be set before this runs; otherwise the call is
        ' made on Nothing.
        mGroups = ModelData.FlowRegimeGroupsClone()

        InitTextBoxes()
        FillGroupDataAndNewCombo("")
        HandleExistingGroupsAndNew()
        SetDefaults()
        ' Reads cboTimeSeriesTables.SelectedItem, so it runs after SetDefaults has given the
        ' combos their selections.
        HandleTimeSeriesTableCombo()
        cmdCancel.Focus()
    End Sub
    Private Sub SetDefaults()
        Me.dtFrom.CustomFormat = Me.mDateFormat
        Me.dtTo.CustomFormat = Me.mDateFormat
        Me.dtTo.Value = Now
        ' Default range ends now and starts one day earlier.
        Me.dtFrom.Value = DateAdd(DateInterval.Day, -1.0#, Now)

        Me.optSpecifyDateTime.Checked = True
        Me.chkTSVMissingValueScreening.Checked = False
        ' Both missing-value controls follow the checkbox, which was just cleared, so they start
        ' disabled.
        Me.txtMissingValueList.Enabled = chkTSVMissingValueScreening.Checked
        Me.cmdMissingValueManager.Enabled = chkTSVMissingValueScreening.Checked
        Me.optTSVColumns.Checked = True
        Me.optTSVUseAll.Checked = True
        Me.optTSVPeriodAverage.Checked = True
        Me.dtEnd.Checked = False
        Me.dtStart.Checked = False

        Me.txtFlowRegimeInputFileName.Text = ""
        Me.txtFlowRegimeInputFileName.Tag = ""

        Me.optFlowRegimeNamingHDFLabel.Checked = True
        SetDefaultCombos()
        cmdOK.Enabled = False
        cmdApply.Enabled = False
        Me.txtTSVStartOn.Enabled = chkTSVStartOn.Checked
        ' Transitions start checked but cannot be changed until other code enables the checkbox.
        Me.chkTransitions.Enabled = False
        Me.txtNumberTimeStepToSkip.Text = 1
        ' Setting SelectedIndex to 0 requires cboFirstLast to hold at least one item by this
        ' point.
        Me.cboFirstLast.SelectedIndex = 0
        chkTransitions.Checked = True
        ' Every settings group starts disabled, while gbFlowRegimesInput is not in that list and
        ' stays usable.
        EnableGroupBoxes(False)
    End Sub

    ''' <summary>
    ''' Toggles every settings group box together; the file-input group is deliberately not
    ''' included.
    ''' </summary>
    Public Sub EnableGroupBoxes(ByVal IsEnabled As Boolean)
        gbDateAndTime.Enabled = IsEnabled
        gbTimeSeriesTables.Enabled = IsEnabled
        gbFlowRegimeNaming.Enabled = IsEnabled
        gbTimeSeriesValues.Enabled = IsEnabled
        gbSetPeriodOfRecord.Enabled = IsEnabled
        gbAssociateWithGroup.Enabled = IsEnabled
        gbActivateAddedFlowRegimes.Enabled = IsEnabled
    End Sub
    ''' <summary>
    ''' Only the controls of the chosen mode are changed, and the other mode's controls keep their
    ''' state.
    ''' </summary>
    Private Sub HandleDateAndTimeEnableControls(ByVal IsSpecifyStartAndEnd As Boolean, ByVal IsEnabled As Boolean)

        If IsSpecifyStartAndEnd Then
            Me.dtFrom.Enabled = IsEnabled
            Me.dtTo.Enabled = IsEnabled
            Me.txtTimeFrom.Enabled = IsEnabled
            Me.txtTimeTo.Enabled = IsEnabled
            Me.cboInterval.Enabled = IsEnabled
            Me.lblInterval.Enabled = IsEnabled
            Me.lblFrom.Enabled = IsEnabled
            Me.lblTo.Enabled = IsEnabled
        Else
            ' In table mode the column/row boxes follow their own checkboxes, not IsEnabled.
            Me.txtDateTimeEndOnColRow.Enabled = Me.chkDateTimeEndColRow.Checked
            Me.txtDateTimeStartOnColRow.Enabled = Me.chkDateTimeStartOnColRow.Checked
            Me.cmdUseTableHDF.Enabled = IsEnabled
            Me.txtDateTimeTableName.Enabled = IsEnabled
        End If
    End Sub
    Private Sub HandleTimeSeriesTableCombo()
        With Me.cboTimeSeriesTables
            ' A value of 0 enables only the first table's layout; any other value enables both
            ' tables. SelectedItem is read late-bound, so an empty selection fails here.
            If .SelectedItem.Value = 0 Then
                Me.tlpTable1.Enabled = True
                Me.tlpTable2.Enabled = False
            Else
                Me.tlpTable1.Enabled = True
                Me.tlpTable2.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' For example, if the dataset in Tag has disappeared, GetRowColCount calls ResetFields, which
    ''' clears Tag and re-enters this method. The nested call takes the zero branch. The outer call
    ''' then shows 0 for all counts, because both selection lists are now empty.
    ''' </summary>
    Public Sub UpdateLableCount()
        If IsNothing(txtTimeSeriesTableName1.Tag) Then
            lblNumberUseAll.Text = String.Format("({0})", 0)
            lblNumberSelectionPicker.Text = String.Format("({0})", 0)
            lblLimitArraysCount.Text = String.Format("({0})", 0)
        Else
            lblNumberUseAll.Text = String.Format("({0})", GetRowColCount)
            lblNumberSelectionPicker.Text = String.Format("({0})", SelectedColRows.Count)
            lblLimitArraysCount.Text = String.Format("({0})", LimitArraySelectedColRows.Count)
        End If
    End Sub
    ''' <summary>
    ''' Only the first file is opened. optTSVRows decides whether rows or columns are counted. If
    ''' the file or dataset is missing, every table choice and selection is cleared and 0 is
    ''' returned.
    ''' </summary>
    Private Function GetRowColCount() As Long
        Dim rowcol As Long = 0
        If MlstFilesHDF1.Count > 0 AndAlso File.Exists(MlstFilesHDF1.Item(0)) Then
            Using h As New H5Assist.H5Reader(MlstFilesHDF1.Item(0))
                If Not IsNothing(txtTimeSeriesTableName1.Tag) AndAlso h.ExistsAsDataset(CType(txtTimeSeriesTableName1.Tag, EFMEngine.HDF5Dataset).Path) Then
                    rowcol = ModHDF5.GetRowOrColCount(h, CType(txtTimeSeriesTableName1.Tag, EFMEngine.HDF5Dataset).Path, optTSVRows.Checked)
                Else
                    ResetFields()
                    rowcol = 0
                End If
                ' A date-time table that no longer exists in the file is dropped, independently of
                ' the time-series check above.
                If IsNothing(txtDateTimeTableName.Tag) OrElse Not h.ExistsAsDataset(CType(txtDateTimeTableName.Tag, EFMEngine.HDF5Dataset).Path) Then
                    Me.txtDateTimeTableName.Text = ""
                    Me.txtDateTimeTableName.Tag = Nothing
                End If
            End Using
        Else
            rowcol = 0
            ResetFields()
        End If
        Return rowcol
    End Function
    ''' <summary>
    ''' Clears both table choices, their units and data types, the date-time table and both
    ''' selection lists, then refreshes the labels. Because Tag is now Nothing, that refresh shows
    ''' zeros.
    ''' </summary>
    Private Sub ResetFields()
        txtTimeSeriesTableName1.Tag = Nothing
        txtTimeSeriesTableName1.Text = ""
        txtTimeSeriesTableName2.Tag = Nothing
        txtTimeSeriesTableName2.Text = ""
        txtUnitsTable1.Text = ""
        txtUnitsTable2.Text = ""
        txtDataTypeTable2.Text = ""
        txtDataTypeTable1.Text = ""
        txtDateTimeTableName.Text = ""
        txtDateTimeTableName.Tag = Nothing
        SelectedColRows.Clear()
        LimitArraySelectedColRows.Clear()
        UpdateLableCount()
    End Sub
    ''' <summary>
    ''' Item(0) is read without a count check, so MlstFilesHDF1 must hold at least one path. Note
    ''' the inverted flag: isColumns = True asks GetRowOrColCount for columns by passing False. If
    ''' the file or dataset is missing, the size stored in the first table's Tag is used instead,
    ''' which requires that Tag to be set.
    ''' </summary>
    Private Function GetRowColCountFromPath(ByVal strDatasetPath As String, ByVal isColumns As Boolean) As Long
        Dim rowcol As Long = 0
        If File.Exists(MlstFilesHDF1.Item(0)) Then
            Using h As New H5Assist.H5Reader(MlstFilesHDF1.Item(0))
                If h.ExistsAsDataset(strDatasetPath) Then
                    rowcol = ModHDF5.GetRowOrColCount(h, strDatasetPath, Not isColumns)
                Else
                    If isColumns Then
                        rowcol = CType(txtTimeSeriesTableName1.Tag, EFMEngine.HDF5Dataset).Cols
                    Else
                        rowcol = CType(txtTimeSeriesTableName1.Tag, EFMEngine.HDF5Dataset).Rows
                    End If
                End If
            End Using
        Else
            If isColumns Then
                rowcol = CType(txtTimeSeriesTableName1.Tag, EFMEngine.HDF5Dataset).Cols
            Else
                rowcol = CType(txtTimeSeriesTableName1.Tag, EFMEngine.HDF5Dataset).Rows
            End If
        End If
        Return rowcol
    End Function
    ''' <summary>
    ''' Works the same way as GetRowColCountFromPath, but falls back to the size stored in the
    ''' date-time table's Tag, so that Tag must be set when the file or dataset cannot be found.
    ''' </summary>
    Private Function GetRowColCountFromPathDate(ByVal strDatasetPath As String, ByVal isColumns As Boolean) As Long
        Dim rowcol As Long = 0
        If File.Exists(MlstFilesHDF1.Item(0)) Then
            Using h As New H5Assist.H5Reader(MlstFilesHDF1.Item(0))
                If h.ExistsAsDataset(strDatasetPath) Then
                    rowcol = ModHDF5.GetRowOrColCount(h, strDatasetPath, Not isColumns)
                Else
                    If isColumns Then
                        rowcol = CType(txtDateTimeTableName.Tag, EFMEngine.HDF5Dataset).Cols
                    Else
                        rowcol = CType(txtDateTimeTableName.Tag, EFMEngine.HDF5Dataset).Rows
                    End If
                End If
            End Using
        Else
            If isColumns Then
                rowcol = CType(txtDateTimeTableName.Tag, EFMEngine.HDF5Dataset).Cols
            Else
                rowcol = CType(txtDateTimeTableName.Tag, EFMEngine.HDF5Dataset).Rows
            End If
        End If
        Return rowcol
    End Function
End Class
