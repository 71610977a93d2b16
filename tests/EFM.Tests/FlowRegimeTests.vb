Imports System.Windows.Forms
Imports EFM
Imports EFMEngine

' The flow-regime page and the Edit menu's flow-regime jobs, driven through the main window's own
' menu entries and grid on a project whose DSS file the test writes. The dialogs a job opens are
' filled in and closed by a timer while they are open, as a user would.
Public Class FlowRegimeTests
    Implements IDisposable

    Private Const cColName As Integer = 3   ' the grid's flow regime column
    Private Const cColF As Integer = 7      ' and the F part of its flow

    Private ReadOnly mFolder As String = NewTempFolder("FlowRegimeTests")
    Private ReadOnly mDss As String = Path.Combine(mFolder, "river.dss")
    Private ReadOnly mModel As New ModelData
    Private ReadOnly mMain As frmMain

    ' Flow of alternatives ALT1 to ALT3 through 2000, their stage from March on; a project of two
    ' regimes, Natural (active, the reference) and Regulated (inactive), on ALT1 and ALT2.
    Public Sub New()
        SetGUILanguage(DefaultLanguage())

        For Each strAlt As String In {"ALT1", "ALT2", "ALT3"}
            WriteDss(mDss, "/RIVER/GAGE1/FLOW//1DAY/" & strAlt & "/", #1/1/2000#, Enumerable.Repeat(100.0F, 366).ToArray())
            WriteDss(mDss, "/RIVER/GAGE1/STAGE//1DAY/" & strAlt & "/", #3/1/2000#, Enumerable.Repeat(2.0F, 306).ToArray(), "FEET")
        Next
        For Each strName As String In {"Natural", "Regulated"}
            Dim intRow As Integer = mModel.AddTimeSeriesRecord(strName)
            mModel.set_TimeSeriesRecordFile(intRow, mDss)
            mModel.QZData(intRow).SetDSSInfo("RIVER", "RIVER", "GAGE1", "GAGE1", "FLOW", "STAGE", "ALT" & intRow, "ALT" & intRow, "", "", #3/1/2000#, #12/31/2000#, "0")
        Next
        mModel.QZData(2).Active = False
        mModel.ReferenceTimeSeriesRecord = 1

        mMain = New frmMain
        mMain.SetModelData(mModel, Path.Combine(mFolder, "river.efm"))
        mMain.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mMain.Dispose()
        Directory.Delete(mFolder, True)
    End Sub

    Private Function MenuItem(strName As String) As ToolStripItem
        Return MenuEntry(mMain, strName)
    End Function

    ' Clicks a button once the step that found it has returned, so a window the click opens is
    ' handed to the next step.
    Private Shared Sub Press(frm As Form, strText As String)
        Dim cmd As Button = ButtonCaptioned(frm, strText)
        frm.BeginInvoke(New Action(AddressOf cmd.PerformClick))
    End Sub

    Private Shared Function IsMessageBox(frm As Form) As Boolean
        Return frm.GetType().Name = "MessageBoxForm"
    End Function

    ' Runs the job; meanwhile a timer hands the window on top to the next step until the step takes
    ' it (returns True). Every step must have been taken; after half a minute the windows left are
    ' closed, so a job that waits in vain fails.
    Private Sub Run(job As Action, ParamArray steps() As Func(Of Form, Boolean))
        Dim queSteps As New Queue(Of Func(Of Form, Boolean))(steps)
        Dim datGiveUp As Date = Now.AddSeconds(30)
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     Dim frm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f IsNot mMain AndAlso f.Visible)
                                     If frm Is Nothing Then Exit Sub
                                     If Now > datGiveUp Then
                                         frm.Close()
                                     ElseIf queSteps.Count > 0 AndAlso queSteps.Peek()(frm) Then
                                         queSteps.Dequeue()
                                     End If
                                 End Sub
            tmr.Start()
            job()
        End Using
        Assert.Empty(queSteps)
    End Sub

    Private Function PressOn(frm As Form, strName As String, Optional strPress As String = "OK") As Boolean
        If frm.Name <> strName Then Return False
        Press(frm, strPress)
        Return True
    End Function

    Private Function Names() As String()
        Return Enumerable.Range(1, mModel.TimeSeriesRecordFileCount).Select(Function(i) mModel.TimeSeriesIdentifier(i)).ToArray()
    End Function

    <Fact>
    Public Sub AddRenameAndDeleteAFlowRegime()
        Run(Sub() MenuItem("mnuEditFlowRegimeAdd").PerformClick(),
            Function(f)
                If f.Name <> "FrmAddNew" Then Return False
                Find(Of TextBox)(f, "txtName").Text = "Future"
                Press(f, "OK")
                Return True
            End Function)
        Assert.Equal({"Natural", "Regulated", "Future"}, Names())
        Assert.Equal("Future", mMain.fgTSGrid.Cell(3, cColName).Text)

        Run(Sub() MenuItem("mnuEditFlowRegimeRename").PerformClick(),
            Function(f)
                If f.Name <> "frmRename" Then Return False
                Find(Of ComboBox)(f, "cboExisting").SelectedItem = "Future"
                Find(Of TextBox)(f, "txtName").Text = "Later"
                Press(f, "OK")
                Return True
            End Function)
        Assert.Equal({"Natural", "Regulated", "Later"}, Names())

        Run(Sub() MenuItem("mnuEditFlowRegimeDelete").PerformClick(),
            Function(f)
                If f.Name <> "frmDelete" Then Return False
                Find(Of ComboBox)(f, "cboName").SelectedItem = "Regulated"
                Press(f, "OK")
                Return True
            End Function)
        Assert.Equal({"Natural", "Later"}, Names())
        Assert.Equal(3, mMain.fgTSGrid.Rows)
    End Sub

    ' A missing-data identifier renamed through its dialog reaches the model as the text typed,
    ' as an added one does.
    <Fact>
    Public Sub ARenamedMissingDataIdentifierReachesTheModelAsTyped()
        mModel.MissingDataIdentifiers.Add("-999", "-999")
        Run(Sub() MenuItem("mnuEditMissingDataIdentifiers").PerformClick(),
            Function(f) PressOn(f, "frmMissingDataIdentifiers", "Change Identifier..."),
            Function(f)
                If f.Name <> "frmRename" Then Return False
                Find(Of TextBox)(f, "txtName").Text = "-901.5"
                Press(f, "OK")
                Return True
            End Function,
            Function(f) PressOn(f, "frmMissingDataIdentifiers"))
        Assert.Equal(1, mModel.MissingDataIdentifiers.Count)
        Assert.True(mModel.MissingDataIdentifiers.Contains("-901.5"))
    End Sub

    ' A new regime may not take a name in use, in any case; the grid takes no empty name.
    <Fact>
    Public Sub ADuplicateOrEmptyNameIsRefused()
        Run(Sub() MenuItem("mnuEditFlowRegimeAdd").PerformClick(),
            Function(f)
                If f.Name <> "FrmAddNew" Then Return False
                Find(Of TextBox)(f, "txtName").Text = "natural"
                Press(f, "OK")
                Return True
            End Function,
            Function(f) IsMessageBox(f) AndAlso PressOn(f, f.Name),
            Function(f) PressOn(f, "FrmAddNew", "Cancel"))
        Assert.Equal({"Natural", "Regulated"}, Names())

        mMain.fgTSGrid.Cell(1, cColName).SetFocus()
        Run(Sub() mMain.fgTSGrid.Selection.ClearText(),
            Function(f) IsMessageBox(f) AndAlso PressOn(f, f.Name))
        Assert.Equal("Natural", mMain.fgTSGrid.Cell(1, cColName).Text)
        Assert.Equal({"Natural", "Regulated"}, Names())
    End Sub

    ' The picker sets flow ALT1 with its stage; of the flows offered, ALT1 and ALT3 are chosen.
    ' Each becomes a regime on its own flow and stage, dated where both have values.
    <Fact>
    Public Sub BatchAddMakesOneRegimePerChosenRecord()
        Run(Sub() MenuItem("BatchAddToolStripMenuItem").PerformClick(),
            Function(f)
                If f.GetType().Name <> "DialogForm" Then Return False
                Dim lbl As Label = f.Controls.OfType(Of Label).First(Function(l) l.Text = "File name:")
                f.Controls.OfType(Of ComboBox).OrderBy(Function(c) Math.Abs(c.Top - lbl.Top)).First().Text = mDss
                Press(f, "Open")
                Return True
            End Function,
            Function(f) PickFlow(f, "frmPathPickerBatchAdd", "ALT1"),
            Function(f) IsMessageBox(f) AndAlso PressOn(f, f.Name, "Yes"),
            Function(f) PressOn(f, "frmPathPickerBatchAdd"),
            Function(f)
                If f.Name <> "frmGroupSelector" Then Return False
                Dim lst As ListBox = Find(Of ListBox)(f, "lstTags")
                lst.SelectedItems.Add("/RIVER/GAGE1/FLOW//1DAY/ALT1/")
                lst.SelectedItems.Add("/RIVER/GAGE1/FLOW//1DAY/ALT3/")
                Find(Of Button)(f, "cmdAdd").PerformClick()
                Press(f, "OK")
                Return True
            End Function)

        Assert.Equal({"Natural", "Regulated", "GAGE1 ALT1", "GAGE1 ALT3"}, Names())
        Dim objQZData As QZData = mModel.QZData(4)
        Assert.Equal(mDss, objQZData.TimeSeriesRecordFile)
        Assert.Equal("ALT3|STAGE|ALT3", String.Join("|", {"FpartFlow", "CpartStage", "FpartStage"}.Select(Function(a) objQZData.DSSInfo.GetAttribute(a))))
        Assert.StartsWith("03/01/2000", objQZData.DSSInfo.GetAttribute("starting"))
        Assert.StartsWith("12/31/2000", objQZData.DSSInfo.GetAttribute("ending"))
    End Sub

    ' The DSS catalog of Regulated (on ALT2): flow ALT3 is picked, with its stage.
    <Fact>
    Public Sub TheDSSCatalogSetsTheRecordsOfTheRegime()
        mMain.fgTSGrid.Cell(2, cColName).SetFocus()
        Run(Sub() mMain.cmdOpenDSS.PerformClick(),
            Function(f) PickFlow(f, "frmPathPicker", "ALT3"),
            Function(f) IsMessageBox(f) AndAlso PressOn(f, f.Name, "Yes"),
            Function(f) PressOn(f, "frmPathPicker"))

        Dim eltInfo As XmlElement = mModel.QZData(2).DSSInfo
        Assert.Equal("ALT3|STAGE|ALT3", String.Join("|", {"FpartFlow", "CpartStage", "FpartStage"}.Select(Function(a) eltInfo.GetAttribute(a))))
        Assert.StartsWith("03/01/2000", eltInfo.GetAttribute("starting"))
        Assert.Equal("ALT3", mMain.fgTSGrid.Cell(2, cColF).Text)
    End Sub

    ' Down from Regulated, whose catalog is shown, to a regime with no record file: no pathname is
    ' offered there.
    <Fact>
    Public Sub APickerRowWithoutARecordFileOffersNoPathnames()
        mModel.AddTimeSeriesRecord("Future")
        mMain.TSGridUpdate(False)
        mMain.fgTSGrid.Cell(2, cColName).SetFocus()
        Dim intNodes As Integer
        Run(Sub() mMain.cmdOpenDSS.PerformClick(),
            Function(f)
                If f.Name <> "frmPathPicker" OrElse Not AllNodes(Find(Of TreeView)(f, "tvCatalog").Nodes).Any(Function(n) n.Text = "FLOW") Then Return False
                f.BeginInvoke(New Action(AddressOf Find(Of Button)(f, "cmdDown").PerformClick))
                Return True
            End Function,
            Function(f)
                Dim tv As TreeView = Find(Of TreeView)(f, "tvCatalog")
                If tv.Nodes.Count = 0 OrElse tv.Nodes(0).Text <> "" OrElse Not ButtonCaptioned(f, "OK").Enabled Then Return False
                intNodes = AllNodes(tv.Nodes).Count()
                Press(f, "Cancel")
                Return True
            End Function)

        Assert.Equal(1, intNodes)
    End Sub

    ' Once the picker's catalog is in its tree, the flow record of that F part is selected.
    Private Shared Function PickFlow(frm As Form, strForm As String, strF As String) As Boolean
        If frm.Name <> strForm Then Return False
        Dim tv As TreeView = Find(Of TreeView)(frm, "tvCatalog")
        Dim node As TreeNode = AllNodes(tv.Nodes).FirstOrDefault(Function(n) n.Text = strF AndAlso n.Parent.Text = "FLOW")
        If node Is Nothing Then Return False
        tv.SelectedNode = node
        Press(frm, "Select")
        Return True
    End Function

    Private Shared Function AllNodes(nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes)))
    End Function

    ' Regulated and a third regime make a group; selecting it leaves them, and only them, active.
    <Fact>
    Public Sub SelectingAGroupActivatesJustItsMembers()
        mModel.set_TimeSeriesRecordFile(mModel.AddTimeSeriesRecord("Future"), mDss)
        mModel.QZData(3).Active = False
        Dim objGroup As New Group With {.Name = "Alternatives"}
        objGroup.AddMember(BaseEnums.GroupKind.FlowRegimes, mModel.TimeSeriesID(2))
        objGroup.AddMember(BaseEnums.GroupKind.FlowRegimes, mModel.TimeSeriesID(3))
        mModel.FlowRegimeGroups.Add("g", objGroup)
        mMain.TSGridUpdate(False)

        Run(Sub() MenuItem("mnuEditFlowRegimeSelectGroup").PerformClick(),
            Function(f)
                If f.Name <> "frmGroupSelector" Then Return False
                Find(Of ListBox)(f, "lstTags").SelectedItem = "Alternatives"
                Find(Of Button)(f, "cmdAdd").PerformClick()
                Press(f, "OK")
                Return True
            End Function)
        Assert.Equal({False, True, True}, Enumerable.Range(1, 3).Select(Function(i) mModel.QZData(i).Active).ToArray())
        Assert.Equal("0", mMain.fgTSGrid.Cell(1, 2).Text)
    End Sub

    <Fact>
    Public Sub TheUnitsMenuSetsTheModelAndTheCaptions()
        MenuItem("_mnuUnits_1").PerformClick()
        Assert.False(mModel.UseSI)
        Assert.Equal(EFM_RM.GetString("00208"), Find(Of Label)(mMain, "lblCntNumPeaksUnits").Text)
        MenuItem("_mnuUnits_0").PerformClick()
        Assert.True(mModel.UseSI)
        Assert.Equal(EFM_RM.GetString("00200"), Find(Of Label)(mMain, "lblCntNumPeaksUnits").Text)
    End Sub

End Class
