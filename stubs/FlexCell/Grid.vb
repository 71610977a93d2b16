' Stands in for the FlexCell grid control (a commercial Windows Forms grid): a grid drawn by hand with
' fixed header rows and columns, text, check-box and button cells, selection, column resizing,
' row insertion and removal, the clipboard, and the events the program's forms handle.

Public Class Grid
    Inherits Control

    Public Class CellChangeEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
    End Class

    Public Class ButtonClickEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
    End Class

    Public Class EnterRowEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As Integer)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As Integer
    End Class

    Public Class ColWidthChangeEventArgs
        Inherits EventArgs
        Public Sub New(ByVal firstCol As Integer, ByVal lastCol As Integer)
            Me.FirstCol = firstCol
            Me.LastCol = lastCol
        End Sub
        Public ReadOnly Property FirstCol As Integer
        Public ReadOnly Property LastCol As Integer
    End Class

    ''' <summary>The user changed a cell's text: typed, ticked, pasted, cut or cleared it.</summary>
    Public Event CellChange(ByVal Sender As Object, ByVal e As CellChangeEventArgs)
    ''' <summary>The user dragged a column border.</summary>
    Public Event ColWidthChange(ByVal Sender As Object, ByVal e As ColWidthChangeEventArgs)
    ''' <summary>The user clicked the button of a Button or ComboBox cell.</summary>
    Public Event ButtonClick(ByVal Sender As Object, ByVal e As ButtonClickEventArgs)
    ''' <summary>The active cell moved to another row.</summary>
    Public Event EnterRow(ByVal Sender As Object, ByVal e As EnterRowEventArgs)

    ''' <summary>A text box that keeps the keys the grid moves with.</summary>
    Private Class EditBox
        Inherits TextBox
        Private ReadOnly mGrid As Grid
        Public Sub New(ByVal grid As Grid)
            mGrid = grid
        End Sub
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Enter, Keys.Escape, Keys.Up, Keys.Down
                    Return True
                Case Keys.Tab
                    Return mGrid.EnableTabKey
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function
    End Class

    ''' <summary>Where a row or column is drawn: its index, first pixel and size.</summary>
    Private Structure Span
        Public Index, Start, Size As Integer
        Public Sub New(ByVal index As Integer, ByVal start As Integer, ByVal size As Integer)
            Me.Index = index : Me.Start = start : Me.Size = size
        End Sub
    End Structure

    Private Const cButtonWidth As Integer = 16
    Private Const cCheckSize As Integer = 13

    Private ReadOnly mRows As New List(Of Global.FlexCell.Row)
    Private ReadOnly mCols As New List(Of Global.FlexCell.Column)
    Private mFixedRows As Integer = 1
    Private mFixedCols As Integer = 1
    Private mActiveRow, mActiveCol As Integer
    ' The other corner of the selection; the active cell is its anchor.
    Private mSelRow, mSelCol As Integer
    ' Rows and columns scrolled past, after the fixed ones.
    Private mTopRow, mLeftCol As Integer
    Private mAutoRedraw As Boolean = True
    Private mBoldFont As Font
    Private WithEvents mVBar As New VScrollBar()
    Private WithEvents mHBar As New HScrollBar()
    Private WithEvents mEditor As EditBox
    Private mEditing As Boolean
    Private mEditRow, mEditCol As Integer
    Private mSelecting As Boolean
    Private mResizeCol As Integer = -1
    Private mResizeStartX, mResizeStartWidth As Integer
    Private mButtonRow As Integer = -1
    Private mButtonCol As Integer = -1

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
        BackColor = SystemColors.Window
        mEditor = New EditBox(Me) With {.Visible = False, .BorderStyle = BorderStyle.None}
        mVBar.Visible = False
        mHBar.Visible = False
        Controls.Add(mEditor)
        Controls.Add(mVBar)
        Controls.Add(mHBar)
        Cols = 5
        Rows = 10
    End Sub

