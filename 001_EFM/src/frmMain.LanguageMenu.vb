Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Languages"
    ''' <summary>
    ''' The languages of the Languages menu: those kept in the registry, the default language and
    ''' the loaded project's own (LanguagesCustom), the one in use (the registry's current
    ''' language of this process) marked selected. A window that starts with no current language
    ''' recorded, as one opened by a host, records the default language, as modMain.Main does.
    ''' </summary>
    Private Sub LoadLanguages()
        Dim objDefault As clsLanguage = GetDefaultLanguage()
        Dim objCurrent As clsLanguage = RegistryAccess.GetCurrentLanguage()
        If IsNothing(objCurrent) Then
            objCurrent = objDefault
            RegistryAccess.SetCurrentLanguage(objCurrent)
        End If

        mLanguages = RegistryAccess.GetLanguagesFromRegistry()
        mLanguages.Languages(objDefault.Name.ToUpper) = objDefault
        If Not IsNothing(mobjEFM.LoadedModelData) Then
            For Each objLanguage As clsLanguage In mobjEFM.LoadedModelData.LanguagesCustom.Languages.Values
                If Not mLanguages.Languages.ContainsKey(objLanguage.Name.ToUpper) Then
                    mLanguages.Languages.Add(objLanguage.Name.ToUpper, objLanguage.Clone)
                End If
            Next
        End If
        For Each objLanguage As clsLanguage In mLanguages.Languages.Values
            objLanguage.IsSelected = (objLanguage.Name.ToUpper = objCurrent.Name.ToUpper)
        Next
        LoadLanguageMenuFromLanguageList(mLanguages)
    End Sub

    ''' <summary>
    ''' The languages stand at the top of the Languages menu, above its separator, the default
    ''' language first; the one in use is checked. Each entry's Tag is its key in the list.
    ''' </summary>
    Private Sub LoadLanguageMenuFromLanguageList(ByVal LanguagesIn As clsLanguages)
        While mnuEditLanguages.DropDownItems.IndexOf(customEndStripLanguageMenuItem) > 0
            Dim mnuOld As ToolStripItem = mnuEditLanguages.DropDownItems(0)
            RemoveHandler mnuOld.Click, AddressOf mnuEditLanguagesLanguage_Click
            mnuEditLanguages.DropDownItems.RemoveAt(0)
            mnuOld.Dispose()
        End While

        Dim intIndex As Integer = 0
        For Each objItem As EFMEngine.MenuItem In CreateCustomLanguageMenu(LanguagesIn, mnuEditLanguages.Name).Items.Values
            Dim mnuLanguage As New ToolStripMenuItem(objItem.Text) With {.Name = objItem.Name, .Checked = objItem.IsChecked, .Tag = objItem.Text.ToUpper}
            AddHandler mnuLanguage.Click, AddressOf mnuEditLanguagesLanguage_Click
            mnuEditLanguages.DropDownItems.Insert(intIndex, mnuLanguage)
            intIndex += 1
        Next
    End Sub

    ''' <summary>
    ''' Compiles the language's file and makes it the language of the texts; numbers are then read
    ''' and shown in its culture.
    ''' </summary>
    Private Sub SetGUILanguageFromMain(ByVal objLanguage As clsLanguage)
        SetGUILanguage(objLanguage)
        getCulture = CultureInfo.CurrentCulture
    End Sub

    ''' <summary>
    ''' A language chosen from the menu is used when its file exists and holds every id of the
    ''' default file (as at the start); otherwise the user is told and nothing changes. The choice
    ''' is the process's current language, and a language kept in the registry also the last
    ''' active one, which the next start takes.
    ''' </summary>
    Private Sub mnuEditLanguagesLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objLanguage As clsLanguage = mLanguages.Languages(CStr(CType(sender, ToolStripMenuItem).Tag))
        If objLanguage.IsSelected Then Exit Sub
        If IsNothing(objLanguage.LanguageFile) OrElse Not File.Exists(objLanguage.LanguageFile) Then
            MessageBox.Show(String.Format("{0}: {1}", EFM_RM.GetString("00546"), objLanguage.LanguageFile), EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim lstMissing As List(Of String) = ValidateResourcesFile(objLanguage.LanguageFile)
        If lstMissing.Count > 0 Then
            Using dlg As New dlgWarningWithList(lstMissing)
                dlg.ShowDialog(Me)
            End Using
            Exit Sub
        End If

        RegistryAccess.LastLanguage = RegistryAccess.GetCurrentLanguage()
        For Each objOther As clsLanguage In mLanguages.Languages.Values
            objOther.IsSelected = objOther Is objLanguage
        Next
        SetGUILanguageFromMain(objLanguage)
        SetUIChanges()
        SyncExceedance()
        TSGridUpdate(False)
        SyncComboRelationships()
        RegistryAccess.SetCurrentLanguage(objLanguage)
        If objLanguage.IsAssociated Then
            RegistryAccess.SetLastActiveLanguageRegistry(objLanguage)
        End If
        LoadLanguageMenuFromLanguageList(mLanguages)
    End Sub
#End Region

End Class
