' Stands in for the FlexCell grid control (a commercial Windows Forms grid): its enums, in every
' spelling the program's forms use, and the cell, column, row, range and selection objects of a Grid.

''' <summary>
''' Text alignment in a cell. The values are the numbers the grid editor form passes
''' (10 centres a heading, 14 right-aligns a number).
''' </summary>
Public Enum AlignmentEnum
    LeftCenter = 6
    CenterCenter = 10
    RightCenter = 14
    flexAlignLeftCenter = LeftCenter
    flexAlignLeftCenterFixed = LeftCenter
    flexAlignCenterCenter = CenterCenter
    flxAlignLeftCenter = LeftCenter
    flxAlignCenterCenter = CenterCenter
End Enum

''' <summary>What a column's cells hold: text, a check box, or text with a button (ComboBox) or a button.</summary>
Public Enum CellTypeEnum
    TextBox = 0
    CheckBox = 1
    ComboBox = 2
    Button = 3
    DefaultType = TextBox
    flexCellTypeTextBox = TextBox
    flexCellTypeUnlocked = TextBox
    flxCTTextBox = TextBox
    flexCellTypeCheckBox = CheckBox
End Enum

''' <summary>Where the Enter key moves the active cell.</summary>
Public Enum MoveToEnum
    None = 0
    NextRow = 1
    meMoveDown = NextRow
End Enum

''' <summary>Whether the user may drag column borders.</summary>
Public Enum ResizeEnum
    None = 0
    Both = 3
End Enum

''' <summary>The scroll bars a grid may show (2 = vertical only, as the designers pass it).</summary>
Public Enum ScrollBarsEnum
    Vertical = 2
    Both = 3
    flexScrollBarVertical = Vertical
End Enum

''' <summary>Free selects cell ranges; ByRow (1, as a designer passes it) selects whole rows.</summary>
Public Enum SelectionModeEnum
    Free = 0
    ByRow = 1
End Enum

''' <summary>What one cell holds.</summary>
Friend Class CellData
    Public Text As String = ""
    Public Tag As String = ""
    Public BackColor As Color = Color.Empty
    Public ForeColor As Color = Color.Empty
    Public Alignment As AlignmentEnum? = Nothing
    Public Locked As Boolean? = Nothing
    Public WrapText As Boolean
End Class

''' <summary>One cell of a grid, found by its row and column.</summary>
Public Class Cell
    Private ReadOnly mGrid As Grid

    Friend Sub New(ByVal grid As Grid, ByVal row As Integer, ByVal col As Integer)
        mGrid = grid
        Me.Row = row
        Me.Col = col
    End Sub

    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Col As Integer

    Private ReadOnly Property Data As CellData
        Get
            Return mGrid.CellDataAt(Row, Col)
        End Get
    End Property

    ''' <summary>The cell's text; while the user edits this cell, the text being typed.</summary>
    Public Property Text As String
        Get
            Return mGrid.GetCellText(Row, Col)
        End Get
        Set(ByVal value As String)
            mGrid.SetCellText(Row, Col, value, False)
        End Set
    End Property

    Public Property Tag As String
        Get
            Return Data.Tag
        End Get
        Set(ByVal value As String)
            Data.Tag = If(value, "")
        End Set
    End Property

    ''' <summary>The text read as a check box: "1", "True" or any non-zero number is checked.</summary>
    Public ReadOnly Property BooleanValue As Boolean
        Get
            Return Grid.IsChecked(Text)
        End Get
    End Property

    ''' <summary>The cell's own alignment, or its column's when the cell has none.</summary>
    Public Property Alignment As AlignmentEnum
        Get
            Return If(Data.Alignment, mGrid.Column(Col).Alignment)
        End Get
        Set(ByVal value As AlignmentEnum)
            Data.Alignment = value
            Refresh()
        End Set
    End Property

    Public Property BackColor As Color
        Get
            Return If(Data.BackColor.IsEmpty, mGrid.BackColor, Data.BackColor)
        End Get
        Set(ByVal value As Color)
            Data.BackColor = Grid.Opaque(value)
            Refresh()
        End Set
    End Property

    Public Property ForeColor As Color
        Get
            Return If(Data.ForeColor.IsEmpty, mGrid.ForeColor, Data.ForeColor)
        End Get
        Set(ByVal value As Color)
            Data.ForeColor = Grid.Opaque(value)
            Refresh()
        End Set
    End Property

    ''' <summary>A locked cell can't be edited by the user; a cell with no setting follows its column.</summary>
    Public Property Locked As Boolean
        Get
            Return mGrid.IsLocked(Row, Col)
        End Get
        Set(ByVal value As Boolean)
            Data.Locked = value
        End Set
    End Property

    Public Property WrapText As Boolean
        Get
            Return Data.WrapText
        End Get
        Set(ByVal value As Boolean)
            Data.WrapText = value
            Refresh()
        End Set
    End Property

    ''' <summary>Makes this the active cell and selects it alone.</summary>
    Public Sub SetFocus()
        mGrid.MoveTo(Row, Col, False)
    End Sub

    Public Sub Refresh()
        mGrid.RedrawCell(Row, Col)
    End Sub
End Class