#Region "Layout properties"

    Public Property Rows As Integer
        Get
            Return mRows.Count
        End Get
        Set(ByVal value As Integer)
            EndEdit(True)
            value = Math.Max(0, value)
            While mRows.Count < value
                mRows.Add(New Global.FlexCell.Row(Me, mCols.Count))
            End While
            If mRows.Count > value Then mRows.RemoveRange(value, mRows.Count - value)
            UpdateLayout()
        End Set
    End Property

    Public Property Cols As Integer
        Get
            Return mCols.Count
        End Get
        Set(ByVal value As Integer)
            EndEdit(True)
            value = Math.Max(0, value)
            While mCols.Count < value
                mCols.Add(New Global.FlexCell.Column(Me))
                For Each r As Global.FlexCell.Row In mRows
                    r.Cells.Add(New CellData())
                Next
            End While
            If mCols.Count > value Then
                mCols.RemoveRange(value, mCols.Count - value)
                For Each r As Global.FlexCell.Row In mRows
                    r.Cells.RemoveRange(value, r.Cells.Count - value)
                Next
            End If
            UpdateLayout()
        End Set
    End Property

    ''' <summary>Header rows at the top: drawn grey, never scrolled, selected or edited.</summary>
    Public Property FixedRows As Integer
        Get
            Return mFixedRows
        End Get
        Set(ByVal value As Integer)
            mFixedRows = Math.Max(0, value)
            UpdateLayout()
        End Set
    End Property

    ''' <summary>Header columns at the left: drawn grey, never scrolled, selected or edited.</summary>
    Public Property FixedCols As Integer
        Get
            Return mFixedCols
        End Get
        Set(ByVal value As Integer)
            mFixedCols = Math.Max(0, value)
            UpdateLayout()
        End Set
    End Property

    Public Function Cell(ByVal row As Integer, ByVal col As Integer) As Global.FlexCell.Cell
        Return New Global.FlexCell.Cell(Me, row, col)
    End Function

    Public Function Column(ByVal col As Integer) As Global.FlexCell.Column
        Return mCols(col)
    End Function

    Public Function Row(ByVal index As Integer) As Global.FlexCell.Row
        Return mRows(index)
    End Function

    Public Function Range(ByVal firstRow As Integer, ByVal firstCol As Integer, ByVal lastRow As Integer, ByVal lastCol As Integer) As Global.FlexCell.Range
        Return New Global.FlexCell.Range(Me, firstRow, firstCol, lastRow, lastCol)
    End Function

    Public ReadOnly Property Selection As Global.FlexCell.Selection
        Get
            Return New Global.FlexCell.Selection(Me)
        End Get
    End Property

    Public ReadOnly Property ActiveCell As Global.FlexCell.Cell
        Get
            Return New Global.FlexCell.Cell(Me, ClampRow(mActiveRow), ClampCol(mActiveCol))
        End Get
    End Property

    ''' <summary>The row under the mouse, or -1.</summary>
    Public ReadOnly Property MouseRow As Integer = -1
    ''' <summary>The column under the mouse, or -1.</summary>
    Public ReadOnly Property MouseCol As Integer = -1

    ''' <summary>Inserts count empty rows before the given row.</summary>
    Public Sub InsertRow(ByVal row As Integer, ByVal count As Integer)
        EndEdit(True)
        row = Math.Max(0, Math.Min(row, mRows.Count))
        For i As Integer = 1 To count
            mRows.Insert(row, New Global.FlexCell.Row(Me, mCols.Count))
        Next
        UpdateLayout()
    End Sub

    Friend Function IndexOfRow(ByVal row As Global.FlexCell.Row) As Integer
        Return mRows.IndexOf(row)
    End Function

    Public Sub RemoveItem(ByVal row As Integer)
        EndEdit(True)
        If row >= 0 AndAlso row < mRows.Count Then mRows.RemoveAt(row)
        UpdateLayout()
    End Sub

#End Region

#Region "Look and behaviour properties"

    ''' <summary>When False, changes are not drawn until AutoRedraw is set again or Refresh is called.</summary>
    Public Property AutoRedraw As Boolean
        Get
            Return mAutoRedraw
        End Get
        Set(ByVal value As Boolean)
            mAutoRedraw = value
            Redraw()
        End Set
    End Property

    Public Property AllowUserResizing As ResizeEnum = ResizeEnum.Both
    Public Property BoldFixedCell As Boolean = True
    ''' <summary>Drawn in checked check-box cells in place of the plain check box, when set.</summary>
    Public Property CheckedImage As Image
    ''' <summary>Drawn in unchecked check-box cells in place of the plain check box, when set.</summary>
    Public Property UncheckedImage As Image
    Public Property DisplayFocusRect As Boolean = True
    ''' <summary>Draws an arrow in the fixed first column of the active row.</summary>
    Public Property DisplayRowArrow As Boolean
    ''' <summary>Shows row numbers, counted from StartRowNumber, in empty cells of the first column.</summary>
    Public Property DisplayRowNumber As Boolean
    Public Property StartRowNumber As Integer = 1
    ''' <summary>When True, Tab moves between cells instead of leaving the grid.</summary>
    Public Property EnableTabKey As Boolean
    Public Property EnterKeyMoveTo As MoveToEnum = MoveToEnum.NextRow
    ''' <summary>Draws the last column out to the grid's right edge.</summary>
    Public Property ExtendLastCol As Boolean
    Public Property GridColor As Color = Color.FromArgb(192, 192, 192)
    ''' <summary>When False, the selection is always the active cell alone.</summary>
    Public Property MultiSelect As Boolean = True
    Public Property SelectionMode As SelectionModeEnum = SelectionModeEnum.Free

    Private mScrollBars As ScrollBarsEnum = ScrollBarsEnum.Both
    Public Property ScrollBars As ScrollBarsEnum
        Get
            Return mScrollBars
        End Get
        Set(ByVal value As ScrollBarsEnum)
            mScrollBars = value
            UpdateLayout()
        End Set
    End Property

#End Region

#Region "Cells, selection and the clipboard"

    Friend Function CellDataAt(ByVal row As Integer, ByVal col As Integer) As CellData
        Return mRows(row).Cells(col)
    End Function

    Friend Function GetCellText(ByVal row As Integer, ByVal col As Integer) As String
        If mEditing AndAlso row = mEditRow AndAlso col = mEditCol Then Return mEditor.Text
        Return CellDataAt(row, col).Text
    End Function

    ''' <summary>Sets a cell's text; a change the user made raises CellChange.</summary>
    Friend Sub SetCellText(ByVal row As Integer, ByVal col As Integer, ByVal text As String, ByVal byUser As Boolean)
        Dim data As CellData = CellDataAt(row, col)
        text = If(text, "")
        If mEditing AndAlso row = mEditRow AndAlso col = mEditCol Then mEditor.Text = text
        If data.Text = text Then Return
        data.Text = text
        RedrawCell(row, col)
        If byUser Then RaiseEvent CellChange(Me, New CellChangeEventArgs(row, col))
    End Sub

    Friend Shared Function IsChecked(ByVal text As String) As Boolean
        Dim b As Boolean, d As Double
        If Boolean.TryParse(text.Trim(), b) Then Return b
        Return Double.TryParse(text, NumberStyles.Any, CultureInfo.InvariantCulture, d) AndAlso d <> 0
    End Function

    ''' <summary>A colour given as a plain RGB number (alpha 0) is drawn opaque.</summary>
    Friend Shared Function Opaque(ByVal value As Color) As Color
        Return If(value.A = 0 AndAlso Not value.IsEmpty AndAlso Not value.IsKnownColor, Color.FromArgb(255, value), value)
    End Function

    Friend Function IsLocked(ByVal row As Integer, ByVal col As Integer) As Boolean
        Return If(CellDataAt(row, col).Locked, mCols(col).Locked)
    End Function

    Private Function IsFixed(ByVal row As Integer, ByVal col As Integer) As Boolean
        Return row < mFixedRows OrElse col < mFixedCols
    End Function

    Private Function ClampRow(ByVal row As Integer) As Integer
        Return Math.Max(0, Math.Min(Math.Max(row, mFixedRows), mRows.Count - 1))
    End Function

    Private Function ClampCol(ByVal col As Integer) As Integer
        Return Math.Max(0, Math.Min(Math.Max(col, mFixedCols), mCols.Count - 1))
    End Function

    ''' <summary>First row, first column, last row and last column of the selection.</summary>
    Friend Function SelectionBounds() As Integer()
        Dim r1 As Integer = ClampRow(mActiveRow), r2 As Integer = ClampRow(mSelRow)
        Dim c1 As Integer = ClampCol(mActiveCol), c2 As Integer = ClampCol(mSelCol)
        If SelectionMode = SelectionModeEnum.ByRow Then
            c1 = ClampCol(0) : c2 = mCols.Count - 1
        End If
        Return {Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2)}
    End Function

    Private Function InSelection(ByVal row As Integer, ByVal col As Integer) As Boolean
        Dim b As Integer() = SelectionBounds()
        Return row >= b(0) AndAlso row <= b(2) AndAlso col >= b(1) AndAlso col <= b(3)
    End Function

    ''' <summary>Makes (row, col) active; with extend, moves only the selection's far corner.</summary>
    Friend Sub MoveTo(ByVal row As Integer, ByVal col As Integer, ByVal extend As Boolean)
        EndEdit(True)
        row = ClampRow(row) : col = ClampCol(col)
        Dim oldRow As Integer = ClampRow(mActiveRow)
        If extend AndAlso MultiSelect Then
            mSelRow = row : mSelCol = col
        Else
            mActiveRow = row : mActiveCol = col
            mSelRow = row : mSelCol = col
        End If
        EnsureVisible(row, col)
        Redraw()
        If Not extend AndAlso row <> oldRow AndAlso mRows.Count > 0 Then RaiseEvent EnterRow(Me, New EnterRowEventArgs(row))
    End Sub

    Friend Sub SelectRange(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        MoveTo(Math.Min(row1, row2), Math.Min(col1, col2), False)
        mSelRow = Math.Max(row1, row2) : mSelCol = Math.Max(col1, col2)
        Redraw()
    End Sub

    ''' <summary>Empties the selected cells; from the keyboard, locked cells are left alone.</summary>
    Friend Sub ClearSelection(ByVal respectLocks As Boolean)
        Dim b As Integer() = SelectionBounds()
        For r As Integer = b(0) To b(2)
            For c As Integer = b(1) To b(3)
                If Not (respectLocks AndAlso IsLocked(r, c)) Then SetCellText(r, c, "", True)
            Next
        Next
    End Sub

    ''' <summary>Writes lines of tab-separated values from the selection's first cell on.</summary>
    Friend Sub PasteText(ByVal text As String, ByVal respectLocks As Boolean)
        If String.IsNullOrEmpty(text) Then Return
        Dim b As Integer() = SelectionBounds()
        Dim lines As String() = text.Replace(vbCrLf, vbLf).TrimEnd(ControlChars.Lf).Split(ControlChars.Lf)
        For i As Integer = 0 To lines.Length - 1
            Dim values As String() = lines(i).Split(ControlChars.Tab)
            For j As Integer = 0 To values.Length - 1
                Dim r As Integer = b(0) + i, c As Integer = b(1) + j
                If r < mRows.Count AndAlso c < mCols.Count AndAlso Not (respectLocks AndAlso IsLocked(r, c)) Then
                    SetCellText(r, c, values(j), True)
                End If
            Next
        Next
    End Sub

    Private Sub ToggleCheck(ByVal row As Integer, ByVal col As Integer)
        SetCellText(row, col, If(IsChecked(CellDataAt(row, col).Text), "0", "1"), True)
    End Sub

#End Region

#Region "Editing"

    Private Function CanEdit(ByVal row As Integer, ByVal col As Integer) As Boolean
        If row >= mRows.Count OrElse col >= mCols.Count OrElse IsFixed(row, col) OrElse IsLocked(row, col) Then Return False
        Dim kind As CellTypeEnum = mCols(col).CellType
        Return kind = CellTypeEnum.TextBox OrElse kind = CellTypeEnum.ComboBox
    End Function

    Private Sub BeginEdit(ByVal text As String)
        Dim row As Integer = ClampRow(mActiveRow), col As Integer = ClampCol(mActiveCol)
        If Not CanEdit(row, col) Then Return
        EnsureVisible(row, col)
        Dim rect As Rectangle = CellBounds(row, col)
        If rect.Width <= 2 OrElse rect.Height <= 2 Then Return
        If mCols(col).CellType = CellTypeEnum.ComboBox Then rect.Width -= cButtonWidth
        mEditRow = row : mEditCol = col
        mEditor.Font = Font
        mEditor.Bounds = New Rectangle(rect.X + 2, rect.Y + Math.Max(1, (rect.Height - mEditor.PreferredHeight) \ 2), Math.Max(1, rect.Width - 3), Math.Min(rect.Height - 2, mEditor.PreferredHeight))
        mEditor.Text = text
        mEditing = True
        mEditor.Visible = True
        mEditor.Focus()
        mEditor.SelectionStart = text.Length
    End Sub

    ''' <summary>Closes the editor; with commit, its text goes into the cell.</summary>
    Private Sub EndEdit(ByVal commit As Boolean)
        If Not mEditing Then Return
        mEditing = False
        Dim text As String = mEditor.Text
        If mEditor.Focused Then Focus()
        mEditor.Visible = False
        If commit AndAlso mEditRow < mRows.Count AndAlso mEditCol < mCols.Count Then SetCellText(mEditRow, mEditCol, text, True)
    End Sub

    Private Sub mEditor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mEditor.KeyDown
        MyBase.OnKeyDown(e)
        If e.Handled Then
            e.SuppressKeyPress = True
            Return
        End If
        Dim row As Integer = mEditRow, col As Integer = mEditCol
        Select Case e.KeyCode
            Case Keys.Enter
                EndEdit(True)
                If EnterKeyMoveTo = MoveToEnum.NextRow Then MoveTo(row + 1, col, False)
            Case Keys.Escape
                EndEdit(False)
            Case Keys.Tab
                EndEdit(True)
                MoveToNextCell(e.Shift)
            Case Keys.Up
                MoveTo(row - 1, col, False)
            Case Keys.Down
                MoveTo(row + 1, col, False)
            Case Else
                Return
        End Select
        e.Handled = True
        e.SuppressKeyPress = True
    End Sub

    Private Sub mEditor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles mEditor.KeyPress
        MyBase.OnKeyPress(e)
    End Sub

    Private Sub mEditor_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles mEditor.LostFocus
        EndEdit(True)
    End Sub

    Private Sub MoveToNextCell(ByVal back As Boolean)
        Dim row As Integer = ClampRow(mActiveRow), col As Integer = ClampCol(mActiveCol) + If(back, -1, 1)
        If col >= mCols.Count Then
            col = mFixedCols : row += 1
        ElseIf col < mFixedCols Then
            col = mCols.Count - 1 : row -= 1
        End If
        MoveTo(row, col, False)
    End Sub

