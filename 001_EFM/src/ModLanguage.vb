' Builds and switches the program's language resources: plain-text key=value language files are
' compiled into .resources files in a temp folder, named by output name and culture. The default
' language file beside the executable supplies the reference key set, and ValidateResourcesFile
' and CreateResourcesFileWithBlanksIfMissingID compare a chosen file against it.
' SetCurrentLanguage ties these steps together: it resolves the culture, writes the resource file,
' calls SetLanguage, then updates the current and last-active language records through
' RegistryAccess. CreateCustomLanguageMenu and GetListOfCurLanguageNamesFromResource present the
' known languages, and CleanCurrentLanguagesRegistry drops per-process records whose process is
' not found running.
Imports System.IO
Imports System.Resources
Imports System.Globalization
Imports System.Windows.Forms.Application

Module ModLanguage

    ''' <summary>
    ''' GetTempPath ends with a separator, so this gives a folder directly under the temp directory,
    ''' such as "...\Temp\GARNEMEX-EFM".
    ''' </summary>
    Private strResourcesPath As String = String.Format("{0}GARNEMEX-EFM", System.IO.Path.GetTempPath())
    ''' <summary>
    ''' File name of the default language, read from StartupPath; its keys are the full set every
    ''' generated resource file is checked or padded against.
    ''' </summary>
    Private strDefaultLanguageFile As String = "EFMLanguage_GARNEMEX.txt"
    Private strDefaultLanguageName As String = String.Format("{0}", "English (GARNEMEX)")
    Private strDefaultQuickStartGuide As String = "GARNEMEX-EFM Quick Start Guide.pdf"
    Private strDefaultDemoProject As String = "Rolling River.exe"
    ''' <summary>
    ''' The default language's culture, so GetDefaultLanguage always reports "en-US" whatever the
    ''' operating system culture is.
    ''' </summary>
    Private cultureDefaultOS As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
    ''' <summary>
    ''' Id of this process, read once when the module's fields are first initialized.
    ''' </summary>
    Private MyProcessID As Integer = Process.GetCurrentProcess.Id
    ''' <summary>
    ''' The folder of EFM.exe, where the language file ships. Application.StartupPath is the folder
    ''' of the process's program, which is another one when a host drives EFMCom.
    ''' </summary>
    Private ReadOnly StartupPath As String = Path.GetDirectoryName(New Uri(GetType(ModLanguage).Assembly.CodeBase).LocalPath)

    ''' <summary>
    ''' Changing this moves where the Create, Delete and GetList routines read and write, but
    ''' SetCurrentLanguage still creates the folder under the temp path itself.
    ''' </summary>
    Public Property LanguageResoucePath() As String
        Get
            Return strResourcesPath
        End Get
        Set(ByVal value As String)
            strResourcesPath = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a fresh default entry on each call; its three file paths all point beside the
    ''' executable, and it is marked both associated and default.
    ''' </summary>
    Public Function GetDefaultLanguage() As EFMEngine.clsLanguage
        Dim plDefaultLanguage As New EFMEngine.clsLanguage With {
            .Name = strDefaultLanguageName,
            .LanguageFile = Path.Combine(StartupPath, strDefaultLanguageFile),
            .DemonstrationProject = Path.Combine(StartupPath, strDefaultDemoProject),
            .QuickStartGuideFile = Path.Combine(StartupPath, strDefaultQuickStartGuide),
            .IsAssociated = True,
            .IsDefault = True,
            .LanguageCulture = cultureDefaultOS.Name}
        Return plDefaultLanguage
    End Function

    ''' <summary>
    ''' The default language always comes first with a "Default_" key, followed by every other
    ''' language in the collection keyed "Global_" or "Custom_" plus its upper-cased name.
    ''' </summary>
    Public Function CreateCustomLanguageMenu(LanguagesIn As EFMEngine.clsLanguages, SubMenuName As String) As EFMEngine.SubMenu
        Dim plLanguage As EFMEngine.clsLanguage = GetDefaultLanguage()
        Dim plSubMenu As EFMEngine.SubMenu = New EFMEngine.SubMenu

        plSubMenu.Name = SubMenuName

        ' Lookup is by upper-cased name, so a stored entry for the default language replaces the
        ' built-in one and supplies its file and selection state.
        If LanguagesIn.Languages.ContainsKey(plLanguage.Name.ToUpper) Then
            plLanguage = LanguagesIn.Languages(plLanguage.Name.ToUpper)
        End If

        Dim plEFMMenuItemInstanceFile As New EFMEngine.MenuItem With {
            .Name = String.Format("{0}_{1}", "Default", plLanguage.Name.ToUpper),
            .Text = plLanguage.Name,
            .Value = plLanguage.LanguageFile,
            .IsChecked = plLanguage.IsSelected,
            .Type = EFMEngine.MenuItem.EFMMenuType.Default
        }

        ' A clone is stored because the same variable is reassigned for each later item.
        plSubMenu.Items.Add(plEFMMenuItemInstanceFile.Name, plEFMMenuItemInstanceFile.Clone)

        For Each plLanguageInstance As EFMEngine.clsLanguage In LanguagesIn.Languages.Values
            If plLanguage.Name.ToUpper <> plLanguageInstance.Name.ToUpper Then
                ' Associated languages get the "Global_" prefix; others get "Custom_", so the two
                ' kinds never share a key even with equal names.
                If plLanguageInstance.IsAssociated Then
                    plEFMMenuItemInstanceFile = New EFMEngine.MenuItem With {
                        .Name = String.Format("{0}_{1}", "Global", plLanguageInstance.Name.ToUpper),
                        .Text = plLanguageInstance.Name,
                        .Value = plLanguageInstance.LanguageFile,
                        .IsChecked = plLanguageInstance.IsSelected,
                        .Type = EFMEngine.MenuItem.EFMMenuType.Global
                    }
                Else
                    plEFMMenuItemInstanceFile = New EFMEngine.MenuItem With {
                        .Name = String.Format("{0}_{1}", "Custom", plLanguageInstance.Name.ToUpper),
                        .Text = plLanguageInstance.Name,
                        .Value = plLanguageInstance.LanguageFile,
                        .IsChecked = plLanguageInstance.IsSelected,
                        .Type = EFMEngine.MenuItem.EFMMenuType.Global
                    }
                End If

                plSubMenu.Items.Add(plEFMMenuItemInstanceFile.Name, plEFMMenuItemInstanceFile.Clone)
            Else
                ' The collection's own entry for the default name adds no item and only updates
                ' the check mark of the item added first.
                plSubMenu.Items(String.Format("{0}_{1}", "Default", plLanguage.Name.ToUpper)).IsChecked = plLanguageInstance.IsSelected
            End If
        Next

        Return plSubMenu

    End Function

    Public Function GetCultureList(Optional cultureType As CultureTypes = CultureTypes.SpecificCultures) As IEnumerable(Of CultureInfo)
        Dim ListofCultures As List(Of CultureInfo) = CultureInfo.GetCultures(cultureType).ToList
        ' Sorted by native name with the current culture's string comparison, so the list reads in
        ' each culture's own language.
        ListofCultures.Sort(Function(p1 As CultureInfo, p2 As CultureInfo) p1.NativeName.CompareTo(p2.NativeName))
        Return ListofCultures
    End Function

    Public Function GetListOfCurLanguageNamesFromResource() As List(Of String)
        Dim plListOfAcceptableCultureStr As New List(Of String)
        Dim pstrFiles = Directory.GetFiles(strResourcesPath, "EFM_Language.*.resources", SearchOption.TopDirectoryOnly)
        For Each strEFMLanguageFound In pstrFiles
            ' Strips the fixed prefix and suffix to leave the culture name, e.g.
            ' "EFM_Language.fr-FR.resources" gives "fr-FR", matching files written by
            ' SetCurrentLanguage.
            plListOfAcceptableCultureStr.Add(Replace(Replace(Path.GetFileName(strEFMLanguageFound), ".resources", ""), "EFM_Language.", ""))
        Next
        Return plListOfAcceptableCultureStr
    End Function

    Public Function SetCurrentLanguage(LanguageIn As EFMEngine.clsLanguage) As Object
        ' "None" or a blank culture falls back to the current culture, e.g. "de-DE"; any other
        ' name must be valid or the CultureInfo constructor below throws.
        If LanguageIn.LanguageCulture = "None" OrElse LanguageIn.LanguageCulture.Trim.Length = 0 Then
            strCulture = System.Globalization.CultureInfo.CurrentCulture.Name
        Else
            strCulture = LanguageIn.LanguageCulture
        End If

        Dim culture As New System.Globalization.CultureInfo(strCulture)

        strResourcePath = String.Format("{0}GARNEMEX-EFM", System.IO.Path.GetTempPath())

        If Not Directory.Exists(strResourcePath) Then
            Directory.CreateDirectory(strResourcePath)
        End If

        ' The resource file must exist for this culture before SetLanguage is called with the same
        ' culture name.
        CreateResourcesFileWithBlanksIfMissingID(LanguageIn.LanguageFile, culture, "EFM_Language")
        SetLanguage(strCulture)

        ' The previous current language is read before RegistryAccess.SetCurrentLanguage
        ' overwrites it.
        Dim plLastLanguageActive As EFMEngine.clsLanguage = RegistryAccess.GetCurrentLanguage
        If Not IsNothing(plLastLanguageActive) Then
            RegistryAccess.DeleteLastActiveLanguageFromRegistry()
            ' The last-active record is always cleared but rewritten only for an associated
            ' language, so a non-associated previous language leaves none.
            If plLastLanguageActive.IsAssociated Then
                RegistryAccess.SetLastActiveLanguageRegistry(plLastLanguageActive)
            End If
        End If

        RegistryAccess.SetCurrentLanguage(LanguageIn)
    End Function
    ''' <summary>
    ''' Returns each key of the default language file that the template lacks, in default-file order
    ''' and without repeats; an empty list means the template covers every key.
    ''' </summary>
    Public Function ValidateResourcesFile(TemplateFile As String) As List(Of String)
        Dim plStartupString As String = StartupPath
        Dim Lines, Parts() As String
        Dim plMissingList As New List(Of String)
        Dim plCompareList As New List(Of String)
        Dim plLanguageIDList As New List(Of String)
        Dim strDefaultLanguageFileFullPath As String = String.Format("{0}\{1}", plStartupString, strDefaultLanguageFile)
        ' Opened before the Try, so a missing template throws here with nothing yet to close.
        Dim fileListReader As New StreamReader(TemplateFile)
        Dim fileListLanguage As StreamReader = Nothing
        Try
            fileListLanguage = New StreamReader(strDefaultLanguageFileFullPath)
            While fileListLanguage.Peek <> -1
                Lines = Trim(fileListLanguage.ReadLine)
                ' Blank lines, lines starting with # or ; and lines without = are skipped; the
                ' whole line is trimmed but not the key itself, so "Key = x" gives the key "Key ".
                If Left(Lines, 1) <> "#" AndAlso Left(Lines, 1) <> ";" AndAlso Lines.Contains("=") Then
                    ' The limit of 2 keeps later = signs in the text: "Title=a=b" gives key
                    ' "Title" and text "a=b".
                    Parts = Split(Lines, "=", 2)
                    If (Not plLanguageIDList.Contains(Parts(0))) Then
                        plLanguageIDList.Add(Parts(0))
                    End If
                End If
            End While

            While fileListReader.Peek <> -1
                Lines = Trim(fileListReader.ReadLine)
                If Left(Lines, 1) <> "#" AndAlso Left(Lines, 1) <> ";" AndAlso Lines.Contains("=") Then
                    Parts = Split(Lines, "=", 2)
                    If (Not plCompareList.Contains(Parts(0))) Then
                        plCompareList.Add(Parts(0))
                    End If
                End If
            End While

            For Each LanguageID In plLanguageIDList
                If (Not plCompareList.Contains(LanguageID)) Then
                    If (Not plMissingList.Contains(LanguageID)) Then
                        plMissingList.Add(LanguageID)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes both readers even when reading throws, so neither file stays locked.
            If Not IsNothing(fileListLanguage) Then fileListLanguage.Close()
            fileListLanguage = Nothing
            fileListReader.Close()
            fileListReader = Nothing
        End Try
        Return plMissingList
    End Function

    ''' <summary>
    ''' Writes a resource file holding exactly the keys of the default file, taking each text from
    ''' the template where it has one; template keys absent from the default file are dropped.
    ''' </summary>
    Public Function CreateResourcesFileWithBlanksIfMissingID(TemplateFile As String, culture As System.Globalization.CultureInfo, strOutputName As String) As Dictionary(Of String, String)
        Dim plStartupString As String = StartupPath
        Dim Lines, Parts() As String
        Dim plLanguageIDDict As New Dictionary(Of String, String)
        Dim plCompareDict As New Dictionary(Of String, String)
        Dim plMissingIDDict As New Dictionary(Of String, String)
        Dim strDefaultLanguageFileFullPath As String = String.Format("{0}\{1}", plStartupString, strDefaultLanguageFile)
        Dim fileListReader As New StreamReader(TemplateFile)
        Dim fileListLanguage As StreamReader = Nothing
        Try
            fileListLanguage = New StreamReader(strDefaultLanguageFileFullPath)
            While fileListLanguage.Peek <> -1
                Lines = Trim(fileListLanguage.ReadLine)
                If Left(Lines, 1) <> "#" AndAlso Left(Lines, 1) <> ";" AndAlso Lines.Contains("=") Then
                    Parts = Split(Lines, "=", 2)
                    If (Not plLanguageIDDict.ContainsKey(Parts(0))) Then
                        plLanguageIDDict.Add(Parts(0), Parts(1))
                    End If
                End If
            End While

            While fileListReader.Peek <> -1
                Lines = Trim(fileListReader.ReadLine)
                If Left(Lines, 1) <> "#" AndAlso Left(Lines, 1) <> ";" AndAlso Lines.Contains("=") Then
                    Parts = Split(Lines, "=", 2)
                    If (Not plCompareDict.ContainsKey(Parts(0))) Then
                        plCompareDict.Add(Parts(0), Parts(1))
                    End If
                End If
            End While

            ' A key the template lacks is recorded as missing and filled with its own name in
            ' double quotes, e.g. BTN_OK becomes "BTN_OK".
            For Each LanguageID In plLanguageIDDict.Keys
                If (Not plCompareDict.ContainsKey(LanguageID)) Then
                    If (Not plCompareDict.ContainsKey(LanguageID)) Then
                        plMissingIDDict.Add(LanguageID, plLanguageIDDict(LanguageID))
                        plCompareDict.Add(LanguageID, String.Format("{0}{1}{0}", Chr(34), LanguageID))
                    End If
                End If
            Next

            ' Output path is folder\name.culture.resources, e.g. EFM_Language.fr-FR.resources, the
            ' pattern GetListOfCurLanguageNamesFromResource searches for.
            Dim strResourceFileFullPath As String = String.Format("{0}\{1}.{2}.resources", strResourcesPath, strOutputName, culture.Name)
            ' EFM_RM, when set, gets ReleaseAllResources before the file is opened for writing.
            If (Not IsNothing(EFM_RM)) Then
                EFM_RM.ReleaseAllResources()
            End If

            If Not Directory.Exists(Path.GetDirectoryName(strResourceFileFullPath)) Then
                Directory.CreateDirectory(Path.GetDirectoryName(strResourceFileFullPath))
            End If

            Dim writer As System.Resources.IResourceWriter = New ResourceWriter(strResourceFileFullPath)
            For Each strKey In plLanguageIDDict.Keys
                ' A text that is blank after trimming, such as from "BTN_OK=", is written as the
                ' quoted key, as for a missing key.
                writer.AddResource(strKey, IIf(plCompareDict(strKey).Trim.Length > 0, plCompareDict(strKey), String.Format("{0}{1}{0}", Chr(34), strKey)))
            Next
            writer.Close()

            ' The returned values are the default file's texts, not the quoted fillers that were
            ' written.
            Return plMissingIDDict
        Catch ex As Exception
            Throw ex
        Finally
            If Not IsNothing(fileListLanguage) Then fileListLanguage.Close()
            fileListLanguage = Nothing
            fileListReader.Close()
            fileListReader = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Every entry in the template is written as is, with no comparison against the default file.
    ''' A repeated key keeps its first text, as in CreateResourcesFileWithBlanksIfMissingID.
    ''' </summary>
    Public Function CreateResourcesFile(TemplateFile As String, culture As System.Globalization.CultureInfo, strOutputName As String) As String
        ' Same path rule as the other routines, so DeleteResourcesFile removes what this writes
        ' for the same name and culture.
        Dim strResourceFileFullPath As String = String.Format("{0}\{1}.{2}.resources", strResourcesPath, strOutputName, culture.Name)
        Dim fileListReader As New StreamReader(TemplateFile)
        If Not Directory.Exists(Path.GetDirectoryName(strResourceFileFullPath)) Then
            Directory.CreateDirectory(Path.GetDirectoryName(strResourceFileFullPath))
        End If
        If (Not IsNothing(EFM_RM)) Then
            EFM_RM.ReleaseAllResources()
        End If

        Dim writer As System.Resources.IResourceWriter = Nothing
        ' The writer refuses a name it already holds, in any case.
        Dim keysWritten As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Try
            writer = New ResourceWriter(strResourceFileFullPath)
            While fileListReader.Peek <> -1
                Dim Lines As String = Trim(fileListReader.ReadLine)
                If Left(Lines, 1) <> "#" AndAlso Left(Lines, 1) <> ";" AndAlso Lines.Contains("=") Then
                    Dim Parts() As String = Split(Lines, "=", 2)
                    ' HashSet.Add returns False for a key seen before in any case, so "Ok" after
                    ' "OK" is skipped instead of making the writer throw.
                    If keysWritten.Add(Parts(0)) Then writer.AddResource(Parts(0), Parts(1))
                End If
            End While
        Catch ex As Exception
            Throw ex
        Finally
            If Not IsNothing(writer) Then writer.Close()
            fileListReader.Close()
            fileListReader = Nothing
        End Try
        ' The full path is returned so the caller can locate the file just written.
        Return strResourceFileFullPath
    End Function
    ''' <summary>
    ''' Deleting a file that does not exist is not an error; other failures are rethrown to the
    ''' caller.
    ''' </summary>
    Public Sub DeleteResourcesFile(culture As System.Globalization.CultureInfo, strOutputName As String)
        Dim strResourceFileFullPath As String = String.Format("{0}\{1}.{2}.resources", strResourcesPath, strOutputName, culture.Name)
        Try
            If File.Exists(strResourceFileFullPath) Then
                File.Delete(strResourceFileFullPath)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Sub CleanCurrentLanguagesRegistry()
        Dim plCurrentProcessIDList As List(Of String) = RegistryAccess.GetCurrentLanguagesProcessIDs
        ' Cleanup runs only when more than one process Id is recorded, so a single record is left
        ' as it is.
        If plCurrentProcessIDList.Count > 1 Then
            Dim EFMProcesses() As Process = Process.GetProcessesByName("EFM")
            Dim plActiveProcessesList As New List(Of String)
            For Each ProcessName As Process In EFMProcesses
                plActiveProcessesList.Add(ProcessName.Id.ToString)
            Next

            For Each ProcessID In plCurrentProcessIDList
                ' Each recorded Id with no matching running process has its record deleted; a
                ' recorded Id that is not a number makes Convert.ToInt32 throw.
                If Not plActiveProcessesList.Contains(ProcessID) Then
                    RegistryAccess.DeleteCurrentLangaugeRegistry(Convert.ToInt32(ProcessID))
                End If
            Next
        End If
    End Sub

End Module
