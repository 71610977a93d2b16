Imports System.Windows.Forms
Imports EFM
Imports EFMEngine

' The Languages menu of the main window, driven as a user drives it: the menu's own entries, and
' its dialogs filled in and closed by a timer while they are open. The default language is the
' file the program ships; the registry entries a test makes are taken away after it.
Public Class LanguageTests
    Implements IDisposable

    Private ReadOnly mFolder As String = NewTempFolder("LanguageTests")
    Private ReadOnly mLastActive As clsLanguage = RegistryAccess.GetLastActiveProgramLanguage()
    Private ReadOnly mAdded As New List(Of String)
    Private mMain As frmMain

    Public Sub New()
        SetGUILanguage(DefaultLanguage())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mMain IsNot Nothing Then mMain.Dispose()
        For Each strName As String In mAdded
            RegistryAccess.DeleteLanguageFromRegistry(strName)
        Next
        RegistryAccess.DeleteCurrentLanguage()
        RegistryAccess.DeleteLastActiveLanguageFromRegistry()
        If mLastActive IsNot Nothing Then RegistryAccess.SetLastActiveLanguageRegistry(mLastActive)
        SetGUILanguage(DefaultLanguage())
        Directory.Delete(mFolder, True)
    End Sub

    ' A copy of the shipped language file with the given texts changed and the given ids left out.
    Private Function WriteLanguageFile(strName As String, dictChanged As Dictionary(Of String, String), ParamArray strDropped() As String) As String
        Dim lstLines As New List(Of String)
        For Each strLine As String In File.ReadAllLines(DefaultLanguage().LanguageFile)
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

    Private Function MenuItem(strName As String) As ToolStripItem
        Return MenuEntry(mMain, strName)
    End Function

    ' Clicks the menu entry; each dialog that opens is filled after the tick that finds it, so that
    ' a dialog the filling opens in turn (a message box) is seen by the next tick.
    Private Sub ClickMenu(strMenu As String, fill As Action(Of Form))
        ClickWithDialogs(mMain, Sub() MenuItem(strMenu).PerformClick(), Sub(dlg) dlg.BeginInvoke(fill, dlg))
    End Sub

    ' Every caption of the window: its controls and its menu entries, by name.
    Private Function Captions() As Dictionary(Of String, String)
        Dim dict As New Dictionary(Of String, String)
        For Each ctl As Control In AllControls(mMain).Where(Function(c) c.Name.Length > 0)
            dict(ctl.Name) = ctl.Text
        Next
        For Each item As ToolStripItem In MenuItems(mMain.MainMenuStrip.Items).Where(Function(i) i.Name.Length > 0)
            dict(item.Name) = item.Text
        Next
        Return dict
    End Function

    <Fact>
    Public Sub AddedLanguageIsChosenAndChangesItsTwoCaptionsOnly()
        Dim strFile As String = WriteLanguageFile("Plain", New Dictionary(Of String, String) From {{"00047", "&Project"}, {"00087", "&Change"}})
        ShowMain()
        Dim dictBefore As Dictionary(Of String, String) = Captions()

        mAdded.Add("Plain")
        ClickMenu("mnuEditLanguagesAddCustom",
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
        ClickMenu("Global_SHORT",
            Sub(dlg)
                strReported = Find(Of TextBox)(dlg, "txtListIDs").Text
                Find(Of Button)(dlg, "cmdOK").PerformClick()
            End Sub)

        Assert.Equal("00087", strReported)
        Assert.Equal("&File", MenuItem("mnuFile").Text)
        Assert.False(CType(MenuItem("Global_SHORT"), ToolStripMenuItem).Checked)
    End Sub

    ' The shipped language file with a key repeated: the start still makes its resources, and the
    ' key keeps its first text.
    <Fact>
    Public Sub ADefaultFileRepeatingAKeyStillStarts()
        Dim strDefault As String = DefaultLanguage().LanguageFile
        Dim bytKept() As Byte = File.ReadAllBytes(strDefault)
        Try
            File.AppendAllLines(strDefault, {"00047=&Project"})
            SetGUILanguage(DefaultLanguage())
            Assert.Equal("&File", EFM_RM.GetString("00047"))
        Finally
            File.WriteAllBytes(strDefault, bytKept)
        End Try
    End Sub

    <Fact>
    Public Sub RemovedLanguageLeavesTheMenuAndTheRegistry()
        AddToRegistry("Spare", WriteLanguageFile("Spare", New Dictionary(Of String, String)))
        ShowMain()
        Assert.NotNull(MenuItem("Global_SPARE"))

        ' The dialog asks to confirm in a message box, answered Yes.
        ClickMenu("mnuEditLanguagesRemoveCustom",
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