''' <summary>One column of a grid.</summary>
Public Class Column
    Private ReadOnly mGrid As Grid
    Private mWidth As Integer = 70
    Private mAlignment As AlignmentEnum = AlignmentEnum.LeftCenter
    Private mCellType As CellTypeEnum = CellTypeEnum.TextBox
    Private mVisible As Boolean = True

    Friend Sub New(ByVal grid As Grid)
        mGrid = grid
    End Sub

    ''' <summary>Width in pixels; 0 hides the column.</summary>
    Public Property Width As Integer
        Get
            Return mWidth
        End Get
        Set(ByVal value As Integer)
            mWidth = Math.Max(0, value)
            mGrid.UpdateLayout()
        End Set
    End Property

    Public Property Alignment As AlignmentEnum
        Get
            Return mAlignment
        End Get
        Set(ByVal value As AlignmentEnum)
            mAlignment = value
            mGrid.Redraw()
        End Set
    End Property

    Public Property CellType As CellTypeEnum
        Get
            Return mCellType
        End Get
        Set(ByVal value As CellTypeEnum)
            mCellType = value
            mGrid.Redraw()
        End Set
    End Property

    Public Property Locked As Boolean

    Public Property Visible As Boolean
        Get
            Return mVisible
        End Get
        Set(ByVal value As Boolean)
            mVisible = value
            mGrid.UpdateLayout()
        End Set
    End Property
End Class

''' <summary>One row of a grid and its cells.</summary>
Public Class Row
    Private ReadOnly mGrid As Grid
    Private mHeight As Integer = -1
    Friend ReadOnly Cells As New List(Of CellData)

    Friend Sub New(ByVal grid As Grid, ByVal cols As Integer)
        mGrid = grid
        For i As Integer = 1 To cols
            Cells.Add(New CellData())
        Next
    End Sub

    ''' <summary>Height in pixels; a row never set follows the grid's font.</summary>
    Public Property Height As Integer
        Get
            Return If(mHeight < 0, mGrid.DefaultRowHeight, mHeight)
        End Get
        Set(ByVal value As Integer)
            mHeight = Math.Max(0, value)
            mGrid.UpdateLayout()
        End Set
    End Property

    ''' <summary>Removes this row from its grid.</summary>
    Public Sub Delete()
        mGrid.RemoveItem(mGrid.IndexOfRow(Me))
    End Sub
End Class

''' <summary>A block of cells from (FirstRow, FirstCol) to (LastRow, LastCol).</summary>
Public Class Range
    Private ReadOnly mGrid As Grid
    Private ReadOnly mRow1, mCol1, mRow2, mCol2 As Integer

    Friend Sub New(ByVal grid As Grid, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        mGrid = grid
        mRow1 = row1 : mCol1 = col1 : mRow2 = row2 : mCol2 = col2
    End Sub

    ''' <summary>Sets the text colour of every cell of the block that exists.</summary>
    Public WriteOnly Property ForeColor As Color
        Set(ByVal value As Color)
            For r As Integer = Math.Max(0, Math.Min(mRow1, mRow2)) To Math.Min(Math.Max(mRow1, mRow2), mGrid.Rows - 1)
                For c As Integer = Math.Max(0, Math.Min(mCol1, mCol2)) To Math.Min(Math.Max(mCol1, mCol2), mGrid.Cols - 1)
                    mGrid.CellDataAt(r, c).ForeColor = Grid.Opaque(value)
                Next
            Next
            mGrid.Redraw()
        End Set
    End Property

    ''' <summary>Makes the block the grid's selection, with its first cell active.</summary>
    Public Sub SelectCells()
        mGrid.SelectRange(mRow1, mCol1, mRow2, mCol2)
    End Sub
End Class

''' <summary>The grid's selected block of cells and the clipboard work on it.</summary>
Public Class Selection
    Private ReadOnly mGrid As Grid

    Friend Sub New(ByVal grid As Grid)
        mGrid = grid
    End Sub

    Public ReadOnly Property FirstRow As Integer
        Get
            Return mGrid.SelectionBounds()(0)
        End Get
    End Property

    Public ReadOnly Property FirstCol As Integer
        Get
            Return mGrid.SelectionBounds()(1)
        End Get
    End Property

    Public ReadOnly Property LastRow As Integer
        Get
            Return mGrid.SelectionBounds()(2)
        End Get
    End Property

    Public ReadOnly Property LastCol As Integer
        Get
            Return mGrid.SelectionBounds()(3)
        End Get
    End Property

    ''' <summary>Puts the selected cells on the clipboard, tab between cells and a line per row.</summary>
    Public Sub CopyData()
        Dim b As Integer() = mGrid.SelectionBounds()
        Dim lines As New List(Of String)
        For r As Integer = b(0) To b(2)
            Dim values As New List(Of String)
            For c As Integer = b(1) To b(3)
                values.Add(mGrid.GetCellText(r, c))
            Next
            lines.Add(String.Join(vbTab, values))
        Next
        Dim text As String = String.Join(vbCrLf, lines)
        If text.Length = 0 Then
            Clipboard.Clear()
        Else
            Clipboard.SetText(text)
        End If
    End Sub

    Public Sub CutData()
        CopyData()
        ClearText()
    End Sub

    ''' <summary>Writes the clipboard's rows and tab-separated values from the selection's first cell on.</summary>
    Public Sub PasteData()
        mGrid.PasteText(Clipboard.GetText(), False)
    End Sub

    Public Sub ClearText()
        mGrid.ClearSelection(False)
    End Sub
End Class
