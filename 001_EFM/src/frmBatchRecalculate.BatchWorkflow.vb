Imports System.ComponentModel
Imports System.IO

''' <summary>
''' The batch window's work: the user picks the input records (by cycling through the values of
''' one pathname part of the input DSS file's catalog, by picking them from the file, or by a
''' table of pathnames), names the outputs and the output folder, and frmCancellerBatch computes
''' the project once per record. Each run's results are kept under the run's output name; the
''' batch writes a status log and a data summary of all the runs.
''' </summary>
Partial Public Class frmBatchRecalculate

    ''' <summary> The input DSS file of the runs that frmCancellerBatch fills and reads. </summary>
    Private Const cBATCH_DSS_FILENAME As String = "EFM_Batch.dss"
    ''' <summary> The results a compute writes in its working folder, beside cEFM_SUMMARY_FILENAME. </summary>
    Private Const cEFM_OUTPUT_FILENAME As String = "efmoutput.xml"
    Private Const cDATA_SUMMARY_XSL As String = "datasummary.xsl"
    ''' <summary> Pixels the pathname table grows by when expanded. </summary>
    Private Const cTableGrowth As Integer = 200

    ''' <summary> Data summary of the batch: each run's data sets, under the run's output name. </summary>
    Private mSummaryDoc As XmlDocument
    Private mTableExpanded As Boolean

    Public Sub New(ByVal initDir As String, ByVal efm As IEFM)
        MyBase.New()
        mPathsFromPickersSelected = New Dictionary(Of String, clsDom2Dss.typPathname)
        mPathsFromPartsSelected = New List(Of clsDom2Dss.typPathname)
        mPathsFromTable = New List(Of HECDSSPathname)
        ' The designer's settings raise change events; InitControls turns them on again.
        mButtonsEventsDisable = True
        InitializeComponent()
        mInitDir = initDir
        mobjEFM = efm
        mModelData = efm.LoadedModelData
        mBatchDSSFileName = cBATCH_DSS_FILENAME
        SetUIChanges()
        InitControls()
    End Sub

    ''' <summary> The folder the last file dialog chose, for the next one. </summary>
    Public ReadOnly Property InitDir As String
        Get
            Return mInitDir
        End Get
    End Property

    Private Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("00380")
        cmdOK.Text = EFM_RM.GetString("00000")
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdApply.Text = EFM_RM.GetString("00002")
    End Sub

    Private Sub InitControls()
        mButtonsEventsDisable = True
        Dim parts() As String = {"A", "B", "C", "E", "F"}
        For Each cbo As ComboBox In {cboCycleThrough, cboOutputDSSPathnamePart1, cboOutputDSSPathnameParts2x1, cboOutputDSSPathnameParts2x2,
                                     cboOutputDSSPathnamePart4, cboOutputDSSPathnamePart5x1, cboOutputDSSPathnamePart5x2}
            cbo.Items.AddRange(parts)
            cbo.SelectedItem = "B"
        Next
        cboOutputDSSPathnameParts2x1.SelectedItem = "A"
        cboOutputDSSPathnamePart5x1.SelectedItem = "A"
        txtSubFolder.Text = WORKING_FOLDLER_NAME
        SetupGrid()
        mButtonsEventsDisable = False

        ' The input file is at first the one of the first flow regime the batch replaces.
        Dim i As Integer = FirstUsedRecord()
        If i > 0 AndAlso File.Exists(mModelData.TimeSeriesRecordFile(i)) AndAlso
                Path.GetExtension(mModelData.TimeSeriesRecordFile(i)).ToUpper() = ".DSS" Then
            LoadInputFile(mModelData.TimeSeriesRecordFile(i))
        Else
            EnableControls()
            UpdateSelectionLabels()
        End If
    End Sub

    Private Sub SetupGrid()
        With fgPathnames
            .AutoRedraw = False
            .Cols = cGridLastCol + 1
            .Rows = 2
            .FixedRows = 1
            .FixedCols = 1
            .DisplayRowNumber = True
            .ExtendLastCol = True
            .EnterKeyMoveTo = FlexCell.MoveToEnum.NextRow
            .Column(cGridColIDentifier).Width = 30
            .Column(cGridColFileName).Width = cGridColWidth * 2
            .Cell(0, cGridColFileName).Text = EFM_RM.GetString("00781")
            For col As Integer = cGridColPathA To cGridLastCol
                .Column(col).Width = cGridColWidth * 6 \ 10
                .Column(col).CellType = FlexCell.CellTypeEnum.TextBox
                .Cell(0, col).Text = TableColumnPart(col)
            Next
            .AutoRedraw = True
            .Refresh()
        End With
    End Sub

    ''' <summary> The pathname part a table column holds; the table has no D column. </summary>
    Private Shared Function TableColumnPart(ByVal col As Integer) As String
        Select Case col
            Case cGridColPathA : Return "A"
            Case cGridColPathB : Return "B"
            Case cGridColPathC : Return "C"
            Case cGridColPathE : Return "E"
            Case cGridColPathF : Return "F"
        End Select
        Return ""
    End Function

    ''' <summary> The first active flow regime, else the reference one; 0 if none. </summary>
    Private Function FirstUsedRecord() As Integer
        If mModelData Is Nothing Then Return 0
        For i As Integer = 1 To mModelData.TimeSeriesRecordFileCount
            If mModelData.TimeSeriesRecordActive(i) Then Return i
        Next
        Return mModelData.ReferenceTimeSeriesRecord
    End Function

