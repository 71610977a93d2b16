Imports System.Windows.Forms
Imports EFM
Imports EFMEngine

' The File, Results and Help jobs of the main window, driven through its own menu entries; the
' dialogs they open are filled in and closed by a timer while they are open, as a user would.
Public Class MainFileTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own folder
    ''' and window, and Dispose removes both after that test.
    ''' </summary>
    Private ReadOnly mFolder As String = NewTempFolder("MainFileTests")
    Private mMain As frmMain
    ' The program's recent projects, kept between runs; the tests' projects are taken out after.
    Private ReadOnly mTitle As String = CType(Attribute.GetCustomAttribute(GetType(frmMain).Assembly, GetType(Reflection.AssemblyTitleAttribute)), Reflection.AssemblyTitleAttribute).Title
    ''' <summary>
    ''' GetSetting reads the program's five recent-project entries, File1 to File5, under the
    ''' assembly title; an absent entry comes back as the empty string. mRecent(0) holds File1, and
    ''' Dispose writes all five back, so the projects the tests open do not stay in the user's list.
    ''' </summary>
    Private ReadOnly mRecent() As String = Enumerable.Range(1, 5).Select(Function(i) GetSetting(mTitle, "Recent Files", "File" & i, "")).ToArray()

    Public Sub New()
        ' The tests find buttons by caption ("OK") and compare message captions with resource
        ' strings, so the interface language is fixed before the window is created.
        SetGUILanguage(DefaultLanguage())
        mMain = New frmMain
        ' The windows that reach the main window through DefInstance reach this one.
        frmMain.DefInstance = mMain
        mMain.Show()
        ' Lets the shown window handle its pending messages before a test starts clicking.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the window first means the restore below comes after anything the window does
        ' while closing.
        mMain.Dispose()
        For i As Integer = 1 To 5
            SaveSetting(mTitle, "Recent Files", "File" & i, mRecent(i - 1))
        Next
        ' The delete is recursive, so the projects, data and output written by the test go with
        ' the folder.
        Directory.Delete(mFolder, True)
    End Sub

    Private Function MenuItem(strName As String) As ToolStripItem
        Return MenuEntry(mMain, strName)
    End Function

    ''' <summary>
    ''' fill is handed each dialog the click opens, one at a time. A fill that may meet more than
    ''' one kind of dialog has to tell them apart itself, as the Open test does with the combo box
    ''' that only the file dialog has.
    ''' </summary>
    Private Sub ClickMenu(strMenu As String, fill As Action(Of Form))
        ClickWithDialogs(mMain, Sub() MenuItem(strMenu).PerformClick(), fill)
    End Sub

    Private Sub NewProject(strFile As String)
        ' The file dialog of File > New is given the new project's path; the New test then finds
        ' the file on disk, so the project is written as soon as it is created.
        ClickMenu("mnuFileNew", Sub(frm) ChooseFile(frm, strFile))
    End Sub

    ' A project of two flow regimes in a DSS file, the altered one 70 % of the base, and one
    ' relationship: the 3-day average low flow of spring at 50 % exceedance.
    Private Function WriteSmallProject() As String
        Dim strDss As String = Path.Combine(mFolder, "flows.dss")
        ' An upper bound of 4 * 365 gives 1461 values, one per day, which matches the number of
        ' days in the date range given to SetDSSInfo below.
        Dim sngBase(4 * 365) As Single, sngAltered(4 * 365) As Single
        For i As Integer = 0 To sngBase.Length - 1
            ' Base flow swings between 20 and 180 around 100 over a period of 365.25 days; the
            ' altered regime at 70 % runs from 14 to 126.
            sngBase(i) = CSng(100 + 80 * Math.Sin(2 * Math.PI * i / 365.25))
            sngAltered(i) = sngBase(i) * 0.7F
        Next
        ' Both regimes go into the same file, told apart by the B part of the path, BASE or ALT.
        WriteDss(strDss, "/RIVER/BASE/FLOW//1DAY/OBS/", #1/1/2000#, sngBase)
        WriteDss(strDss, "/RIVER/ALT/FLOW//1DAY/OBS/", #1/1/2000#, sngAltered)

        ' A recalculation writes its output to the working folder, which is where the Recalculate
        ' test looks for efmoutput.html and efmoutput.xml.
        Dim objModel As New ModelData With {.WorkingFolder = mFolder}
        For Each strB As String In {"BASE", "ALT"}
            ' AddTimeSeriesRecord returns the new record's index, 1 for the first, which the next
            ' two calls use.
            Dim i As Integer = objModel.AddTimeSeriesRecord(If(strB = "BASE", "Base", "Altered"))
            objModel.set_TimeSeriesRecordFile(i, strDss)
            ' The third argument is the B part taken from the loop, so record 1 reads the BASE
            ' series and record 2 the ALT one.
            objModel.QZData(i).SetDSSInfo("RIVER", "", strB, "", "FLOW", "", "OBS", "", "", "", #1/1/2000#, #12/31/2003#, "0")
        Next
        objModel.ReferenceTimeSeriesRecord = 1
        With objModel.CriterionByIndex(objModel.AddCriterion("Spring low flow"))
            .SeasonalLimitWanted = True : .SeasonStart = "3/1" : .SeasonEnd = "5/31"
            .StatisticalQueryWanted(1) = True : .DurationDays = 3 : .DurationCompute = 0 : .DurationSelect = 0
            .TimeSeriesSpec.Wanted(0) = True : .TimeSeriesSpec.ExceedancePct = 50
        End With
        Dim strFile As String = Path.Combine(mFolder, "small.efm")
        objModel.WriteTo(strFile)
        Return strFile
    End Function

    <Fact>
    Public Sub NewSaveAndOpenGiveTheSameProject()
        Dim strA As String = Path.Combine(mFolder, "a.efm")
        NewProject(strA)
        Assert.True(File.Exists(strA))
        ' txtInfo(1) is saved as the project's author, as the reopened project's Author shows.
        mMain.txtInfo(0).Text = "Upper reach"
        mMain.txtInfo(1).Text = "Field team"
        ' No dialog is handled here: the project already has a path, and a modal dialog opened by
        ' this click would block the test.
        MenuItem("mnuFileSave").PerformClick()

        NewProject(Path.Combine(mFolder, "b.efm"))
        ' A new project shows empty information boxes, so the values checked after reopening can
        ' only come from a.efm.
        Assert.Equal("", mMain.txtInfo(0).Text)
        ' The recent projects: b first, then a.
        MenuItem("_mnuFileMRU_2").PerformClick()

        ' Opening from the recent list replaces the loaded project, so path and information come
        ' from a.efm again.
        Assert.Equal(strA, mMain.mobjEFM.SourcePathname)
        Assert.Equal("Upper reach", mMain.txtInfo(0).Text)
        Assert.Equal("Field team", mMain.mobjEFM.LoadedModelData.Author)
    End Sub

    <Fact>
    Public Sub OpeningAFileThatIsNoProjectTellsSoAndKeepsTheProjectShown()
        Dim strA As String = Path.Combine(mFolder, "a.efm")
        NewProject(strA)
        Dim strOther As String = Path.Combine(mFolder, "other.efm")
        ' Well-formed XML, but not a project file.
        File.WriteAllText(strOther, "<notes/>")
        Dim lstMessages As New List(Of String)

        ClickMenu("mnuFileOpen", Sub(frm)
                                     ' Only the file dialog has a combo box; any other dialog is
                                     ' taken to be the message, whose caption is kept before it is
                                     ' closed with OK.
                                     If AllControls(frm).OfType(Of ComboBox).Any() Then
                                         ChooseFile(frm, strOther)
                                     Else
                                         lstMessages.Add(frm.Text)
                                         ButtonCaptioned(frm, "OK").PerformClick()
                                     End If
                                 End Sub)

        ' The failed open leaves a.efm loaded.
        Assert.Equal(strA, mMain.mobjEFM.SourcePathname)
        ' Exactly one message appears, and its caption is that resource string.
        Assert.Equal({EFM_RM.GetString("00029")}, lstMessages)
    End Sub

    <Fact>
    Public Sub RecalculateWritesTheOutputAndShowsItsValues()
        Dim strFile As String = WriteSmallProject()
        Dim objModel As New ModelData
        objModel.ReadFrom(strFile)
        ' Loads the project straight into the window, without the Open dialog.
        mMain.SetModelData(objModel, strFile)

        MenuItem("mnuEditRefresh").PerformClick()
        Dim strHtml As String = Path.Combine(mFolder, "efmoutput.html")
        ' The output is polled for, up to the limit given, rather than read just after the click.
        WaitFor(Function() File.Exists(strHtml), 60)

        Dim docOutput As New XmlDocument
        docOutput.Load(Path.Combine(mFolder, "efmoutput.xml"))
        Dim strText As String = File.ReadAllText(strHtml)
        Assert.Contains("Spring low flow", strText)
        For Each eltQZ As XmlElement In docOutput.SelectNodes("/output/finalresults/*[@name='Spring low flow']/dataset/QZ")
            ' Only the integer part and the point are looked for, so the check holds however many
            ' decimals the page prints: a Q of 57.84 only needs "57." somewhere in the page.
            Assert.Contains(Math.Truncate(Double.Parse(eltQZ.GetAttribute("Q"), Globalization.CultureInfo.InvariantCulture)) & ".", strText)
        Next
        ' Two values, one for each regime of the small project.
        Assert.Equal(2, docOutput.SelectNodes("/output/finalresults/*[@name='Spring low flow']/dataset/QZ").Count)
    End Sub

    <Fact>
    Public Sub ACustomStyleSheetGoesInTheMenuAndTheSavedProject()
        Dim strA As String = Path.Combine(mFolder, "a.efm")
        NewProject(strA)
        Dim strSheet As String = Path.Combine(mFolder, "mine.xsl")
        ' The shipped sheet is copied under a new name, so the custom entry points at a real sheet
        ' inside the project folder.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EFMbasic.xsl"), strSheet)

        ClickMenu("AddCustomStyleSheetToolStripMenuItem", Sub(frm)
                                                              Find(Of TextBox)(frm, "txtName").Text = "Mine"
                                                              Find(Of TextBox)(frm, "txtFilename").Text = "mine.xsl"
                                                              ' The box shows only the file name while its Tag
                                                              ' holds the full path; the saved project is expected
                                                              ' to keep the full path.
                                                              Find(Of TextBox)(frm, "txtFilename").Tag = strSheet
                                                              ButtonCaptioned(frm, "OK").PerformClick()
                                                          End Sub)
        Dim lstItems As List(Of String) = CType(MenuItem("ResultsToolStripMenuItem"), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem).Select(Function(x) x.Name).ToList()
        ' Together with the next check, the new entry, named Custom_ plus the name in capitals,
        ' must be the only item between the two separators.
        Assert.Equal(lstItems.IndexOf("StartCustomResultsToolStripSeparator") + 1, lstItems.IndexOf("Custom_MINE"))
        Assert.Equal(lstItems.IndexOf("EndCustomResultsToolStripSeparator") - 1, lstItems.IndexOf("Custom_MINE"))

        MenuItem("mnuFileSave").PerformClick()
        Dim objSaved As New ModelData
        objSaved.ReadFrom(strA)
        ' Save writes straight to a.efm, and the custom sheet is expected to be stored there under
        ' the Results menu.
        Assert.Equal(strSheet, objSaved.MenuCustom.Menus("ResultsToolStripMenuItem").Items("Custom_MINE").Value)
    End Sub

    <Fact>
    Public Sub RemovingTheSheetInUseLeavesTheFirstSheetInUse()
        NewProject(Path.Combine(mFolder, "a.efm"))
        Dim objMenu As SubMenu = mMain.mobjEFM.LoadedModelData.MenuCustom.Menus("ReportToolStripMenuItem")
        ' The entry is put into the model directly, and SetModelData reloads the project so the
        ' window builds its menus from it.
        objMenu.Items.Add("Custom_MINE", New EFMEngine.MenuItem With {.Name = "Custom_MINE", .Text = "Mine", .Value = "mine.xsl", .Type = EFMEngine.MenuItem.EFMMenuType.Global})
        mMain.SetModelData(mMain.mobjEFM.LoadedModelData, mMain.mobjEFM.SourcePathname)

        ' Choosing the sheet marks it in use in the model and takes the mark from the default
        ' report.
        MenuItem("Custom_MINE").PerformClick()
        Assert.True(objMenu.Items("Custom_MINE").IsChecked)
        Assert.False(objMenu.Items("DefaultReportToolStripMenuItem").IsChecked)

        ClickMenu("RemoveCustomReportToolStripMenuItem", Sub(frm)
                                                            ' The new sheet is the only custom one, so it is
                                                            ' entry 0 of the list.
                                                            Find(Of ComboBox)(frm, "cboName").SelectedIndex = 0
                                                            ButtonCaptioned(frm, "OK").PerformClick()
                                                        End Sub)
        Assert.False(objMenu.Items.ContainsKey("Custom_MINE"))
        ' The mark goes back to the default report in both the model and the menu, and the removed
        ' entry is gone from the menu.
        Assert.True(objMenu.Items("DefaultReportToolStripMenuItem").IsChecked)
        Assert.True(CType(MenuItem("DefaultReportToolStripMenuItem"), ToolStripMenuItem).Checked)
        Assert.Null(MenuItem("Custom_MINE"))
    End Sub
End Class
