' Shows each criterion of the model loaded in the main form as a grid row with an active flag and
' three option flags, and writes edits back to that model. The constructor builds the header row
' first and then appends one row per criterion, so grid row N always holds criterion N. Any cell
' edit enables Apply and OK. Apply copies every row back into the model, refreshes the main form's
' check boxes for its selected criterion and disables both buttons again. OK applies only while
' edits are pending, and Cancel closes without writing.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports FlexCell

Public Class frmOptionsList
    Inherits System.Windows.Forms.Form

    ' Used to connect Controls with UI strings
    Private Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("00972")
        cmdApply.Text = EFM_RM.GetString("00002")
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    Public Sub New()
        InitializeComponent()
        ' SetupGrid must run before LoadRelationships, because loading appends rows after the
        ' single header row that SetupGrid leaves.
        SetUIChanges()
        SetupGrid()
        LoadRelationships()
        ' The size is captured after the designer layout, so the form cannot be shrunk below its
        ' designed size.
        MinimumSize = New System.Drawing.Size(Me.Width, Me.Height)
    End Sub

#Region "Grid"

    ''' <summary>
    ''' Column 0 is the hidden fixed column, so these indexes run 1 to 5 within the six columns that
    ''' SetupGrid sets.
    ''' </summary>
    Private Const cGridColRelationship As Integer = 1
    Private Const cGridColActive As Integer = 2
    Private Const cGridColArrays As Integer = 3
    Private Const cGridColHypothesis As Integer = 4
    Private Const cGridColConfidence As Integer = 5
    Private Sub SetupGrid()
        ' Simplifying code
        With fgRelationships
            ' Sets
            .DisplayFocusRect = False
            .ExtendLastCol = True
            .BoldFixedCell = False
            ' Sets dimensions
            .Cols = 6
            ' Only header row 0 remains, so the first appended data row is row 1, matching the
            ' 1-based criterion index that cmdApply_Click reads by row.
            .Rows = 1
            'Freezes the first column
            .FixedCols = 1
            ' Sets first column width
            .Column(0).Width = 0
            ' Aligns
            .Column(cGridColRelationship).Alignment = FlexCell.AlignmentEnum.flexAlignLeftCenter
            .Column(cGridColActive).Alignment = FlexCell.AlignmentEnum.flexAlignLeftCenter
            .Cell(0, cGridColRelationship).Alignment = FlexCell.AlignmentEnum.flexAlignCenterCenter
            .Cell(0, cGridColActive).Alignment = FlexCell.AlignmentEnum.flexAlignCenterCenter
            ' Column1: Relationship
            .Column(cGridColRelationship).CellType = FlexCell.CellTypeEnum.flexCellTypeTextBox
            .Column(cGridColRelationship).Width = 250
            .Column(cGridColRelationship).Locked = True
            .Cell(0, cGridColRelationship).Text = EFM_RM.GetString("00973")
            ' Column2: Active
            .Column(cGridColActive).CellType = FlexCell.CellTypeEnum.flexCellTypeCheckBox
            .Column(cGridColActive).Width = 40
            .Column(cGridColActive).Locked = False
            .Cell(0, cGridColActive).Text = EFM_RM.GetString("00974")
            ' Column3: Arrays
            .Column(cGridColArrays).CellType = FlexCell.CellTypeEnum.flexCellTypeCheckBox
            .Column(cGridColArrays).Width = 40
            .Column(cGridColArrays).Locked = False
            .Cell(0, cGridColArrays).Text = EFM_RM.GetString("00975")
            ' Column4: Hypothesis
            .Column(cGridColHypothesis).CellType = FlexCell.CellTypeEnum.flexCellTypeCheckBox
            .Column(cGridColHypothesis).Width = 60
            .Column(cGridColHypothesis).Locked = False
            .Cell(0, cGridColHypothesis).Text = EFM_RM.GetString("00976")
            ' Column5: Confidence
            .Column(cGridColConfidence).CellType = FlexCell.CellTypeEnum.flexCellTypeCheckBox
            .Column(cGridColConfidence).Width = 60
            .Column(cGridColConfidence).Locked = False
            .Cell(0, cGridColConfidence).Text = EFM_RM.GetString("00977")
            ' General grid
            .ScrollBars = FlexCell.ScrollBarsEnum.flexScrollBarVertical
        End With
        ' Disables buttons
        cmdApply.Enabled = False
        ' Both buttons stay disabled until a cell changes, so opening and closing with OK writes
        ' nothing.
        cmdOK.Enabled = False
    End Sub

    Private Sub LoadRelationships()
        ' Localization
        Dim LocalRelationship As EFMEngine.ModelData = frmMain.DefInstance.mobjEFM.LoadedModelData

        Dim intCriteria As Integer
        ' Gets data
        intCriteria = LocalRelationship.CriterionCount
        ' Criteria are 1-based. With a count of 0 the loop does not run and the grid shows only
        ' the header.
        For Chain As Integer = 1 To intCriteria
            ' Adds row
            fgRelationships.Rows += 1
            fgRelationships.Cell(fgRelationships.Rows - 1, cGridColRelationship).Text = LocalRelationship.CriterionByIndex(Chain).CriterionName
            fgRelationships.Cell(fgRelationships.Rows - 1, cGridColActive).Text = LocalRelationship.CriterionByIndex(Chain).Active
            ' Options(0), (1) and (2) fill the Arrays, Hypothesis and Confidence columns in that
            ' order, and cmdApply_Click reads them back with the same mapping.
            fgRelationships.Cell(fgRelationships.Rows - 1, cGridColArrays).Text = LocalRelationship.CriterionByIndex(Chain).Options(0)
            fgRelationships.Cell(fgRelationships.Rows - 1, cGridColHypothesis).Text = LocalRelationship.CriterionByIndex(Chain).Options(1)
            fgRelationships.Cell(fgRelationships.Rows - 1, cGridColConfidence).Text = LocalRelationship.CriterionByIndex(Chain).Options(2)
        Next Chain
        ' Disposes
        LocalRelationship = Nothing
    End Sub

    ''' <summary>
    ''' Every cell change counts as an edit, even one that restores the original value.
    ''' </summary>
    Private Sub fgRelationships_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles fgRelationships.CellChange
        ' Enables buttons
        cmdApply.Enabled = True
        cmdOK.Enabled = True
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Applies changes
        If cmdApply.Enabled = True Then
            cmdApply_Click(cmdApply, New System.EventArgs())
        End If
        ' Closes
        Me.Close()
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Dim LocalRelationship As EFMEngine.ModelData
        ' Localization
        LocalRelationship = frmMain.DefInstance.mobjEFM.LoadedModelData
        ' Saves changes
        With LocalRelationship
            Dim intCriteria As Integer = .CriterionCount
            ' Chain is both the grid row and the criterion index, which holds only while the
            ' criterion count is unchanged since the grid was loaded.
            For Chain As Integer = 1 To intCriteria
                .CriterionByIndex(Chain).Active = fgRelationships.Cell(Chain, cGridColActive).BooleanValue
                .CriterionByIndex(Chain).Options(0) = fgRelationships.Cell(Chain, cGridColArrays).BooleanValue
                ' A Hypothesis cell with empty text is stored as False rather than taken from its
                ' BooleanValue.
                .CriterionByIndex(Chain).Options(1) = IIf(fgRelationships.Cell(Chain, cGridColHypothesis).Text.Length.Equals(0) = False, fgRelationships.Cell(Chain, cGridColHypothesis).BooleanValue, False)
                .CriterionByIndex(Chain).Options(2) = fgRelationships.Cell(Chain, cGridColConfidence).BooleanValue
            Next
        End With
        ' Loads
        With frmMain.DefInstance
            ' The combo's SelectedIndex is 0-based while criteria are 1-based, so index 2
            ' refreshes the controls from criterion 3. Only the selected criterion's controls are
            ' refreshed.
            .chkActive.Checked = .mobjEFM.LoadedModelData.CriterionByIndex(.cmbCriterionSelector.SelectedIndex + 1).Active
            .cbOptions(0).Checked = .mobjEFM.LoadedModelData.CriterionByIndex(.cmbCriterionSelector.SelectedIndex + 1).Options(0)
            .cbOptions(1).Checked = .mobjEFM.LoadedModelData.CriterionByIndex(.cmbCriterionSelector.SelectedIndex + 1).Options(1)
            .cbOptions(2).Checked = .mobjEFM.LoadedModelData.CriterionByIndex(.cmbCriterionSelector.SelectedIndex + 1).Options(2)
        End With
        ' Disposes
        LocalRelationship = Nothing
        ' Disables buttons
        cmdApply.Enabled = False
        ' Clearing the flag means a later OK closes without applying again.
        cmdOK.Enabled = False
        ' Focus
        cmdCancel.Focus()
    End Sub

    ''' <summary>
    ''' Changes already saved with Apply stay in the model, and only unapplied grid edits are
    ''' dropped.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes
        Me.Close()
    End Sub

    Private Sub fgRelationships_ColWidthChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.ColWidthChangeEventArgs) Handles fgRelationships.ColWidthChange
        ' Solves the issues with column widths below 18 pixels. This behaviour is different between VB6 & VB.Net,
        '   therefore it is corrected manually.
        If fgRelationships.Column(e.FirstCol).Width < 18 Then
            fgRelationships.Column(e.FirstCol).Width = 18 : Exit Sub
        End If
        If fgRelationships.Column(e.LastCol).Width < 18 Then
            fgRelationships.Column(e.LastCol).Width = 18 : Exit Sub
        End If
    End Sub

#End Region

End Class
