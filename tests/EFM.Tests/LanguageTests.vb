Imports System.Windows.Forms
Imports EFM
Imports EFMEngine

' The Languages menu of the main window, driven as a user drives it: the menu's own entries, and
' its dialogs filled in and closed by a timer while they are open. The default language is the
' file the program ships; the registry entries a test makes are taken away after it.
Public Class LanguageTests
    Implements IDisposable

    Private ReadOnly mFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "LanguageTests" & Guid.NewGuid().ToString("N"))).FullName
    Private ReadOnly mDefault As New clsLanguage With {.Name = "English (GARNEMEX)", .LanguageCulture = "en-US", .IsAssociated = True, .IsDefault = True,
        .LanguageFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EFMLanguage_GARNEMEX.txt")}
    Private ReadOnly mLastActive As clsLanguage = RegistryAccess.GetLastActiveProgramLanguage()
    Private ReadOnly mAdded As New List(Of String)
    Private mMain As frmMain

    Public Sub New()
        SetGUILanguage(mDefault)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mMain IsNot Nothing Then mMain.Dispose()
        For Each strName As String In mAdded
            RegistryAccess.DeleteLanguageFromRegistry(strName)
        Next
        RegistryAccess.DeleteCurrentLanguage()
        RegistryAccess.DeleteLastActiveLanguageFromRegistry()
        If mLastActive IsNot Nothing Then RegistryAccess.SetLastActiveLanguageRegistry(mLastActive)
        SetGUILanguage(mDefault)
        Directory.Delete(mFolder, True)
    End Sub

    ' A copy of the shipped language file with the given texts changed and the given ids left out.
    Private Function WriteLanguageFile(strName As String, dictChanged As Dictionary(Of String, String), ParamArray strDropped() As String) As String
        Dim lstLines As New List(Of String)
        For Each strLine As String In File.ReadAllLines(mDefault.LanguageFile)
            Dim strId As String = strLine.Split("="c)(0)
            If strDropped.Contains(strId) Then Continue For
            lstLines.Add(If(dictChanged.ContainsKey(strId), strId & "=" & dictChanged(strId), strLine))
        Next
        Dim strFile As String = Path.Combine(mFolder, strName & ".txt")
        File.WriteAllLines(strFile, lstLines)
        Return strFile
    End Function

    ' A language kept in the registry, as the Add job keeps one.
    Private Sub AddToRegistry(strName As String, strFile As String)
        RegistryAccess.SetLanguageRegistryValues(strName, New clsLanguage With {.Name = strName, .LanguageFile = strFile, .LanguageCulture = "en-US", .IsAssociated = True})
        mAdded.Add(strName)
    End Sub

    Private Function ShowMain() As frmMain
        mMain = New frmMain
        mMain.Show()
        Application.DoEvents()
        Return mMain
    End Function

    ' Mono's Items.Find looks below an entry only when the entry itself has the name.
    Private Function MenuItem(strName As String) As ToolStripItem
        Dim find As Func(Of ToolStripItemCollection, ToolStripItem) =
            Function(items) items.Cast(Of ToolStripItem).Select(Function(i) If(i.Name = strName, i, If(TypeOf i Is ToolStripMenuItem, find(CType(i, ToolStripMenuItem).DropDownItems), Nothing))).FirstOrDefault(Function(i) i IsNot Nothing)
        Return find(mMain.MainMenuStrip.Items)
    End Function

    Private Shared Function Find(Of T As Control)(frm As Form, strName As String) As T
        Return CType(frm.Controls.Find(strName, True)(0), T)
    End Function

    ' Clicks the menu entry; while it runs, a timer hands each dialog that opens to fill, after the
    ' tick, so that a dialog the filling opens in turn (a message box) is seen by the next tick.
    Private Sub ClickWithDialogs(strMenu As String, fill As Action(Of Form))
        Dim setDone As New HashSet(Of Form)
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If frm IsNot mMain AndAlso frm.Visible AndAlso setDone.Add(frm) Then frm.BeginInvoke(fill, frm)
                                     Next
                                 End Sub
            tmr.Start()
            MenuItem(strMenu).PerformClick()
        End Using
    End Sub

    ' Every caption of the window: its controls and its menu entries, by name.
    Private Function Captions() As Dictionary(Of String, String)
        Dim dict As New Dictionary(Of String, String)
        Dim addControls As Action(Of Control) = Sub(ctl)
                                                    For Each child As Control In ctl.Controls
                                                        If child.Name.Length > 0 Then dict(child.Name) = child.Text
                                                        addControls(child)
                                                    Next
                                                End Sub
        Dim addItems As Action(Of ToolStripItemCollection) = Sub(items)
                                                                 For Each item As ToolStripItem In items
                                                                     If item.Name.Length > 0 Then dict(item.Name) = item.Text
                                                                     If TypeOf item Is ToolStripMenuItem Then addItems(CType(item, ToolStripMenuItem).DropDownItems)
                                                                 Next
                                                             End Sub
        addControls(mMain)
        addItems(mMain.MainMenuStrip.Items)
        Return dict
    End Function

    <Fact>
    Public Sub AddedLanguageIsChosenAndChangesItsTwoCaptionsOnly()
        Dim strFile As String = WriteLanguageFile("Plain", New Dictionary(Of String, String) From {{"00047", "&Project"}, {"00087", "&Change"}})
        ShowMain()
        Dim dictBefore As Dictionary(Of String, String) = Captions()

        mAdded.Add("Plain")
        ClickWithDialogs("mnuEditLanguagesAddCustom",
            Sub(dlg)
                Find(Of TextBox)(dlg, "txtName").Text = "Plain"
                Find(Of TextBox)(dlg, "txtFilename").Tag = strFile
                Dim cbo As ComboBox = Find(Of ComboBox)(dlg, "cboCulture")
                cbo.SelectedItem = cbo.Items.Cast(Of Object).First(Function(o) o.ToString.EndsWith("(en-US)"))
                Find(Of Button)(dlg, "cmdOK").PerformClick()
            End Sub)

        Dim dictAfter As Dictionary(Of String, String) = Captions()
        Dim lstChanged As List(Of String) = dictBefore.Keys.Where(Function(k) dictAfter.ContainsKey(k) AndAlso dictAfter(k) <> dictBefore(k)).ToList()
        Assert.Equal({"mnuEdit", "mnuFile"}, lstChanged.OrderBy(Function(k) k))
        Assert.Equal("&Project", dictAfter("mnuFile"))
        Assert.Equal("&Change", dictAfter("mnuEdit"))
        ' The new language is on the menu and checked; the next start takes it.
        Assert.True(CType(MenuItem("Global_PLAIN"), ToolStripMenuItem).Checked)
        Assert.Equal("Plain", RegistryAccess.GetLastActiveProgramLanguage().Name)
    End Sub

    <Fact>
    Public Sub LanguageLackingAnIdIsReportedAndNotUsed()
        AddToRegistry("Short", WriteLanguageFile("Short", New Dictionary(Of String, String) From {{"00047", "&Project"}}, "00087"))
        ShowMain()

        Dim strReported As String = Nothing
        ClickWithDialogs("Global_SHORT",
            Sub(dlg)
                strReported = Find(Of TextBox)(dlg, "txtListIDs").Text
                Find(Of Button)(dlg, "cmdOK").PerformClick()
            End Sub)

        Assert.Equal("00087", strReported)
        Assert.Equal("&File", MenuItem("mnuFile").Text)
        Assert.False(CType(MenuItem("Global_SHORT"), ToolStripMenuItem).Checked)
    End Sub

    <Fact>
    Public Sub RemovedLanguageLeavesTheMenuAndTheRegistry()
        AddToRegistry("Spare", WriteLanguageFile("Spare", New Dictionary(Of String, String)))
        ShowMain()
        Assert.NotNull(MenuItem("Global_SPARE"))

        ' The dialog asks to confirm in a message box, answered Yes.
        ClickWithDialogs("mnuEditLanguagesRemoveCustom",
            Sub(dlg)
                Dim cbo As ComboBox = TryCast(dlg.Controls.Find("cboLanguages", True).FirstOrDefault(), ComboBox)
                If cbo IsNot Nothing Then
                    cbo.SelectedIndex = cbo.FindStringExact("Spare")
                    Find(Of Button)(dlg, "cmdOK").PerformClick()
                Else
                    dlg.Controls.OfType(Of Button).First().PerformClick() ' Yes, the first of Yes and No
                End If
            End Sub)

        Assert.Null(MenuItem("Global_SPARE"))
        Assert.False(RegistryAccess.GetLanguagesFromRegistry().Languages.ContainsKey("SPARE"))
        Assert.True(CType(MenuItem("Default_ENGLISH (GARNEMEX)"), ToolStripMenuItem).Checked)
    End Sub
End Class