#End Region

#Region "Keyboard and mouse"

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Select Case keyData And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Enter
                Return True
            Case Keys.Tab
                Return EnableTabKey
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.Handled OrElse mRows.Count = 0 OrElse mCols.Count = 0 Then Return
        Dim extend As Boolean = e.Shift
        Dim row As Integer = If(extend, ClampRow(mSelRow), ClampRow(mActiveRow))
        Dim col As Integer = If(extend, ClampCol(mSelCol), ClampCol(mActiveCol))
        Select Case e.KeyCode
            Case Keys.Up : MoveTo(row - 1, col, extend)
            Case Keys.Down : MoveTo(row + 1, col, extend)
            Case Keys.Left : MoveTo(row, col - 1, extend)
            Case Keys.Right : MoveTo(row, col + 1, extend)
            Case Keys.Home : MoveTo(row, mFixedCols, extend)
            Case Keys.End : MoveTo(row, mCols.Count - 1, extend)
            Case Keys.PageUp : MoveTo(row - Math.Max(1, VisibleScrollRows() - 1), col, extend)
            Case Keys.PageDown : MoveTo(row + Math.Max(1, VisibleScrollRows() - 1), col, extend)
            Case Keys.Enter
                If EnterKeyMoveTo = MoveToEnum.NextRow Then MoveTo(ClampRow(mActiveRow) + 1, ClampCol(mActiveCol), False)
            Case Keys.Tab : MoveToNextCell(e.Shift)
            Case Keys.F2 : BeginEdit(CellDataAt(ClampRow(mActiveRow), ClampCol(mActiveCol)).Text)
            Case Keys.Delete : ClearSelection(True)
            Case Keys.C
                If Not e.Control Then Return
                Selection.CopyData()
            Case Keys.X
                If Not e.Control Then Return
                Selection.CopyData()
                ClearSelection(True)
            Case Keys.V
                If Not e.Control Then Return
                PasteText(Clipboard.GetText(), True)
            Case Else
                Return
        End Select
        e.Handled = True
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If e.Handled OrElse mEditing OrElse mRows.Count = 0 OrElse mCols.Count = 0 OrElse Char.IsControl(e.KeyChar) Then Return
        Dim row As Integer = ClampRow(mActiveRow), col As Integer = ClampCol(mActiveCol)
        If mCols(col).CellType = CellTypeEnum.CheckBox Then
            If e.KeyChar = " "c AndAlso Not IsFixed(row, col) AndAlso Not IsLocked(row, col) Then ToggleCheck(row, col)
        ElseIf CanEdit(row, col) Then
            BeginEdit(e.KeyChar.ToString())
        End If
        e.Handled = True
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        EndEdit(True)
        If Not Focused Then Focus()
        Dim resizeCol As Integer = ColumnBorderAt(e.X, e.Y)
        Dim hit As Point = HitTest(e.X, e.Y)
        If e.Button = MouseButtons.Left AndAlso resizeCol >= 0 Then
            mResizeCol = resizeCol
            mResizeStartX = e.X
            mResizeStartWidth = mCols(resizeCol).Width
        ElseIf hit.Y >= mFixedRows AndAlso hit.X >= mFixedCols Then
            If e.Button = MouseButtons.Left Then
                MoveTo(hit.Y, hit.X, (ModifierKeys And Keys.Shift) = Keys.Shift)
                mSelecting = True
                Dim rect As Rectangle = CellBounds(hit.Y, hit.X)
                Select Case mCols(hit.X).CellType
                    Case CellTypeEnum.CheckBox
                        If CheckBounds(rect).Contains(e.Location) AndAlso Not IsLocked(hit.Y, hit.X) Then ToggleCheck(hit.Y, hit.X)
                    Case CellTypeEnum.Button
                        mButtonRow = hit.Y : mButtonCol = hit.X
                    Case CellTypeEnum.ComboBox
                        If e.X >= rect.Right - cButtonWidth Then mButtonRow = hit.Y : mButtonCol = hit.X
                End Select
            ElseIf Not InSelection(hit.Y, hit.X) Then
                MoveTo(hit.Y, hit.X, False)
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        Dim hit As Point = HitTest(e.X, e.Y)
        _MouseRow = hit.Y
        _MouseCol = hit.X
        If mResizeCol >= 0 Then
            mCols(mResizeCol).Width = mResizeStartWidth + e.X - mResizeStartX
        ElseIf mSelecting AndAlso e.Button = MouseButtons.Left Then
            If hit.Y >= 0 AndAlso hit.X >= 0 AndAlso MultiSelect Then MoveTo(hit.Y, hit.X, True)
        Else
            Cursor = If(ColumnBorderAt(e.X, e.Y) >= 0, Cursors.VSplit, Cursors.Default)
        End If
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        mSelecting = False
        If mResizeCol >= 0 Then
            Dim col As Integer = mResizeCol
            mResizeCol = -1
            If mCols(col).Width <> mResizeStartWidth Then RaiseEvent ColWidthChange(Me, New ColWidthChangeEventArgs(col, col))
        ElseIf mButtonRow >= 0 Then
            Dim hit As Point = HitTest(e.X, e.Y)
            Dim row As Integer = mButtonRow, col As Integer = mButtonCol
            mButtonRow = -1 : mButtonCol = -1
            If hit.Y = row AndAlso hit.X = col Then RaiseEvent ButtonClick(Me, New ButtonClickEventArgs(row, col))
        End If
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
        MyBase.OnDoubleClick(e)
        Dim p As Point = HitTest(PointToClient(MousePosition).X, PointToClient(MousePosition).Y)
        If p.Y = ClampRow(mActiveRow) AndAlso p.X = ClampCol(mActiveCol) Then BeginEdit(CellDataAt(p.Y, p.X).Text)
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        If mVBar.Visible Then mVBar.Value = Math.Max(0, Math.Min(mVBar.Maximum - mVBar.LargeChange + 1, mVBar.Value - Math.Sign(e.Delta) * 3))
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        Redraw()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        Redraw()
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        mBoldFont?.Dispose()
        mBoldFont = Nothing
        MyBase.OnFontChanged(e)
        UpdateLayout()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        UpdateLayout()
    End Sub

    Private Sub mVBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mVBar.ValueChanged
        If mTopRow = mVBar.Value Then Return
        EndEdit(True)
        mTopRow = mVBar.Value
        Invalidate()
    End Sub

    Private Sub mHBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mHBar.ValueChanged
        If mLeftCol = mHBar.Value Then Return
        EndEdit(True)
        mLeftCol = mHBar.Value
        Invalidate()
    End Sub

