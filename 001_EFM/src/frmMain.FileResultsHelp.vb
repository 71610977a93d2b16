Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml.XPath
Imports EFMEngine

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations:  File, results and help"
    ' Custom style sheets are named like this in the menus and in the project's MenuCustom, as
    ' frmAddCustomStyleSheet expects.
    Private Const cCustomSheetPrefix As String = "Custom_"
    Private Const cProjectFilter As String = "EFM projects (*.efm)|*.efm"
    ' The run of the last recalculation; it is kept, hidden, until the next one.
    Private WithEvents mfrmCanceller As FrmCancellerNew
#End Region

#Region "File menu"
    Private Sub mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click
        If Not QuerySaveChanges() Then Exit Sub
        Dim strFile As String = AskProjectFile(MenuCaption(mnuFileNew), "")
        If Len(strFile) = 0 Then Exit Sub

        ' The project is written at once, so it is a project file from the start; its results go
        ' to its own folder.
        mobjEFM.createProject(strFile)
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        objModel.WorkingFolder = Path.GetDirectoryName(strFile)
        mobjEFM.SaveProject()
        ShowProject(objModel, strFile)
    End Sub

    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        If Not QuerySaveChanges() Then Exit Sub
        With CommonDialog1Open
            .Title = MenuCaption(mnuFileOpen)
            .Filter = cProjectFilter
            .FileName = ""
            .InitialDirectory = If(Len(mInitDir) > 0 AndAlso Directory.Exists(mInitDir), mInitDir, WorkingFolder)
            .CheckFileExists = True
            If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            OpenProject(.FileName)
        End With
    End Sub

    Private Sub mnuFileMRU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnuFileMRU_1.Click, _mnuFileMRU_2.Click, _mnuFileMRU_3.Click, _mnuFileMRU_4.Click, _mnuFileMRU_5.Click
        Dim intIndex As Integer = Array.IndexOf(mnuFileMRU, sender)
        If intIndex < 1 OrElse intIndex > mMRUFiles.Count Then Exit Sub
        If Not QuerySaveChanges() Then Exit Sub
        OpenProject(CStr(mMRUFiles(intIndex - 1)))
    End Sub

    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        If Len(mobjEFM.SourcePathname) = 0 Then
            mnuFileSaveAs_Click(sender, e)
            Exit Sub
        End If
        SaveCurrent()
        TSGridSave()
        mobjEFM.SaveProject()
        '<ID = 01188/>Project saved
        SetMessage(EFM_RM.GetString("01188"), False)
    End Sub

    Private Sub mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        Dim strFile As String = AskProjectFile(MenuCaption(mnuFileSaveAs), mobjEFM.SourcePathname)
        If Len(strFile) = 0 Then Exit Sub

        SaveCurrent()
        TSGridSave()
        mobjEFM.SourcePathname = strFile
        mobjEFM.SaveProject()
        txtEFMPathname.Text = strFile
        mInitDir = Path.GetDirectoryName(strFile)
        UpdateFileMenu(True)
        SetMessage(EFM_RM.GetString("01188"), False)
    End Sub

    ''' <summary>Closing asks to save unsaved changes (frmMain_Closed).</summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the project file and shows it; a file that is missing or no project is reported and
    ''' the project shown stays.
    ''' </summary>
    Private Sub OpenProject(ByVal strFile As String)
        Dim objModel As New ModelData
        Try
            objModel.ReadFrom(strFile)
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is InvalidDataException OrElse TypeOf ex Is UnauthorizedAccessException
            MessageBox.Show(ex.Message, EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        ShowProject(objModel, strFile)
    End Sub

    Private Sub ShowProject(ByVal objModel As ModelData, ByVal strFile As String)
        SetModelData(objModel, strFile)
        UpdateFileMenu(True)
        Helpers.Gui.SSTabHelper.SetSelectedIndex(SSTab1, 0)
        '<ID = 01187/>Project opened
        SetMessage(EFM_RM.GetString("01187"), False)
    End Sub

    ''' <summary>
    ''' The project file to create or save to, from the save dialog; "" when cancelled or when the
    ''' name is no valid file name.
    ''' </summary>
    Private Function AskProjectFile(ByVal strTitle As String, ByVal strCurrentFile As String) As String
        With CommonDialog1Save
            .Title = strTitle
            .Filter = cProjectFilter
            .DefaultExt = "efm"
            .AddExtension = True
            .OverwritePrompt = True
            .FileName = If(Len(strCurrentFile) > 0, Path.GetFileName(strCurrentFile), "")
            .InitialDirectory = If(Len(mInitSaveAsDir) > 0 AndAlso Directory.Exists(mInitSaveAsDir), mInitSaveAsDir, WorkingFolder)
            If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return ""
            If Not FilenameIsOK(.FileName) Then Return ""
            mInitSaveAsDir = Path.GetDirectoryName(.FileName)
            Return .FileName
        End With
    End Function

    ''' <summary>
    ''' Before another project replaces the one shown or the window closes: the pages go into the
    ''' model, and a model that differs from its file is offered for saving. False when the user
    ''' cancels.
    ''' </summary>
    Private Function QuerySaveChanges() As Boolean
        If IsNothing(mobjEFM.LoadedModelData) Then Return True
        SaveCurrent()
        TSGridSave()
        If Len(mobjEFM.SourcePathname) = 0 OrElse Not ProjectChanged() Then Return True
        '<ID = 01460/>Save the changes to
        Select Case MessageBox.Show(String.Format("{0} {1}?", EFM_RM.GetString("01460"), Path.GetFileName(mobjEFM.SourcePathname)), Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case System.Windows.Forms.DialogResult.Cancel
                Return False
            Case System.Windows.Forms.DialogResult.Yes
                mobjEFM.SaveProject()
        End Select
        Return True
    End Function
#End Region

#Region "Properties page"
    Private Sub txtInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtInfo_0.TextChanged, _txtInfo_1.TextChanged, _txtInfo_2.TextChanged, _txtInfo_3.TextChanged
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If mblnDontSync OrElse IsNothing(objModel) Then Exit Sub
        Select Case Array.IndexOf(txtInfo, sender)
            Case 0 : objModel.Title = txtInfo(0).Text
            Case 1 : objModel.Author = txtInfo(1).Text
            Case 2 : objModel.Description = txtInfo(2).Text
            Case 3 : objModel.Location = txtInfo(3).Text
        End Select
    End Sub

    Private Sub cmdBrowseWorkingFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseWorkingFolder.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub
        Using dlg As New FolderBrowserDialog
            '<ID = 00174/>Working directory:
            dlg.Description = EFM_RM.GetString("00174").TrimEnd(":"c)
            dlg.SelectedPath = ProjectWorkingFolder
            If dlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            objModel.WorkingFolder = dlg.SelectedPath
            txtWorkingFolder.Text = dlg.SelectedPath
        End Using
    End Sub
#End Region

#Region "Recalculate and the status line"
    ''' <summary>
    ''' Saves the page being edited into the model and runs the compute of the loaded project in
    ''' FrmCancellerNew, owned by this window; a run that writes its results shows them.
    ''' </summary>
    Private Sub mnuEditRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRefresh.Click, refresh_Renamed.Click
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then
            '<ID = 01185/>No project is loaded
            SetMessage(String.Format("{0}.", EFM_RM.GetString("01185")), False)
            Exit Sub
        End If
        If Not IsNothing(mfrmCanceller) Then
            If mfrmCanceller.Visible Then Exit Sub
            mfrmCanceller.Dispose()
        End If

        SaveCurrent()
        TSGridSave()
        mfrmCanceller = New FrmCancellerNew
        With mfrmCanceller
            .ModelData = objModel
            .ProjectName = mobjEFM.GetProjectName
            .OutputDSSFile = ""
            .Show(Me)
        End With
    End Sub

    Private Sub mfrmCanceller_YoImDone() Handles mfrmCanceller.YoImDone
        mstrOutputXmlFilename = mfrmCanceller.LastOutputXMLFilename
        mstrSummaryDataXmlFilename = mfrmCanceller.LastSummaryDataXMLFilename
        LoadCurrentResultWithStyleSheet(True, False, "ResultsToolStripMenuItem")
    End Sub

    ''' <summary>The run hides its window when it ends; a run that failed tells why.</summary>
    Private Sub mfrmCanceller_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mfrmCanceller.VisibleChanged
        If mfrmCanceller.Visible OrElse mfrmCanceller.AllOK OrElse Len(mfrmCanceller.ErrorMessage) = 0 Then Exit Sub
        MessageBox.Show(mfrmCanceller.ErrorMessage, EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' A click on the status line stops its flashing; a flashing message of a running
    ''' recalculation is the call to cancel it, so the click cancels the run, this window's own or
    ''' a host's, whose FrmCancellerNew this window owns.
    ''' </summary>
    Private Sub msg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msg.Click
        If tmrFlashCancel.Enabled Then
            For Each frm As FrmCancellerNew In OwnedForms.OfType(Of FrmCancellerNew)()
                If frm.Visible Then frm.Cancel()
            Next
        End If
        SetMessage(msg.Text, False)
    End Sub
#End Region

#Region "Results"
    Private Sub mnuFileResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileResults.Click
        LoadCurrentResultWithStyleSheet(True, False, "ResultsToolStripMenuItem")
    End Sub

    Private Sub mnuFileReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileReport.Click
        LoadCurrentResultWithStyleSheet(True, False, "ReportToolStripMenuItem")
    End Sub

    Private Sub mnuFileDataSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileDataSummary.Click
        LoadCurrentResultWithStyleSheet(True, False, "DataSummaryToolStripMenuItem")
    End Sub

    Private Sub mnuFileOpenArray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpenArray.Click
        LoadCurrentResultWithStyleSheet(True, True, "ArraysToolStripMenuItem")
    End Sub

    ''' <summary>
    ''' Shows an output of the compute in the Results tab, styled by the sheet checked in the
    ''' project's style-sheet menu strMenuName: the results and the report show efmoutput.xml, the
    ''' data summary efmdatasummary.xml (both of the last run, else in the working folder), the
    ''' arrays an arrays XML the user picks. With blnShowResultsTab the Results tab comes to the
    ''' front; with blnChooseFile the user picks the XML file. The HTML the sheet makes is kept
    ''' beside the XML (name.html) until the window closes.
    ''' </summary>
    Private Sub LoadCurrentResultWithStyleSheet(ByVal blnShowResultsTab As Boolean, ByVal blnChooseFile As Boolean, ByVal strMenuName As String)
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        If IsNothing(objModel) Then Exit Sub

        Dim strXmlFile As String
        Select Case strMenuName
            Case "DataSummaryToolStripMenuItem"
                strXmlFile = If(Len(mstrSummaryDataXmlFilename) > 0, mstrSummaryDataXmlFilename, Path.Combine(ProjectWorkingFolder, "efmdatasummary.xml"))
            Case "ArraysToolStripMenuItem"
                strXmlFile = ""
            Case Else
                strXmlFile = If(Len(mstrOutputXmlFilename) > 0, mstrOutputXmlFilename, Path.Combine(ProjectWorkingFolder, "efmoutput.xml"))
        End Select

        If blnChooseFile Then
            With CommonDialog1Open
                .Title = EFM_RM.GetString("00381")
                .Filter = String.Format("{0} (*.xml)|*.xml", EFM_RM.GetString("00153"))
                .FileName = ""
                .InitialDirectory = If(Len(minitDirArrays) > 0 AndAlso Directory.Exists(minitDirArrays), minitDirArrays, Path.Combine(ProjectWorkingFolder, "Arrays"))
                .CheckFileExists = True
                If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                strXmlFile = .FileName
                minitDirArrays = Path.GetDirectoryName(.FileName)
            End With
        End If

        Dim strXslFile As String = CheckedStyleSheet(objModel, strMenuName)
        For Each strFile As String In New String() {strXmlFile, strXslFile}
            If Not File.Exists(strFile) Then
                '<ID = 00546/>File not found
                MessageBox.Show(String.Format("{0}: {1}", EFM_RM.GetString("00546"), strFile), EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Next

        Dim stmHtml As MemoryStream
        Try
            stmHtml = TransformXML2(New XPathDocument(strXmlFile), strXslFile)
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}{1}{2}", strXmlFile, vbCrLf, ex.Message), EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' The output shown is the current one, which the browser's Refresh shows again.
        If strMenuName = "DataSummaryToolStripMenuItem" Then
            mstrSummaryDataXmlFilename = strXmlFile
        ElseIf strMenuName <> "ArraysToolStripMenuItem" Then
            mstrOutputXmlFilename = strXmlFile
        End If

        Dim strHtmlFile As String = Path.ChangeExtension(strXmlFile, ".html")
        File.WriteAllBytes(strHtmlFile, stmHtml.ToArray)
        _mcolFilesToDelete(strHtmlFile.ToUpper) = strHtmlFile

        mblnNavigateIsFromDocumentStream = blnShowResultsTab
        brwReports.DocumentStream = stmHtml
        If blnShowResultsTab Then Helpers.Gui.SSTabHelper.SetSelectedIndex(SSTab1, 2)
    End Sub

    ''' <summary>
    ''' The style sheet checked in the project's menu of that name, as a full path: a bare name is
    ''' one of the sheets beside the program.
    ''' </summary>
    Private Function CheckedStyleSheet(ByVal objModel As ModelData, ByVal strMenuName As String) As String
        Dim strValue As String = ""
        For Each item As EFMEngine.MenuItem In objModel.MenuCustom.Menus(strMenuName).Items.Values
            If item.IsChecked Then
                strValue = item.Value
                Exit For
            End If
        Next
        If Path.IsPathRooted(strValue) Then Return strValue
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strValue)
    End Function

    ''' <summary>The project's working folder; the project's own folder when none is set.</summary>
    Private ReadOnly Property ProjectWorkingFolder() As String
        Get
            If Len(mobjEFM.LoadedModelData.WorkingFolder) > 0 Then Return mobjEFM.LoadedModelData.WorkingFolder
            Return WorkingFolder
        End Get
    End Property
#End Region

#Region "Style-sheet menus"
    ''' <summary>The four menus of style sheets, each named like its menu in MenuCustom.</summary>
    Private ReadOnly Property StyleSheetMenus() As ToolStripMenuItem()
        Get
            Return New ToolStripMenuItem() {ResultsToolStripMenuItem, ReportToolStripMenuItem, DataSummaryToolStripMenuItem, ArraysToolStripMenuItem}
        End Get
    End Property

    ''' <summary>
    ''' Shows the loaded project's style sheets: its custom ones between the Start and End
    ''' separators of each menu, and a check on the one in use.
    ''' </summary>
    Private Sub InitializeCustomSheets()
        Dim objModel As ModelData = mobjEFM.LoadedModelData
        For Each mnuParent As ToolStripMenuItem In StyleSheetMenus
            For i As Integer = mnuParent.DropDownItems.Count - 1 To 0 Step -1
                If mnuParent.DropDownItems(i).Name.StartsWith(cCustomSheetPrefix, StringComparison.Ordinal) Then mnuParent.DropDownItems(i).Dispose()
            Next
            For Each item As EFMEngine.MenuItem In objModel.MenuCustom.Menus(mnuParent.Name).Items.Values
                If item.Type <> EFMEngine.MenuItem.EFMMenuType.Default Then AddCustomSheetMenuItem(mnuParent, item)
            Next
            CheckStyleSheetMenu(mnuParent)
        Next
    End Sub

    Private Sub AddCustomSheetMenuItem(ByVal mnuParent As ToolStripMenuItem, ByVal item As EFMEngine.MenuItem)
        Dim mnuEnd As ToolStripItem = mnuParent.DropDownItems.Cast(Of ToolStripItem).First(Function(x) x.Name.StartsWith("EndCustom", StringComparison.Ordinal))
        Dim mnuItem As New ToolStripMenuItem(item.Text) With {.Name = item.Name, .ToolTipText = item.Value}
        AddHandler mnuItem.Click, AddressOf StyleSheetMenuItem_Click
        mnuParent.DropDownItems.Insert(mnuParent.DropDownItems.IndexOf(mnuEnd), mnuItem)
    End Sub

    ''' <summary>
    ''' Checks the entries of the menu as the project's MenuCustom does; Remove is offered while the
    ''' menu has custom sheets.
    ''' </summary>
    Private Sub CheckStyleSheetMenu(ByVal mnuParent As ToolStripMenuItem)
        Dim menu As SubMenu = mobjEFM.LoadedModelData.MenuCustom.Menus(mnuParent.Name)
        For Each mnuItem As ToolStripItem In mnuParent.DropDownItems
            If TypeOf mnuItem Is ToolStripMenuItem AndAlso menu.Items.ContainsKey(mnuItem.Name) Then
                CType(mnuItem, ToolStripMenuItem).Checked = menu.Items(mnuItem.Name).IsChecked
            End If
        Next
        Dim mnuRemove As ToolStripItem = mnuParent.DropDownItems.Cast(Of ToolStripItem).FirstOrDefault(Function(x) x.Name.StartsWith("Remove", StringComparison.Ordinal))
        If Not IsNothing(mnuRemove) Then mnuRemove.Enabled = menu.Items.Values.Any(Function(x) x.Type <> EFMEngine.MenuItem.EFMMenuType.Default)
    End Sub

    ''' <summary>The sheet chosen becomes the one in use for its kind of output.</summary>
    Private Sub StyleSheetMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultStandardFlowAndStageToolStripMenuItem.Click, DefaultStandardFlowOnlyToolStripMenuItem.Click, DefaultStandardStageOnlyToolStripMenuItem.Click, DefaultStandardEcovalueToolStripMenuItem.Click, DefaultBasicFlowAndStageToolStripMenuItem.Click, DefaultBasicFlowOnlyToolStripMenuItem.Click, DefaultBasicStageOnlyToolStripMenuItem.Click, DefaultBasicEcoValueToolStripMenuItem.Click, DefaultBasicFlowOnlyInvertedToolStripMenuItem.Click, DefaultBasicStageOnlyInvertedToolStripMenuItem.Click, DefaultBasicEcoValueInvertedToolStripMenuItem.Click, DefaultBasicSummationToolStripMenuItem.Click, DefaultBasicSummationInvertedToolStripMenuItem.Click, DefaultReportToolStripMenuItem.Click, DefaultDataSummaryToolStripMenuItem.Click, DefaultArraysToolStripMenuItem.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        Dim mnuItem As ToolStripItem = CType(sender, ToolStripItem)
        Dim mnuParent As ToolStripMenuItem = CType(mnuItem.OwnerItem, ToolStripMenuItem)
        For Each item As EFMEngine.MenuItem In mobjEFM.LoadedModelData.MenuCustom.Menus(mnuParent.Name).Items.Values
            item.IsChecked = (item.Name = mnuItem.Name)
        Next
        CheckStyleSheetMenu(mnuParent)
    End Sub

    Private Sub AddCustomStyleSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCustomStyleSheetToolStripMenuItem.Click, AddCustomReportToolStripMenuItem.Click, AddCustomDataSummaryToolStripMenuItem.Click, AddCustomArraysToolStripMenuItem.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        Dim mnuParent As ToolStripMenuItem = CType(CType(sender, ToolStripItem).OwnerItem, ToolStripMenuItem)
        Using frm As New frmAddCustomStyleSheet(mnuParent, AppDomain.CurrentDomain.BaseDirectory, If(Len(mLastStyleSheetDir) > 0, mLastStyleSheetDir, WorkingFolder))
            If frm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            mLastStyleSheetDir = frm.LastDir
            Dim item As New EFMEngine.MenuItem With {.Name = cCustomSheetPrefix & frm.txtName.Text.ToUpper, .Text = frm.txtName.Text,
                                                     .Value = CStr(frm.txtFilename.Tag), .Type = EFMEngine.MenuItem.EFMMenuType.Global}
            mobjEFM.LoadedModelData.MenuCustom.Menus(mnuParent.Name).Items.Add(item.Name, item)
            AddCustomSheetMenuItem(mnuParent, item)
        End Using
        CheckStyleSheetMenu(mnuParent)
    End Sub

    ''' <summary>Removes a custom sheet; when it was the one in use, the menu's first sheet is.</summary>
    Private Sub RemoveCustomStyleSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveCustomStyleSheetToolStripMenuItem.Click, RemoveCustomReportToolStripMenuItem.Click, RemoveCustomDataSummaryToolStripMenuItem.Click, RemoveCustomArraysToolStripMenuItem.Click
        If IsNothing(mobjEFM.LoadedModelData) Then Exit Sub
        Dim mnuParent As ToolStripMenuItem = CType(CType(sender, ToolStripItem).OwnerItem, ToolStripMenuItem)
        Dim menu As SubMenu = mobjEFM.LoadedModelData.MenuCustom.Menus(mnuParent.Name)
        Dim aItems() As EFMEngine.MenuItem = menu.Items.Values.Where(Function(x) x.Type <> EFMEngine.MenuItem.EFMMenuType.Default).ToArray
        Dim intIndex As Integer = ChooseToDelete(MenuCaption(CType(sender, ToolStripItem)), aItems.Select(Function(x) x.Text).ToArray, 0)
        If intIndex = 0 Then Exit Sub

        Dim item As EFMEngine.MenuItem = aItems(intIndex - 1)
        menu.Items.Remove(item.Name)
        mnuParent.DropDownItems(item.Name).Dispose()
        If item.IsChecked Then menu.Items.Values.First.IsChecked = True
        CheckStyleSheetMenu(mnuParent)
    End Sub
