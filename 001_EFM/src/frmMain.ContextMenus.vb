' Handles the main form's context menus and several menu items: clipboard actions on the
' time-series grid, report browser commands, custom language add, update and remove, plotter
' location settings, and validation of the flow duration text box. Most dialogs opened here
' receive mInitDir and hand back the folder the user last used, so the next dialog starts there.
' The language handlers keep three stores in step: the in-memory list mLanguages, the loaded
' model's LanguagesCustom, and the registry slots for the current, last and last active language.
' After a change of the selected language they call SetGUILanguageFromMain, SetUIChanges,
' SyncExceedance, TSGridUpdate and SyncComboRelationships in that order, then rebuild the language
' menu.
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO
Imports FlexCell
Imports System.Xml.Xsl
Imports System.Globalization
Imports System.ComponentModel
Imports EFMEngine
Imports EFMEngine.HEC.Hdf5
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Page Navigation Fields"
    ''' <summary>
    ''' Engine object shared with the rest of the form; the batch dialog receives it, and the
    ''' language handlers read and change its LoadedModelData.LanguagesCustom when a model is
    ''' loaded.
    ''' </summary>
    Public Property mobjEFM As IEFM
    ''' <summary>
    ''' Set True by brwReports_DocumentCompleted and reset to False by WaitForPageLoad, so each wait
    ''' lasts until the next completed load.
    ''' </summary>
    Private Property pageready As Boolean
#End Region

#Region "Page Navigation Event Handlers"

    ''' <summary>
    ''' Only the HDF5 column and the two time-window columns take part; for any other column nothing
    ''' is copied, and contextMenuStripGrid_Opening does not open the menu there anyway.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click

        If fgTSGrid.Selection.FirstCol = cGridColHDF5 Then
            ' The HDF5 cell shows only the file name, so focus moves to the full path cell of the
            ' same row to copy the whole path, then returns to the HDF5 cell.
            fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).SetFocus()
            fgTSGrid.Selection.CopyData()
            fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColHDF5).SetFocus()
        ElseIf (fgTSGrid.Selection.FirstCol = cGridColTWOpen Or fgTSGrid.Selection.FirstCol = cGridColTWClose) Then
            fgTSGrid.Selection.CopyData()
        End If

    End Sub

    ''' <summary>
    ''' Each branch saves the cell's old text before pasting and puts it back when the pasted text
    ''' fails its check, so a bad paste leaves the row as it was.
    ''' </summary>
    Private Sub PastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastToolStripMenuItem.Click
        Dim strTemp As String

        If fgTSGrid.Selection.FirstCol = cGridColHDF5 Then
            fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).SetFocus()

            ' Saved before the paste so a rejected path can be restored.
            strTemp = fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).Text

            fgTSGrid.Selection.PasteData()

            If modMain.FilenameIsOK(fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).Text) = False Then
                fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).Text = strTemp
            End If


            fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColHDF5).SetFocus()

            ' The HDF5 cell mirrors the path's file name, e.g. a pasted path folder\run1.hdf shows
            ' run1.hdf; when the path is blank the HDF5 cell is left untouched.
            If fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).Text.Trim.Length > 0 Then
                fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColHDF5).Text = Path.GetFileName(fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).Text)
            End If

        ElseIf (fgTSGrid.Selection.FirstCol = cGridColTWOpen Or fgTSGrid.Selection.FirstCol = cGridColTWClose) Then

            ' Time-window cells accept only text that IsDate can read; for example pasting "abc"
            ' restores the earlier date text.
            strTemp = fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, fgTSGrid.Selection.FirstCol).Text
            fgTSGrid.Selection.PasteData()

            If Not (IsDate(fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, fgTSGrid.Selection.FirstCol).Text)) Then
                fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, fgTSGrid.Selection.FirstCol).Text = strTemp
            End If

        End If


    End Sub

    ''' <summary>
    ''' In the HDF5 column both the path and the displayed name are blanked so the two cells never
    ''' disagree; time-window cells are only cleared.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        If fgTSGrid.Selection.FirstCol = cGridColHDF5 Then
            fgTSGrid.Selection.ClearText()
            fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).Text = ""
            fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColHDF5).Text = ""

        ElseIf (fgTSGrid.Selection.FirstCol = cGridColTWOpen Or fgTSGrid.Selection.FirstCol = cGridColTWClose) Then
            fgTSGrid.Selection.ClearText()
        End If
    End Sub


    ''' <summary>
    ''' In the HDF5 column the full path is always copied, but the cells are emptied only when the
    ''' row has a name and the path's extension, compared in lower case, is not ".hdf"; a .hdf row
    ''' keeps its cells. In the time-window columns the text is only copied, not removed, when the
    ''' row has a name and its path is not .hdf; otherwise it is a true cut.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        If fgTSGrid.Selection.FirstCol = cGridColHDF5 Then
            fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).SetFocus()
            fgTSGrid.Selection.CopyData()
            If (fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColHDF5).Text.Length > 0) Then
                If (System.IO.Path.GetExtension(fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).Text).ToLower <> ".hdf") Then
                    fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColHDF5).Text = ""
                    fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).Text = ""
                    fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColHDF5).SetFocus()
                End If
            End If

        ElseIf (fgTSGrid.Selection.FirstCol = cGridColTWOpen Or fgTSGrid.Selection.FirstCol = cGridColTWClose) Then
            If (fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColHDF5).Text.Length > 0) Then
                If (System.IO.Path.GetExtension(fgTSGrid.Cell(fgTSGrid.Selection.FirstRow, cGridColFullPath).Text).ToLower <> ".hdf") Then
                    fgTSGrid.Selection.CopyData()
                Else
                    fgTSGrid.Selection.CutData()
                End If
            Else
                fgTSGrid.Selection.CutData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The grid menu opens only over the HDF5 and the two time-window columns, matching the columns
    ''' the clipboard handlers act on.
    ''' </summary>
    Private Sub contextMenuStripGrid_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles contextMenuStripGrid.Opening
        If ((fgTSGrid.Selection.FirstCol <> cGridColHDF5) And (fgTSGrid.Selection.FirstCol <> cGridColTWClose) And (fgTSGrid.Selection.FirstCol <> cGridColTWOpen)) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub BatchRecalculateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BatchRecalculateToolStripMenuItem.Click
        ' The current work is saved before the batch dialog runs; the folder the dialog ends in
        ' becomes the new mInitDir, and any error from the dialog is shown in a message box.
        SaveCurrent()
        Dim mBatchRecalculateSummaryZig As New frmBatchRecalculate(mInitDir, mobjEFM)
        Try
            mBatchRecalculateSummaryZig.ShowDialog(Me)
            mInitDir = mBatchRecalculateSummaryZig.InitDir

        Catch ex As Exception
            MessageBox.Show(ex.Message, EFM_RM.GetString("00380"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub mnuSetOutputSelectionsToolStrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetOutputSelectionsToolStrip.Click
        Dim frm As frmSelectArraysOutput
        frm = New frmSelectArraysOutput
        Try
            frm.ShowDialog(Me)
        Catch exMain As Exception
            MessageBox.Show(exMain.Message, EFM_RM.GetString("00381"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Page Process Events"

    Private Sub brwReports_Navigated(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles brwReports.Navigated
        Dim newText As String

        ' Url.AbsoluteUri decides the branch: a blank page switches to the reports tab only when
        ' mblnNavigateIsFromDocumentStream is set, while any real address always does.
        newText = eventArgs.Url.AbsoluteUri

        Select Case newText
            Case Nothing
                ' nothing to worry about
            Case "about:blank"
                ' our document is set by the htmlText property
                If mblnNavigateIsFromDocumentStream = True Then
                    brwReports.Focus()
                    ' Tab index 2 is the reports tab holding brwReports.
                    Helpers.Gui.SSTabHelper.SetSelectedIndex(SSTab1, 2)
                End If
            Case Else
                brwReports.Focus()
                Helpers.Gui.SSTabHelper.SetSelectedIndex(SSTab1, 2)


        End Select

    End Sub

    Private Sub brwReports_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles brwReports.DocumentCompleted
        pageready = True
    End Sub
    ''' <summary>
    ''' Pumps window messages until brwReports_DocumentCompleted has fired, then clears the flag; it
    ''' returns only after a load completes.
    ''' </summary>
    Private Sub WaitForPageLoad()
        While Not pageready
            Application.DoEvents()
        End While
        pageready = False

    End Sub

    Private Sub txtLoadTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoadTest.Click
        ' Reloads the current results exactly as the refresh menu items do.
        LoadCurrentResultWithStyleSheet(True, False, "ResultsToolStripMenuItem")
    End Sub

#End Region

#Region "Translation Related Methods"

    Private Sub PreProcessHDF5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreProcessHDF5ToolStripMenuItem.Click

        Dim frm As New frmHDF5ProcessData(mInitDir)
        ' The grid is saved before the pre-processing dialog opens; the dialog's final folder is
        ' kept in mInitDir.
        TSGridSave()
        With frm
            .ShowDialog(Me)
            mInitDir = .InitDir
        End With

    End Sub

    Private Sub mnuEditFlowRegimeImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFlowRegimeImport.Click
        Dim frmImportFlowRegimes As New frmImportFlowRegimes(mInitDir)
        ' The grid is saved first, and the import dialog's final folder is carried back into
        ' mInitDir.
        TSGridSave()
        With frmImportFlowRegimes
            .ShowDialog(Me)
            mInitDir = .InitDir
        End With

    End Sub

    Private Sub mnuEditRelationshipImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditRelationshipImport.Click
        Dim frm As New frmImportRelationship(mInitDir)
        ' Same order as the other import items: save the grid, show the dialog, keep its folder.
        TSGridSave()
        With frm
            .ShowDialog(Me)
            mInitDir = .InitDir
        End With

    End Sub

    ''' <summary>
    ''' The user picks a language, edits it in frmAdd, and on OK the old entry is removed from
    ''' mLanguages, the model and the registry before the edited one is added back. Each registry
    ''' slot that named the old language is cleared and refilled with the edited language only when
    ''' its file exists; ForceNone and ForceDefault record that the current and the last slot were
    ''' cleared and a new selection is needed.
    ''' </summary>
    Private Sub mnuEditLanguagesUpdateCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditLanguagesUpdateCustom.Click
        Dim frmUpdate As New frmUpdateCustomLanguage(mLanguages)
        Dim ForceDefault As Boolean = False
        Dim ForceNone As Boolean = False
        If frmUpdate.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim existingLang As clsLanguage
            If frmUpdate.cboLanguages.Items.Count > 0 Then
                ' Language keys are the upper-cased names, looked up here from the name of the
                ' item selected in the dialog.
                existingLang = mLanguages.Languages(frmUpdate.cboLanguages.SelectedItem.Name.ToUpper).Clone
                Dim frmAdd As New frmAddUpdateCustomLanguage(mInitDir, existingLang, mLanguages, True)
                Dim newLang As clsLanguage
                If frmAdd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' The old key is removed before the edited language is added at its possibly
                    ' new name, so a renamed language does not leave its old entry behind.
                    mLanguages.Languages.Remove(existingLang.Name.ToUpper)
                    If Not IsNothing(mobjEFM.LoadedModelData) AndAlso mobjEFM.LoadedModelData.LanguagesCustom.Languages.ContainsKey(existingLang.Name.ToUpper) Then
                        mobjEFM.LoadedModelData.LanguagesCustom.Languages.Remove(existingLang.Name.ToUpper)
                    End If

                    RegistryAccess.DeleteLanguageFromRegistry(existingLang.Name)

                    If IsNothing(frmAdd.Language) = False Then
                        ' Current-language slot: if it held the old language, it is cleared and
                        ' set to the edited one only when the edited file exists.
                        newLang = RegistryAccess.GetCurrentLanguage()
                        If IsNothing(newLang) = False AndAlso newLang.Name.ToUpper = existingLang.Name.ToUpper Then
                            RegistryAccess.DeleteCurrentLanguage()
                            ForceNone = True
                            If IsNothing(frmAdd.Language.LanguageFile) = False AndAlso File.Exists(frmAdd.Language.LanguageFile) Then
                                frmAdd.Language.IsSelected = True
                                RegistryAccess.SetCurrentLanguage(frmAdd.Language)
                            End If
                        End If
                        ' Last-language slot: handled the same way, with a cloned language written
                        ' back.
                        newLang = RegistryAccess.LastLanguage
                        If IsNothing(newLang) = False AndAlso newLang.Name.ToUpper = existingLang.Name.ToUpper Then
                            RegistryAccess.LastLanguage = Nothing
                            ForceDefault = True
                            If IsNothing(frmAdd.Language.LanguageFile) = False AndAlso File.Exists(frmAdd.Language.LanguageFile) Then
                                RegistryAccess.LastLanguage = frmAdd.Language.Clone
                            End If
                        End If
                        ' Last-active slot: refilled only for an associated language whose file
                        ' exists and that has no missing IDs.
                        newLang = RegistryAccess.GetLastActiveProgramLanguage
                        If IsNothing(newLang) = False AndAlso newLang.Name.ToUpper = existingLang.Name.ToUpper Then
                            RegistryAccess.DeleteLastActiveLanguageFromRegistry()
                            If frmAdd.Language.IsAssociated Then
                                If IsNothing(frmAdd.Language.LanguageFile) = False AndAlso File.Exists(frmAdd.Language.LanguageFile) AndAlso frmAdd.IsMissingIDs = False Then
                                    RegistryAccess.SetLastActiveLanguageRegistry(frmAdd.Language)
                                End If
                            End If
                        End If

                        mLanguages.Languages.Add(frmAdd.Language.Name.ToUpper, frmAdd.Language.Clone)
                        ' The edited language is usable only when its file exists and the editor
                        ' found no missing IDs; only then does it become the selected UI language.
                        If File.Exists(frmAdd.Language.LanguageFile) AndAlso frmAdd.IsMissingIDs = False Then

                            ' All flags are cleared first so exactly one language in mLanguages
                            ' ends up selected.
                            For Each lang As clsLanguage In mLanguages.Languages.Values
                                lang.IsSelected = False
                            Next
                            mLanguages.Languages(frmAdd.Language.Name.ToUpper).IsSelected = True
                            SetGUILanguageFromMain(frmAdd.Language)
                            SetUIChanges()
                            SyncExceedance()
                            TSGridUpdate(False)
                            SyncComboRelationships()

                            frmAdd.Language.IsSelected = True
                            RegistryAccess.SetCurrentLanguage(frmAdd.Language)
                            If frmAdd.Language.IsAssociated Then
                                RegistryAccess.SetLastActiveLanguageRegistry(frmAdd.Language)
                            End If
                            LoadLanguageMenuFromLanguageList(mLanguages)
                        Else
                            ' A slot pointed at the edited language but it is not usable, so
                            ' another language must be chosen and applied.
                            If ForceNone OrElse ForceDefault Then
                                For Each lang As clsLanguage In mLanguages.Languages.Values
                                    lang.IsSelected = False
                                Next
                                ' The fallback is the default language. When LastLanguage was
                                ' cleared, the registry's current language is used instead, but
                                ' only if one is stored, its file exists and the edit had no
                                ' missing IDs.
                                Dim useLang As clsLanguage = GetDefaultLanguage()
                                If ForceDefault Then
                                    useLang = RegistryAccess.GetCurrentLanguage
                                    If IsNothing(useLang) = False AndAlso IsNothing(useLang.LanguageFile) = False AndAlso File.Exists(useLang.LanguageFile) Then
                                        If frmAdd.IsMissingIDs Then
                                            useLang = GetDefaultLanguage()
                                        End If
                                    Else
                                        useLang = GetDefaultLanguage()
                                    End If
                                End If

                                ' The choice is marked and applied through its mLanguages entry,
                                ' so the stored entry carries IsSelected.
                                mLanguages.Languages(useLang.Name.ToUpper).IsSelected = True
                                SetGUILanguageFromMain(mLanguages.Languages(useLang.Name.ToUpper))
                                SetUIChanges()
                                SyncExceedance()
                                TSGridUpdate(False)
                                SyncComboRelationships()
                                LoadLanguageMenuFromLanguageList(mLanguages)
                                RegistryAccess.SetCurrentLanguage(mLanguages.Languages(useLang.Name.ToUpper))
                                If frmAdd.Language.IsAssociated Then
                                    RegistryAccess.SetLastActiveLanguageRegistry(useLang)
                                End If
                            Else
                                ' No slot referred to the old language, so the UI language stays;
                                ' only the menu is rebuilt to show the edited name.
                                LoadLanguageMenuFromLanguageList(mLanguages)
                            End If
                        End If
                        ' Associated languages are stored in the registry; others are stored in
                        ' the loaded model's LanguagesCustom.
                        If frmAdd.Language.IsAssociated Then
                            RegistryAccess.SetLanguageRegistryValues(frmAdd.Language.Name, mLanguages.Languages(frmAdd.Language.Name.ToUpper).Clone, False)
                        Else

                            mobjEFM.LoadedModelData.LanguagesCustom.Languages.Add(frmAdd.Language.Name.ToUpper, mLanguages.Languages(frmAdd.Language.Name.ToUpper).Clone)
                        End If
                    End If

                End If
                ' The editor's last folder is kept whether or not the edit was confirmed.
                mInitDir = frmAdd.LastDir

            End If

        End If
    End Sub

    ''' <summary>
    ''' A new usable language, whose file exists and which has no missing IDs, becomes the selected
    ''' UI language at once; an unusable one is only added to the list, unselected.
    ''' </summary>
    Private Sub AddCustomLanguageStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditLanguagesAddCustom.Click
        Dim frmAddNew As New frmAddUpdateCustomLanguage(mInitDir, mLanguages)
        frmAddNew.ShowDialog(Me)

        If frmAddNew.DialogResult = Windows.Forms.DialogResult.OK Then
            If IsNothing(frmAddNew.Language) = False Then
                If File.Exists(frmAddNew.Language.LanguageFile) AndAlso frmAddNew.IsMissingIDs = False Then
                    frmAddNew.Language.IsSelected = True

                    For Each lang As clsLanguage In mLanguages.Languages.Values
                        lang.IsSelected = False
                    Next
                    mLanguages.Languages.Add(frmAddNew.Language.Name.ToUpper, frmAddNew.Language.Clone)

                    ' The registry's current language is kept as LastLanguage before
                    ' SetCurrentLanguage below replaces it with the new one.
                    RegistryAccess.LastLanguage = RegistryAccess.GetCurrentLanguage.Clone

                    LoadLanguageMenuFromLanguageList(mLanguages)
                    SetGUILanguageFromMain(frmAddNew.Language)
                    SetUIChanges()
                    SyncExceedance()
                    TSGridUpdate(False)
                    SyncComboRelationships()
                    frmAddNew.Language.IsSelected = True
                    RegistryAccess.SetCurrentLanguage(frmAddNew.Language)
                    If frmAddNew.Language.IsAssociated Then
                        RegistryAccess.SetLastActiveLanguageRegistry(frmAddNew.Language)
                    End If
                Else
                    frmAddNew.Language.IsSelected = False
                    mLanguages.Languages.Add(frmAddNew.Language.Name.ToUpper, frmAddNew.Language.Clone)
                    LoadLanguageMenuFromLanguageList(mLanguages)
                End If
                ' Same storage split as in the update handler, but here the dialog's language
                ' object itself is stored rather than a clone.
                If frmAddNew.Language.IsAssociated Then
                    RegistryAccess.SetLanguageRegistryValues(frmAddNew.Language.Name, frmAddNew.Language, False)
                Else
                    mobjEFM.LoadedModelData.LanguagesCustom.Languages.Add(frmAddNew.Language.Name.ToUpper, frmAddNew.Language)
                End If
            End If
        End If
        ' The dialog's last folder is kept even when the user cancelled.
        mInitDir = frmAddNew.LastDir
    End Sub

    ''' <summary>
    ''' Removing the selected language needs a replacement: LastLanguage if its file still exists,
    ''' otherwise the last active program language, otherwise the default when the candidate is not
    ''' in mLanguages. For example, if LastLanguage names a language whose file was deleted, it is
    ''' cleared and the last active language is tried next.
    ''' </summary>
    Private Sub mnuEditLanguagesRemoveCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditLanguagesRemoveCustom.Click
        Dim frm As New frmDeleteCustomLanguage(mLanguages, RegistryAccess.GetCurrentLanguage)
        frm.ShowDialog(Me)
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim lang As clsLanguage = mLanguages.Languages(frm.cboLanguages.SelectedItem.Name.ToUpper)
            ' The removed language is also dropped from the loaded model's custom list, when a
            ' model is loaded.
            If Not IsNothing(mobjEFM.LoadedModelData) Then mobjEFM.LoadedModelData.LanguagesCustom.Languages.Remove(lang.Name.ToUpper)
            If lang.IsSelected Then
                RegistryAccess.DeleteCurrentLanguage()
                If lang.IsAssociated Then
                    RegistryAccess.DeleteLanguageFromRegistry(lang.Name)
                End If
                Dim newLang As clsLanguage = RegistryAccess.LastLanguage
                If IsNothing(newLang) = False AndAlso newLang.Name.ToUpper = lang.Name.ToUpper Then
                    RegistryAccess.LastLanguage = Nothing
                End If
                newLang = RegistryAccess.GetLastActiveProgramLanguage
                ' The last-active slot is cleared when it names the removed language or its file
                ' is missing.
                If (IsNothing(newLang) = False AndAlso newLang.Name.ToUpper = lang.Name.ToUpper) OrElse (IsNothing(newLang) = False AndAlso File.Exists(newLang.LanguageFile) = False) Then
                    RegistryAccess.DeleteLastActiveLanguageFromRegistry()
                    newLang = Nothing
                End If
                newLang = RegistryAccess.LastLanguage
                If IsNothing(newLang) OrElse File.Exists(newLang.LanguageFile) = False Then
                    RegistryAccess.LastLanguage = Nothing
                    newLang = RegistryAccess.GetLastActiveProgramLanguage
                End If
                ' A candidate not in mLanguages also has its registry slots cleared so they do not
                ' point at an unknown language.
                If IsNothing(newLang) OrElse mLanguages.Languages.ContainsKey(newLang.Name.ToUpper) = False Then
                    If IsNothing(newLang) = False Then
                        RegistryAccess.DeleteLastActiveLanguageFromRegistry()
                        RegistryAccess.LastLanguage = Nothing
                    End If
                    newLang = GetDefaultLanguage()
                End If
                ' The entry is removed only after the replacement is chosen, so the loop below
                ' never selects it.
                mLanguages.Languages.Remove(frm.cboLanguages.SelectedItem.Name.ToUpper)
                ' Marks only the replacement as selected; the last-active slot is written only for
                ' associated or default languages.
                For Each f As clsLanguage In mLanguages.Languages.Values
                    If newLang.Name.ToUpper = f.Name.ToUpper Then
                        f.IsSelected = True

                        RegistryAccess.SetCurrentLanguage(newLang)
                        If f.IsAssociated OrElse f.IsDefault Then

                            RegistryAccess.SetLastActiveLanguageRegistry(f)
                        End If
                    Else
                        f.IsSelected = False
                    End If
                Next

                ' The menu is rebuilt before the UI is switched, using the same refresh order as
                ' the other language handlers.
                LoadLanguageMenuFromLanguageList(mLanguages)
                SetGUILanguageFromMain(newLang)
                SetUIChanges()
                SyncExceedance()
                TSGridUpdate(False)
                SyncComboRelationships()
            Else
                ' Removing a language that is not selected leaves the UI language and the registry
                ' slots unchanged; only its own registry entry goes.
                If lang.IsAssociated Then RegistryAccess.DeleteLanguageFromRegistry(lang.Name)
                mLanguages.Languages.Remove(frm.cboLanguages.SelectedItem.Name.ToUpper)
                LoadLanguageMenuFromLanguageList(mLanguages)
            End If
        End If
    End Sub

    Private Sub mnuEditLanguagesEditCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditLanguagesEditCustom.Click
        ' The editor opens only when the default language's file exists; otherwise an error
        ' message is shown and nothing changes.
        Dim lang As clsLanguage = GetDefaultLanguage()
        If File.Exists(lang.LanguageFile) Then
            Dim frm As New frmLanguageEditor(mInitDir, mLanguages)
            frm.parentform = Me
            frm.ShowDialog(Me)
            ' The menu is rebuilt after the editor closes, since the editor may change mLanguages.
            LoadLanguageMenuFromLanguageList(mLanguages)
        Else
            MessageBox.Show(EFM_RM.GetString("01453"), EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub ckSummations_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckSummations.CheckedChanged
        ' Summation choices and compound flow regimes are usable only while summations are
        ' switched on.
        cbSummations.Enabled = ckSummations.Checked
        gbCompoundFlowRegimes.Enabled = ckSummations.Checked

    End Sub

    Private Sub cmdPairedDatasetTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPairedDatasetTables.Click
        ' The dialog receives the loaded model data and the current criterion from the engine.
        Dim pairedDatasets As New FrmMultivariateAnalysisSettings With {.ModelData = mobjEFM.LoadedModelData, .CurrentCriterion = mobjEFM.CurrentCriterion}
        pairedDatasets.ShowDialog(Me)

    End Sub
#End Region

#Region "Results Menu Context Menu Strip Events"
    Private Sub ToolStripMenuItemFileRefreshResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemFileRefreshResults.Click
        LoadCurrentResultWithStyleSheet(True, False, "ResultsToolStripMenuItem")
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItemBrowser.Click
        ' ExecCommand needs a loaded document; with none, the command is skipped.
        If Not IsNothing(brwReports.Document) Then
            Dim objArguments As New Object
            brwReports.Document.ExecCommand("SelectAll", False, objArguments)
        End If
    End Sub

    Private Sub CopyToolStripMenuItemBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItemBrowser.Click

        If Not IsNothing(brwReports.Document) Then
            Dim objArguments As New Object
            brwReports.Document.ExecCommand("Copy", False, objArguments)
        End If
    End Sub

    Private Sub ContextMenuBrowser_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuBrowser.Opening
        If IsNothing(brwReports) Then
            e.Cancel = True
        Else
            ' Refresh is offered only when an output XML file name has been set.
            RefreshResultsToolStripMenuItemBrowser.Enabled = mstrOutputXmlFilename.Length > 0
        End If

    End Sub

    Private Sub RefreshResultsToolStripMenuItemBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshResultsToolStripMenuItemBrowser.Click
        LoadCurrentResultWithStyleSheet(True, False, "ResultsToolStripMenuItem")
    End Sub

    ''' <summary>
    ''' Handles both the browser menu and File &gt; Print.
    ''' </summary>
    Private Sub PrintToolStripMenuItemBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItemBrowser.Click, mnuFilePrint.Click

        If Not IsNothing(brwReports) Then
            Dim objArguments As New Object
            Try
                brwReports.ShowPrintDialog()
            Catch ex As NotImplementedException
                ' A browser without a page engine cannot print; the user is told so.
                MessageBox.Show(ex.Message, EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles both the browser menu and File &gt; Print Preview; a browser that cannot preview
    ''' reports the problem in a message box.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItemBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItemBrowser.Click, mnuFilePrintPreview.Click
        If Not IsNothing(brwReports) Then
            Dim objArguments As New Object
            Try
                brwReports.ShowPrintPreviewDialog()
            Catch ex As NotImplementedException
                MessageBox.Show(ex.Message, EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

#End Region

#Region "DEM Menu Context Menu Strip Events"
    Private Sub chkApplyPairedDataset_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApplyPairedDataset.CheckedChanged
        ' The paired dataset tables button works only while the paired dataset option is checked.
        cmdPairedDatasetTables.Enabled = chkApplyPairedDataset.Checked
    End Sub

    Private Sub chkOutputTotalsForWholeFlowRegime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutputTotalsForWholeFlowRegime.CheckedChanged
        ' The report-parts label is greyed and its Yes and No options disabled unless whole-regime
        ' totals are output.
        If chkOutputTotalsForWholeFlowRegime.Checked Then
            lblReportParts.ForeColor = System.Drawing.SystemColors.ControlText
        Else
            lblReportParts.ForeColor = System.Drawing.SystemColors.ControlDark
        End If
        optReportPartsYes.Enabled = chkOutputTotalsForWholeFlowRegime.Checked
        optReportPartsNo.Enabled = chkOutputTotalsForWholeFlowRegime.Checked
    End Sub

    Private Sub mnuSpecifyHECEFMPlotterLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpecifyHECEFMPlotterLocation.Click
        Dim strFileLoc As String = ""
        strFileLoc = GetPlotterDialog(Me)
        ' Only a non-empty path is written, under the "Default" key.
        If strFileLoc.Length > 0 Then
            RegistryAccess.SetPlotterRegistry(strFileLoc, "Default")
        End If

    End Sub

    ''' <summary>
    ''' On OK the plotter registry is rebuilt from the manager's dictionary: all entries are
    ''' deleted, "Default" is written first, then each other key. The dictionary must hold a
    ''' "Default" key, or the lookup throws.
    ''' </summary>
    Private Sub ManageVersionSpecificLocationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageVersionSpecificLocationsToolStripMenuItem.Click
        Dim dictBitPlotterFiles As Dictionary(Of String, String) = RegistryAccess.GetPlottersRegistry
        Dim frmMngr As New frmManagerPlotter(dictBitPlotterFiles, mInitDir)
        If frmMngr.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            dictBitPlotterFiles = frmMngr.DictFiles
            mInitDir = frmMngr.LastDir
            RegistryAccess.DeleteAllPlotterRegistry()
            RegistryAccess.SetPlotterRegistry(dictBitPlotterFiles("Default"), "Default")
            For Each key As String In dictBitPlotterFiles.Keys
                If key <> "Default" Then
                    RegistryAccess.SetPlotterRegistry(dictBitPlotterFiles(key), key)
                End If
            Next
        End If
        ' The manager form is disposed whether or not the user confirmed.
        frmMngr.Dispose()
        frmMngr = Nothing
    End Sub

#End Region

#Region "Validation"
    ''' <summary>
    ''' Returns True when the text is invalid, after showing a warning. Accepted values run from
    ''' 1e-5 through 99.9999, plus the single value -50; for example 50 and -50 pass, while
    ''' 0.000001, 100 and blank text fail.
    ''' </summary>
    Private Function txtFlowDurationOption_Validation() As Boolean
        Dim dblTest As Double
        Dim blnCancel As Boolean = False
        With txtFlowDurationOption
            ' Parsed with NumberStyles.Any in the culture from getCulture, so separators follow
            ' that culture.
            If .Text.Trim.Length > 0 AndAlso Double.TryParse(.Text, NumberStyles.Any, getCulture, dblTest) Then
                If (dblTest < 10 ^ (-5) AndAlso dblTest <> -50) OrElse dblTest > 99.9999 Then
                    ' error
                    blnCancel = True
                End If
            Else
                ' error blank
                blnCancel = True
            End If
        End With

        If blnCancel = True Then
            MessageBox.Show(String.Format("{0}", EFM_RM.GetString("01438")), EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Return blnCancel

    End Function

    ''' <summary>
    ''' flow duration validating
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtFlowDurationOption_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFlowDurationOption.Validating
        ' Unlike txtFlowDurationOption_Validation, blank text passes here. Values in range are
        ' rewritten with up to sixteen decimals and no trailing zeros, e.g. "5.50" becomes "5.5".
        Dim dblTest As Double
        ' Starts from the incoming e.Cancel, so a cancel already set by another handler is kept.
        Dim blnCancel As Boolean = e.Cancel
        If txtFlowDurationOption.Text.Trim.Length > 0 Then
            With txtFlowDurationOption
                If Double.TryParse(.Text, NumberStyles.Any, getCulture, dblTest) Then
                    If (dblTest < 10 ^ (-5) AndAlso dblTest <> -50) OrElse dblTest > 99.9999 Then
                        blnCancel = True
                    Else
                        .Clear()
                        txtFlowDurationOption.Text = dblTest.ToString("#0.################", getCulture)
                        txtFlowDurationOption.Refresh()
                    End If
                Else
                    blnCancel = True
                End If
            End With
        End If
        If blnCancel = True Then
            MessageBox.Show(String.Format("{0}", EFM_RM.GetString("01438")), EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ' Cancelling keeps focus in the text box until it holds a valid value or is blank.
        e.Cancel = blnCancel
    End Sub

#End Region

End Class