#End Region

#Region "Geometry"

    Friend ReadOnly Property DefaultRowHeight As Integer
        Get
            Return Font.Height + 6
        End Get
    End Property

    Private Function ColWidth(ByVal col As Integer) As Integer
        Return If(mCols(col).Visible, mCols(col).Width, 0)
    End Function

    Private ReadOnly Property DataWidth As Integer
        Get
            Return ClientSize.Width - If(mVBar.Visible, mVBar.Width, 0)
        End Get
    End Property

    Private ReadOnly Property DataHeight As Integer
        Get
            Return ClientSize.Height - If(mHBar.Visible, mHBar.Height, 0)
        End Get
    End Property

    ''' <summary>The columns drawn: the fixed ones, then the scrolled ones that fit.</summary>
    Private Function ColSpans() As List(Of Span)
        Dim spans As New List(Of Span)
        Dim x As Integer = 0, width As Integer = DataWidth
        For c As Integer = 0 To mCols.Count - 1
            If c >= mFixedCols AndAlso c < mFixedCols + mLeftCol Then Continue For
            If x >= width Then Exit For
            spans.Add(New Span(c, x, ColWidth(c)))
            x += ColWidth(c)
        Next
        If ExtendLastCol AndAlso spans.Count > 0 AndAlso spans(spans.Count - 1).Index = mCols.Count - 1 AndAlso x < width Then
            Dim last As Span = spans(spans.Count - 1)
            spans(spans.Count - 1) = New Span(last.Index, last.Start, last.Size + width - x)
        End If
        Return spans
    End Function

    ''' <summary>The rows drawn: the fixed ones, then the scrolled ones that fit.</summary>
    Private Function RowSpans() As List(Of Span)
        Dim spans As New List(Of Span)
        Dim y As Integer = 0, height As Integer = DataHeight
        For r As Integer = 0 To mRows.Count - 1
            If r >= mFixedRows AndAlso r < mFixedRows + mTopRow Then Continue For
            If y >= height Then Exit For
            spans.Add(New Span(r, y, mRows(r).Height))
            y += mRows(r).Height
        Next
        Return spans
    End Function

    Private Function CellBounds(ByVal row As Integer, ByVal col As Integer) As Rectangle
        For Each rs As Span In RowSpans()
            If rs.Index <> row Then Continue For
            For Each cs As Span In ColSpans()
                If cs.Index = col Then Return New Rectangle(cs.Start, rs.Start, cs.Size, rs.Size)
            Next
        Next
        Return Rectangle.Empty
    End Function

    Private Shared Function CheckBounds(ByVal cellRect As Rectangle) As Rectangle
        Return New Rectangle(cellRect.X + (cellRect.Width - cCheckSize) \ 2, cellRect.Y + (cellRect.Height - cCheckSize) \ 2, cCheckSize, cCheckSize)
    End Function

    ''' <summary>The cell at a point, as (column, row), or (-1, -1).</summary>
    Private Function HitTest(ByVal x As Integer, ByVal y As Integer) As Point
        If x < DataWidth AndAlso y < DataHeight Then
            For Each rs As Span In RowSpans()
                If y < rs.Start OrElse y >= rs.Start + rs.Size Then Continue For
                For Each cs As Span In ColSpans()
                    If x >= cs.Start AndAlso x < cs.Start + cs.Size Then Return New Point(cs.Index, rs.Index)
                Next
            Next
        End If
        Return New Point(-1, -1)
    End Function

    ''' <summary>The column whose right border in the header rows is at the point, or -1.</summary>
    Private Function ColumnBorderAt(ByVal x As Integer, ByVal y As Integer) As Integer
        If AllowUserResizing = ResizeEnum.None Then Return -1
        Dim headerHeight As Integer = 0
        For r As Integer = 0 To Math.Min(mFixedRows, mRows.Count) - 1
            headerHeight += mRows(r).Height
        Next
        If y >= headerHeight Then Return -1
        For Each cs As Span In ColSpans()
            If cs.Size > 0 AndAlso Math.Abs(x - (cs.Start + cs.Size)) <= 2 Then Return cs.Index
        Next
        Return -1
    End Function

    Private Function VisibleScrollRows() As Integer
        Dim n As Integer = 0
        For Each rs As Span In RowSpans()
            If rs.Index >= mFixedRows AndAlso rs.Start + rs.Size <= DataHeight Then n += 1
        Next
        Return n
    End Function

    ''' <summary>Scrolls so that (row, col) is in full view.</summary>
    Private Sub EnsureVisible(ByVal row As Integer, ByVal col As Integer)
        If row >= mFixedRows AndAlso row < mRows.Count Then
            If row < mFixedRows + mTopRow Then mTopRow = row - mFixedRows
            While mTopRow < row - mFixedRows AndAlso RowBottom(row) > DataHeight
                mTopRow += 1
            End While
        End If
        If col >= mFixedCols AndAlso col < mCols.Count Then
            If col < mFixedCols + mLeftCol Then mLeftCol = col - mFixedCols
            While mLeftCol < col - mFixedCols AndAlso ColRight(col) > DataWidth
                mLeftCol += 1
            End While
        End If
        UpdateScrollBars()
    End Sub

    Private Function RowBottom(ByVal row As Integer) As Integer
        Dim y As Integer = 0
        For r As Integer = 0 To row
            If r < mFixedRows OrElse r >= mFixedRows + mTopRow Then y += mRows(r).Height
        Next
        Return y
    End Function

    Private Function ColRight(ByVal col As Integer) As Integer
        Dim x As Integer = 0
        For c As Integer = 0 To col
            If c < mFixedCols OrElse c >= mFixedCols + mLeftCol Then x += ColWidth(c)
        Next
        Return x
    End Function

    Friend Sub UpdateLayout()
        UpdateScrollBars()
        If mEditing Then EndEdit(True)
        Redraw()
    End Sub

    ''' <summary>Shows the scroll bars the rows and columns need and sets their ranges.</summary>
    Private Sub UpdateScrollBars()
        Dim fixedHeight As Integer = 0, totalHeight As Integer = 0
        For r As Integer = 0 To mRows.Count - 1
            totalHeight += mRows(r).Height
            If r < mFixedRows Then fixedHeight += mRows(r).Height
        Next
        Dim fixedWidth As Integer = 0, totalWidth As Integer = 0
        For c As Integer = 0 To mCols.Count - 1
            totalWidth += ColWidth(c)
            If c < mFixedCols Then fixedWidth += ColWidth(c)
        Next
        Dim needV As Boolean = False, needH As Boolean = False
        For pass As Integer = 1 To 2
            needV = totalHeight > ClientSize.Height - If(needH, mHBar.Height, 0)
            needH = ScrollBars = ScrollBarsEnum.Both AndAlso totalWidth > ClientSize.Width - If(needV, mVBar.Width, 0)
        Next
        Dim availHeight As Integer = ClientSize.Height - If(needH, mHBar.Height, 0) - fixedHeight
        Dim availWidth As Integer = ClientSize.Width - If(needV, mVBar.Width, 0) - fixedWidth

        ' The rows (columns) that fit at the end set how far the bar can scroll.
        Dim fitRows As Integer = 0, sum As Integer = 0
        For r As Integer = mRows.Count - 1 To mFixedRows Step -1
            sum += mRows(r).Height
            If sum > availHeight Then Exit For
            fitRows += 1
        Next
        Dim maxTop As Integer = If(needV, Math.Max(0, mRows.Count - mFixedRows - Math.Max(1, fitRows)), 0)
        mTopRow = Math.Max(0, Math.Min(mTopRow, maxTop))
        SetBar(mVBar, needV, mTopRow, maxTop, Math.Max(1, fitRows))

        Dim fitCols As Integer = 0
        sum = 0
        For c As Integer = mCols.Count - 1 To mFixedCols Step -1
            sum += ColWidth(c)
            If sum > availWidth Then Exit For
            fitCols += 1
        Next
        Dim maxLeft As Integer = If(needH, Math.Max(0, mCols.Count - mFixedCols - Math.Max(1, fitCols)), 0)
        mLeftCol = Math.Max(0, Math.Min(mLeftCol, maxLeft))
        SetBar(mHBar, needH, mLeftCol, maxLeft, Math.Max(1, fitCols))

        mVBar.Bounds = New Rectangle(ClientSize.Width - mVBar.Width, 0, mVBar.Width, ClientSize.Height - If(needH, mHBar.Height, 0))
        mHBar.Bounds = New Rectangle(0, ClientSize.Height - mHBar.Height, ClientSize.Width - If(needV, mVBar.Width, 0), mHBar.Height)
    End Sub

    Private Shared Sub SetBar(ByVal bar As ScrollBar, ByVal shown As Boolean, ByVal value As Integer, ByVal maxValue As Integer, ByVal page As Integer)
        bar.Minimum = 0
        bar.Maximum = maxValue + page - 1
        bar.LargeChange = page
        bar.SmallChange = 1
        bar.Value = value
        bar.Visible = shown
    End Sub