#End Region

#Region "Plotter"
    ''' <summary>Starts the plotter on the arrays of the project's working folder.</summary>
    Private Sub mnuActivatePlotter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActivatePlotter.Click
        If IsNothing(mobjEFM.LoadedModelData) Then
            SetMessage(String.Format("{0}.", EFM_RM.GetString("01185")), False)
            Exit Sub
        End If
        Dim strWorkingFolder As String = ProjectWorkingFolder
        RunEFMPlotter(Me, Path.Combine(strWorkingFolder, "Arrays", mobjEFM.GetProjectName & ".plt"), strWorkingFolder)
    End Sub
#End Region

#Region "Help"
    Private Sub mnuHelpQuickStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpQuickStart.Click
        OpenLanguageFile(CurrentLanguage().QuickStartGuideFile)
    End Sub

    Private Sub mnuHelpInstallDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpInstallDemo.Click
        OpenLanguageFile(CurrentLanguage().DemonstrationProject)
    End Sub

    Private Sub mnuViewTerms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewTerms.Click
        Using dlg As New dlgLicenseAgreement
            dlg.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        With My.Application.Info
            MessageBox.Show(String.Format("{0} {1}", .Title, .Version.ToString(3)), mnuHelpAbout.Text.Replace("&", ""), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End With
    End Sub

    ''' <summary>The language the program runs in; the default one when none is recorded.</summary>
    Private Shared Function CurrentLanguage() As clsLanguage
        Dim objLanguage As clsLanguage = RegistryAccess.GetCurrentLanguage()
        If IsNothing(objLanguage) Then objLanguage = GetDefaultLanguage()
        Return objLanguage
    End Function

    ''' <summary>
    ''' Opens a file of the language with the system's opener: a program is run, a document goes to
    ''' the viewer (xdg-open on Linux, where Mono hands no document over); a missing file or viewer
    ''' is told.
    ''' </summary>
    Private Sub OpenLanguageFile(ByVal strFile As String)
        If Len(strFile) = 0 OrElse Not File.Exists(strFile) Then
            '<ID = 00546/>File not found
            MessageBox.Show(String.Format("{0}: {1}", EFM_RM.GetString("00546"), strFile), EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim psi As New ProcessStartInfo(strFile) With {.UseShellExecute = True}
        If Environment.OSVersion.Platform = PlatformID.Unix AndAlso Not strFile.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
            psi = New ProcessStartInfo("xdg-open", String.Format("""{0}""", strFile)) With {.UseShellExecute = False}
        End If
        Try
            Process.Start(psi)
        Catch ex As Exception When TypeOf ex Is System.ComponentModel.Win32Exception OrElse TypeOf ex Is InvalidOperationException
            '<ID = 01504/>No program to open this file was found
            Dim strWhy As String = If(psi.UseShellExecute, ex.Message, String.Format("{0} ({1}).", EFM_RM.GetString("01504"), psi.FileName))
            MessageBox.Show(String.Format("{0}{1}{2}", strFile, vbCrLf, strWhy), EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