#Region "Input records"

    ''' <summary> Reads the catalog of the input DSS file; the picks made in another file are dropped. </summary>
    Friend Sub LoadInputFile(ByVal strFile As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            mdataTableCatalog = GetCatalogAsDataTable(strFile, True)
            txtFlowRegimesInputFile.Text = strFile
            ToolTip1.SetToolTip(txtFlowRegimesInputFile, strFile)
            mInitDir = Path.GetDirectoryName(strFile)
        Catch ex As Exception
            mdataTableCatalog = Nothing
            txtFlowRegimesInputFile.Text = ""
            MessageBox.Show(String.Format("{0} {1}.", EFM_RM.GetString("01014"), strFile), EFM_RM.GetString("00380"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        mPathsFromPickersSelected.Clear()
        FillCycleThroughValues()
        EnableControls()
        UpdateSelectionLabels()
    End Sub

    ''' <summary> The pathnames of the catalog, D blank, each once. </summary>
    Private Function CatalogPathnames() As List(Of clsDom2Dss.typPathname)
        If mdataTableCatalog Is Nothing Then Return New List(Of clsDom2Dss.typPathname)
        Return (From row As DataRow In mdataTableCatalog.Rows Select RowPathname(row)).ToList()
    End Function

    Private Shared Function RowPathname(ByVal row As DataRow) As clsDom2Dss.typPathname
        Return New clsDom2Dss.typPathname With {.A = CStr(row("A")), .B = CStr(row("B")), .C = CStr(row("C")),
                                                .D = CStr(row("D")), .E = CStr(row("E")), .F = CStr(row("F"))}
    End Function

    Private Shared Function PathnamePart(ByVal pn As clsDom2Dss.typPathname, ByVal strPart As String) As String
        Select Case strPart
            Case "A" : Return pn.A
            Case "B" : Return pn.B
            Case "C" : Return pn.C
            Case "D" : Return pn.D
            Case "E" : Return pn.E
            Case "F" : Return pn.F
        End Select
        Return ""
    End Function

    Private Shared Function WithPart(ByVal pn As clsDom2Dss.typPathname, ByVal strPart As String, ByVal strValue As String) As clsDom2Dss.typPathname
        Select Case strPart
            Case "A" : pn.A = strValue
            Case "B" : pn.B = strValue
            Case "C" : pn.C = strValue
            Case "E" : pn.E = strValue
            Case "F" : pn.F = strValue
        End Select
        Return pn
    End Function

    ''' <summary>
    ''' Lists the catalog's pathnames with the cycled part as "*", e.g. /RIVER/*/FLOW//1DAY/OBS/;
    ''' each stands for the records that differ in that part only.
    ''' </summary>
    Private Sub FillCycleThroughValues()
        Dim strPart As String = CStr(cboCycleThrough.SelectedItem)
        mButtonsEventsDisable = True
        cboCycleThroughPathnamePartsByPart.Items.Clear()
        If strPart IsNot Nothing Then
            cboCycleThroughPathnamePartsByPart.Items.AddRange(
                CatalogPathnames().Select(Function(pn) WithPart(pn, strPart, "*").ToString()).Distinct().OrderBy(Function(s) s).ToArray())
        End If
        mButtonsEventsDisable = False
        If cboCycleThroughPathnamePartsByPart.Items.Count > 0 Then
            cboCycleThroughPathnamePartsByPart.SelectedIndex = 0
        Else
            SelectCycleThroughPathnames()
        End If
    End Sub

    ''' <summary> The records of the chosen pattern, in the order of the cycled part. </summary>
    Private Sub SelectCycleThroughPathnames()
        Dim strPart As String = CStr(cboCycleThrough.SelectedItem)
        Dim strPattern As String = CStr(cboCycleThroughPathnamePartsByPart.SelectedItem)
        mPathsFromPartsSelected.Clear()
        If strPattern IsNot Nothing Then
            mPathsFromPartsSelected.AddRange(CatalogPathnames().Where(Function(pn) WithPart(pn, strPart, "*").ToString() = strPattern).
                                             OrderBy(Function(pn) PathnamePart(pn, strPart), StringComparer.Ordinal))
        End If
        UpdateSelectionLabels()
    End Sub

    ''' <summary> The element the path picker starts from: that of the first flow regime the batch replaces. </summary>
    Private Function PickerDssInfo() As XmlElement
        Dim i As Integer = FirstUsedRecord()
        If i > 0 Then Return mModelData.QZData(i).DSSInfo
        Return New XmlDocument().CreateElement("DSSinfo")
    End Function

    ''' <summary> Reads the table's rows that name a pathname; a blank file is the input file. </summary>
    Private Sub ReadTableRows()
        mPathsFromTable.Clear()
        With fgPathnames
            For r As Integer = .FixedRows To .Rows - 1
                Dim pn As clsDom2Dss.typPathname = clsDom2Dss.typPathname.CreateInstance()
                pn.A = .Cell(r, cGridColPathA).Text.Trim()
                pn.B = .Cell(r, cGridColPathB).Text.Trim()
                pn.C = .Cell(r, cGridColPathC).Text.Trim()
                pn.E = .Cell(r, cGridColPathE).Text.Trim()
                pn.F = .Cell(r, cGridColPathF).Text.Trim()
                Dim strFile As String = .Cell(r, cGridColFileName).Text.Trim()
                If (pn.A & pn.B & pn.C & pn.E & pn.F).Length > 0 Then mPathsFromTable.Add(New HECDSSPathname With {.FileName = strFile, .Pathname = pn})
            Next
        End With
        UpdateSelectionLabels()
    End Sub

    ''' <summary> The records the batch runs, in run order, by the selection option that is on. </summary>
    Friend Function GetRunPathnames() As List(Of clsDom2Dss.typPathname)
        If optReplaceDataPerTable.Checked Then Return mPathsFromTable.Select(Function(p) p.Pathname).ToList()
        If optCycleThrough.Checked Then Return New List(Of clsDom2Dss.typPathname)(mPathsFromPartsSelected)
        Return mPathsFromPickersSelected.Values.ToList()
    End Function

    Private Sub UpdateSelectionLabels()
        Dim strPathnames As String = EFM_RM.GetString("01017")
        lblSelectionFromCycleThrough.Text = String.Format("{0} {1}", mPathsFromPartsSelected.Count, strPathnames)
        lblSelectionFromSelectData.Text = String.Format("{0} {1}", mPathsFromPickersSelected.Count, strPathnames)
        ToolTip1.SetToolTip(lblSelectionFromSelectData, String.Join(vbCrLf, mPathsFromPickersSelected.Keys))
        lblReplaceDataPerTableNumberOf.Text = String.Format("{0} {1}", mPathsFromTable.Count, strPathnames)
        UpdatePreview()
    End Sub

    Private Sub EnableControls()
        Dim blnCatalog As Boolean = mdataTableCatalog IsNot Nothing
        gbReplaceDataPer.Enabled = optSelectFromDSSFile.Checked
        cboCycleThrough.Enabled = optCycleThrough.Checked AndAlso blnCatalog
        cboCycleThroughPathnamePartsByPart.Enabled = optCycleThrough.Checked AndAlso blnCatalog
        cmdPicker.Enabled = optSelectFromDSSFileSelectData.Checked AndAlso blnCatalog
        fgPathnames.Enabled = optReplaceDataPerTable.Checked

        txtPathnamePartsPrefix3.Enabled = optPrefixSuffix.Checked
        txtPathnamePartsSuffix3.Enabled = optPrefixSuffix.Checked
        cboOutputDSSPathnamePart1.Enabled = optOutputDSSPathnamePart.Checked
        cboOutputDSSPathnameParts2x1.Enabled = optOutputDSSPathnamePartsx2.Checked
        cboOutputDSSPathnameParts2x2.Enabled = optOutputDSSPathnamePartsx2.Checked
        txtPrefixDSSPathnamePart4.Enabled = optPrefixDSSPathPart.Checked
        cboOutputDSSPathnamePart4.Enabled = optPrefixDSSPathPart.Checked
        txtPrefixDSSPathnamePart5.Enabled = optPrefixDSSPathPart2.Checked
        cboOutputDSSPathnamePart5x1.Enabled = optPrefixDSSPathPart2.Checked
        cboOutputDSSPathnamePart5x2.Enabled = optPrefixDSSPathPart2.Checked
    End Sub

    Private Sub cmdbrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdbrowse.Click
        With CommonDialog1Open
            .Title = EFM_RM.GetString("00777")
            .Filter = String.Format("{0} (*.dss)|*.dss", EFM_RM.GetString("00152"))
            .InitialDirectory = If(txtFlowRegimesInputFile.Text.Length > 0, Path.GetDirectoryName(txtFlowRegimesInputFile.Text), mInitDir)
            .FileName = ""
            .CheckFileExists = True
            If .ShowDialog(Me) = DialogResult.OK Then LoadInputFile(.FileName)
        End With
    End Sub

    Private Sub cboCycleThrough_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboCycleThrough.SelectedIndexChanged
        If mButtonsEventsDisable Then Exit Sub
        FillCycleThroughValues()
    End Sub

    Private Sub cboCycleThroughPathnamePartsByPart_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboCycleThroughPathnamePartsByPart.SelectedIndexChanged
        If mButtonsEventsDisable Then Exit Sub
        SelectCycleThroughPathnames()
    End Sub

    ''' <summary>
    ''' Each pick adds the flow (first record) or the stage (second record) pathname chosen in the
    ''' path picker; a pathname picked again is kept once.
    ''' </summary>
    Private Sub cmdPicker_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPicker.Click
        If Not File.Exists(txtFlowRegimesInputFile.Text) Then
            MessageBox.Show(EFM_RM.GetString("01031"), EFM_RM.GetString("00380"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Using frm As New frmPathPickerBatchAdd(txtFlowRegimesInputFile.Text, PickerDssInfo())
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim parts() As String = If(optUseFirstRecord.Checked, frm.lblPathnameFlow.Text, frm.lblPathnameStage.Text).Split("/"c)
                Dim pn As New clsDom2Dss.typPathname With {.A = parts(1), .B = parts(2), .C = parts(3), .D = "", .E = parts(5), .F = parts(6)}
                mPathsFromPickersSelected(pn.ToString()) = pn
                UpdateSelectionLabels()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' "Selection from DSS file" and "Table" sit in different panels, so each unchecks the other.
    ''' </summary>
    Private Sub optSelectFromDSSFile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optSelectFromDSSFile.CheckedChanged, optReplaceDataPerTable.CheckedChanged
        If mButtonsEventsDisable Then Exit Sub
        Dim opt As RadioButton = DirectCast(sender, RadioButton)
        If opt.Checked Then
            mButtonsEventsDisable = True
            If opt Is optSelectFromDSSFile Then optReplaceDataPerTable.Checked = False Else optSelectFromDSSFile.Checked = False
            mButtonsEventsDisable = False
        End If
        EnableControls()
        UpdatePreview()
    End Sub

    Private Sub optCycleThrough_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optCycleThrough.CheckedChanged, optSelectFromDSSFileSelectData.CheckedChanged
        If mButtonsEventsDisable Then Exit Sub
        EnableControls()
        UpdatePreview()
    End Sub

    Private Sub fgPathnames_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles fgPathnames.CellChange
        ' A blank row stays at the bottom for the next pathname; a paste fills it and goes on.
        With fgPathnames
            If e.Row = .Rows - 1 AndAlso .Cell(e.Row, e.Col).Text.Trim().Length > 0 Then .Rows += 1
        End With
        ReadTableRows()
    End Sub

    Private Sub cmdExpanceTable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExpanceTable.Click
        Dim intGrow As Integer = If(mTableExpanded, -cTableGrowth, cTableGrowth)
        mTableExpanded = Not mTableExpanded
        Me.SuspendLayout()
        fgPathnames.Height += intGrow
        GbReplaceDataPerTable.Height += intGrow
        gbSelectDataType.Height += intGrow
        gbSetPeriodOfRecord.Top += intGrow
        TableLayoutPanel9.Top += intGrow
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + intGrow)
        Me.ResumeLayout()
    End Sub

    ''' <summary> The menu of the input file and output folder boxes copies the folder they name. </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        e.Cancel = ContextMenuStrip1.SourceControl Is Nothing OrElse ContextMenuStrip1.SourceControl.Text.Length = 0
    End Sub

    Private Sub CopyPathnameToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyPathnameToolStripMenuItem.Click
        Dim ctl As Control = ContextMenuStrip1.SourceControl
        If ctl Is Nothing OrElse ctl.Text.Length = 0 Then Exit Sub
        Clipboard.SetText(If(ctl Is txtFlowRegimesInputFile, Path.GetDirectoryName(ctl.Text), ctl.Text))
    End Sub

#End Region

#Region "Output names and folder"

    ''' <summary> The number of the first run: the suffix with prefix naming, else 1, as frmCancellerBatch counts. </summary>
    Private Function FirstPieceNumber() As Integer
        If optPrefixSuffix.Checked AndAlso IsNumeric(txtPathnamePartsSuffix3.Text) Then Return CInt(txtPathnamePartsSuffix3.Text)
        Return 1
    End Function

    ''' <summary>
    ''' The output name of the run of pn with number intNumber: the non-blank pieces of the naming
    ''' option that is on, joined by "-", e.g. prefix "Run" and suffix "01" give Run-01, Run-02...
    ''' </summary>
    Friend Function GetOutputName(ByVal pn As clsDom2Dss.typPathname, ByVal intNumber As Integer) As String
        Dim lstPieces As New List(Of String)
        If optPrefixSuffix.Checked Then
            lstPieces.Add(txtPathnamePartsPrefix3.Text.Trim())
            lstPieces.Add(intNumber.ToString(New String("0"c, Math.Max(1, txtPathnamePartsSuffix3.Text.Trim().Length))))
        ElseIf optOutputDSSPathnamePart.Checked Then
            lstPieces.Add(PathnamePart(pn, CStr(cboOutputDSSPathnamePart1.SelectedItem)))
        ElseIf optOutputDSSPathnamePartsx2.Checked Then
            lstPieces.Add(PathnamePart(pn, CStr(cboOutputDSSPathnameParts2x1.SelectedItem)))
            lstPieces.Add(PathnamePart(pn, CStr(cboOutputDSSPathnameParts2x2.SelectedItem)))
        ElseIf optPrefixDSSPathPart.Checked Then
            lstPieces.Add(txtPrefixDSSPathnamePart4.Text.Trim())
            lstPieces.Add(PathnamePart(pn, CStr(cboOutputDSSPathnamePart4.SelectedItem)))
        ElseIf optPrefixDSSPathPart2.Checked Then
            lstPieces.Add(txtPrefixDSSPathnamePart5.Text.Trim())
            lstPieces.Add(PathnamePart(pn, CStr(cboOutputDSSPathnamePart5x1.SelectedItem)))
            lstPieces.Add(PathnamePart(pn, CStr(cboOutputDSSPathnamePart5x2.SelectedItem)))
        End If
        Return String.Join("-", lstPieces.Where(Function(s) s.Length > 0))
    End Function

    ''' <summary> The output name with the characters a file name can't hold as "_". </summary>
    Private Shared Function FileSafeName(ByVal strName As String) As String
        For Each c As Char In Path.GetInvalidFileNameChars().Concat("\/:*?""<>|")
            strName = strName.Replace(c, "_"c)
        Next
        Return strName
    End Function

    ''' <summary> Shows the output name of the first run, or of /A/B/C//E/F/ while none is selected. </summary>
    Private Sub UpdatePreview()
        Dim lstRun As List(Of clsDom2Dss.typPathname) = GetRunPathnames()
        Dim pn As clsDom2Dss.typPathname = If(lstRun.Count > 0, lstRun(0), New clsDom2Dss.typPathname With {.A = "A", .B = "B", .C = "C", .D = "", .E = "E", .F = "F"})
        lblOutputPreview.Text = GetOutputName(pn, FirstPieceNumber())
    End Sub

    ''' <summary> The naming options sit in panels of their own, so each unchecks the others. </summary>
    Private Sub optOutputName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optPrefixSuffix.CheckedChanged, optOutputDSSPathnamePart.CheckedChanged,
            optOutputDSSPathnamePartsx2.CheckedChanged, optPrefixDSSPathPart.CheckedChanged, optPrefixDSSPathPart2.CheckedChanged
        If mButtonsEventsDisable Then Exit Sub
        Dim opt As RadioButton = DirectCast(sender, RadioButton)
        If opt.Checked Then
            mButtonsEventsDisable = True
            For Each other As RadioButton In {optPrefixSuffix, optOutputDSSPathnamePart, optOutputDSSPathnamePartsx2, optPrefixDSSPathPart, optPrefixDSSPathPart2}
                If other IsNot opt Then other.Checked = False
            Next
            mButtonsEventsDisable = False
        End If
        EnableControls()
        UpdatePreview()
    End Sub

    Private Sub cboOutputDSSPathnamePart_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboOutputDSSPathnamePart1.SelectedIndexChanged,
            cboOutputDSSPathnameParts2x1.SelectedIndexChanged, cboOutputDSSPathnameParts2x2.SelectedIndexChanged, cboOutputDSSPathnamePart4.SelectedIndexChanged,
            cboOutputDSSPathnamePart5x1.SelectedIndexChanged, cboOutputDSSPathnamePart5x2.SelectedIndexChanged
        If mButtonsEventsDisable Then Exit Sub
        UpdatePreview()
    End Sub

    Private Sub txtOutputName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPathnamePartsPrefix3.TextChanged, txtPathnamePartsSuffix3.TextChanged,
            txtPrefixDSSPathnamePart4.TextChanged, txtPrefixDSSPathnamePart5.TextChanged
        If mButtonsEventsDisable Then Exit Sub
        UpdatePreview()
    End Sub

    ''' <summary> The prefixes become part of DSS A parts and file names: the characters CheckKeyascii rejects can't be typed. </summary>
    Private Sub txtPrefix_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPathnamePartsPrefix3.KeyPress, txtPrefixDSSPathnamePart4.KeyPress,
            txtPrefixDSSPathnamePart5.KeyPress
        If Not Char.IsControl(e.KeyChar) AndAlso CheckKeyascii(AscW(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    ''' <summary> Pasted text is checked too; the box keeps the focus until it is mended. </summary>
    Private Sub txtPrefix_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtPathnamePartsPrefix3.Validating, txtPrefixDSSPathnamePart4.Validating,
            txtPrefixDSSPathnamePart5.Validating
        Dim lstIllegal As New List(Of String)
        If HasIllegalXMLCharacters(DirectCast(sender, TextBox).Text, lstIllegal) Then
            MessageBox.Show(String.Format("{0} (""#%',/?@\`). {1}. {2}: {3}", EFM_RM.GetString("00759"), EFM_RM.GetString("00760"),
                                          EFM_RM.GetString(If(lstIllegal.Count > 1, "00761", "00762")), String.Join(" ", lstIllegal)),
                            EFM_RM.GetString("00763"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub

    Private Sub txtPathnamePartsSuffix3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPathnamePartsSuffix3.KeyPress
        integerKeyPressPositive(sender, e)
    End Sub

    ''' <summary> The suffix is the number of the first run; anything else becomes 1. </summary>
    Private Sub txtPathnamePartsSuffix3_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtPathnamePartsSuffix3.Leave
        Dim intNumber As Integer
        If Not Integer.TryParse(txtPathnamePartsSuffix3.Text.Trim(), intNumber) OrElse intNumber < 0 Then txtPathnamePartsSuffix3.Text = "1"
    End Sub

    Private Sub cmdOutPutFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOutPutFolder.Click
        Using dlg As New FolderBrowserDialog
            dlg.Description = EFM_RM.GetString("00808")
            dlg.SelectedPath = If(txtOutputFolder.Text.Length > 0, txtOutputFolder.Text, mInitDir)
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                txtOutputFolder.Text = dlg.SelectedPath
                ToolTip1.SetToolTip(txtOutputFolder, dlg.SelectedPath)
            End If
        End Using
    End Sub

    ''' <summary> The folder comes from the folder dialog; Backspace empties the box. </summary>
    Private Sub txtOutputFolder_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtOutputFolder.KeyPress
        If e.KeyChar = ControlChars.Back Then txtOutputFolder.Text = ""
        e.Handled = True
    End Sub

    ''' <summary> The output folder with its subfolder. </summary>
    Private Function OutputDirectory() As String
        Return Path.Combine(txtOutputFolder.Text.Trim(), txtSubFolder.Text.Trim())
    End Function

#End Region

#Region "Run"

    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdApply.Click, cmdOK.Click
        ' OK closes the window only when the batch ran.
        If Not RunBatch() AndAlso sender Is cmdOK Then Me.DialogResult = DialogResult.None
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        mBatchCanceled = True
        Me.Close()
    End Sub

    Private Sub frmBatchRecalculate_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        CloseStatusLogger()
    End Sub

    ''' <summary>
    ''' Checks the selection and the output names, then runs the batch on a copy of the project in
    ''' the output folder: frmCancellerBatch computes each record and HandleOutput keeps the
    ''' results; the data summary of the batch is written last. False when the batch can't start.
    ''' </summary>
    Friend Function RunBatch() As Boolean
        Dim strTitle As String = EFM_RM.GetString("00380")
        If mModelData Is Nothing Then
            MessageBox.Show(EFM_RM.GetString("01185"), strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Dim lstRun As List(Of clsDom2Dss.typPathname) = GetRunPathnames()
        If lstRun.Count = 0 Then
            MessageBox.Show(EFM_RM.GetString("01471"), strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        If txtOutputFolder.Text.Trim().Length = 0 Then
            MessageBox.Show(EFM_RM.GetString("01470"), strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cmdOutPutFolder.Focus()
            Return False
        End If
        ' Every run needs a name of its own, or its results would replace another's.
        Dim setNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim intNumber As Integer = FirstPieceNumber()
        For Each pn As clsDom2Dss.typPathname In lstRun
            Dim strName As String = GetOutputName(pn, intNumber)
            If strName.Length = 0 Then
                MessageBox.Show(EFM_RM.GetString("00770"), strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If Not setNames.Add(FileSafeName(strName)) Then
                MessageBox.Show(String.Format("{0}: {1}", EFM_RM.GetString("00769"), strName), strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If optPrefixSuffix.Checked Then intNumber += 1
        Next

        Dim strOutputDir As String = OutputDirectory()
        Directory.CreateDirectory(strOutputDir)
        ' Results of an earlier batch must not pass for those of a run that fails.
        For Each strFile As String In {cEFM_OUTPUT_FILENAME, cEFM_SUMMARY_FILENAME}
            If File.Exists(Path.Combine(strOutputDir, strFile)) Then File.Delete(Path.Combine(strOutputDir, strFile))
        Next
        mDateTimeStart = Now
        OpenStatusLogger(strOutputDir, mDateTimeStart)
        Try
            WriteToStatusLogger(String.Format("{0}: {1}", strTitle, mDateTimeStart))
            WriteToStatusLogger(String.Format("{0}: {1}", EFM_RM.GetString("00777"), txtFlowRegimesInputFile.Text))
            WriteToStatusLogger(String.Format("{0}: {1}", EFM_RM.GetString("00808"), strOutputDir))
            WriteToStatusLogger(String.Format("{0}: {1}", EFM_RM.GetString("01002"), lstRun.Count))
            WriteToStatusLogger("")

            Dim strSummary As String = Path.Combine(strOutputDir, cEFM_SUMMARY_FILENAME)
            Dim blnNetwork As Boolean = IsNetworkDrive(strSummary)
            mSummaryDoc = mModelData.NewSummaryDataOutputElt("Summary", mobjEFM.GetProjectName & ".efm", blnNetwork, cDATA_SUMMARY_XSL)
            If blnNetwork AndAlso Not File.Exists(Path.Combine(strOutputDir, cDATA_SUMMARY_XSL)) Then CopyStyleSheet(strOutputDir, cDATA_SUMMARY_XSL)
            mBatchCanceled = False
            mComputeComplete = False
            Using frm As New frmCancellerBatch(lstRun, CopyOfModelData(), strOutputDir, mBatchDSSFileName, cBATCH_DSS_ARRAYS_FILENAME)
                frm.ShowDialog(Me)
            End Using
            mComputeComplete = True
            mSummaryDoc.Save(strSummary)
            WriteToStatusLogger(EFM_RM.GetString(If(mBatchCanceled, "00553", "00554")))
        Finally
            CloseStatusLogger()
        End Try
        Return True
    End Function

    ''' <summary> A copy of the project for the runs, which point its flow regimes at other records. </summary>
    Private Function CopyOfModelData() As ModelData
        Dim strTemp As String = Path.GetTempFileName()
        Try
            mModelData.WriteTo(strTemp)
            Dim objCopy As New ModelData
            objCopy.ReadFrom(strTemp)
            Return objCopy
        Finally
            File.Delete(strTemp)
        End Try
    End Function

    ''' <summary>
    ''' Fills the runs' input file strDSSFileName in strOutputDir: the selected records, and of
    ''' each flow regime the run uses the record it keeps (the stage or rating curve when the first
    ''' record is replaced, else the flow), every block of each.
    ''' </summary>
    Public Sub PopulateWorkingDDSFile(ByVal strOutputDir As String, ByVal strDSSFileName As String)
        Dim strTarget As String = Path.Combine(strOutputDir, strDSSFileName)
        ' DSS file -> the pathnames to copy from it; a blank E part matches any E part.
        Dim dictSources As New Dictionary(Of String, List(Of clsDom2Dss.typPathname))(StringComparer.Ordinal)
        Dim AddSource = Sub(ByVal strFile As String, ByVal pn As clsDom2Dss.typPathname)
                            If Not dictSources.ContainsKey(strFile) Then dictSources.Add(strFile, New List(Of clsDom2Dss.typPathname))
                            dictSources(strFile).Add(pn)
                        End Sub

        If optReplaceDataPerTable.Checked Then
            For Each p As HECDSSPathname In mPathsFromTable
                AddSource(If(p.FileName.Length > 0, p.FileName, txtFlowRegimesInputFile.Text), p.Pathname)
            Next
        Else
            For Each pn As clsDom2Dss.typPathname In GetRunPathnames()
                AddSource(txtFlowRegimesInputFile.Text, pn)
            Next
        End If
        Dim strKept As String = If(optUseFirstRecord.Checked, "Stage", "Flow")
        For i As Integer = 1 To mModelData.TimeSeriesRecordFileCount
            If (mModelData.TimeSeriesRecordActive(i) OrElse i = mModelData.ReferenceTimeSeriesRecord) AndAlso Not mModelData.QZData(i).IsHDF5Import Then
                Dim info As XmlElement = mModelData.QZData(i).DSSInfo
                If info.GetAttribute("Cpart" & strKept).Length > 0 Then
                    AddSource(mModelData.TimeSeriesRecordFile(i), New clsDom2Dss.typPathname With {.A = info.GetAttribute("Apart" & strKept), .B = info.GetAttribute("Bpart" & strKept),
                              .C = info.GetAttribute("Cpart" & strKept), .D = "", .E = "", .F = info.GetAttribute("Fpart" & strKept)})
                End If
            End If
        Next

        If File.Exists(strTarget) Then File.Delete(strTarget)
        Using dssOut As New HecDssFile
            dssOut.ZSET("PROGRAM", "EFM")
            If dssOut.ZOPEN(strTarget) <> 0 Then Throw New IOException(String.Format("{0} {1}.", EFM_RM.GetString("01014"), strTarget))
            For Each source As KeyValuePair(Of String, List(Of clsDom2Dss.typPathname)) In dictSources
                ' Opening a missing DSS file would make an empty one.
                If Not File.Exists(source.Key) Then Throw New FileNotFoundException(String.Format("{0}: {1}", EFM_RM.GetString("01031"), source.Key), source.Key)
                Dim catalog As DataTable = GetCatalogAsDataTable(source.Key)
                Using dssIn As New HecDssFile
                    dssIn.ZSET("PROGRAM", "EFM")
                    If dssIn.ZOPEN(source.Key) <> 0 Then Throw New IOException(String.Format("{0} {1}.", EFM_RM.GetString("01014"), source.Key))
                    For Each row As DataRow In catalog.Rows
                        Dim pnRow As clsDom2Dss.typPathname = RowPathname(row)
                        If source.Value.Exists(Function(pn) pn.A = pnRow.A AndAlso pn.B = pnRow.B AndAlso pn.C = pnRow.C AndAlso pn.F = pnRow.F AndAlso (pn.E.Length = 0 OrElse pn.E = pnRow.E)) Then
                            dssIn.CopyDSSRecord(pnRow.ToString(), pnRow.ToString(), dssOut)
                        End If
                    Next
                    dssIn.ZCLOSE()
                End Using
            Next
            dssOut.ZCLOSE()
        End Using
    End Sub

    ''' <summary>
    ''' Keeps the results of the run of pn, which its compute left in strWorkingFolder, in
    ''' strOutputDir as &lt;name&gt;_efmoutput.xml and &lt;name&gt;_efmdatasummary.xml, and adds its data
    ''' sets to the batch's data summary. Returns the run's output name.
    ''' </summary>
    Public Function HandleOutput(ByVal pn As clsDom2Dss.typPathname, ByVal intNumber As Integer, ByVal strOutputDir As String, ByVal strWorkingFolder As String) As String
        Dim strName As String = GetOutputName(pn, intNumber)
        Dim strResults As String = Path.Combine(strWorkingFolder, cEFM_OUTPUT_FILENAME)
        Dim strSummary As String = Path.Combine(strWorkingFolder, cEFM_SUMMARY_FILENAME)
        Dim strResultsOut As String = Path.Combine(strOutputDir, FileSafeName(strName) & "_" & cEFM_OUTPUT_FILENAME)
        Dim strSummaryOut As String = Path.Combine(strOutputDir, FileSafeName(strName) & "_" & cEFM_SUMMARY_FILENAME)
        Dim blnOK As Boolean = File.Exists(strResults)

        If mSummaryDoc IsNot Nothing Then
            Dim lstElt As New List(Of XmlElement)
            If File.Exists(strSummary) Then
                Dim docRun As New XmlDocument
                docRun.Load(strSummary)
                For Each elt As XmlElement In docRun.DocumentElement.SelectNodes("*")
                    lstElt.Add(CType(mSummaryDoc.ImportNode(elt, True), XmlElement))
                Next
            End If
            If lstElt.Count = 0 Then lstElt.Add(mSummaryDoc.CreateElement("DataSets"))
            For Each elt As XmlElement In lstElt
                elt.SetAttribute("batchname", strName)
                elt.SetAttribute("pathname", pn.ToString())
                elt.SetAttribute("status", If(blnOK, "ok", "failed"))
                elt.SetAttribute("results", If(blnOK, Path.GetFileName(strResultsOut), ""))
                mSummaryDoc.DocumentElement.AppendChild(elt)
            Next
        End If

        For Each strMove As String() In {New String() {strResults, strResultsOut}, New String() {strSummary, strSummaryOut}}
            If File.Exists(strMove(0)) Then
                If File.Exists(strMove(1)) Then File.Delete(strMove(1))
                File.Move(strMove(0), strMove(1))
                WriteToStatusLogger(String.Format("{0}: {1}", strName, strMove(1)))
            End If
        Next
        Return strName
    End Function

    Public Sub Abort()
        mBatchCanceled = True
    End Sub

    Private Sub OpenStatusLogger(ByVal strOutputDir As String, ByVal datin As DateTime)
        CloseStatusLogger()
        mstatuswriter = New StreamWriter(Path.Combine(strOutputDir, String.Format("EFM_BatchRun_Status - {0:yyyyMMddHHmmss}.txt", datin)), True) With {.AutoFlush = True}
    End Sub

    Private Sub CloseStatusLogger()
        If mstatuswriter IsNot Nothing Then mstatuswriter.Close()
        mstatuswriter = Nothing
    End Sub

    ''' <summary> Lines are dropped while no batch runs. </summary>
    Public Sub WriteToStatusLogger(ByVal strStatus As String)
        If mstatuswriter IsNot Nothing Then mstatuswriter.WriteLine(strStatus)
    End Sub

#End Region
End Class