#End Region

#Region "Drawing"

    Friend Sub Redraw()
        If mAutoRedraw Then Invalidate()
    End Sub

    Friend Sub RedrawCell(ByVal row As Integer, ByVal col As Integer)
        If Not mAutoRedraw Then Return
        Dim rect As Rectangle = CellBounds(row, col)
        If Not rect.IsEmpty Then Invalidate(rect)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.Clear(BackColor)
        If mBoldFont Is Nothing Then mBoldFont = New Font(Font, FontStyle.Bold)
        Dim cols As List(Of Span) = ColSpans()
        For Each rs As Span In RowSpans()
            For Each cs As Span In cols
                If cs.Size > 0 AndAlso rs.Size > 0 Then PaintCell(g, rs.Index, cs.Index, New Rectangle(cs.Start, rs.Start, cs.Size, rs.Size))
            Next
        Next
        If mVBar.Visible AndAlso mHBar.Visible Then
            Using brush As New SolidBrush(SystemColors.Control)
                g.FillRectangle(brush, mVBar.Left, mHBar.Top, mVBar.Width, mHBar.Height)
            End Using
        End If
        ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
    End Sub

    Private Sub PaintCell(ByVal g As Graphics, ByVal row As Integer, ByVal col As Integer, ByVal rect As Rectangle)
        Dim data As CellData = CellDataAt(row, col)
        Dim fixedCell As Boolean = IsFixed(row, col)
        Dim activeRow As Integer = ClampRow(mActiveRow)
        Dim back As Color = If(fixedCell, SystemColors.Control, If(data.BackColor.IsEmpty, BackColor, data.BackColor))
        Dim fore As Color = If(data.ForeColor.IsEmpty, ForeColor, data.ForeColor)
        If Not fixedCell AndAlso InSelection(row, col) Then
            back = SystemColors.Highlight
            fore = SystemColors.HighlightText
        End If
        Using brush As New SolidBrush(back)
            g.FillRectangle(brush, rect)
        End Using
        Using pen As New Pen(If(fixedCell, SystemColors.ControlDark, GridColor))
            g.DrawLine(pen, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
            g.DrawLine(pen, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
        End Using

        Dim text As String = data.Text
        If DisplayRowNumber AndAlso col = 0 AndAlso row >= mFixedRows AndAlso text.Length = 0 Then
            text = (StartRowNumber + row - mFixedRows).ToString()
        End If
        Dim textRect As Rectangle = rect
        Dim kind As CellTypeEnum = If(fixedCell, CellTypeEnum.TextBox, mCols(col).CellType)
        Select Case kind
            Case CellTypeEnum.CheckBox
                Dim box As Rectangle = CheckBounds(rect)
                Dim image As Image = If(IsChecked(data.Text), CheckedImage, UncheckedImage)
                If image IsNot Nothing Then
                    g.DrawImage(image, box)
                Else
                    ControlPaint.DrawCheckBox(g, box, If(IsChecked(data.Text), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                End If
                text = ""
            Case CellTypeEnum.Button
                ControlPaint.DrawButton(g, Rectangle.Inflate(rect, -1, -1), ButtonState.Normal)
                fore = SystemColors.ControlText
            Case CellTypeEnum.ComboBox
                textRect.Width -= cButtonWidth
                ControlPaint.DrawComboButton(g, New Rectangle(rect.Right - cButtonWidth - 1, rect.Top + 1, cButtonWidth, rect.Height - 3), ButtonState.Normal)
        End Select
        If text.Length > 0 Then
            Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter
            If kind = CellTypeEnum.Button Then
                flags = flags Or TextFormatFlags.HorizontalCenter
            Else
                Dim alignment As AlignmentEnum = If(data.Alignment, mCols(col).Alignment)
                If alignment = AlignmentEnum.CenterCenter Then flags = flags Or TextFormatFlags.HorizontalCenter
                If alignment = AlignmentEnum.RightCenter Then flags = flags Or TextFormatFlags.Right
            End If
            flags = flags Or If(data.WrapText, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
            TextRenderer.DrawText(g, text, If(fixedCell AndAlso BoldFixedCell, mBoldFont, Font), textRect, fore, flags)
        End If

        If DisplayRowArrow AndAlso col = 0 AndAlso col < mFixedCols AndAlso row = activeRow AndAlso row >= mFixedRows AndAlso rect.Width >= 8 Then
            Dim cx As Integer = rect.X + rect.Width \ 2, cy As Integer = rect.Y + rect.Height \ 2
            g.FillPolygon(SystemBrushes.ControlText, {New Point(cx - 2, cy - 4), New Point(cx + 2, cy), New Point(cx - 2, cy + 4)})
        End If
        If DisplayFocusRect AndAlso Focused AndAlso row = activeRow AndAlso col = ClampCol(mActiveCol) AndAlso Not fixedCell Then
            ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(rect, -2, -2))
        End If
    End Sub

#End Region

End Class
