' Lets the user pick a flow series and a matching stage series or rating curve from a DSS file for
' one entry of the loaded model data, then stores the chosen pathname parts and period back into
' that entry. Opening or refreshing starts a timer-driven state machine that catalogues the file
' into a temporary file, reads the catalog into a DataTable, chooses a row filter and groups the
' rows into a tree by pathname part. Selecting a leaf fills the flow or stage pathname label and
' its dates, and CheckConcurrentDates narrows the two ranges to their shared period. On OK or
' Set/Next, IsValid checks the labels and dates and UpdateDSSInfo writes them to the entry's XML
' element and to QZData. The steps share state through form fields: the catalog table, the state
' number, the pathname labels and the first and last dates of each series.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports EFMEngine.clsDom2Dss
Imports System.Globalization
Imports System.IO

Friend Class frmPathPicker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared default instance handed out by DefInstance, kept from the VB6 form model.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmPathPicker
    ''' <summary>
    ''' True only while DefInstance is constructing a form, so the constructor knows to register
    ''' itself as the default instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    Private visualControls() As String = New String() {"components", "ToolTipMain", "chkRatingCurve", "lblStatus", "fraStatus", "tmrCatalog", "optStage", "optFlow", "lblDateTo", "lblDateFrom", "_Label1_1", "_Label1_0", "lblPathnameStage", "lblPathnameFlow", "fraSelection", "tvCatalog", "imlIcons", "cmdOK", "cmdCancel", "cmdRefresh", "cmdSelect", "Label1"}

    Private myControl As Control

    ''' <summary>
    ''' One row per catalog record, with columns RecNum, Tag and A to F; replaced by every
    ''' CatalogAsDataTable call and read by the tree builder, PathnameExists and
    ''' SetMinMaxDatesFromDataTable.
    ''' </summary>
    Private mDatTable As DataTable           'an in memory data table
    ''' <summary>
    ''' Recreated at state 0 of each catalog run; RefreshCatalog disposes it through its Using block
    ''' once the catalog file has been written.
    ''' </summary>
    Private mHecDssFile As EFMEngine.HecDssFile    'a dss file object

    ''' <summary>
    ''' Error number raised by RefreshCatalog when ZOPEN reports failure; the tick handler shows it
    ''' in hex together with the state it happened in.
    ''' </summary>
    Private Const clngDssError As Integer = 7101

    ''' <summary>
    ''' Also serves as the DataTable sort string; FillTreeViewFromDataTable strips the commas and
    ''' uses each letter as one tree level, from top to bottom.
    ''' </summary>
    Private mstrGroupOrder As String = ""   'order in which &
    '  to "group" children beneath parents
    '  (eg, CEDF)

    Private mstrFilter As String = ""       'how to filter rows
    '  when selecting a subset. E='1DAY' would select data table
    '  rows with the E part field = "1DAY"

    Private mstrDSSfilename As String = ""  'name of DSS file
    ''' <summary>
    ''' Held as Object and compared with mstrDSSfilename in LoadCurrentIndex: equal names let the
    ''' catalog run start at state 2 and reuse the temporary catalog instead of making a new one.
    ''' </summary>
    Private mstrDSSFilenameLast As Object = ""  'name of DSS file

    ''' <summary>
    ''' Also makes SortAndGroupDataTable keep only E='1DAY' rows, and makes IsValid skip its warning
    ''' about a flow that is not daily.
    ''' </summary>
    Public ShowJustDaily As Boolean 'True if only shows daily dss pates

    ''' <summary>
    ''' DSSInfo element of the current entry; LoadCurrentIndex reads the stored parts, dates and
    ''' rating-curve flag from its attributes and UpdateDSSInfo writes them back.
    ''' </summary>
    Private mDssInfo As System.Xml.XmlElement
    ''' <summary>
    ''' Values 0 to 4 each run one step per timer tick; any other value makes the next tick end the
    ''' run, and 99 is what Cancel, the error handler and the non-DSS case set.
    ''' </summary>
    Private mlngState As Integer    'what stage of catalogging we are at
    ''' <summary>
    ''' Taken from the flow C part up to the first hyphen, so FLOW-RAT1 gives FLOW.
    ''' </summary>
    Private mstrPrimVariable As String = ""   'primary variable (from the C part)
    ''' <summary>
    ''' Nothing (Date.MinValue) means no known date; CheckConcurrentDates and
    ''' SetMinMaxDatesFromDataTable both treat it as unset.
    ''' </summary>
    Private datFirstFlow As Date
    Private datLastFlow As Date

    ''' <summary>
    ''' Same meaning as the flow dates; left at Nothing when the stage is a rating curve.
    ''' </summary>
    Private datFirstStage As Date
    Private datLastStage As Date

    ''' <summary>
    ''' Typed Object, so arithmetic and comparisons on it are late bound under Option Strict Off; it
    ''' indexes QZData, TimeSeriesRecordFile and the parent grid row alike.
    ''' </summary>
    Private mIntCurrentIndex As Object
    Private mstrToolTipTextSetNextButton As Object = ""
    ''' <summary>
    ''' Owner form taken from the Load sender; all model data, the grid and TSGridUpdate are reached
    ''' through it.
    ''' </summary>
    Private mfrmParent As frmMain
    ''' <summary>
    ''' Decides whether Set/Next is enabled when a catalog run ends.
    ''' </summary>
    Private mblnHasNext As Boolean = False

    ''' <summary>
    ''' True while InitializeComponent runs, so the Resize handler does nothing until all controls
    ''' are set up.
    ''' </summary>
    Private isInitializingComponent As Boolean

    ''' <summary>
    ''' Creates a new form when there is none or the last one was disposed; the flag set around the
    ''' constructor call makes that new form take the default slot itself.
    ''' </summary>
    Public Shared Property DefInstance() As frmPathPicker
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmPathPicker()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmPathPicker)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' The form becomes the default instance when DefInstance is creating it, or when its type
    ''' declares the program entry point; any error in that check, such as there being no entry
    ''' point, is ignored. ReLoadForm gets False because Load, Resize and Closed are already wired
    ''' by Handles clauses, and attaching them again would run each handler twice.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        isInitializingComponent = True
        InitializeComponent()
        isInitializingComponent = False
        ReLoadForm(False)
    End Sub

    ''' <summary>
    ''' Rebuilds the Label1 array and the default group order; with addEvents True it also attaches
    ''' the form event handlers by hand.
    ''' </summary>
    Public Sub ReLoadForm(ByVal addEvents As Boolean)
        InitializeLabel1()
        Form_Initialize()
        If addEvents Then
            AddHandler Me.Load, AddressOf frmPathPicker_Load
            AddHandler Me.Resize, AddressOf frmPathPicker_Resize
            AddHandler Me.Closed, AddressOf frmPathPicker_Closed
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the From label and index 1 the To label.
    ''' </summary>
    Public Sub InitializeLabel1()
        ReDim Label1(1)
        Me.Label1(1) = lblTo
        Me.Label1(0) = lblFrom
    End Sub

    ''' <summary>
    ''' Load passes this index to LoadCurrentIndex to pick the entry and its DSS file, so it has to
    ''' be set before the form is shown.
    ''' </summary>
    Public WriteOnly Property CurrentIndex() As Integer
        Set(ByVal Value As Integer)
            mIntCurrentIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' FLOW becomes flow; the value stays empty until a flow pathname is selected.
    ''' </summary>
    Public ReadOnly Property AnalysisVariable() As String
        Get
            Return mstrPrimVariable.ToLower()
        End Get
    End Property

    ''' <summary>
    ''' Refresh repaints the status label at once, because the catalog steps run synchronously
    ''' inside a timer tick and would otherwise show only their last message.
    ''' </summary>
    Private WriteOnly Property Mess() As String
        Set(ByVal Value As String)
            lblStatus.Text = Value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Captions come from EFM_RM by resource key; LoadCurrentIndex and HandleSelect later overwrite
    ''' the option captions depending on the chosen C parts.
    ''' </summary>
    Private Sub SetUIChanges()
        chkRatingCurve.Text = EFM_RM.GetString("00999")
        Me.fbStatus.Text = EFM_RM.GetString("01000")
        Me.lblStatus.Text = EFM_RM.GetString("01001")
        Me.fraSelection.Text = EFM_RM.GetString("01002")
        Me.optStage.Text = EFM_RM.GetString("01003")
        Me.optFlow.Text = EFM_RM.GetString("01004")
        Me.lblTo.Text = $"{EFM_RM.GetString("01005")}:"
        Me.lblFrom.Text = $"{EFM_RM.GetString("01006")}:"
        Me.cmdRefresh.Text = EFM_RM.GetString("01007")
        Me.cmdSelect.Text = EFM_RM.GetString("01008")
        Me.cmdSetNext.Text = EFM_RM.GetString("01009")
        Me.Text = EFM_RM.GetString("01010")
        Me.cmdCancel.Text = EFM_RM.GetString("00001")
        Me.cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    ''' <summary>
    ''' With substate 0, with no catalog made yet, or with the catalog file gone, it opens the DSS
    ''' file, writes a fresh catalog under a new temporary name and closes the file; otherwise it
    ''' reads the existing catalog into mDatTable. State 1 calls it with 0 and state 2 with 2, so
    ''' one step makes the catalog and the next reads it.
    ''' </summary>
    Private Sub RefreshCatalog(substate As Integer)
        ' Static, so the catalog name survives between calls on this form and state 2 of a later
        ' run can reuse it; DeleteTempFiles removes the file on every closing attempt, which is
        ' why File.Exists is checked.
        Static strTempCat As String = ""
        Dim lngErr As Integer
        Dim strErr As String

        'Exit the function if the filename was not set or cleared
        If mstrDSSfilename = "" Then Return
        If substate = 0 OrElse strTempCat = "" OrElse Not File.Exists(strTempCat) Then

            '*Make* a catalog since one doesn't exist
            Mess = $"{EFM_RM.GetString("01011")}..."
            If Information.IsNothing(mHecDssFile) Then mHecDssFile = New EFMEngine.HecDssFile

            ' GetTempFileName creates an empty file; it is deleted and the name extended so the
            ' catalog carries the .EFM.dsc suffix that DeleteTempFiles searches for.
            strTempCat = System.IO.Path.GetTempFileName
            File.Delete(strTempCat)
            strTempCat &= ".EFM.dsc"
            'mstrDSSfilename comes from the dataentry table
            Using mHecDssFile
                lngErr = mHecDssFile.ZOPEN(mstrDSSfilename)
                ' A non-zero ZOPEN result counts as failure and is raised with clngDssError, which
                ' reaches the tick handler's error branch.
                If lngErr Then
                    Err.Raise(clngDssError, , EFM_RM.GetString("01014") & " " & mstrDSSfilename)
                End If

                mHecDssFile.MakeCat(strTempCat)
                mHecDssFile.ZCLOSE()
            End Using

        Else
            Mess = $"{EFM_RM.GetString("01012")}..."
            'turn the delimited file into  data table
            CatalogAsDataTable(strTempCat)
            ' An empty table is only reported in the status line; the run still goes on, and the
            ' tree then holds just the file node.
            If mDatTable.Rows.Count = 0 Then
                strErr = $"{EFM_RM.GetString("01013")}"
                Mess = strErr
            End If
        End If

    End Sub

    ''' <summary>
    ''' No sorting happens here: it clears the tree, reports the row count and sets mstrFilter,
    ''' while the sort is applied later by Select with mstrGroupOrder.
    ''' </summary>
    Private Sub SortAndGroupDataTable()

        Mess = $"{EFM_RM.GetString("01015")}..."
        'erase previous tree if any
        tvCatalog.Nodes.Clear()
        Mess = $"{EFM_RM.GetString("01016")} {mDatTable.Rows.Count} {EFM_RM.GetString("01017")}..."
        With mDatTable
            ' Only daily records are offered when ShowJustDaily is set.
            If ShowJustDaily Then
                mstrFilter = "E='1DAY'"
            Else
                mstrFilter = String.Empty
            End If

        End With
    End Sub

    ''' <summary>
    ''' Builds the tree in one pass over the filtered rows, sorted by mstrGroupOrder. For each row
    ''' and level it compares the part value with the value last seen at that level; a change adds a
    ''' node under the newest node of the level above and resets every deeper remembered value, so
    ''' those levels are added again under the new parent. Example with order EABCFD: rows E=1HOUR,
    ''' A=X, B=Y, C=FLOW, F=OBS with D values 01JAN2000 and 01FEB2000 differ only at D, so the
    ''' second row adds just one D node beside the first.
    ''' </summary>
    Private Sub FillTreeViewFromDataTable()

        ' Index 0 is the file node and indices 1 to 6 follow the letters of the group order.
        Dim arrNodes(6) As System.Windows.Forms.TreeNode
        Dim arrGroupVals(5) As String
        Dim strParent As String = ""
        Dim intGroup As Integer

        Dim recNum As Single, recNumcomp As Single

        Dim lngOldRec As Integer

        Dim objNode As TreeNode

        ' "E,A,B,C,F,D" becomes "EABCFD"; its length sets the number of levels and the size of
        ' lastNodes.
        Dim strGroupOrder As String = mstrGroupOrder.Replace(",", "")

        ' "@" marks a level with no value seen yet, so the first row creates its nodes.
        For lngIdx As Integer = 1 To 5
            arrGroupVals(lngIdx - 1) = "@"
        Next
        ' The file node is named after the DSS file and is added even when the table is empty.
        arrNodes(0) = tvCatalog.Nodes.Add(IO.Path.GetFileName(mstrDSSfilename))
        arrNodes(0).Name = arrNodes(0).Text
        arrNodes(0).ImageKey = "FILE"
        arrNodes(0).SelectedImageKey = "FILE"
        If mDatTable.Rows.Count = 0 Then Exit Sub

        Mess = $"{EFM_RM.GetString("01018")}..."
        With mDatTable
            ' Percent per row, for example 0.5 for 200 rows.
            recNumcomp = 100 / (.Rows.Count)
            ' lastNodes(i) holds the newest node at level i, which becomes the parent of any new
            ' node at level i + 1.
            Dim lastNodes(strGroupOrder.Length) As TreeNode

            lastNodes(0) = arrNodes(0)
            ' Sorting on the part columns compares text, so equal values come together and each
            ' group is created once; D values are therefore ordered as text, not as dates.
            For Each row As DataRow In .Select(mstrFilter, mstrGroupOrder)
                For intGroup = 1 To strGroupOrder.Length
                    ' The part letter for this level, for example E at level 1 and D at level 6.
                    strParent = strGroupOrder.Substring(intGroup - 1, Math.Min(1, strGroupOrder.Length - (intGroup - 1)))
                    If arrGroupVals(intGroup - 1) <> row.Item(strParent).ToString Then
                        arrGroupVals(intGroup - 1) = row.Item(strParent).ToString
                        ' The node's text is the part value and its Tag, set just below, is the
                        ' part letter that HandleSelect later uses as a dictionary key.
                        arrNodes(intGroup) = lastNodes(intGroup - 1).Nodes.Add("", arrGroupVals(intGroup - 1))
                        lastNodes(intGroup) = arrNodes(intGroup)
                        arrNodes(intGroup).Name = arrNodes(intGroup).Text
                        arrNodes(intGroup).Tag = strParent
                        arrNodes(intGroup).ImageKey = strParent
                        arrNodes(intGroup).SelectedImageKey = strParent
                        For lngIdx As Integer = intGroup + 1 To strGroupOrder.Length
                            arrGroupVals(lngIdx - 1) = "@"
                        Next
                    End If
                    'Makes sure we don't have 1DAY timestep nodes

                    If strParent = "D" Then
                        'Remove node if it represents a daily DSS tsrecord file
                        If Date.TryParseExact(row.Item(strParent).ToString(), "ddMMMyyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, New Date()) AndAlso row.Item("E").Equals("1DAY") Then
                            ' A daily record whose D part parses as ddMMMyyyy in the invariant
                            ' culture loses its D node, so the F node above becomes the leaf and
                            ' one selection stands for every date of that series.
                            arrNodes(intGroup).Remove()
                        End If

                    End If
                Next

                ' intGroup is reused as the tens digit of the progress, so the status, with its
                ' forced repaint, is rewritten only about every 10 percent instead of for each
                ' row.
                recNum = recNum + recNumcomp
                intGroup = recNum \ 10
                If intGroup <> lngOldRec Then
                    Mess = $"{EFM_RM.GetString("01018")}... {recNum}{"%"}"
                    lngOldRec = intGroup
                End If

            Next

        End With
        ' Scrolls so the first top-level group can be seen.
        If arrNodes(0).FirstNode IsNot Nothing Then arrNodes(0).FirstNode.EnsureVisible()
        Mess = $"{EFM_RM.GetString("00038")}"
    End Sub

    ''' <summary>
    ''' Replaces mDatTable with a new table before reading, so even a failed read leaves the form
    ''' with a new, possibly partly filled table. Ten header lines are skipped; each later line
    ''' holds the record number in its first eight characters, the tag up to the first slash, and
    ''' the A to F parts in the next six slash-separated fields.
    ''' </summary>
    Public Sub CatalogAsDataTable(ByVal strCatFileName As String)
        Dim lngRecNum As Integer            'RecNum of record in a dss file
        Dim strTagName As String = ""       'Tag name from catalog file
        Dim strFullPathname As String = ""
        Dim strTempString As String = ""    'first part of delimited catalog record
        Dim arrCatStrings() As String       'temp variable for delimited catalog file
        Dim inlen As Short
        Dim dsCatalog As DataSet = New DataSet("DSSCatalog")            'dataset which hols the table
        'Add the DSS pathname table
        mDatTable = dsCatalog.Tables.Add("PathNames")
        Dim dr As DataRow                   'records to add to the dataset
        Dim strFunct As String = "CatAsDataSet"

        Dim rline As String

        Try
            inlen = 80

            With mDatTable.Columns
                .Add("RecNum", Type.GetType("System.Int32"))
                .Add("Tag", Type.GetType("System.String"))
                .Add("A", Type.GetType("System.String"))
                .Add("B", Type.GetType("System.String"))
                .Add("C", Type.GetType("System.String"))
                .Add("D", Type.GetType("System.String"))
                .Add("E", Type.GetType("System.String"))
                .Add("F", Type.GetType("System.String"))

            End With

            ' Holds the six parts of one line before they are copied into the new row; the same
            ' instance is reused for every line.
            Dim rtn As typPathname = typPathname.CreateInstance()

            Try
                'assume a delimited strDSSfilename
                Using FromFile As TextReader = New StreamReader(strCatFileName)

                    'skip the header records
                    If FromFile.Peek <> -1 Then
                        ' The header is skipped only for a non-empty file; ReadLine past the end
                        ' returns Nothing.
                        For lngRecNum = 1 To 10
                            rline = FromFile.ReadLine()
                        Next
                    End If
                    'read all records
                    While FromFile.Peek <> -1
                        rline = FromFile.ReadLine()
                        ' Example: "       7 TAG/X/Y/FLOW/01JAN2000/1HOUR/OBS/" gives RecNum 7,
                        ' Tag TAG and parts X, Y, FLOW, 01JAN2000, 1HOUR and OBS.
                        arrCatStrings = Split(rline, "/")
                        'make a new row now that we have a valid recnum

                        strTempString = Mid(arrCatStrings(0), 9)
                        strTagName = Trim(strTempString)
                        ' A line shorter than eight characters, or with fewer than seven
                        ' slash-separated fields, throws; the catch below turns any such error
                        ' into one exception naming this routine.
                        lngRecNum = CLng(arrCatStrings(0).Substring(0, 8).Trim())

                        rtn.a = arrCatStrings(1)
                        rtn.b = arrCatStrings(2)
                        rtn.c = arrCatStrings(3)
                        rtn.d = arrCatStrings(4)
                        rtn.e = arrCatStrings(5)
                        rtn.f = arrCatStrings(6)
                        dr = mDatTable.NewRow()

                        dr("RecNum") = lngRecNum
                        dr("Tag") = Trim(strTagName)
                        dr("A") = rtn.a
                        dr("B") = rtn.b
                        dr("C") = rtn.c
                        dr("D") = rtn.d
                        dr("E") = rtn.e
                        dr("F") = rtn.f

                        mDatTable.Rows.Add(dr)
                    End While
                End Using

            Catch Ex As Exception
                ' The original error is replaced by a fixed message; the outer catch passes it to
                ' the caller, the tick handler, which shows it.
                Throw New Exception("Error vbObjectError + DSSErrors.dssCatalogIssue  in " & strFunct)
            End Try

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Fails with a message when either pathname is still the empty template "/////1DAY//" or when
    ''' CheckConcurrentDates finds no shared period. With a valid period it only warns, when
    ''' ShowJustDaily is off and the flow E part is not 1DAY, and fails if the user then picks
    ''' Cancel. Example: "/X/Y/FLOW//1HOUR/OBS/" splits into "", X, Y, FLOW, "", 1HOUR, OBS, "", so
    ''' index 5 is 1HOUR and the warning shows.
    ''' </summary>
    Private Function IsValid(Optional isSetNext As Boolean = False) As Boolean
        Dim strTitle As String
        Dim strMessage As String = ""
        Dim dlgResult As DialogResult
        Dim parts() As String
        Dim partsStage() As String

        Dim retVal As Boolean = True

        ' This template is what LoadCurrentIndex builds from a DSSInfo with no stored parts, and
        ' what chkRatingCurve_Click resets the stage label to.
        If Not isSetNext AndAlso (lblPathnameFlow.Text = "/////1DAY//" OrElse lblPathnameStage.Text = "/////1DAY//") Then
            MessageBox.Show($"{EFM_RM.GetString("01019")}.", Application.ProductName,
                            MessageBoxButtons.OK)
            retVal = False
            Return retVal
        End If

        ' CheckConcurrentDates also rewrites the date labels that UpdateDSSInfo later stores.
        If Not CheckConcurrentDates() Then

            strTitle = $"{EFM_RM.GetString("01020")}"
            strMessage = $"{EFM_RM.GetString("01020")}."
            MessageBox.Show(strMessage, strTitle,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            retVal = False
        Else
            parts = lblPathnameFlow.Text.Split("/"c)
            partsStage = lblPathnameStage.Text.Split("/"c)

            'check for E part being daily
            If Not ShowJustDaily AndAlso parts(5).ToUpper() <> "1DAY" Then
                strMessage = $"{EFM_RM.GetString("01021")}."
                dlgResult = MessageBox.Show(strMessage, Application.ProductName,
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                If dlgResult = Windows.Forms.DialogResult.Cancel Then retVal = False
            End If

        End If

        Return retVal
    End Function

    ''' <summary>
    ''' The timer resumes from whatever mlngState holds; after a completed run that is 0, so the
    ''' whole catalog is rebuilt.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefresh.Click
        tmrCatalog.Enabled = True
    End Sub

    ''' <summary>
    ''' Collects the parts of the selected leaf by walking up to the root, each node's Tag giving
    ''' its part letter and its text the value; the file node has no Tag and is stored under "". A
    ''' daily leaf ends at F and yields six entries, a leaf at D yields seven, and fewer means the
    ''' leaf is not a record, so nothing happens. The parts then fill the flow or stage label
    ''' according to the checked option, that series' dates are looked up, and the option moves on
    ''' so the next Select fills the other label.
    ''' </summary>
    Private Sub HandleSelect(eventSender As System.Windows.Forms.Button, eventArgs As System.EventArgs)
        Dim dictPathname = New SortedDictionary(Of String, String)()
        Dim arrPathnameFlow() As String
        Dim arrPathnameStage() As String
        Dim dlgResult As DialogResult
        Dim strTempString As String = ""

        Dim dateFirst As Date, dateLast As Date

        Dim splitter = New List(Of String)(New String() {"A", "B", "C", "D", "E", "F"})
        Dim tempNode As TreeNode = tvCatalog.SelectedNode 'node that was clicked
        If tempNode Is Nothing Then
            Exit Sub
        ElseIf tempNode.GetNodeCount(False) <> 0 Then
            'Only allow Tree nodes that can have tsrecords as children
            Exit Sub
        End If


        Do
            ' An empty Tag becomes "", so the file node is stored under "" rather than Nothing,
            ' which SortedDictionary would refuse as a key.
            If String.IsNullOrEmpty(tempNode.Tag) Then tempNode.Tag = ""
            'Hopefully no duplicates
            dictPathname.Add(tempNode.Tag, tempNode.Text)


            tempNode = tempNode.Parent


        Loop While tempNode IsNot Nothing

        'If the guy selected from A-F parts
        If (dictPathname.Count < 6) Then Exit Sub

        ' Daily leaves have no D node, so D is added empty and the pathname keeps an empty D part,
        ' as in "/X/Y/FLOW//1DAY/OBS/".
        If Not dictPathname.ContainsKey("D") Then dictPathname.Add("D", "")
        'Here we need to make it so we can't select a stage stored
        'at 1DAY param
        If optStage.Checked Then
            'Test to see if it is a daily timestep
            If dictPathname("E") = "1DAY" Then
                ' A stage series that is not daily is taken as a rating curve, so the check box
                ' follows the E part of the chosen stage.
                chkRatingCurve.Checked = False
            Else
                chkRatingCurve.Checked = True
            End If

        End If
        Dim i2 = 0
        ' Values in A to F order at indices 0 to 5, ready for String.Join.
        Dim values(5) As String
        For Each part In splitter
            values(i2) = dictPathname(part)
            i2 = i2 + 1
        Next


        ' AndAlso binds tighter than OrElse, so dates are looked up for any flow choice and for a
        ' stage choice only when it is not a rating curve; a rating curve keeps the Nothing dates.
        If Not chkRatingCurve.Checked AndAlso optStage.Checked OrElse optFlow.Checked Then SetMinMaxDatesFromDataTable(dictPathname, dateFirst, dateLast)

        If optFlow.Checked Then

            datFirstFlow = dateFirst
            datLastFlow = dateLast

            lblPathnameFlow.Text = "/" & String.Join("/", values) & "/"

            arrPathnameFlow = lblPathnameFlow.Text.Split("/"c)
            ' Index 3 of the split label is the C part, index 0 being the empty text before the
            ' first slash.
            mstrPrimVariable = arrPathnameFlow(3)
            'Peel off Q from variable FLOW-RAT1. If the varible name is not
            'flow, then rat1 must be a different variable
            arrPathnameStage = mstrPrimVariable.Split("-"c)
            ' Only the text before the first hyphen is kept, so FLOW-RAT1 gives FLOW.
            mstrPrimVariable = arrPathnameStage(0)
            lblPathnameFlow.Visible = True

            If mstrPrimVariable = "FLOW" Then
                optFlow.Text = "&Flow"
                If Not chkRatingCurve.Checked Then
                    'Here we need to see if we can find a corresponding STAGE timeseries
                    values(2) = values(2).Replace(mstrPrimVariable, "STAGE")
                    dictPathname("C") = values(2)
                    If PathnameExists(dictPathname) Then
                        ' Checking the stage option here bolds the stage label while the question
                        ' is shown; on Yes the flow option is checked again because both labels
                        ' are then filled.
                        optStage.Checked = True

                        CenterMessageBox(Me.Handle.ToInt32())
                        dlgResult = MessageBox.Show($"{EFM_RM.GetString("01022")}?", Application.ProductName, MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Question)
                        If dlgResult = Windows.Forms.DialogResult.Yes Then
                            lblPathnameStage.Text = "/" & String.Join("/", values) & "/"
                            optFlow.Checked = True

                            optStage.Text = EFM_RM.GetString("01023")
                            ' Cleared because SetMinMaxDatesFromDataTable only widens the bounds
                            ' it receives; the flow dates would otherwise carry into the stage
                            ' range.
                            dateFirst = Nothing
                            dateLast = Nothing
                            SetMinMaxDatesFromDataTable(dictPathname, dateFirst, dateLast)

                            datFirstStage = dateFirst
                            datLastStage = dateLast
                            cmdOK.Focus()
                        Else
                            optStage.Checked = True
                            cmdSelect.Focus()
                        End If
                    Else
                        optStage.Checked = True
                        cmdSelect.Focus()
                    End If
                Else
                    optStage.Checked = True
                    cmdSelect.Focus()
                End If

            Else
                ' A C part other than FLOW gets the alternative caption, but the selection is
                ' still kept as the flow pathname.
                optFlow.Text = EFM_RM.GetString("01026")
                optStage.Checked = True
                cmdSelect.Focus()
            End If

        ElseIf optStage.Checked Then

            ' A rating curve has no period of its own, so its dates are cleared and
            ' CheckConcurrentDates uses the flow period alone.
            If Not chkRatingCurve.Checked Then
                'Set lastest first and last date for flow if applicable
                datFirstStage = dateFirst
                datLastStage = dateLast
            Else
                datFirstStage = Nothing
                datLastStage = Nothing
            End If
            lblPathnameStage.Text = "/" & String.Join("/", values) & "/"

            arrPathnameStage = lblPathnameStage.Text.Split("/"c)
            ' The C part before the first hyphen picks the stage caption, so STAGE-RAT1 counts as
            ' STAGE.
            strTempString = arrPathnameStage(3)
            'Convert s-rating curve to S
            arrPathnameFlow = strTempString.Split("-"c)
            strTempString = arrPathnameFlow(0)
            If strTempString = "STAGE" Then
                optStage.Text = EFM_RM.GetString("01023")
            Else
                optStage.Text = EFM_RM.GetString("01024")
            End If

            ' Flow is checked again so the next Select replaces the flow pathname.
            optFlow.Checked = True
            cmdOK.Focus()
        End If

        'Here to find what the latest/earliest dates are for both flow and stage pathnames
        CheckConcurrentDates()

    End Sub

    Private Sub cmdSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelect.Click
        HandleSelect(eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' While a catalog run is active Cancel does not close the form: state 99 makes the next tick
    ''' take Case Else, which stops the timer and resets the state to 0, so a second Cancel closes.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If mlngState > 0 Then
            Mess = $"{EFM_RM.GetString("01027")}"
            mlngState = 99
        Else
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' E first puts the time step at the top of the tree, and D last makes dates the leaves.
    ''' </summary>
    Private Sub Form_Initialize()
        'setup catalog for defaults
        mstrGroupOrder = "E,A,B,C,F,D" '1DAY file optimization
    End Sub

    ''' <summary>
    ''' Splits both labels on "/", so indices 1 to 6 are the A to F parts, and writes them as
    ''' attributes; the flow D and E parts are not stored, since LoadCurrentIndex always rebuilds
    ''' the flow with an empty D and 1DAY. The date labels are stored as text and parsed back with
    ''' MM/dd/yyyy, and text that does not parse, such as an empty label, becomes Nothing. The same
    ''' values, with the rating-curve flag as "1" or "0", go to SetDSSInfo of the current QZData
    ''' entry; nothing is written when the entry has no DSSInfo element.
    ''' </summary>
    Private Sub UpdateDSSInfo()

        Dim ci As CultureInfo
        Dim arrFlow() As String
        Dim arrStage() As String


        ci = CultureInfo.CreateSpecificCulture("en-US")

        arrFlow = lblPathnameFlow.Text.Split("/"c)
        arrStage = lblPathnameStage.Text.Split("/"c)

        If Not Information.IsNothing(mDssInfo) Then
            mDssInfo.SetAttribute("ApartFlow", arrFlow(1))
            mDssInfo.SetAttribute("ApartStage", arrStage(1))
            mDssInfo.SetAttribute("BpartFlow", arrFlow(2))
            mDssInfo.SetAttribute("BpartStage", arrStage(2))
            mDssInfo.SetAttribute("CpartFlow", arrFlow(3))
            mDssInfo.SetAttribute("CpartStage", arrStage(3))
            mDssInfo.SetAttribute("DpartStage", arrStage(4))
            mDssInfo.SetAttribute("EpartStage", arrStage(5))
            mDssInfo.SetAttribute("FpartFlow", arrFlow(6))
            mDssInfo.SetAttribute("FpartStage", arrStage(6))
            mDssInfo.SetAttribute("starting", Me.lblDateFrom.Text)
            mDssInfo.SetAttribute("ending", Me.lblDateTo.Text)

            Dim datTempEnd As Date
            If Not Date.TryParseExact(mDssInfo.GetAttribute("ending"), "MM/dd/yyyy",
                                      CultureInfo.InvariantCulture,
                                      DateTimeStyles.None,
                                      datTempEnd) Then datTempEnd = Nothing
            Dim datTempStart As Date
            If Not Date.TryParseExact(mDssInfo.GetAttribute("starting"),
                                                "MM/dd/yyyy",
                                                CultureInfo.InvariantCulture,
                                                DateTimeStyles.None,
                                                datTempStart) Then datTempStart = Nothing
            mDssInfo.SetAttribute("RatingCurve",
                                  CStr(IIf(chkRatingCurve.Checked, CStr(1), CStr(0))))
            mfrmParent.mobjEFM.LoadedModelData.QZData(mIntCurrentIndex).SetDSSInfo(arrFlow(1), arrStage(1),
                                             arrFlow(2), arrStage(2),
                                             arrFlow(3), arrStage(3),
                                             arrFlow(6), arrStage(6),
                                             arrStage(4),
                                             arrStage(5),
                                             datTempStart, datTempEnd,
                                             CStr(IIf(chkRatingCurve.Checked, CStr(1), CStr(0))))
        End If


    End Sub

    ''' <summary>
    ''' Only an OK result is validated and saved, and a failed check keeps the form open.
    ''' DeleteTempFiles runs on every closing attempt, including one cancelled here, so a later
    ''' catalog run may have to make the catalog again.
    ''' </summary>
    Private Sub frmPathPicker_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            If IsValid() Then
                UpdateDSSInfo()
                'Refresh the FPG
                mfrmParent.TSGridUpdate(False)
            Else
                e.Cancel = True
            End If
        End If

        'Here we should remove any unwanted temp files on close that have
        'the extension .EFM.dsc
        DeleteTempFiles()
    End Sub


    ''' <summary>
    ''' Loads the entry at mIntCurrentIndex: it decides whether Set/Next can be offered, rebuilds
    ''' both pathname labels and the date labels from the DSSInfo attributes, and starts a catalog
    ''' run. The run starts at state 0, making a new catalog, when the entry's file name is empty or
    ''' differs from the last valid DSS file; with the same existing DSS file it starts at state 2
    ''' and reads the catalog made before.
    ''' </summary>
    Private Sub LoadCurrentIndex()
        Dim i As Integer
        Dim ci As CultureInfo

        Dim dateHelper As Date

        ci = CultureInfo.CreateSpecificCulture("en-US")


        ' This records the previous entry's file before mstrDSSfilename is replaced below, so the
        ' later comparison tells whether the new entry uses the same file.
        If mstrDSSfilename <> ("") AndAlso File.Exists(mstrDSSfilename) AndAlso
           Path.GetExtension(mstrDSSfilename).ToUpper() = ".DSS" Then
            mstrDSSFilenameLast = mstrDSSfilename
        End If

        'Just to hide the tooltip whenver we reload the current index
        mblnHasNext = False
        ToolForSetNext.Active = True
        ' Set/Next is offered only when the entry's file exists with a .DSS extension and there is
        ' more than one file; the button's tooltip is switched off in that case.
        If mIntCurrentIndex <= mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFileCount Then
            'Here we should be able to go directly to first tsrecord file
            If mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFile(mIntCurrentIndex).Length > 0 Then
                If File.Exists(mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFile(mIntCurrentIndex)) AndAlso
                   Path.GetExtension(mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFile(mIntCurrentIndex)).ToUpper() = ".DSS" Then

                    mblnHasNext = mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFileCount > 1

                    ToolForSetNext.Active = False
                    mstrToolTipTextSetNextButton = ""

                Else
                    mstrToolTipTextSetNextButton = $"{EFM_RM.GetString("01028")}."
                    mblnHasNext = False
                End If
            Else
                mstrToolTipTextSetNextButton = $"{EFM_RM.GetString("01029")}."
                mblnHasNext = False
            End If

        Else
            'No timeseriesrecord files at all
            If mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFileCount > 0 Then
                ' An index past the last file falls back to checking file 1.
                If mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFile(1).Length > 0 Then
                    If File.Exists(mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFile(1)) AndAlso
                       Path.GetExtension(mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFile(1)).ToUpper() = ".DSS" Then

                        mblnHasNext = mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFileCount > 1

                        ToolForSetNext.Active = False
                        mstrToolTipTextSetNextButton = ""

                    Else
                        mstrToolTipTextSetNextButton = $"{EFM_RM.GetString("01028")}."
                        mblnHasNext = False
                    End If

                End If
            Else
                mstrToolTipTextSetNextButton = $"{EFM_RM.GetString("01030")}."
                mblnHasNext = False
            End If



        End If

        mDssInfo = mfrmParent.mobjEFM.LoadedModelData.QZData(mIntCurrentIndex).DSSInfo


        mstrDSSfilename = mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFile(mIntCurrentIndex)
        ' Six parts each, A to F at indices 0 to 5.
        Dim arrFlow(5), arrStage(5) As String
        arrFlow(0) = "" : arrFlow(1) = "" : arrFlow(2) = "" : arrFlow(3) = "" : arrFlow(4) = "" : arrFlow(5) = ""
        arrStage(0) = "" : arrStage(1) = "" : arrStage(2) = "" : arrStage(3) = "" : arrStage(4) = "" : arrStage(5) = ""

        ' Moving from an entry on a.dss to one on b.dss starts at state 0; moving to another entry
        ' on a.dss starts at state 2.
        If mstrDSSfilename = "" OrElse (Not mstrDSSfilename = mstrDSSFilenameLast) Then
            mlngState = 0
            tmrCatalog.Enabled = True
            cmdSelect.Enabled = False
        ElseIf mstrDSSfilename = mstrDSSFilenameLast AndAlso
               File.Exists(mstrDSSfilename) AndAlso
               Path.GetExtension(mstrDSSfilename).ToUpper() = ".DSS" Then
            tmrCatalog.Enabled = True
            cmdSelect.Enabled = False
            mlngState = 2

        End If


        ' The dates are reset to Nothing; CheckConcurrentDates later takes the flow dates from the
        ' date labels filled below.
        datFirstFlow = Nothing
        datLastFlow = Nothing

        datFirstStage = Nothing
        datLastStage = Nothing

        With mDssInfo
            Dim temp As Object
            ' A missing or empty attribute becomes 0, meaning False; text such as "1" or "0" goes
            ' through CBool, which accepts numeric text.
            temp = IIf(.HasAttribute("RatingCurve"), .GetAttribute("RatingCurve"), "")
            If Len(temp) = 0 Then temp = 0
            Dim curvevalue As Boolean = False
            If Convert.IsDBNull(temp) Then
                curvevalue = True
            ElseIf TypeOf (temp) Is String Then
                curvevalue = CBool(temp)
            Else

                curvevalue = CInt(temp) <> 0
            End If
            chkRatingCurve.CheckState = CInt(IIf(curvevalue, CInt(1), CInt(0)))
            arrFlow(0) = IIf(.HasAttribute("ApartFlow"), .GetAttribute("ApartFlow"), "")
            arrStage(0) = IIf(.HasAttribute("ApartStage"), .GetAttribute("ApartStage"), "")
            arrFlow(1) = IIf(.HasAttribute("BpartFlow"), .GetAttribute("BpartFlow"), "")
            arrStage(1) = IIf(.HasAttribute("BpartStage"), .GetAttribute("BpartStage"), "")
            arrFlow(2) = IIf(.HasAttribute("CpartFlow"), .GetAttribute("CpartFlow"), "")
            arrStage(2) = IIf(.HasAttribute("CpartStage"), .GetAttribute("CpartStage"), "")
            ' The flow is always daily with an empty D; only a rating-curve stage keeps its stored
            ' D and E parts.
            arrFlow(4) = "1DAY"
            If chkRatingCurve.Checked Then
                arrStage(3) = IIf(.HasAttribute("DpartStage"), .GetAttribute("DpartStage"), "")
                arrStage(4) = IIf(.HasAttribute("EpartStage"), .GetAttribute("EpartStage"), "")
            Else
                arrStage(3) = ""
                arrStage(4) = "1DAY"
            End If

            arrFlow(5) = IIf(.HasAttribute("FpartFlow"), .GetAttribute("FpartFlow"), "")
            arrStage(5) = IIf(.HasAttribute("FpartStage"), .GetAttribute("FpartStage"), "")

            lblPathnameStage.Text = String.Format("/{0}/", String.Join("/", arrStage)).ToUpper()

            ' Parts X, Y, FLOW and F part OBS give "/X/Y/FLOW//1DAY/OBS/"; with no attributes at
            ' all the result is the template "/////1DAY//".
            lblPathnameFlow.Text = String.Format("/{0}/", String.Join("/", arrFlow)).ToUpper()

            dateHelper = DateTime.MinValue

            If .HasAttribute("starting") Then
                ' Only dates stored with a time part, "MM/dd/yyyy hh:mm:ss", are shown, as
                ' MM/dd/yyyy; any other text leaves the label empty.
                If Date.TryParseExact(.GetAttribute("starting"),
                                      "MM/dd/yyyy hh:mm:ss",
                                      CultureInfo.InvariantCulture,
                                      DateTimeStyles.None,
                                      dateHelper) Then
                    Me.lblDateFrom.Text = dateHelper.ToString("MM/dd/yyyy", ci)
                Else
                    Me.lblDateFrom.Text = ""
                End If
            Else
                Me.lblDateFrom.Text = ""
            End If
            If .HasAttribute("ending") Then
                If Date.TryParseExact(.GetAttribute("ending"),
                                      "MM/dd/yyyy hh:mm:ss",
                                      CultureInfo.InvariantCulture,
                                      DateTimeStyles.None,
                                      dateHelper) Then
                    Me.lblDateTo.Text = dateHelper.ToString("MM/dd/yyyy", ci)


                Else
                    Me.lblDateTo.Text = ""
                End If

            Else
                Me.lblDateTo.Text = ""
            End If


            If chkRatingCurve.Checked Then
                lblPathnameStage.Text = String.Format("/{0}/", String.Join("/", arrStage)).ToUpper()
            End If

        End With

        Mess = CStr(0)
        lblStatus.SendToBack()
        tvCatalog.BringToFront()
        ' Each load starts with the flow option checked, so the first Select fills the flow
        ' pathname.
        optFlow.Checked = True
        optStage.Checked = False
        optFlow.Text = EFM_RM.GetString("01025")
        optStage.Text = EFM_RM.GetString("01023")
        ' Stored C parts that do not start with FLOW or STAGE switch the option captions to their
        ' alternative resources.
        If Not mDssInfo.HasAttribute("CpartFlow") OrElse Not mDssInfo.GetAttribute("CpartFlow").StartsWith("FLOW") Then optFlow.Text =
            EFM_RM.GetString("01026")

        If Not mDssInfo.HasAttribute("CpartStage") OrElse Not mDssInfo.GetAttribute("CpartStage").StartsWith("STAGE") Then optStage.Text =
            EFM_RM.GetString("01024")
        'at the start, set the set/next button to false. The refresh will
        'set it and the enabled status may change
        cmdSetNext.Enabled = mblnHasNext
        If Not File.Exists(mstrDSSfilename) Then
            Mess = $"{EFM_RM.GetString("01031")}..."
        End If
    End Sub

    ''' <summary>
    ''' The owner is read late bound from the sender, so the picker has to be shown with a frmMain
    ''' owner; Up and Down are enabled only when there is more than one file, and the closing Resize
    ''' call lays the form out once.
    ''' </summary>
    Private Sub frmPathPicker_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'Copy the parent window's icon
        Me.Icon = frmMain.DefInstance.Icon
        mfrmParent = eventSender.Owner


        SetUIChanges()
        LoadCurrentIndex()

        cmdDown.Enabled = mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFileCount > 1
        cmdUp.Enabled = mfrmParent.mobjEFM.LoadedModelData.TimeSeriesRecordFileCount > 1

        frmPathPicker_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Sizes are worked out in twips and converted back to pixels: the tree takes the height less
    ''' the selection frame and 100 twips and the width less 1000 twips and the OK button; the
    ''' buttons stand in a column to its right and the selection frame spans the bottom. Max keeps
    ''' every size from going below its floor on a small window.
    ''' </summary>
    Private Sub frmPathPicker_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        If isInitializingComponent Then Return

        fraSelection.Top = Me.ClientRectangle.Height - fraSelection.Height
        tvCatalog.Height =
            VB6.TwipsToPixelsY(Max(VB6.PixelsToTwipsY(Me.ClientRectangle.Height) - VB6.PixelsToTwipsY(fraSelection.Height) - 100, 0))
        tvCatalog.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(Me.ClientRectangle.Width) - 1000 - VB6.PixelsToTwipsX(cmdOK.Width), 0))
        MoveButton(cmdOK)
        MoveButton(cmdCancel)
        MoveButton(cmdSelect)
        MoveButton(cmdRefresh)
        MoveButton(cmdSetNext)
        MoveTableLayoutPanel(TableLayoutPanelUpDown)
        chkRatingCurve.Left = (tvCatalog.Width + VB6.TwipsToPixelsX(170))
        fbStatus.Left = ((tvCatalog.Width - fbStatus.Width) / 2)
        fbStatus.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(Me.ClientRectangle.Width) - VB6.PixelsToTwipsX(tvCatalog.Width) - 200, 0))
        lblStatus.Width = fbStatus.Width - VB6.TwipsToPixelsX(150)
        fraSelection.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(Me.ClientRectangle.Width) - 100, 200))
        lblPathnameFlow.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(fraSelection.Width) - VB6.PixelsToTwipsX(lblPathnameFlow.Left) - 200, 0))
        lblPathnameStage.Width = VB6.TwipsToPixelsX(Max(VB6.PixelsToTwipsX(fraSelection.Width) - VB6.PixelsToTwipsX(lblPathnameStage.Left) - 200, 0))
    End Sub

    ''' <summary>
    ''' The ByRef parameters receive expressions, so calls pass temporaries and no caller variable
    ''' changes.
    ''' </summary>
    Private Function Max(ByRef value1 As Integer, ByRef value2 As Integer) As Integer
        If value1 > value2 Then
            Max = value1
        Else
            Max = value2
        End If
    End Function

    ''' <summary>
    ''' Every button shares one column 500 twips to the right of the tree; only Left changes.
    ''' </summary>
    Private Sub MoveButton(ByRef cmd As Button)
        cmd.Left = tvCatalog.Width + VB6.TwipsToPixelsX(500)
    End Sub

    ''' <summary>
    ''' The up and down panel sits to the right of the Set/Next button.
    ''' </summary>
    Private Sub MoveTableLayoutPanel(ByRef tlp As TableLayoutPanel)
        tlp.Left = tvCatalog.Width + VB6.TwipsToPixelsX(500) + cmdSetNext.Width
    End Sub


    Private Sub frmPathPicker_Closed(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

        ' Drops the catalog table and the DSS file object when the form closes.
        mDatTable = Nothing
        mHecDssFile = Nothing

    End Sub

    ''' <summary>
    ''' One step runs per tick, so the form repaints and Cancel is handled between steps: 0 resets
    ''' the controls and checks the file, 1 makes the catalog, 2 reads it, 3 picks the filter, 4
    ''' fills the tree, and any later value shows the tree and stops. An error shows the state and
    ''' error, then sets 99 so the next tick ends the run.
    ''' </summary>
    Private Sub tmrCatalog_Tick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles tmrCatalog.Tick
        On Error GoTo CatalogErrHandler
        Select Case mlngState

            Case 0
                'Beginning the refreshing process
                tvCatalog.Visible = False
                Mess = ""
                mHecDssFile = Nothing
                mHecDssFile = New EFMEngine.HecDssFile
                cmdOK.Enabled = False
                cmdRefresh.Enabled = False
                cmdSelect.Enabled = False
                cmdSetNext.Enabled = False

                If Not mstrDSSfilename = "" AndAlso File.Exists(mstrDSSfilename) Then
                    ' An existing file without the .DSS extension disables selection and stops the
                    ' timer at state 99, so a later Refresh first only finishes that state before
                    ' a new run can start.
                    If (File.Exists(mstrDSSfilename) AndAlso
                        Path.GetExtension(mstrDSSfilename).ToUpper() <> ".DSS") Then
                        ' LoadCurrentIndex enables the timer again; the lines after it stop it and
                        ' set the final state.
                        LoadCurrentIndex()
                        mstrDSSFilenameLast = mstrDSSfilename
                        Mess = $"{EFM_RM.GetString("01031")}..."
                        chkRatingCurve.Enabled = False
                        fraSelection.Enabled = False
                        tvCatalog.Visible = False
                        tmrCatalog.Enabled = False
                        mblnHasNext = False
                        mlngState = 99
                        Exit Sub

                    Else
                        chkRatingCurve.Enabled = True
                        fraSelection.Enabled = True
                        SetNextState()
                    End If
                Else
                    chkRatingCurve.Enabled = True
                    fraSelection.Enabled = True
                    SetNextState()
                    ' With no file the states still advance; RefreshCatalog returns at once when
                    ' the name is empty, so the tree is filled from an empty table.
                    mDatTable = New DataTable
                    Exit Sub
                End If

            Case 1
                'Front End

                'VB6 supported changing the state in the Call, VBA doesn't
                Call RefreshCatalog(0)
                SetNextState()

                ' Mid-End
            Case 2
                ' States 1 and 2 always run in turn, so every run that reaches this step sets
                ' mblnHasNext to True and Case Else then enables Set/Next.
                chkRatingCurve.Enabled = True
                fraSelection.Enabled = True
                ' this shouldn't be needed but added as precaution
                mblnHasNext = True
                'continue with the refresh: a non-zero substate reads the catalog made in state 1
                Call RefreshCatalog(mlngState)
                SetNextState()

            Case 3
                SortAndGroupDataTable()
                SetNextState()

                'build the information on the tree
            Case 4
                FillTreeViewFromDataTable()
                SetNextState()
            Case Else
                ' Reached after state 4 and also for 99; resetting to 0 means the next Refresh
                ' rebuilds from the start.
                tvCatalog.Visible = True
                'resume normal execution
                tmrCatalog.Enabled = False
                mlngState = 0
                mHecDssFile = Nothing
                cmdOK.Enabled = True
                cmdRefresh.Enabled = True

                'reset directly to reflect the current value
                cmdSetNext.Enabled = mblnHasNext
        End Select

        Exit Sub

CatalogErrHandler:
        ' Hex shows the error number in hexadecimal, so clngDssError, 7101, appears as 1BBD.
        Dim strErr As String = $"{EFM_RM.GetString("01032")} {mlngState}, {EFM_RM.GetString("01033")} {Hex(Err.Number) & vbCrLf & Err.Description}"
        Mess = strErr
        ' The timer stays enabled, so the next tick goes to Case Else and ends the run.
        mlngState = 99
    End Sub

    Private Sub SetNextState() 'Made state incremting into a subroutine
        'as part of bug fixing the form is active when the state
        'transition occurs but I want the status message not erased yet
        mlngState += 1
    End Sub

    ''' <summary>
    ''' Double-clicking a leaf acts like Select; nodes with children are ignored.
    ''' </summary>
    Private Sub tvCatalog_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tvCatalog.DoubleClick
        Dim curNode As TreeNode
        curNode = tvCatalog.SelectedNode
        If curNode Is Nothing Then
            Exit Sub
        ElseIf curNode.GetNodeCount(False) <> 0 Then
            'Only allow Tree nodes that can have tsrecords as children
            Exit Sub
        Else
            cmdSelect_Click(cmdSelect, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' A node with a single child opens that child too, and the child's own AfterExpand repeats
    ''' this, so a chain of single children opens at once.
    ''' </summary>
    Private Sub tvCatalog_AfterExpand(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles tvCatalog.AfterExpand
        Dim curNode As TreeNode
        curNode = eventArgs.Node
        If curNode.GetNodeCount(False) = 1 Then
            curNode.FirstNode.Expand()
        End If
    End Sub

    Private Sub tvCatalog_AfterSelect(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles tvCatalog.AfterSelect
        Dim curNode As TreeNode
        curNode = eventArgs.Node

        ' Select is enabled only for leaves; the focus move is queued with BeginInvoke so it runs
        ' after the tree has finished handling the selection.
        cmdSelect.Enabled = curNode.GetNodeCount(False) = 0
        If cmdSelect.Enabled Then
            myControl = cmdSelect
            BeginInvoke(New AsyncDelegate(AddressOf SetFocusElsewhere))

        Else
            'Don't really care to see any focus on the Select button
            'In VB .Net this code needs to be converted into Async code that runs after
            'cmdSelect is Enabled and the tvCatalog loses focus(is no longer selected)

        End If
    End Sub

    ''' <summary>
    ''' Matches A, B, C, E and F and ignores D, so any date counts; quotes are doubled so a value
    ''' such as O'NEIL becomes 'O''NEIL' in the filter.
    ''' </summary>
    Private Function PathnameExists(ByRef dictPathname As SortedDictionary(Of String, String)) As Boolean
        Dim filterStr As String = "A='" & dictPathname("A").ToString.Replace("'", "''") & "' and " _
                                  & "B='" & dictPathname("B").ToString.Replace("'", "''") & "' and " _
                                  & "C='" & dictPathname("C").ToString.Replace("'", "''") & "' and " _
                                  & "E='" & dictPathname("E").ToString.Replace("'", "''") & "' and " _
                                  & "F='" & dictPathname("F").ToString.Replace("'", "''") & "'"
        Return mDatTable.Select(filterStr).Length > 0
    End Function

    ''' <summary>
    ''' Finds the earliest and latest D among rows matching the other five parts, only ever widening
    ''' the bounds passed in, with Nothing counting as unset; D texts that Date.TryParse cannot read
    ''' in the current culture are skipped. Example: D dates in 2001, 1999 and 2005 with Nothing
    ''' bounds give 1999 and 2005. Without matching rows the date labels are emptied and the bounds
    ''' stay as they were; otherwise the bounds go with the file name and parts to
    ''' GetTrueStartEndTimes.
    ''' </summary>
    Private Sub SetMinMaxDatesFromDataTable(ByRef dictPathname As IDictionary, ByRef datFirst As Date, ByRef datLast As Date)
        Dim filterStr As String
        Dim datCurrentRecord As Date

        Dim colItem As DataRow

        filterStr = $"A='{dictPathname("A").ToString.Replace("'", "''")}' And " _
                         & $"B='{dictPathname("B").ToString.Replace("'", "''")}' And " _
                         & $"C='{dictPathname("C").ToString.Replace("'", "''")}' And " _
                         & $"E='{dictPathname("E").ToString.Replace("'", "''")}' And " _
                         & $"F='{dictPathname("F").ToString.Replace("'", "''")}'"

        If mDatTable.Select(filterStr).Length = 0 Then
            Me.lblDateFrom.Text = ""
            Me.lblDateTo.Text = ""
        Else
            For Each colItem In mDatTable.Select(filterStr)

                If Date.TryParse(colItem.Item("D").ToString, datCurrentRecord) Then
                    If Date.Compare(datCurrentRecord, datFirst) < 0 _
                        OrElse Date.Compare(datFirst, Nothing) = 0 Then
                        datFirst = datCurrentRecord
                    End If
                    If Date.Compare(datCurrentRecord, datLast) > 0 _
                        OrElse Date.Compare(datLast, Nothing) = 0 Then
                        datLast = datCurrentRecord
                    End If
                End If

            Next
            GetTrueStartEndTimes(mstrDSSfilename, dictPathname, datFirst, datLast)


        End If
    End Sub


    ''' <summary>
    ''' Combines the two periods into the one shown in the date labels and returns False, with "?"
    ''' labels, when there is none. Example: flow 01/01/2000 to 12/31/2010 and stage 06/01/2005 to
    ''' 12/31/2015 give 06/01/2005 to 12/31/2010; a flow ending in 2004 against a stage starting in
    ''' 2005 gives no period.
    ''' </summary>
    Private Function CheckConcurrentDates() As Boolean

        Dim startdate As Date
        Dim enddate As Date
        Dim retval As Boolean

        retval = False

        Dim ci As CultureInfo
        ci = CultureInfo.CreateSpecificCulture("en-US")

        ' With nothing selected yet, the stored period in the labels becomes the flow period, so a
        ' reopened entry keeps its dates.
        If Date.Compare(datFirstFlow, Nothing) = 0 AndAlso
           Date.Compare(datFirstStage, Nothing) = 0 Then

            If Date.TryParseExact(Me.lblDateFrom.Text, "MM/dd/yyyy",
                                  CultureInfo.InvariantCulture,
                                  DateTimeStyles.None,
                                  Nothing) AndAlso
               Date.TryParseExact(Me.lblDateTo.Text, "MM/dd/yyyy",
                                  CultureInfo.InvariantCulture,
                                  DateTimeStyles.None,
                                  Nothing) Then
                datFirstFlow = Date.Parse(Me.lblDateFrom.Text,
                                          CultureInfo.InvariantCulture)
                datLastFlow = Date.Parse(Me.lblDateTo.Text,
                                         CultureInfo.InvariantCulture)

            End If

        End If

        ' With a rating curve only one period applies: the flow's when known, else the stage's.
        If chkRatingCurve.Checked Then
            If Date.Compare(datFirstFlow, Nothing) <> 0 Then
                startdate = datFirstFlow
                enddate = datLastFlow
            ElseIf Date.Compare(datFirstStage, Nothing) <> 0 Then
                startdate = datFirstStage
                enddate = datLastStage
            End If
        Else
            'If datFirstFlow is earlier than obtain the latter, this will be the starting date
            If Date.Compare(datFirstFlow, datFirstStage) > 0 Then
                startdate = datFirstFlow
            Else
                startdate = datFirstStage
            End If

            'If datLastFlow is later than obtain the earlier, this will be the end date
            If (Date.Compare(datLastFlow, Nothing) > 0 AndAlso
                Date.Compare(datLastStage, Nothing) > 0) Then
                If (Date.Compare(datLastFlow, datLastStage) < 0) Then
                    enddate = datLastFlow
                Else
                    enddate = datLastStage
                End If
            ElseIf Date.Compare(datLastFlow, Nothing) > 0 Then
                enddate = datLastFlow
            ElseIf Date.Compare(datLastStage, Nothing) > 0 Then
                enddate = datLastStage
            End If

        End If

        ' Two unset dates compare equal, so the result is True with empty labels.
        If Date.Compare(startdate, enddate) > 0 Then
            retval = False
            lblDateFrom.Text = "?"
            lblDateTo.Text = "?"
        Else
            retval = True
            lblDateFrom.Text = IIf(Date.Compare(startdate, Nothing) = 0, "", startdate.ToString("MM/dd/yyyy", ci))
            lblDateTo.Text = IIf(Date.Compare(enddate, Nothing) = 0, "", enddate.ToString("MM/dd/yyyy", ci))
        End If

        Return retval
    End Function

    'This one does not need to be public. Just keep it private
    Private Sub SetFocusElsewhere()
        ' Runs through BeginInvoke from tvCatalog_AfterSelect.
        myControl.Focus()
    End Sub

    'Delegate for asynchronous call
    Private Delegate Sub AsyncDelegate()

    ''' <summary>
    ''' Validates and saves the current entry as OK would, without closing, then moves to the next
    ''' grid row and loads it.
    ''' </summary>
    Private Sub cmdSetNext_Click(sender As Object, e As System.EventArgs) Handles cmdSetNext.Click
        If mfrmParent.fgTSGrid.Rows > mIntCurrentIndex Then
            'Validate data before switching current index!
            If IsValid(False) Then
                UpdateDSSInfo()

                mfrmParent.TSGridUpdate(False)
                'Go to next row here
                cmdDown_Click(sender, New EventArgs())
            End If


        End If
    End Sub

    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click

        ' Grid rows 1 to Rows - 1 hold the entries and row 0 is never chosen; Up from row 1 wraps
        ' to the last, so with 4 rows index 1 becomes 3.
        If mIntCurrentIndex <= 1 Then
            mIntCurrentIndex = mfrmParent.fgTSGrid.Rows - 1
        Else
            mIntCurrentIndex -= 1
        End If

        ' Selects every column of the new row in the parent grid.
        mfrmParent.fgTSGrid.Range(mIntCurrentIndex, 0, mIntCurrentIndex, mfrmParent.fgTSGrid.Cols - 1).SelectCells()

        LoadCurrentIndex()

    End Sub

    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click

        ' Down from the last row wraps to row 1.
        If mIntCurrentIndex = mfrmParent.fgTSGrid.Rows - 1 Then
            mIntCurrentIndex = 1
        Else
            mIntCurrentIndex += 1
        End If

        mfrmParent.fgTSGrid.Range(mIntCurrentIndex, 0, mIntCurrentIndex, mfrmParent.fgTSGrid.Cols - 1).SelectCells()

        LoadCurrentIndex()

    End Sub

    Private Sub DeleteTempFiles()
        Dim dpath = New DirectoryInfo(Path.GetTempPath())
        ' Every *.EFM.dsc file in the temporary folder is removed, not only this form's; files
        ' that cannot be deleted are skipped.
        Dim files = dpath.GetFiles("*.EFM.dsc", SearchOption.TopDirectoryOnly)
        Dim file As FileInfo
        For Each file In files
            Try
                file.Delete()
            Catch ex As Exception

            End Try
        Next


    End Sub

    ''' <summary>
    ''' The pathname the next Select fills, flow or stage, is shown in bold.
    ''' </summary>
    Private Sub optFlow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFlow.CheckedChanged, optStage.CheckedChanged
        ' Handles both options; each new Font is built from the label's current one, so only the
        ' style changes.
        lblPathnameFlow.Font = New Font(lblPathnameFlow.Font, If(optFlow.Checked, FontStyle.Bold, FontStyle.Regular))
        lblPathnameStage.Font = New Font(lblPathnameStage.Font, If(optStage.Checked, FontStyle.Bold, FontStyle.Regular))
    End Sub

    ''' <summary>
    ''' The user changed the kind of the second series, stage series or rating curve: the stage
    ''' pathname chosen before is not of that kind, so it is cleared and the period follows the
    ''' flow alone. With the flow chosen, the next Select fills the stage.
    ''' </summary>
    Private Sub chkRatingCurve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRatingCurve.Click
        lblPathnameStage.Text = "/////1DAY//"
        datFirstStage = Nothing
        datLastStage = Nothing
        ' The stage option is checked only when a flow pathname is already set; otherwise the flow
        ' is still to be picked first.
        If lblPathnameFlow.Text <> "/////1DAY//" Then optStage.Checked = True
        CheckConcurrentDates()
    End Sub

End Class
