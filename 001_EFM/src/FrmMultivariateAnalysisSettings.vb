' Shows a criterion's multivariate analysis settings. On load it lays out a grid with a hidden
' first column and fills one row per HDF5-imported time series, giving its identifier and a text
' list of its stored pairings. It also fills a combo with four numerical methods and selects the
' one stored in MulivariantCurrent. ModelData and CurrentCriterion must be set before the form
' loads, because filling the grid reads both. Filling the grid also rewrites MulivariantCurrent's
' pairings so that only pairs whose names resolve are kept.
Imports EFMEngine

Public Class FrmMultivariateAnalysisSettings

    Public Property MulivariantCurrent As New MultivariateAnalysis
    Public Property ModelData As ModelData

#Region "Form UI Code"
    ' Grid columns
    Private Const cGridCol1 As Integer = 1
    Private Const cGridCol2 As Integer = 2

    ''' <summary>
    ''' Parallel to lstNumricalMethodText: item i of each list makes one combo entry, so both lists
    ''' must keep the same length and order, and each type equals its own index.
    ''' </summary>
    Private lstNumricalMethodType As New List(Of Integer)(New Integer() {0, 1, 2, 3})
    Private lstNumricalMethodText As New List(Of String)(New String() {"Product", "Product to the nth root", "Mean", "Minimum"})


    Private Sub SetUIChanges()
        ' Handle any conversions to text ( and translations in the future )
        Me.cmdCancel.Text = EFM_RM.GetString("00001")
        Me.cmdOK.Text = EFM_RM.GetString("00000")
        Me.cmdApply.Text = EFM_RM.GetString("00002")
    End Sub

#End Region
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetUIChanges()

    End Sub
    Public Property CurrentCriterion As Criterion
    Private Sub setupGrid()
        With Me.fgTags
            Me.cmdSelectPairing.Enabled = False
            .DisplayFocusRect = False
            .ExtendLastCol = True
            .BoldFixedCell = False
            .Cols = 3
            ' Only the header row remains, and InitGrid appends each data row after it, using Rows
            ' - 1 as the new row's index.
            .Rows = 1
            .FixedCols = 1


            .Column(0).Width = 0
            .Column(cGridCol1).Alignment = FlexCell.AlignmentEnum.flxAlignLeftCenter
            .Column(cGridCol1).Alignment = FlexCell.AlignmentEnum.flxAlignLeftCenter


            .Cell(0, 1).Alignment = FlexCell.AlignmentEnum.flxAlignCenterCenter


            .Cell(0, 1).Alignment = FlexCell.AlignmentEnum.flxAlignCenterCenter

            .Column(cGridCol1).CellType = FlexCell.CellTypeEnum.flxCTTextBox
            .Column(cGridCol1).Width = 120
            .Column(cGridCol1).Locked = True
            .Cell(0, 1).Text = "Flow Regime"

            .Column(cGridCol2).CellType = FlexCell.CellTypeEnum.flxCTTextBox
            .Column(cGridCol2).Width = 200
            .Column(cGridCol2).Locked = True
            .Cell(0, 2).Text = "Selected Pairings"

        End With
    End Sub

    Private Sub InitGrid()
        MulivariantCurrent.AsXML(CurrentCriterion.EcoValueSummation)

        ' Flow regimes are numbered from 1, and only HDF5-imported series get a row.
        For tsn = 1 To ModelData.TimeSeriesRecordFileCount
            If ModelData.QZData(tsn).IsHDF5Import Then
                Me.fgTags.Rows += 1
                Me.fgTags.Cell(Me.fgTags.Rows - 1, cGridCol1).Text = ModelData.TimeSeriesIdentifier(tsn)
                ' The tag keeps the series ID, which is the same value used, through CInt, as the
                ' FlowRegimes key below.
                Me.fgTags.Cell(Me.fgTags.Rows - 1, cGridCol1).Tag = ModelData.TimeSeriesID(tsn)

                If MulivariantCurrent.Pairings.FlowRegimes.ContainsKey(CInt(ModelData.TimeSeriesID(tsn))) Then
                    Dim clearPairings As New Dictionary(Of Integer, Integer)

                    ' GetPairingText puts into clearPairings only the pairs whose series and
                    ' criterion names both resolve. The stored dictionary is then replaced by it,
                    ' so unresolved pairs are dropped from MulivariantCurrent each time the form
                    ' loads.
                    Me.fgTags.Cell(Me.fgTags.Rows - 1, cGridCol2).Text = GetPairingText(MulivariantCurrent.Pairings.FlowRegimes(CInt(ModelData.TimeSeriesID(tsn))), clearPairings)
                    MulivariantCurrent.Pairings.FlowRegimes(CInt(ModelData.TimeSeriesID(tsn))) = clearPairings
                End If

            End If
        Next


    End Sub

    ''' <summary>
    ''' From {5:2, 7:3}, with series 5 and 7 named A and B and criteria 2 and 3 named X and Y, this
    ''' returns "A-X, B-Y". A pair with either name empty is left out of both the text and
    ''' dictCurrentPr, so if no pair resolves the result is an empty string. The source keys are
    ''' unique, so Add into the caller's new dictionary never meets a duplicate.
    ''' </summary>
    Private Function GetPairingText(ByVal dictFR_REL As Dictionary(Of Integer, Integer), ByRef dictCurrentPr As Dictionary(Of Integer, Integer)) As String
        Dim pattern As String = String.Empty
        For Each value In dictFR_REL.Keys
            Dim valueName = ModelData.GetTSName(value)
            Dim pairName = ModelData.GetCriterionName(dictFR_REL(value))


            If valueName.Length > 0 AndAlso pairName.Length > 0 Then
                dictCurrentPr.Add(value, dictFR_REL(value))
                If (pattern.Length = 0) Then
                    pattern = String.Format("{0}-{1}", valueName, pairName)
                Else
                    pattern = String.Format("{0}, {1}-{2}", pattern, valueName, pairName)
                End If


            End If

        Next
        Return pattern
    End Function

    Private Sub SetupCombo(Optional ByVal NMType As Integer = 0)
        cboNumericalMethods.Items.Clear()
        cboNumericalMethods.DisplayMember = "Display"
        cboNumericalMethods.ValueMember = "Value"

        For index = 0 To lstNumricalMethodType.Count - 1
            cboNumericalMethods.Items.Add(New iValue(lstNumricalMethodText(index), lstNumricalMethodType(index)))
        Next
        ' Selecting by index works only because each type equals its position, so a stored method
        ' outside 0 to 3 would make this assignment throw.
        cboNumericalMethods.SelectedIndex = NMType

    End Sub

    Private Sub FrmMultivariateAnalysisSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setupGrid()
        ' This must run after setupGrid, which sets the single header row that new rows are added
        ' after.
        InitGrid()
        SetupCombo(CInt(MulivariantCurrent.NumricalMethod))

    End Sub
End Class
