' Code-behind for the HDF5 processing form, covering input checks, the Apply run and the dataset
' grid. Apply calls ProcessData, which checks the grid and output name, creates the flow-regime
' import and gathers per-row datasets and output table names. It then writes a configuration and
' hands everything to a progress form. In fgTimeSeriesTables, column 0's Tag holds a GUID string
' that keys the form-level objSelectDS dictionary, column 1 holds the chosen dataset path and
' column 3 the output table name. Key, menu and delete handlers keep that GUID-to-dataset mapping
' in step with row edits, and most change events re-enable the buttons.
Imports System.ComponentModel
Imports System.IO
Imports EFMEngine

Partial Public Class frmHDF5ProcessData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row count the grid is reset to and padded back up to after deletes; it includes header row
    ''' 0, so 49 rows are editable.
    ''' </summary>
    Private Const cGridDefaultRows As Integer = 50

    ''Use to validate input so only XML qualified characters are used
    Private Sub TextBoxText_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOutputFileName.Validating, txtOutputFolder.Validating
        Dim aTextBox As TextBox
        Dim lstIllegal As New Generic.List(Of String)

        aTextBox = CType(sender, TextBox)
        ' Cancelling the Validating event keeps focus in the box, and the buttons stay disabled
        ' until the text passes.
        If HasIllegalXMLCharacters(aTextBox.Text, lstIllegal) Then
            MessageIllegalChar(lstIllegal)
            aTextBox.Focus()
            e.Cancel = True
            ButtonsEnabled(False)
        Else
            ButtonsEnabled(True)
        End If
    End Sub

    ''' <summary>
    ''' Builds the error text for illegal characters. Index 0 is read unconditionally, so the list
    ''' must hold at least one entry.
    ''' </summary>
    Private Function MessageIllegalCharOnly(lstillegal As List(Of String)) As String
        ' The first item gets a five-space indent, and each later item is added on a new line with
        ' the same indent. For example, a list of two items A and B gives "     A", a line break,
        ' then "     B".
        Dim strMessage As String = Space(5) & lstillegal(0)
        Dim lngIndex As Integer
        Dim strHdr As String

        For lngIndex = 1 To lstillegal.Count - 1
            strMessage = String.Format("{0}{1}{3}{2}", strMessage, vbNewLine, lstillegal(lngIndex), Space(5))
        Next
        ' The header wraps the literal set of disallowed characters between two resource strings.
        strHdr = String.Format("{0} {1} {2}. ", EFM_RM.GetString("00759"), "(`'/\@:%?,"")", EFM_RM.GetString("00760"))
        ' A singular or plural label is chosen by count: 00761 is used for more than one character
        ' and 00762 for exactly one.
        If lstillegal.Count > 1 Then
            strHdr = String.Format(" {0} {1}:{3}{2}{3}", strHdr, EFM_RM.GetString("00761"), strMessage, vbNewLine)
        Else
            strHdr = String.Format(" {0} {1}:{3}{2}{3}", strHdr, EFM_RM.GetString("00762"), strMessage, vbNewLine)
        End If

        Return strHdr
    End Function

    Private Sub MessageIllegalChar(lstillegal As List(Of String))
        MessageBox.Show(MessageIllegalCharOnly(lstillegal), EFM_RM.GetString("00763"), MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    ''' <summary>
    ''' The cancel flag passed in is not read afterwards; any exception from ProcessData surfaces
    ''' here as a message box.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Try

            Dim booCancel As Boolean = False

            ProcessData(booCancel)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Runs one processing pass and sets Cancel when the user backs out or an error occurs. Errors
    ''' are rethrown for the caller to report, and the Finally block always re-enables the form and
    ''' restores the cursor.
    ''' </summary>
    Private Sub ProcessData(ByRef Cancel As Boolean)
        Dim frmPreProcessCurrent As frmCancellerPreProcess = Nothing
        Dim objH5ProductImport As HDF5Import
        Dim strTmp, strOutputFileName, strErrMessage As String
        ' This local shadows the form-level objSelectDS. It receives only the rows being
        ' processed, so clearing it in Finally leaves the form's own dictionary intact.
        Dim objSelectDS As Dictionary(Of Guid, HDF5Dataset)
        Dim dicDSOutputName As Dictionary(Of Guid, String)

        strTmp = ""
        strOutputFileName = ""
        strErrMessage = ""
        Try

            objSelectDS = New Dictionary(Of Guid, HDF5Dataset)
            dicDSOutputName = New Dictionary(Of Guid, String)

            Me.Cursor = Cursors.WaitCursor


            ' The grid is checked before any file work; a failure becomes an exception that
            ' cmdApply_Click displays.
            If Not ValiddataGrid() Then
                strErrMessage = String.Format("{0}.", EFM_RM.GetString("00764"))
                Throw New Exception(strErrMessage)
            End If


            strOutputFileName = txtOutputFileName.Text
            ' The extension test is case-insensitive. "run1" becomes "run1.hdf" and "run1.HDF" is
            ' kept, but "run1.h5" becomes "run1.h5.hdf".
            If Not Path.GetExtension(strOutputFileName).ToLower = ".hdf" Then
                strOutputFileName = String.Format("{0}.hdf", txtOutputFileName.Text)
            End If

            ' The full folder path lives in the Tag, while the text box shows only the folder's
            ' name (see cmdOutPutFolder_Click).
            strTmp = Path.Combine(CType(txtOutputFolder.Tag, String), strOutputFileName)
            ' Declining the overwrite returns focus to the file name and stops the run before
            ' anything is created.
            If File.Exists(strTmp) Then
                Dim strCaption As String = String.Format("{0}", EFM_RM.GetString("00765"))
                strErrMessage = String.Format("{0}?", EFM_RM.GetString("00766"))
                If MessageBox.Show(strErrMessage, strCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                    txtOutputFileName.Focus()
                    Cancel = True
                    Exit Sub
                End If
            End If

            ' Buttons are disabled from here so a second Apply cannot start while the run is being
            ' set up.
            ButtonsEnabled(False)

            'Create HDF Flow Regime File
            objH5ProductImport = CreateHDFFlowRegime(Cancel)
            ' CreateHDFFlowRegime can set Cancel by reference, and when it does nothing further is
            ' written.
            If Cancel Then
                ButtonsEnabled(True)
                Exit Sub
            End If
            ' The output table names are checked first, so a duplicate or blank name stops the run
            ' before any configuration file is written.
            Call GetDataSetsAndOuputTableNames(dicDSOutputName, objSelectDS)
            ' The base name without extension is used for the configuration, with the current time
            ' passed as its timestamp.
            WriteConfiguration(CType(txtOutputFolder.Tag, String), Path.GetFileNameWithoutExtension(strOutputFileName), Now)

            ' The main form is disabled while the progress form runs and is re-enabled in Finally.
            Me.Enabled = False
            frmPreProcessCurrent = New frmCancellerPreProcess(CType(txtOutputFolder.Tag, String),
                                             strOutputFileName,
                                             objH5ProductImport,
                                             dicDSOutputName,
                                            objSelectDS)

            frmPreProcessCurrent.Show(Me)
            ' The progress form is shown modeless and Init_Now is then called; once that returns,
            ' its DialogResult decides whether the buttons come back.
            frmPreProcessCurrent.Init_Now()

            If (frmPreProcessCurrent.DialogResult = DialogResult.Cancel) Then
                Cancel = True
                ButtonsEnabled(True)
            Else
                ButtonsEnabled(False)
            End If

        Catch ex As Exception
            Cancel = True
            Throw ex
        Finally
            ' The clean-up runs on success, cancel and error alike; the progress form is disposed
            ' only if it was created.
            objSelectDS.Clear()
            objSelectDS = Nothing
            dicDSOutputName = Nothing
            If Not IsNothing(frmPreProcessCurrent) Then
                frmPreProcessCurrent.Dispose()
                frmPreProcessCurrent = Nothing

            End If

            Me.Enabled = True
            Me.BringToFront()
            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Try

    End Sub

#Region "Changes"

    ''' <summary>
    ''' Every input that affects the output re-enables the buttons so the user can apply again after
    ''' a change.
    ''' </summary>
    Private Sub txtBoxInteger_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimeFrom.TextChanged, txtTimeTo.TextChanged, txtDateTimeEndOnColRow.TextChanged, txtDateTimeStartOnColRow.TextChanged
        ButtonsEnabled(True)
    End Sub

    Private Sub cboUseDaily_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUseDaily.SelectedIndexChanged
        ButtonsEnabled(True)
    End Sub

    Private Sub cboInterval_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboInterval.SelectedIndexChanged
        ButtonsEnabled(True)
    End Sub

    Private Sub dtFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtFrom.ValueChanged, dtTo.ValueChanged
        ButtonsEnabled(True)
    End Sub

    Private Sub txtNumberTimeStepToSkip_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumberTimeStepToSkip.TextChanged
        ButtonsEnabled(True)
    End Sub

    Private Sub cboFirstLast_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFirstLast.SelectedIndexChanged
        ButtonsEnabled(True)
    End Sub

#End Region


    ''' <summary>
    ''' Opens the dataset picker for a grid row, then stores the chosen dataset under the row's GUID
    ''' and shows its path.
    ''' </summary>
    Private Sub fgTimeSeriesTables_ButtonClick(ByVal Sender As Object, ByVal e As FlexCell.Grid.ButtonClickEventArgs) Handles fgTimeSeriesTables.ButtonClick
        Dim frmHDF5PickSeries As frmHDF5DatasetPicker
        Dim GUIDID As Guid
        Dim ds As HDF5Dataset = Nothing

        ' A row that already has a GUID tag passes its stored dataset to the picker; a new row
        ' passes Nothing.
        If fgTimeSeriesTables.Cell(e.Row, 0).Tag <> "" Then
            If Guid.TryParse(fgTimeSeriesTables.Cell(e.Row, 0).Tag, GUIDID) Then
                ds = objSelectDS(GUIDID)
            End If
        End If
        frmHDF5PickSeries = New frmHDF5DatasetPicker(Me.txtFlowRegimeInputFileName.Tag, ds, False)

        With frmHDF5PickSeries
            If Not IsNothing(mxmlDOMHDF) Then
                ' The picker works on a deep copy of the shared XML document, so cancelling the
                ' picker leaves the form's copy unchanged.
                .xmlDoc = mxmlDOMHDF.CloneNode(True)
            End If

            .ShowDialog(Me)

            If .DialogResult = Windows.Forms.DialogResult.OK Then
                ' A GUID is assigned only on a row's first successful pick, so later picks replace
                ' the entry under the same key.
                If fgTimeSeriesTables.Cell(e.Row, 0).Tag = "" Then
                    fgTimeSeriesTables.Cell(e.Row, 0).Tag = Guid.NewGuid.ToString
                End If
                ' Separate clones are stored, so the dictionary entry shares no object with the
                ' picker or with the local ds.
                ds = .SelectedHDFDataSet.Clone()
                If objSelectDS.ContainsKey(Guid.Parse(fgTimeSeriesTables.Cell(e.Row, 0).Tag)) Then
                    objSelectDS(Guid.Parse(fgTimeSeriesTables.Cell(e.Row, 0).Tag)) = ds.Clone()
                Else
                    objSelectDS.Add(Guid.Parse(fgTimeSeriesTables.Cell(e.Row, 0).Tag), ds.Clone())
                End If

                fgTimeSeriesTables.Cell(e.Row, 1).Tag = ds.Path
                ' The Tag keeps the full path and the cell shows only its last segment, so
                ' "/Group/Sub/Flow" displays as "Flow".
                fgTimeSeriesTables.Cell(e.Row, 1).Text = ds.Path.Split("/"c).ToList.Last
                mxmlDOMHDF = .xmlDoc.CloneNode(True)
                ' After a pick, focus moves to the output name column so the user can type the
                ' table name next.
                fgTimeSeriesTables.Cell(e.Row, 3).SetFocus()
                UpdateLableCount(e.Row)
                ButtonsEnabled(True)
            End If
            'Table Picker wants to just select tables and not create them in the Flow Regime.
        End With
        frmHDF5PickSeries.Dispose()
        frmHDF5PickSeries = Nothing
    End Sub

    ''' <summary>
    ''' Refreshes each data row; rows with no GUID have their path, count and output name cells
    ''' cleared and their colours reset.
    ''' </summary>
    Private Sub RefreshRecordCount()

        fgTimeSeriesTables.AutoRedraw = False

        ' Row 0 is the header and is skipped. AutoRedraw is off during the loop so the grid
        ' repaints once at the end.
        For lngRow As Integer = 1 To fgTimeSeriesTables.Rows - 1

            If Not fgTimeSeriesTables.Cell(lngRow, 0).Tag = ("") Then
                UpdateLableCount(lngRow)
            Else
                fgTimeSeriesTables.Cell(lngRow, 2).Text = ""
                fgTimeSeriesTables.Cell(lngRow, 3).Text = ""
                fgTimeSeriesTables.Cell(lngRow, 3).Tag = ""
                fgTimeSeriesTables.Cell(lngRow, 3).BackColor = Color.White
                fgTimeSeriesTables.Cell(lngRow, 3).ForeColor = SystemColors.ControlText
                fgTimeSeriesTables.Cell(lngRow, 1).Text = ""
                fgTimeSeriesTables.Cell(lngRow, 1).Tag = ""
            End If
        Next
        fgTimeSeriesTables.AutoRedraw = True
        fgTimeSeriesTables.Refresh()
    End Sub

    Private Sub ResetControls()
        With fgTimeSeriesTables
            .AutoRedraw = False
            ' Shrinking to just the header row drops all data rows; growing back then yields
            ' cGridDefaultRows empty rows.
            .Rows = 1
            .Rows = cGridDefaultRows
            .Range(1, 1, .Rows - 1, 2).ForeColor = Color.FromArgb(8421504)
            .Range(1, 1, .Rows - 1, 1).ForeColor = Color.FromArgb(8421504)

            .AutoRedraw = True
            .Refresh()
        End With

        ' All row GUIDs are gone at this point, so the dataset dictionary is emptied to match.
        objSelectDS.Clear()
        txtDateTimeTableName.Text = ""
        txtDateTimeTableName.Tag = Nothing

    End Sub

    ''' <summary>
    ''' Entering a row clears any error highlight left on its output name cell.
    ''' </summary>
    Private Sub fgTimeSeriesTables_EnterRow(ByVal Sender As Object, ByVal e As FlexCell.Grid.EnterRowEventArgs) Handles fgTimeSeriesTables.EnterRow
        fgTimeSeriesTables.Cell(e.Row, 3).ForeColor = SystemColors.ControlText
        fgTimeSeriesTables.Cell(e.Row, 3).BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Filters grid keys: deletes are limited to whole-row selections, Ctrl+A and Ctrl+C skip the
    ''' first two columns, and Ctrl+V is swallowed.
    ''' </summary>
    Private Sub fgTimeSeriesTables_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgTimeSeriesTables.KeyDown

        If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
            ' A lone dataset-path cell cannot be erased by key; its contents come only from the
            ' picker.
            If fgTimeSeriesTables.ActiveCell.Col = 1 AndAlso fgTimeSeriesTables.Selection.FirstRow = fgTimeSeriesTables.Selection.LastRow AndAlso _
         fgTimeSeriesTables.Selection.FirstCol = fgTimeSeriesTables.Selection.LastCol Then
                e.Handled = True 'Don't let user type in this cell
            Else
                ' A selection that starts at column 4 deletes normally. A selection spanning
                ' columns 1 to 3 below the header removes whole rows and their dictionary entries.
                If fgTimeSeriesTables.Selection.FirstCol = 4 Then
                    e.Handled = False
                ElseIf fgTimeSeriesTables.Selection.FirstCol = 1 AndAlso fgTimeSeriesTables.Selection.LastCol = 3 AndAlso _
                    fgTimeSeriesTables.Selection.FirstRow > 0 Then
                    e.Handled = True
                    HandleDeleteFromGrid()
                Else
                    e.Handled = False
                End If
            End If

        End If
        If e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then

            'select all
            e.Handled = True
            ' Select-all covers data rows and starts at column 2, leaving out the GUID and path
            ' columns.
            fgTimeSeriesTables.Range(1, CType(2, Integer), fgTimeSeriesTables.Rows - 1, fgTimeSeriesTables.Cols - 1).SelectCells()
        End If
        If e.KeyCode = Keys.C AndAlso e.Modifiers = Keys.Control Then
            'copy
            e.Handled = True
            ' A copy that starts at column 0 or 1 is first widened or narrowed to start at column
            ' 2, keeping the same rows and last column.
            If fgTimeSeriesTables.Selection.FirstCol > 1 Then
                fgTimeSeriesTables.Selection.CopyData()
            Else
                fgTimeSeriesTables.Range(fgTimeSeriesTables.Selection.FirstRow, CType(2, Integer), fgTimeSeriesTables.Selection.LastRow, fgTimeSeriesTables.Selection.LastCol).SelectCells()
                fgTimeSeriesTables.Selection.CopyData()
            End If
        End If


        ' Paste is consumed with no action, so the clipboard cannot be pasted into the grid.
        If e.KeyCode = Keys.V AndAlso e.Modifiers = Keys.Control Then
            'paste
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected rows and keeps the grid at least cGridDefaultRows long; nothing happens
    ''' when the active cell is in the header.
    ''' </summary>
    Private Sub HandleDeleteFromGrid()

        Dim lngMinRows As Long


        If fgTimeSeriesTables.ActiveCell.Row > 0 Then
            lngMinRows = cGridDefaultRows
            DeleteSelectionAp(fgTimeSeriesTables, lngMinRows)
        End If
    End Sub

    Private Sub HandInsertRowToGrid()

        If fgTimeSeriesTables.ActiveCell.Row > 0 Then
            ' One blank row is inserted at the active row, pushing existing rows down; the header
            ' row cannot be the target.
            fgTimeSeriesTables.InsertRow(fgTimeSeriesTables.ActiveCell.Row, 1)
        End If
    End Sub

    ''' <summary>
    ''' The loop count comes from the captured selection bounds. Each pass removes the row at the
    ''' selection's first row, and the rows below move up into it.
    ''' </summary>
    Private Sub DeleteSelectionAp(ByVal fg As FlexCell.Grid, ByRef MinRows As Long)
        Dim Sel As FlexCell.Selection = fg.Selection
        Dim lngFirstRow As Long = Sel.FirstRow
        Dim lngLastRow As Long = Sel.LastRow

        For lngIndex As Long = lngFirstRow To lngLastRow
            ' The dictionary entry is removed before the row, because the GUID is read from that
            ' row's column 0 Tag. Selecting rows 3 to 5, for example, runs both calls on row 3
            ' three times.
            RemoveFromHDFDict(Sel.FirstRow)
            fg.RemoveItem(Sel.FirstRow)
        Next
        ' The grid is padded back to the minimum row count so the user always has empty rows to
        ' fill.
        If fg.Rows < MinRows Then
            fg.Rows = MinRows
        End If
        Sel = Nothing

    End Sub

    ''' <summary>
    ''' Only rows with a GUID tag whose key is present are removed; blank or unknown rows are
    ''' ignored.
    ''' </summary>
    Private Sub RemoveFromHDFDict(ByVal lngrow As Long)
        With fgTimeSeriesTables
            If .Cell(lngrow, 0).Tag <> "" Then
                If objSelectDS.ContainsKey(Guid.Parse(.Cell(lngrow, 0).Tag)) Then
                    objSelectDS.Remove(Guid.Parse(.Cell(lngrow, 0).Tag))
                End If
            End If
        End With
    End Sub

    Private Sub fgTimeSeriesTables_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fgTimeSeriesTables.KeyPress
        'column 1 = table name no \ or /. comma, spaces ok

        With fgTimeSeriesTables
            ' The key code goes through CheckKeyascii; a result of 0 is treated below as a
            ' rejected key, and the mapped value is written back to KeyChar at the end.
            Dim intKeyAscii As Integer = Asc(CStr(e.KeyChar))
            intKeyAscii = CheckKeyascii(intKeyAscii)

            ' Typing in the output name column clears any red text or coloured background left by
            ' validation.
            If .ActiveCell.Col = 3 Then
                If .Cell(.ActiveCell.Row, .ActiveCell.Col).ForeColor.Equals(Color.Red) Then
                    .Cell(.ActiveCell.Row, .ActiveCell.Col).ForeColor = SystemColors.ControlText
                End If
                If Not .Cell(.ActiveCell.Row, .ActiveCell.Col).BackColor.Equals(Color.White) Then
                    .Cell(.ActiveCell.Row, .ActiveCell.Col).BackColor = Color.White
                End If
            End If
            'allow backspace and period in grid cell

            ' test if row has an HDF path
            If .ActiveCell.Col = 3 AndAlso .Cell(.ActiveCell.Row, 1).Text.Trim.Length = 0 Then
                ' An output name cannot be typed until the row has a dataset chosen in column 1.
                e.Handled = True
            ' With a column 1 to 3 selection, a period falls through this empty branch and the key
            ' is left unhandled.
            ElseIf .Selection.FirstCol = 1 AndAlso .Selection.LastCol = 3 AndAlso e.KeyChar = "."c Then
            ElseIf (CStr(e.KeyChar) = vbBack OrElse e.KeyChar = "."c) AndAlso .ActiveCell.Col = 1 Then
                ' Backspace and period are blocked in the dataset-path column, and both are
                ' allowed in the output name column.
                e.Handled = True
            ElseIf (CStr(e.KeyChar) = vbBack OrElse e.KeyChar = "."c) AndAlso .ActiveCell.Col = 3 Then
                e.Handled = False
            ElseIf intKeyAscii = 0 OrElse Path.GetInvalidFileNameChars.Contains(e.KeyChar) Then
                e.Handled = True
            ' The output name column blocks both slash characters and accepts other keys.
            ElseIf .ActiveCell.Col = 3 AndAlso Not (.ActiveCell.Col = 3 AndAlso .Cell(.ActiveCell.Row, 1).Text.Trim.Length = 0) Then
                If (CStr(e.KeyChar) = "/" OrElse CStr(e.KeyChar) = "\") Then
                    e.Handled = True
                End If
            Else
                ' Any other column takes no typed input; a cell that already has text only has its
                ' background reset to white.
                If .ActiveCell.Text.Length > 0 Then
                    .ActiveCell.BackColor = Color.White
                End If
                e.Handled = True
            End If

            e.KeyChar = Convert.ToChar(intKeyAscii)

        End With
    End Sub

    ''' <summary>
    ''' Lets the user pick the output folder; it opens at the current folder if one is set,
    ''' otherwise at mInitDir.
    ''' </summary>
    Private Sub cmdOutPutFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOutputFolder.Click
        Dim objFileExplorer As Windows.Forms.FolderBrowserDialog
        Dim strNewFolder As String

        objFileExplorer = New Windows.Forms.FolderBrowserDialog

        With objFileExplorer
            .Description = String.Format("{0}", EFM_RM.GetString("00767"))
            If IsNothing(txtOutputFolder.Tag) OrElse txtOutputFolder.Tag.ToString.Length = 0 Then
                .SelectedPath = mInitDir
            Else
                .SelectedPath = txtOutputFolder.Tag.ToString
            End If

            If .ShowDialog = Windows.Forms.DialogResult.OK Then

                strNewFolder = .SelectedPath()
                ' The box shows only the last folder name (for example "Out" for D:\Runs\Out); the
                ' Tag and tooltip carry the full path that ProcessData uses.
                txtOutputFolder.Text = (New DirectoryInfo(strNewFolder)).Name()
                txtOutputFolder.Tag = strNewFolder
                ToolTip1.SetToolTip(txtOutputFolder, CStr(txtOutputFolder.Tag))
                ButtonsEnabled(True)
            End If
        End With
        objFileExplorer.Dispose()

    End Sub

    Private Sub fgTimeSeriesTables_MouseMoveEvent(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles fgTimeSeriesTables.MouseMove
        Dim strTmp As String = ""
        Dim CursorLocation As POINTAPI = New POINTAPI()
        Dim strtext As String = ""

        ' Repeated move events at the same position return early, so the tooltip is reset only
        ' when the mouse actually moves.
        If eventArgs.X = previousX And eventArgs.Y = previousY Then Exit Sub
        previousX = eventArgs.X
        previousY = eventArgs.Y
        Dim lngRow, lngCol, lngtmp As Integer

        With fgTimeSeriesTables

            ToolTip1.GetToolTip(fgTimeSeriesTables)
            ' The tooltip depends on the cell under the mouse: column 1 shows the full dataset
            ' path and column 3 shows its Tag. The header row and other columns get an empty
            ' tooltip.
            If .MouseRow > 0 Then
                If .MouseCol = 1 Then
                    If .Cell(.MouseRow, 1).Tag.Length > 0 Then
                        strtext = .Cell(.MouseRow, 1).Tag
                    Else
                        ' When no dataset is picked yet, strtext is still empty, so the hint shows
                        ' as ". " followed by the resource text.
                        strtext = String.Format("{0}. {1}", strtext, EFM_RM.GetString("00768"))
                    End If
                ElseIf .MouseCol = 3 Then
                    strtext = .Cell(.MouseRow, 3).Tag
                End If
            End If
            ToolTip1.SetToolTip(fgTimeSeriesTables, strtext.ToString)
        End With
    End Sub

    Private Sub txtOutputFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutputFolder.TextChanged
        ButtonsEnabled(True)
    End Sub

#Region "SiteVisitRecord Information Grid Stuff"

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        HandleDeleteFromGrid()
    End Sub

    Private Sub InsertRowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertRowToolStripMenuItem.Click
        HandInsertRowToGrid()
    End Sub

    ''' <summary>
    ''' Blocks the context menu on the header row or column 0, and when the selection covers every
    ''' data row.
    ''' </summary>
    Private Sub ContextMenuTimeSeriesTable_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuTimeSeriesTable.Opening
        With fgTimeSeriesTables

            If .ActiveCell.Row > 0 AndAlso .ActiveCell.Col > 0 Then
                If .Selection.FirstRow = 1 AndAlso .Selection.LastRow = .Rows - 1 Then
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
            End If
        End With
    End Sub
#End Region

#Region "Utilities"

    ''' <summary>
    ''' Builds a plain-text summary of the run settings, one list entry per line, with tabs for
    ''' indentation and empty strings as separators.
    ''' </summary>
    Private Function GetConfigSettingsForOutput() As List(Of String)
        Dim objLstString As New List(Of String)
        Dim strHDFFile As String

        Dim strDateTimeFrom As String
        Dim strDateTimeTo As String

        objLstString.Add(String.Format("{0}: {1:MM/dd/yyyy HH:mm:ss}", EFM_RM.GetString("00776"), Now))
        objLstString.Add("")

        ' An "s" is added to the label only when there are several HDF files and time linking is
        ' checked.
        objLstString.Add(String.Format("{0}{1}", EFM_RM.GetString("00777"), IIf(mlstFilesHDF.Count > 1 AndAlso chkTimeLinkMultHDFFiles.Checked = True, "s", "")))

        objLstString.Add(String.Format("{0}{1}: {2}", vbTab, chkTimeLinkMultHDFFiles.Text, chkTimeLinkMultHDFFiles.Checked.ToString))


        If chkTransitions.Checked Then
            objLstString.Add(String.Format("{0}{1} {2} {3} {4}", vbTab, EFM_RM.GetString("00778"), cboFirstLast.SelectedItem.Display, txtNumberTimeStepToSkip.Text, EFM_RM.GetString("00779")))
        Else
            objLstString.Add(String.Format("{0}{1}", vbTab, EFM_RM.GetString("00780")))
        End If

        objLstString.Add(String.Format("{0}{1}{2}:", vbTab, EFM_RM.GetString("00781"), IIf(mlstFilesHDF.Count > 1 AndAlso chkTimeLinkMultHDFFiles.Checked = True, "s", "")))

        ' All input files are listed only when several are time-linked. Otherwise just the first
        ' is listed, so mlstFilesHDF needs at least one entry.
        If mlstFilesHDF.Count > 1 AndAlso chkTimeLinkMultHDFFiles.Checked = True Then

            For lngIndex = 0 To mlstFilesHDF.Count - 1
                objLstString.Add(String.Format("{0}{0}{1}", vbTab, CStr(mlstFilesHDF(lngIndex))))
            Next

        Else
            objLstString.Add(String.Format("{0}{0}{1}", vbTab, CStr(mlstFilesHDF(0))))
        End If


        objLstString.Add("")
        objLstString.Add(EFM_RM.GetString("00782"))

        ' The date/time source is either the path of the object held in txtDateTimeTableName.Tag
        ' or a from/to range with an interval.
        If optUseTableInHDF.Checked Then
            objLstString.Add(String.Format("{0}{1}: {2}", vbTab, optUseTableInHDF.Text, txtDateTimeTableName.Tag.Path))
        Else
            ' The time box text is split into hours and minutes from its first four characters, so
            ' "0930" gives "09:30"; the text must be at least four characters long.
            strDateTimeFrom = String.Format("{0:MMddyyyy} {1:00}:{2:00}", dtFrom.Text, txtTimeFrom.Text.Substring(0, 2), txtTimeFrom.Text.Substring(2, 2))
            strDateTimeTo = String.Format("{0:MMddyyyy} {1:00}:{2:00}", dtTo.Text, txtTimeTo.Text.Substring(0, 2), txtTimeTo.Text.Substring(2, 2))

            objLstString.Add(String.Format("{0}{1} {2}", vbTab, EFM_RM.GetString("00784"), strDateTimeFrom))
            objLstString.Add(String.Format("{0}{1} {2}", vbTab, EFM_RM.GetString("00785"), strDateTimeTo))
            objLstString.Add(String.Format("{0}{1} {2}", vbTab, EFM_RM.GetString("00786"), cboInterval.SelectedItem.Display))
        End If

        If chkDateTimeStartOnColRow.Checked Then
            objLstString.Add(String.Format("{0}{1} {2}", vbTab, chkDateTimeStartOnColRow.Text, txtDateTimeStartOnColRow.Text))
        End If
        If chkDateTimeEndColRow.Checked Then

            objLstString.Add(String.Format("{0}{1} {2}", vbTab, chkDateTimeEndColRow.Text, txtDateTimeEndOnColRow.Text))

        End If

        objLstString.Add("")
        objLstString.Add(EFM_RM.GetString("00783"))
        objLstString.Add(String.Format("{0}{1}: {2}", vbTab, EFM_RM.GetString("00787"), IIf(optTSVColumns.Checked = True, optTSVColumns.Text, optTSVRows.Text)))
        objLstString.Add(String.Format("{0}{1}: {2}", vbTab, EFM_RM.GetString("00788"), IIf(optTSVInstantaneous.Checked = True, optTSVInstantaneous.Text, optTSVPeriodAverage.Text)))
        objLstString.Add(String.Format("{0}{1}: {2}", vbTab, EFM_RM.GetString("00789"), cboUseDaily.SelectedItem.Display))
        objLstString.Add(String.Format("{0}{1}: {2}", vbTab, EFM_RM.GetString("00790"), chkTSVMissingValueScreening.Checked.ToString))
        If chkTSVMissingValueScreening.Checked Then
            objLstString.Add(String.Format("{0}{1}: {2}", vbTab, EFM_RM.GetString("00791"), Join(lstMissingValues.ToArray, ", ")))
        End If

        objLstString.Add("")
        objLstString.Add(EFM_RM.GetString("00792"))
        objLstString.Add(String.Format("{0}{1}{0}{2}{0}{3}", vbTab, EFM_RM.GetString("00793"), EFM_RM.GetString("00794"), EFM_RM.GetString("00795")))

        With fgTimeSeriesTables
            ' Only rows with a GUID are listed, each as a tab-separated row number, full dataset
            ' path and output table name.
            For lngIndex = 1 To .Rows - 1
                If .Cell(lngIndex, 0).Tag <> ("") Then
                    objLstString.Add(String.Format("{0}{1}{0}{2}{0}{3}", vbTab, lngIndex, .Cell(lngIndex, 1).Tag, .Cell(lngIndex, 3).Text))
                End If
            Next
        End With
        objLstString.Add("")
        objLstString.Add(EFM_RM.GetString("00796"))
        strHDFFile = txtOutputFileName.Text
        ' The same .hdf extension rule as ProcessData is applied, so the summary names the file
        ' that will be written.
        If Not Path.GetExtension(strHDFFile).ToLower = ".hdf" Then
            strHDFFile = String.Format("{0}.hdf", txtOutputFileName.Text)
        End If
        objLstString.Add(String.Format("{0}{1}: {2}", vbTab, EFM_RM.GetString("00797"), strHDFFile))
        objLstString.Add(String.Format("{0}{1}: {2}", vbTab, EFM_RM.GetString("00798"), txtOutputFolder.Tag))

        Return objLstString

    End Function

    ''' <summary>
    ''' Fills both dictionaries, keyed by row GUID, from the grid rows that have a dataset. It
    ''' throws on the first duplicate or blank output name and focuses that cell; the dictionaries
    ''' passed in are expected to be empty.
    ''' </summary>
    Public Sub GetDataSetsAndOuputTableNames(ByRef dictOutputTable As Dictionary(Of Guid, String), ByRef dictDsInputTable As Dictionary(Of Guid, HDF5Dataset))
        Dim lstTableNames As List(Of String) = New List(Of String)

        With fgTimeSeriesTables

            For intRow As Integer = 1 To .Rows - 1
                If Not .Cell(intRow, 0).Tag = ("") Then
                    ' Names are compared in upper case, so "Flow" and "FLOW" count as duplicates.
                    If Not lstTableNames.Contains(.Cell(intRow, 3).Text.ToUpper) Then
                        lstTableNames.Add(.Cell(intRow, 3).Text.ToUpper)
                        dictOutputTable.Add(Guid.Parse(.Cell(intRow, 0).Tag), .Cell(intRow, 3).Text)

                    Else
                        .Cell(intRow, 3).SetFocus()
                        Throw New Exception(EFM_RM.GetString("00769") & ".")
                    End If

                    ' A blank name is caught on the first such row, so a second blank row is never
                    ' reported as a duplicate.
                    If .Cell(intRow, 3).Text.Trim.Length = 0 Then
                        .Cell(intRow, 3).SetFocus()
                        Throw New Exception(EFM_RM.GetString("00770") & ".")
                    End If
                    ' The dataset is looked up in the form-level dictionary by the row's GUID, so
                    ' every tagged row needs a stored entry.
                    dictDsInputTable.Add(Guid.Parse(.Cell(intRow, 0).Tag), objSelectDS(Guid.Parse(.Cell(intRow, 0).Tag)))
                End If
            Next
        End With

    End Sub

#End Region

End Class
