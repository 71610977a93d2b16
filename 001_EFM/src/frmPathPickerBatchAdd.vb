' A dialog for choosing a flow pathname and a second pathname (a stage series, or a rating curve
' when the box is checked) from the catalog of a DSS file. The chosen parts and the shared date
' period are written into a copy of an XML DSSinfo element. A timer runs the loading one step per
' tick, with the step held in mlngState: write the catalog file, read it into a DataTable, set the
' row filter, then fill the tree grouped by the E, A, B, C and F parts. Selecting a leaf rebuilds
' its pathname from the tree path and looks up its dates in the table; CheckConcurrentDates then
' narrows the period to where flow and stage overlap. Closing with OK runs IsValid and then
' UpdateDSSInfo, and a failed check keeps the dialog open.
Option Strict Off
Option Explicit On
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class frmPathPickerBatchAdd
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Control that SetFocusElsewhere focuses; AfterSelect sets it just before queuing that call
    ''' with BeginInvoke.
    ''' </summary>
    Private myControl As Control
    ''' <summary>
    ''' One row per catalog pathname, with columns RecNum, Tag and A to F. CatalogAsDataTable
    ''' replaces it on each load, and the tree filling, PathnameExists and the date lookup all read
    ''' it.
    ''' </summary>
    Private mDatTable As DataTable
    ''' <summary>
    ''' Created fresh in timer state 0 and disposed by the Using block in RefreshCatalog, so it is
    ''' only meant to be used within one load.
    ''' </summary>
    Private mHecDssFile As EFMEngine.HecDssFile
    ''' <summary>
    ''' Raised when the DSS file cannot be opened; the timer's error handler shows it in hex, so
    ''' 7101 appears as 1BBD.
    ''' </summary>
    Private Const clngDssError As Integer = 7101
    ''' <summary>
    ''' Comma list of part columns that serves as the sort string for DataTable.Select and, with the
    ''' commas removed, as the tree levels from top to bottom.
    ''' </summary>
    Private mstrGroupOrder As String = ""
    ''' <summary>
    ''' Row filter for the tree: "E='1DAY'" when only daily series are wanted, otherwise empty so
    ''' every row is kept.
    ''' </summary>
    Private mstrFilter As String = ""
    Private mstrDSSfilename As String = ""
    ''' <summary>
    ''' Set by the caller before the form loads; it also turns off the non-daily warning in IsValid.
    ''' </summary>
    Public ShowJustDaily As Boolean
    ''' <summary>
    ''' Deep clone of the element given to the constructor; UpdateDSSInfo writes only to this copy,
    ''' and the caller reads it back through DssInfo.
    ''' </summary>
    Private mDssInfo As Xml.XmlElement
    ''' <summary>
    ''' Loading step run by tmrCatalog_Tick: 0 checks the file, 1 to 4 are the load steps, and 5 or
    ''' more finishes. Cancel and errors set it to 99, so the next tick ends the load, and any value
    ''' above 0 means a load is running.
    ''' </summary>
    Private mlngState As Integer
    ''' <summary>
    ''' C part of the chosen flow pathname, up to the first hyphen.
    ''' </summary>
    Private mstrPrimVariable As String = ""
    ''' <summary>
    ''' A default Date (Nothing) means no period is known for that series. Select sets these from
    ''' the catalog, while LoadCurrentIndex and the rating-curve toggle clear them.
    ''' </summary>
    Private datFirstFlow As Date
    Private datLastFlow As Date
    Private datFirstStage As Date
    Private datLastStage As Date
    Private mIntCurrentIndex
    Private mstrToolTipTextSetNextButton = ""

    Public WriteOnly Property CurrentIndex() As Integer
        Set(ByVal Val As Integer)
            mIntCurrentIndex = Val
        End Set
    End Property

    ''' <summary>The copy of the DSSinfo given, holding the parts and dates chosen once closed with OK.</summary>
    Public ReadOnly Property DssInfo() As Xml.XmlElement
        Get
            Return mDssInfo
        End Get
    End Property

    ''' <summary>
    ''' Lower case of the flow C part before its first hyphen, so "FLOW-OBS" gives "flow"; it stays
    ''' empty until a flow pathname has been selected.
    ''' </summary>
    Public ReadOnly Property AnalysisVariable() As String
        Get
            AnalysisVariable = mstrPrimVariable.ToLower
        End Get
    End Property

    ''' <summary>
    ''' The load runs on the UI thread inside timer ticks, so Refresh repaints the status at once;
    ''' otherwise the text would only show after the step ends.
    ''' </summary>
    Private WriteOnly Property Mess() As String
        Set(ByVal Val As String)
            lblStatus.Text = Val
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Called on Load before LoadCurrentIndex, which then replaces the optFlow and optStage
    ''' captions with ones based on the stored C parts.
    ''' </summary>
    Private Sub SetUIChanges()
        Me.chkRatingCurve.Text = EFM_RM.GetString("01034") '"Select rating curve as second series"
        Me.fraStatus.Text = EFM_RM.GetString("01035") ' "Status"
        Me.lblStatus.Text = EFM_RM.GetString("01036") '"Idle"
        Me.fraSelection.Text = EFM_RM.GetString("01037") ' "Selected Pathnames"
        Me.optStage.Text = EFM_RM.GetString("01038") '"&Stage"
        Me.optFlow.Text = EFM_RM.GetString("01039") '"&Flow"
        Me.lblTo.Text = String.Format("{0}:", EFM_RM.GetString("01040")) '"To"
        Me.lblFrom.Text = String.Format("{0}:", EFM_RM.GetString("01041")) '"From"
        Me.cmdRefresh.Text = EFM_RM.GetString("01042")
        Me.cmdSelect.Text = EFM_RM.GetString("01043")
        Me.Text = EFM_RM.GetString("01044")
        Me.cmdCancel.Text = EFM_RM.GetString("00001") '"&Cancel"
        Me.cmdOK.Text = EFM_RM.GetString("00000") '"&OK"
    End Sub

    ''' <summary>
    ''' dssinfo must not be Nothing, because CloneNode is called on it. The group order leaves out
    ''' D, so each leaf stands for all date blocks of one series.
    ''' </summary>
    Public Sub New(ByVal FileDSS As String, ByVal dssinfo As Xml.XmlElement)
        MyBase.New()
        InitializeComponent()
        mstrDSSfilename = FileDSS
        Me.mDssInfo = dssinfo.CloneNode(True)
        Me.mstrGroupOrder = "E,A,B,C,F"
    End Sub

    ''' <summary>
    ''' Works in two phases. Substate 0 writes a new catalog file to a temp name. Substate 1 reads
    ''' that file into mDatTable and deletes it. The Static name lasts between calls, which links
    ''' the two phases; if it is empty or the file is gone, substate 1 writes a catalog instead of
    ''' reading one.
    ''' </summary>
    Private Sub RefreshCatalog(ByVal substate As Integer)
        Static strCatFileName As String = ""

        ' Without a file name neither phase does anything.
        If mstrDSSfilename = "" Then Exit Sub
        If substate = 0 OrElse strCatFileName = "" OrElse Not File.Exists(strCatFileName) Then
            Mess = String.Format("{0}...", EFM_RM.GetString("01045")) '"Getting Catalog"
            If IsNothing(mHecDssFile) Then mHecDssFile = New EFMEngine.HecDssFile
            ' GetTempFileName reserves a unique name; its empty file is deleted at once and the
            ' catalog goes to that name plus ".EFM.dsc", e.g. "tmpA1.tmp.EFM.dsc".
            If strCatFileName <> "" Then File.Delete(strCatFileName)
            Dim strTempName As String = Path.GetTempFileName
            strCatFileName = strTempName & ".EFM.dsc"
            File.Delete(strTempName)
            ' Using disposes mHecDssFile at the end of the block, which is why timer state 0
            ' creates a new one before every load.
            Using mHecDssFile
                ' A non-zero result from ZOPEN counts as failure; Err.Raise jumps to the error
                ' handler in tmrCatalog_Tick, which shows the state and error and stops the load.
                If mHecDssFile.ZOPEN(mstrDSSfilename) <> 0 Then
                    Err.Raise(clngDssError, , EFM_RM.GetString("01048") & " " & mstrDSSfilename)
                End If
                mHecDssFile.MakeCat(strCatFileName)
                mHecDssFile.ZCLOSE()
            End Using
        Else
            Mess = String.Format("{0}...", EFM_RM.GetString("01046")) '"Loading Catalog"
            ' Finally deletes the catalog even when parsing fails, so the next load always writes
            ' a fresh one.
            Try
                CatalogAsDataTable(strCatFileName)
            Finally
                File.Delete(strCatFileName)
            End Try
            ' With no rows the tree later shows only the file node.
            If mDatTable.Rows.Count = 0 Then
                Mess = String.Format("{0}", EFM_RM.GetString("01047")) '"No Catalog Pathnames"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only clears the tree and chooses the filter; the sorting itself happens in the Select call
    ''' of FillTreeViewFromDataTable. The first status text is replaced at once by the row count.
    ''' </summary>
    Private Sub SortAndGroupDataTable()
        Mess = String.Format("{0}...", EFM_RM.GetString("01049")) '"Sorting"
        tvCatalog.Nodes.Clear()
        Mess = String.Format("{0} {1} {2}...", EFM_RM.GetString("01050"), mDatTable.Rows.Count, EFM_RM.GetString("01051"))
        With mDatTable
            If ShowJustDaily Then
                mstrFilter = "E='1DAY'"
            Else
                mstrFilter = String.Empty
            End If
        End With
    End Sub

    ''' <summary>
    ''' Walks the filtered rows in sorted order and, for each level, compares the row's part with
    ''' the value the previous row had at that level. On a change it adds a node under the current
    ''' node of the level above and resets all deeper levels, so they get new nodes even when their
    ''' text repeats. For rows (1DAY,A1,B1,FLOW,F1) and then (1DAY,A1,B2,FLOW,F1), E and A match, so
    ''' a new B2 node goes under the existing A1 node, followed by new FLOW and F1 nodes beneath it.
    ''' </summary>
    Private Sub FillTreeViewFromDataTable()
        Dim Newnodes(6) As TreeNode
        ' "@" marks a level with no current node for this branch, so the next row always adds one
        ' there.
        Dim lastVal(5) As String
        Dim ValueToCompare As String = ""
        Dim lastkey As String

        ' "EABCF": each character names both a column and a tree level.
        lastkey = mstrGroupOrder.Replace(",", "")
        For I As Integer = 1 To 5
            lastVal(I - 1) = "@"
        Next I

        ' Root node named after the file; it has no Tag, which cmdSelect_Click turns into the key
        ' "".
        Newnodes(0) = tvCatalog.Nodes.Add(Path.GetFileName(mstrDSSfilename))
        Newnodes(0).Name = Newnodes(0).Text
        Newnodes(0).ImageKey = "FILE"
        Newnodes(0).SelectedImageKey = "FILE"


        ' Leaves just the file node; this also avoids dividing by zero on the next line.
        If Me.mDatTable.Rows.Count = 0 Then Return
        Mess = String.Format("{0}...", EFM_RM.GetString("01052")) '"Filling nodes"

        With mDatTable
            ' Share of 100 per row; 400 rows give 0.25.
            Dim percofSortedValue As Single = 100 / .Rows.Count
            ' nodepree(J) is the current node at level J and the parent for level J+1, with the
            ' root at index 0.
            Dim nodepree(lastkey.Length) As TreeNode
            nodepree(0) = Newnodes(0)
            Dim sortedValue As Single
            Dim lngSortedValuePer10 As Integer
            Dim lngSortedValuePer10Last As Integer
            ' The sort puts rows with equal leading parts next to each other, which the
            ' compare-with-previous grouping needs to avoid duplicate branches.
            For Each dr As DataRow In .Select(mstrFilter, mstrGroupOrder)
                Dim K As Integer = lastkey.Length
                For J As Integer = 1 To K
                    ValueToCompare = lastkey.Substring(J - 1, Math.Min(1, lastkey.Length - (J - 1)))
                    If CBool(lastVal(J - 1) <> dr(ValueToCompare).ToString) Then
                        lastVal(J - 1) = dr(ValueToCompare).ToString
                        Newnodes(J) = nodepree(J - 1).Nodes.Add("", lastVal(J - 1))
                        nodepree(J) = Newnodes(J)
                        Newnodes(J).Name = Newnodes(J).Text
                        ' Tag holds the part letter, which cmdSelect_Click uses as the key when it
                        ' walks up from a leaf; the same letter picks the node image.
                        Newnodes(J).Tag = ValueToCompare
                        Newnodes(J).ImageKey = ValueToCompare
                        Newnodes(J).SelectedImageKey = ValueToCompare
                        ' Resets every level below J, so the rest of this row builds a fresh chain
                        ' under the new node.
                        For K = J + 1 To lastkey.Length
                            lastVal(K - 1) = "@"
                        Next K
                    End If
                Next J
                ' keep track how  much of the sorting has taken place. Later we divide this by 10 to
                ' inform the user.
                sortedValue += percofSortedValue
                ' Inform the user after each 10% of sorting has taken place
                lngSortedValuePer10 = sortedValue \ 10
                ' Integer division makes the tens value change about every 10%; with 0.25 per row,
                ' a message shows roughly every 40 rows.
                If lngSortedValuePer10 = lngSortedValuePer10Last Then
                    ' do not repeat informing of the user until his next 10% of data has been sorted
                Else
                    ' Inform user of the progress, this is an expensive statement
                    Mess = String.Format("{0}... {1}{2}", EFM_RM.GetString("01052"), sortedValue, "%") '"Filling nodes"
                    lngSortedValuePer10Last = lngSortedValuePer10
                End If
            Next dr
        End With
        ' Scrolls so the first node under the file is in view.
        If Not IsNothing(Newnodes(0).FirstNode) Then Newnodes(0).FirstNode.EnsureVisible()
        Mess = String.Format("{0}", EFM_RM.GetString("00038")) '"Ready"
    End Sub

    ''' <summary>
    ''' Builds a new DataSet for each call and replaces mDatTable. It skips ten header lines and
    ''' splits each later line on "/": piece 0 holds the record number in its first eight characters
    ''' and a tag after them, and pieces 1 to 6 are parts A to F. For example, "      12 T12
    ''' /BASIN/GAGE/FLOW/01JAN2000/1DAY/OBS/" gives RecNum 12, Tag "T12", A "BASIN", B "GAGE", C
    ''' "FLOW", D "01JAN2000", E "1DAY" and F "OBS". A line with fewer than seven pieces throws.
    ''' </summary>
    Public Sub CatalogAsDataTable(ByVal strCatFileName As String)
        Dim lngRecNum As Integer
        Dim strTag As String = ""
        Dim PathName As String = ""
        Dim ExpectedParts() As String
        Dim drNew As DataRow

        Dim sDt As DataSet = New DataSet("DSSCatalog")
        With sDt
            mDatTable = .Tables.Add("PathNames")
            Dim strErrorMess As String = "CatAsDataSet"
            Try
                Dim W As Short = 80 'W for Width i.e.no of columns in Catalog File
                Dim sr As TextReader = Nothing
                ' ===========================================================
                With mDatTable.Columns
                    .Add("RecNum", System.Type.GetType("System.Int32"))
                    .Add("Tag", System.Type.GetType("System.String"))
                    .Add("A", System.Type.GetType("System.String"))
                    .Add("B", System.Type.GetType("System.String"))
                    .Add("C", System.Type.GetType("System.String"))
                    .Add("D", System.Type.GetType("System.String"))
                    .Add("E", System.Type.GetType("System.String"))
                    .Add("F", System.Type.GetType("System.String"))
                End With
                ' ===========================================================
                Dim Pn As EFMEngine.clsDom2Dss.typPathname = EFMEngine.clsDom2Dss.typPathname.CreateInstance
                'Open Catalog file in To Get B parts
                Try
                    sr = New StreamReader(strCatFileName)
                    ' Assume that the first 10 lines are header lines and do not contain pathnames
                    If sr.Peek <> -1 Then
                        For i As Integer = 1 To 10
                            sr.ReadLine()
                        Next
                    End If
                    Do While sr.Peek <> -1
                        ExpectedParts = Split(sr.ReadLine(), "/")
                        strTag = Trim(Mid(ExpectedParts(0), 9))
                        ' The first eight characters must be numeric or CLng throws and the whole
                        ' load fails; Tag takes the text from the ninth character on.
                        lngRecNum = CLng(ExpectedParts(0).Substring(0, 8).Trim())
                        With Pn
                            .a = ExpectedParts(1)
                            .b = ExpectedParts(2)
                            .c = ExpectedParts(3)
                            .d = ExpectedParts(4)
                            .e = ExpectedParts(5)
                            .f = ExpectedParts(6)
                        End With
                        drNew = mDatTable.NewRow
                        drNew("RecNum") = lngRecNum
                        drNew("Tag") = Trim(strTag)
                        drNew("A") = Pn.a
                        drNew("B") = Pn.b
                        drNew("C") = Pn.c
                        drNew("D") = Pn.d
                        drNew("E") = Pn.e
                        drNew("F") = Pn.f
                        mDatTable.Rows.Add(drNew)
                    Loop
                Catch exRead As Exception
                    ' Any read or parse error comes out as a new Exception with fixed text.
                    ' RefreshCatalog's Finally still deletes the file, and the timer's handler
                    ' shows the message.
                    Throw New Exception("Error vbObjectError + DSSErrors.dssCatalogIssue  in " & strErrorMess)
                Finally
                    ' Closes the reader in every case, so the file can be deleted afterwards.
                    If sr IsNot Nothing Then sr.Close()
                End Try
            Catch ex As Exception
                Throw ex
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Checks in this order: an empty flow or stage pathname (skipped when isSetNext is True), a
    ''' missing overlap of the two periods, and then a non-daily flow interval, which asks OK or
    ''' Cancel unless ShowJustDaily is set. Only the last check lets the user go on anyway.
    ''' </summary>
    Private Function IsValid(Optional ByVal isSetNext As Boolean = False) As Boolean
        ' This local hides the Mess property, so the texts set in this function go only to message
        ' boxes and not to the status label.
        Dim Mess As String = ""
        Dim answer As DialogResult
        Dim ExpectedParts() As String
        Dim validPath As Boolean = True

        ' "/////1DAY//" is the pathname LoadCurrentIndex builds when no parts are stored, so it
        ' marks a series that was never chosen.
        If Not isSetNext AndAlso (Me.lblPathnameFlow.Text = "/////1DAY//" OrElse _
                Me.lblPathnameStage.Text = "/////1DAY//") Then
            MessageBox.Show(String.Format("{0}.", EFM_RM.GetString("01054")), Application.ProductName, MessageBoxButtons.OK)
            validPath = False
        ElseIf Not CheckConcurrentDates() Then
            Dim caption As String = String.Format("{0}", EFM_RM.GetString("01053")) ' "Invalid Continuous Time-Period Selection"
            ' no concurrent dates found
            Mess = String.Format("{0}.", EFM_RM.GetString("01055"))
            MessageBox.Show(Mess, caption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            validPath = False
        Else
            ' Index 0 is the empty text before the leading slash and 1 to 6 are A to F, so index 5
            ' is E; "/A/B/FLOW//1HOUR/F/" gives "1HOUR" and triggers the warning.
            ExpectedParts = lblPathnameFlow.Text.Split("/")
            Dim partsS() As String = lblPathnameStage.Text.Split("/")
            If Not ShowJustDaily AndAlso ExpectedParts(5).ToUpper() <> "1DAY" Then
                Mess = String.Format("{0}.", EFM_RM.GetString("01056"))
                answer = MessageBox.Show(Mess, Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                If answer = DialogResult.Cancel Then
                    validPath = False
                End If
            End If
        End If
        IsValid = validPath
    End Function

    ''' <summary>
    ''' Starts the timer; after a finished load mlngState is back at 0, so the whole load runs
    ''' again.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefresh.Click
        tmrCatalog.Enabled = True
    End Sub

    ''' <summary>
    ''' Only a leaf is accepted. Walking from the leaf to the root collects Tag to Text pairs, and a
    ''' full-depth leaf gives six keys: "" for the file node plus E, A, B, C and F. The pathname is
    ''' then joined in A to F order with D left empty and goes to the flow or the stage label,
    ''' whichever option is checked. A flow choice whose C part is FLOW, with the rating curve not
    ''' checked, also offers the matching STAGE series when it exists in the catalog.
    ''' </summary>
    Private Sub cmdSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelect.Click
        Dim dictPathname As New SortedDictionary(Of String, String)
        ' Join order of the pathname; the "" key of the file node is not used.
        Dim parts As New List(Of String) From {"A", "B", "C", "D", "E", "F"} ' This must be reset to the last known parts each time
        Dim varParts() As String
        Dim answer As DialogResult
        Dim strVariable As String = ""
        Dim datFirst As Date
        Dim datLast As Date

        Dim i As Integer
        Dim Node As System.Windows.Forms.TreeNode = Me.tvCatalog.SelectedNode
        If Node Is Nothing Then Exit Sub

        If Node.GetNodeCount(False) = 0 Then ' A Leaf has been found
            Do
                ' The file node has no Tag, so it is stored under "".
                If String.IsNullOrEmpty(CStr(Node.Tag)) Then
                    Node.Tag = ""
                End If
                dictPathname.Add(CStr(Node.Tag), Node.Text)
                Node = Node.Parent
            Loop While Node IsNot Nothing
            ' Six keys only come from a leaf at the deepest level, so Select does nothing for a
            ' file node that has no children.
            If dictPathname.Count = 6 Then
                ' The tree holds no dates, so D is added as empty, giving for example
                ' "/A/B/FLOW//1DAY/F/".
                dictPathname("D") = ""
                i = 0
                Dim vv(5) As String
                For Each sKey As String In parts
                    vv(i) = dictPathname(sKey)
                    i += 1
                Next

                'Call check here if time period exists for the two variables FLOW and STAGE
                SetMinMaxDatesFromDataTable(dictPathname, datFirst, datLast)

                If Me.optFlow.Checked Then
                    Me.datFirstFlow = datFirst
                    Me.datLastFlow = datLast
                    Me.lblPathnameFlow.Text = "/" & Join(vv, "/") & "/"
                    Dim ExpectedParts() As String = lblPathnameFlow.Text.Split("/")
                    ' Index 3 is the C part, and only the text before the first hyphen counts, so
                    ' "FLOW-OBS" gives "FLOW".
                    Me.mstrPrimVariable = ExpectedParts(3)
                    varParts = Me.mstrPrimVariable.Split("-")
                    Me.mstrPrimVariable = varParts(0)
                    Me.lblPathnameFlow.Visible = True
                    If Me.mstrPrimVariable = "FLOW" Then
                        Me.optFlow.Text = EFM_RM.GetString("01060")
                        If Me.chkRatingCurve.CheckState <> System.Windows.Forms.CheckState.Checked Then
                            ' Replace swaps every "FLOW" in C, so "FLOW-OBS" becomes "STAGE-OBS";
                            ' updating dictPathname makes PathnameExists and the date lookup
                            ' search the stage series.
                            vv(2) = vv(2).Replace(Me.mstrPrimVariable, "STAGE")
                            dictPathname("C") = vv(2)
                            If Me.PathnameExists(dictPathname) Then
                                ' Stage is marked as the next target before the question; a Yes
                                ' fills it at once and switches back to flow.
                                optStage.Checked = True
                                Dim strMessage As String

                                CenterMessageBox(Me.Handle.ToInt32)
                                strMessage = String.Format("{0}?", EFM_RM.GetString("01057")) ' "Is stage data also required"
                                answer = MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                If answer = DialogResult.Yes Then
                                    Me.lblPathnameStage.Text = "/" & Join(vv, "/") & "/"
                                    Me.optFlow.Checked = True
                                    Me.optStage.Text = EFM_RM.GetString("01058")
                                    ' Cleared so the stage lookup does not start from the flow
                                    ' dates still held in these variables.
                                    datFirst = Nothing
                                    datLast = Nothing
                                    SetMinMaxDatesFromDataTable(dictPathname, datFirst, datLast)
                                    Me.datFirstStage = datFirst
                                    Me.datLastStage = datLast
                                    Me.cmdOK.Focus()
                                Else
                                    Me.optStage.Checked = True
                                    Me.cmdSelect.Focus()
                                End If
                            Else
                                Me.optStage.Checked = True
                                Me.cmdSelect.Focus()
                            End If
                        Else
                            Me.optStage.Checked = True
                            Me.cmdSelect.Focus()
                        End If
                    Else
                        ' A flow C part that is not FLOW gets another caption, and the next Select
                        ' fills the stage.
                        Me.optFlow.Text = EFM_RM.GetString("01061")
                        Me.optStage.Checked = True
                        Me.cmdSelect.Focus()
                    End If
                ElseIf Me.optStage.Checked Then
                    Me.datFirstStage = datFirst
                    Me.datLastStage = datLast
                    Me.lblPathnameStage.Text = "/" & Join(vv, "/") & "/"
                    Dim ExpectedPartsS() As String = Me.lblPathnameStage.Text.Split("/")
                    strVariable = ExpectedPartsS(3)
                    varParts = strVariable.Split("-")
                    strVariable = varParts(0)
                    If strVariable = "STAGE" Then
                        Me.optStage.Text = EFM_RM.GetString("01058")
                    Else
                        Me.optStage.Text = EFM_RM.GetString("01059")
                    End If
                    ' After a stage choice the next Select goes back to the flow.
                    Me.optFlow.Checked = True
                    Me.cmdOK.Focus()
                End If
                ' The result is not used here; the call only updates the date labels to the
                ' overlap or to "?".
                CheckConcurrentDates()
            End If
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' DO NOT set DialogResult here, as the Cancel property of the connected button does that
        If mlngState > 0 Then
            Mess = String.Format("{0}", EFM_RM.GetString("01062")) '"Operation Cancelled"
            mlngState = 99
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Stores the A, B, C and F parts of both labels plus both date labels. D and E are not stored,
    ''' and LoadCurrentIndex always rebuilds E as "1DAY". A checked box (1) gives "true", anything
    ''' else "false".
    ''' </summary>
    Private Sub UpdateDSSInfo()
        Dim ExpectedPartsF() As String = lblPathnameFlow.Text.Split("/")
        Dim ExpectedPartsS() As String = lblPathnameStage.Text.Split("/")
        If Not IsNothing(mDssInfo) Then
            With mDssInfo
                .SetAttribute("ApartFlow", ExpectedPartsF(1))
                .SetAttribute("ApartStage", ExpectedPartsS(1))
                .SetAttribute("BpartFlow", ExpectedPartsF(2))
                .SetAttribute("BpartStage", ExpectedPartsS(2))
                .SetAttribute("CpartFlow", ExpectedPartsF(3))
                .SetAttribute("CpartStage", ExpectedPartsS(3))
                .SetAttribute("FpartFlow", ExpectedPartsF(6))
                .SetAttribute("FpartStage", ExpectedPartsS(6))
                .SetAttribute("starting", Me.lblDateFrom.Text)
                .SetAttribute("ending", Me.lblDateTo.Text)
                .SetAttribute("RatingCurve", IIf(Me.chkRatingCurve.CheckState, "true", "false").ToLower())
            End With
        End If
    End Sub

    ''' <summary>
    ''' Handles every close, but only an OK close is checked and saved.
    ''' </summary>
    Private Sub frmPathPicker_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Only an OK close is checked: an invalid selection keeps the dialog open, a valid one
            ' is written to the DSSinfo.
            If Not IsValid() Then e.Cancel = True Else UpdateDSSInfo()
        End If
    End Sub

    ''' <summary>
    ''' Starts the load when there is no file name or when an existing .DSS file is given. It then
    ''' rebuilds both labels from the DSSinfo attributes, with D empty and E "1DAY"; missing
    ''' attributes give empty parts, so nothing stored shows as "/////1DAY//". The period variables
    ''' are cleared, so CheckConcurrentDates falls back to the stored date labels. Timer state 0
    ''' also calls this method and sets mlngState to 99 only afterwards, so that value is the one
    ''' that stays.
    ''' </summary>
    Private Sub LoadCurrentIndex()
        Dim astrFlowParts(5) As String
        Dim astrStageParts(5) As String
        ' An empty name still starts the timer so that state 0 can show the "specify a file"
        ' status; a missing or non-DSS file does not start it here.
        If mstrDSSfilename = "" Then
            mlngState = 0
            tmrCatalog.Enabled = True
            cmdSelect.Enabled = False
        ElseIf File.Exists(mstrDSSfilename) AndAlso Path.GetExtension(mstrDSSfilename).ToUpper() = ".DSS" Then
            tmrCatalog.Enabled = True
            cmdSelect.Enabled = False
            mlngState = 0
        End If

        datFirstFlow = Nothing
        datLastFlow = Nothing
        datFirstStage = Nothing
        datLastStage = Nothing

        Dim varFirstFlow

        With mDssInfo
            astrFlowParts(0) = IIf(.HasAttribute("ApartFlow"), CStr(.GetAttribute("ApartFlow")), "")
            astrStageParts(0) = IIf(.HasAttribute("ApartStage"), CStr(.GetAttribute("ApartStage")), "")
            astrFlowParts(1) = IIf(.HasAttribute("BpartFlow"), CStr(.GetAttribute("BpartFlow")), "")
            astrStageParts(1) = IIf(.HasAttribute("BpartStage"), CStr(.GetAttribute("BpartStage")), "")
            astrFlowParts(2) = IIf(.HasAttribute("CpartFlow"), CStr(.GetAttribute("CpartFlow")), "")
            astrStageParts(2) = IIf(.HasAttribute("CpartStage"), CStr(.GetAttribute("CpartStage")), "")
            astrFlowParts(3) = ""
            astrStageParts(3) = ""
            astrFlowParts(4) = "1DAY"
            astrStageParts(4) = "1DAY"
            astrFlowParts(5) = IIf(.HasAttribute("FpartFlow"), CStr(.GetAttribute("FpartFlow")), "")
            astrStageParts(5) = IIf(.HasAttribute("FpartStage"), CStr(.GetAttribute("FpartStage")), "")

            ' Recompose the complete pathname in Flow and Stage
            Me.lblPathnameStage.Text = String.Format("/{0}/", String.Join("/", astrStageParts)).ToUpper
            Me.lblPathnameFlow.Text = String.Format("/{0}/", String.Join("/", astrFlowParts)).ToUpper

            Me.lblDateFrom.Text = IIf(.HasAttribute("starting"), CStr(.GetAttribute("starting")), "")
            Me.lblDateTo.Text = IIf(.HasAttribute("ending"), CStr(.GetAttribute("ending")), "")

            ' The attribute arrives as text, and an empty value becomes the integer 0. So "" gives
            ' unchecked through the integer branch, "true" gives checked through TryParse, and "1"
            ' gives unchecked because TryParse fails.
            varFirstFlow = IIf(.HasAttribute("RatingCurve"), CStr(.GetAttribute("RatingCurve")), "")
            If Len(CStr(varFirstFlow)) = 0 Then varFirstFlow = 0
            Dim bIsRating As Boolean = False
            If Convert.IsDBNull(varFirstFlow) Then
                bIsRating = True
            ElseIf TypeOf varFirstFlow Is String Then
                Boolean.TryParse(CStr(varFirstFlow), bIsRating)
            Else
                bIsRating = (CInt(varFirstFlow) <> 0)
            End If
            ' 1 is CheckState.Checked and 0 is Unchecked.
            Me.chkRatingCurve.CheckState = IIf(bIsRating, 1, 0)

            ' With the rating curve checked the stage E part is blanked instead of "1DAY".
            If Me.chkRatingCurve.CheckState Then
                astrStageParts(4) = ""
                lblPathnameStage.Text = String.Format("/{0}/", String.Join("/", astrStageParts)).ToUpper
            End If
        End With

        Mess = 0
        lblStatus.SendToBack()
        tvCatalog.BringToFront()

        ' Flow is always the first target after loading.
        Me.optFlow.Checked = True
        Me.optStage.Checked = False
        Me.optFlow.Text = EFM_RM.GetString("01060") 'FLOW
        Me.optStage.Text = EFM_RM.GetString("01058") ' "(Possible) &Stage"
        ' A stored flow C part that does not start with FLOW gets another caption; the stage check
        ' below works the same way.
        If mDssInfo.HasAttribute("CpartFlow") Then
            If Not mDssInfo.GetAttribute("CpartFlow").StartsWith("FLOW") Then
                Me.optFlow.Text = EFM_RM.GetString("01061") ' "(Possible) &Flow"
            End If
        End If
        If mDssInfo.HasAttribute("CpartStage") Then
            If Not mDssInfo.GetAttribute("CpartStage").StartsWith("STAGE") Then
                Me.optStage.Text = EFM_RM.GetString("01059") ' "&Stage"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Captions are set first, then LoadCurrentIndex may replace the option texts, and then the
    ''' layout is done once by calling the resize handler directly.
    ''' </summary>
    Private Sub frmPathPicker_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.DefInstance.Icon
        SetUIChanges()
        LoadCurrentIndex()
        frmPathPicker_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Lays out the controls in twips through the VB6 conversions. Max keeps sizes at 0 or more
    ''' when the window is small, and the selection frame at 200 twips or more.
    ''' </summary>
    Private Sub frmPathPicker_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        fraSelection.Top = Me.ClientRectangle.Height - fraSelection.Height
        tvCatalog.Height = VB6.TwipsToPixelsY(Max(VB6.PixelsToTwipsY(Me.ClientRectangle.Height) - VB6.PixelsToTwipsY(fraSelection.Height) - 100, 0))
        tvCatalog.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(Me.ClientRectangle.Width) - 1000 - VB6.PixelsToTwipsX(cmdOK.Width), 0))
        MoveButton(cmdOK)
        MoveButton(cmdCancel)
        MoveButton(cmdSelect)
        MoveButton(cmdRefresh)
        chkRatingCurve.Left = tvCatalog.Width + VB6.TwipsToPixelsX(170)
        fraStatus.Left = (tvCatalog.Width - fraStatus.Width) / 2
        fraStatus.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(Me.ClientRectangle.Width) - VB6.PixelsToTwipsX(tvCatalog.Width) - 200, 0))
        lblStatus.Width = fraStatus.Width - VB6.TwipsToPixelsX(150)
        fraSelection.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(Me.ClientRectangle.Width) - 100, 200))
        lblPathnameFlow.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(fraSelection.Width) - VB6.PixelsToTwipsX(lblPathnameFlow.Left) - 200, 0))
        lblPathnameStage.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(fraSelection.Width) - VB6.PixelsToTwipsX(lblPathnameStage.Left) - 200, 0))
    End Sub

    ''' <summary>
    ''' Larger of two integers, used by the layout to clamp sizes.
    ''' </summary>
    Private Function Max(ByRef a As Integer, ByRef b As Integer) As Integer
        If a > b Then
            Max = a
        Else
            Max = b
        End If
    End Function

    ''' <summary>
    ''' Puts a button in the column to the right of the tree, 500 twips from its edge.
    ''' </summary>
    Private Sub MoveButton(ByRef cmd As Button)
        cmd.Left = tvCatalog.Width + VB6.TwipsToPixelsX(500)
    End Sub


    ''' <summary>
    ''' Drops the table and the file object when the form closes.
    ''' </summary>
    Private Sub frmPathPicker_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.FormClosed
        ' This is called when App unloads the form after hide or exit
        mDatTable = Nothing
        mHecDssFile = Nothing
    End Sub


    ''' <summary>
    ''' Runs one step per tick so the form repaints between steps. State 0 checks the file, 1 writes
    ''' the catalog, 2 reads it, 3 sets the filter, 4 fills the tree, and any higher value shows the
    ''' tree, stops the timer and resets to 0. A missing or non-DSS file stops at state 0 with the
    ''' tree hidden and all buttons off.
    ''' </summary>
    Private Sub tmrCatalog_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrCatalog.Tick
        ' Any error jumps to ErrorHandler below.
        On Error GoTo ErrorHandler
        Select Case mlngState

            Case 0
                tvCatalog.Visible = False
                Mess = ""
                mHecDssFile = Nothing
                mHecDssFile = New EFMEngine.HecDssFile
                cmdOK.Enabled = False
                cmdRefresh.Enabled = False
                cmdSelect.Enabled = False
                If mstrDSSfilename = "" OrElse Not File.Exists(mstrDSSfilename) OrElse _
                        (File.Exists(mstrDSSfilename) AndAlso Path.GetExtension(mstrDSSfilename).ToUpper() <> ".DSS") Then
                    Me.LoadCurrentIndex()
                    lblStatus.Text = String.Format("{0}...", EFM_RM.GetString("01063")) '"Idle: Please, specify a file"
                    chkRatingCurve.Enabled = False
                    fraSelection.Enabled = False
                    tvCatalog.Visible = False
                    tmrCatalog.Enabled = False
                    mlngState = 99
                    Exit Sub
                Else
                    chkRatingCurve.Enabled = True
                    fraSelection.Enabled = True
                End If
                SetNextState()
            Case 1
                RefreshCatalog(0)
                SetNextState()
            Case 2
                chkRatingCurve.Enabled = True
                fraSelection.Enabled = True
                RefreshCatalog(1)
                SetNextState()
            Case 3
                SortAndGroupDataTable()
                SetNextState()
            Case 4
                FillTreeViewFromDataTable()
                SetNextState()
            Case Else
                tvCatalog.Visible = True
                tmrCatalog.Enabled = False
                mlngState = 0
                mHecDssFile = Nothing
                cmdOK.Enabled = True
                cmdRefresh.Enabled = True
        End Select
        Exit Sub
ErrorHandler:
        ' Shows the failed state and the error number in hex. Setting 99 with the timer still on
        ' makes the next tick run the final step, which re-enables the buttons and shows whatever
        ' tree was built, leaving this text in place.
        lblStatus.Text = String.Format("{0} {1}, {2} {3}", EFM_RM.GetString("01064"), mlngState, EFM_RM.GetString("01065"), Err.Number.ToString("X") & vbCrLf & Err.Description)
        mlngState = 99
    End Sub

    ''' <summary>
    ''' Moves to the next load step, which runs on the next tick.
    ''' </summary>
    Private Sub SetNextState()

        mlngState += 1

    End Sub

    Private Sub tvCatalog_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tvCatalog.DoubleClick
        Dim Node As TreeNode = Me.tvCatalog.SelectedNode
        If Node Is Nothing Then Exit Sub
        ' A double-click on a leaf does the same as the Select button.
        If Node.GetNodeCount(False) = 0 Then ' A Leaf also needs a response
            cmdSelect_Click(Me.cmdSelect, New EventArgs())
        End If

    End Sub

    Private Sub tvCatalog_AfterExpand(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles tvCatalog.AfterExpand
        ' Quick fix for single flowless node(s)
        Dim Node As TreeNode = eventArgs.Node

        ' A node with just one child opens that child too, so a chain of single-child levels
        ' unfolds through repeated AfterExpand events.
        If Node.GetNodeCount(False) = 1 Then
            Node.FirstNode.Expand()
        End If

    End Sub

    Private Sub tvCatalog_AfterSelect(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles tvCatalog.AfterSelect
        Dim Node As TreeNode = eventArgs.Node
        ' Select is enabled only for leaves; focus moves to it after this event has finished,
        ' through BeginInvoke.
        cmdSelect.Enabled = Node.GetNodeCount(False) = 0
        If cmdSelect.Enabled Then
            myControl = cmdSelect
            BeginInvoke(New AsyncDelegate(AddressOf Me.SetFocusElsewhere))
        End If
    End Sub

    ''' <summary>
    ''' Matches A, B, C, E and F and ignores D, so any date block of the series counts. Quotes are
    ''' doubled for the DataTable expression syntax, so O'BRIEN becomes 'O''BRIEN'.
    ''' </summary>
    Private Function PathnameExists(ByRef dictPathname As SortedDictionary(Of String, String)) As Boolean
        Dim dr() As DataRow
        Dim strSelectCriteria As String
        strSelectCriteria = "A='" & dictPathname("A").ToString.Replace("'", "''") _
        & "' and B='" & dictPathname("B").ToString.Replace("'", "''") _
        & "' and C='" & dictPathname("C").ToString.Replace("'", "''") _
        & "' and E='" & dictPathname("E").ToString.Replace("'", "''") _
        & "' and F='" & dictPathname("F").ToString.Replace("'", "''") & "'"
        dr = mDatTable.Select(strSelectCriteria)
        PathnameExists = (dr.Length > 0)
        dr = Nothing
    End Function

    ''' <summary>
    ''' Finds every catalog row of the series, one per D block, and keeps the earliest and latest D
    ''' that parse as dates; a default Date counts as unset, and rows whose D does not parse are
    ''' skipped. D values parsing to 1 Jan 2000 and 1 Jan 2001 give first 1 Jan 2000 and last 1 Jan
    ''' 2001. No matching row clears the date labels and leaves both dates as they came in.
    ''' </summary>
    Private Sub SetMinMaxDatesFromDataTable(ByRef dictPathname As IDictionary, ByRef datFirst As Date, ByRef datLast As Date)
        Dim dr() As DataRow
        Dim strSelectCriteria As String

        Dim datTmp As Date
        strSelectCriteria = String.Format("A='{0}' And B='{1}' And C='{2}' And E='{3}' And F='{4}'",
            dictPathname("A").ToString.Replace("'", "''"),
            dictPathname("B").ToString.Replace("'", "''"),
            dictPathname("C").ToString.Replace("'", "''"),
            dictPathname("E").ToString.Replace("'", "''"),
            dictPathname("F").ToString.Replace("'", "''"))

        dr = mDatTable.Select(strSelectCriteria)
        If dr.Length = 0 Then
            Me.lblDateFrom.Text = ""
            Me.lblDateTo.Text = ""
        Else
            For Each row As DataRow In dr
                If Date.TryParse(row.Item("D").ToString, datTmp) Then
                    If Date.Compare(datTmp, datFirst) < 0 OrElse Date.Compare(datFirst, Nothing) = 0 Then datFirst = datTmp
                    If Date.Compare(datTmp, datLast) > 0 OrElse Date.Compare(datLast, Nothing) = 0 Then datLast = datTmp
                End If
            Next
            If Date.Compare(datFirst, Nothing) <> 0 OrElse Date.Compare(datLast, Nothing) <> 0 Then
                ' Called with the file name, the parts and both dates once at least one of them is
                ' set.
                GetTrueStartEndTimes(mstrDSSfilename, dictPathname, datFirst, datLast)
            End If
        End If
        dr = Nothing
    End Sub

    ''' <summary>
    ''' Returns whether the chosen period is non-empty and writes it to the date labels. With the
    ''' rating curve checked it uses the flow period, or the stage period when there is no flow.
    ''' Otherwise it takes the later start and the earlier end, ignoring an unset end. For example,
    ''' flow 01/01/2000 to 12/31/2005 with stage 06/01/2002 to 12/31/2010 gives 06/01/2002 to
    ''' 12/31/2005. A start after the end shows "?" in both labels.
    ''' </summary>
    Private Function CheckConcurrentDates() As Boolean
        Dim datFirst As Date
        Dim datLast As Date

        CheckConcurrentDates = False
        Dim USCultureF As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

        ' With no period from a selection, the stored label dates in MM/dd/yyyy are taken as the
        ' flow period, which keeps a DSSinfo period after loading.
        If Date.Compare(datFirstFlow, Nothing) = 0 AndAlso _
        Date.Compare(datFirstStage, Nothing) = 0 Then
            Dim isDateFromParsed As Boolean = DateTime.TryParseExact(Me.lblDateFrom.Text, "MM/dd/yyyy", _
                        System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, CDate(Nothing))
            Dim isDateToParsed As Boolean = DateTime.TryParseExact(Me.lblDateTo.Text, "MM/dd/yyyy", _
                        System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, CDate(Nothing))
            If isDateFromParsed AndAlso isDateToParsed Then
                datFirstFlow = DateTime.Parse(Me.lblDateFrom.Text, System.Globalization.CultureInfo.InvariantCulture)
                datLastFlow = DateTime.Parse(Me.lblDateTo.Text, System.Globalization.CultureInfo.InvariantCulture)
            End If
        End If

        If Me.chkRatingCurve.CheckState Then
            If Date.Compare(datFirstFlow, Nothing) <> 0 Then
                datFirst = datFirstFlow
                datLast = datLastFlow
            ElseIf Date.Compare(datFirstStage, Nothing) <> 0 Then
                datFirst = datFirstStage
                datLast = datLastStage
            End If
        Else
            'Calculate minimum overlapping time-period using concurrent dates
            'when rating curve is not selected as second series
            'Find Start of Selection
            If Date.Compare(datFirstFlow, datFirstStage) > 0 Then
                datFirst = datFirstFlow
            Else
                datFirst = datFirstStage
            End If
            'find End of Selection
            'One date is always greater than zero, if zero it is not in the datatable
            'Ensure that dates here are not equal to zero
            If Date.Compare(datLastFlow, Nothing) > 0 AndAlso Date.Compare(datLastStage, Nothing) > 0 Then
                If Date.Compare(datLastFlow, datLastStage) < 0 Then
                    datLast = datLastFlow
                Else
                    datLast = datLastStage
                End If
            ElseIf Date.Compare(datLastFlow, Nothing) > 0 Then
                datLast = datLastFlow
            ElseIf Date.Compare(datLastStage, Nothing) > 0 Then
                datLast = datLastStage
            End If
        End If

        If Date.Compare(datFirst, datLast) > 0 Then
            CheckConcurrentDates = False
            lblDateFrom.Text = "?"
            lblDateTo.Text = "?"
        Else
            CheckConcurrentDates = True
            ' An unset date is shown as empty. The US culture and MM/dd/yyyy match the parse
            ' above, so the labels read back correctly after UpdateDSSInfo stores them.
            lblDateFrom.Text = IIf(Date.Compare(datFirst, Nothing) = 0, "", datFirst.ToString("MM/dd/yyyy", USCultureF))
            lblDateTo.Text = IIf(Date.Compare(datLast, Nothing) = 0, "", datLast.ToString("MM/dd/yyyy", USCultureF))
        End If

    End Function
    ' Setting the focus with Control.BeginInvoke() ensures that the focus is
    ' not set until the current event handler has returned to the message loop.
    Private Delegate Sub AsyncDelegate()

    ''' <summary>
    ''' Runs through BeginInvoke after the AfterSelect handler has returned, and focuses whatever
    ''' myControl holds at that moment.
    ''' </summary>
    Private Sub SetFocusElsewhere()
        myControl.Focus()
    End Sub

    ''' <summary>
    ''' The pathname the next Select fills, flow or stage, is shown in bold.
    ''' </summary>
    Private Sub optFlow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFlow.CheckedChanged, optStage.CheckedChanged
        ' Both option buttons share this handler, so each change updates both labels.
        lblPathnameFlow.Font = New Font(lblPathnameFlow.Font, If(optFlow.Checked, FontStyle.Bold, FontStyle.Regular))
        lblPathnameStage.Font = New Font(lblPathnameStage.Font, If(optStage.Checked, FontStyle.Bold, FontStyle.Regular))
    End Sub

    ''' <summary>
    ''' The user changed the kind of the second series, stage series or rating curve: the stage
    ''' pathname chosen before is not of that kind, so it is cleared and the period follows the
    ''' flow alone. With the flow chosen, the next Select fills the stage.
    ''' </summary>
    Private Sub chkRatingCurve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRatingCurve.Click
        ' "/////1DAY//" is the empty-pathname value that IsValid rejects.
        lblPathnameStage.Text = "/////1DAY//"
        datFirstStage = Nothing
        datLastStage = Nothing
        If lblPathnameFlow.Text <> "/////1DAY//" Then optStage.Checked = True
        CheckConcurrentDates()
    End Sub

End Class
