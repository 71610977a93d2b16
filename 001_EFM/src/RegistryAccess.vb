' Stores and reads per-user application settings under HKEY_CURRENT_USER\SOFTWARE, then the
' company key, then the application key, all through shared methods except one. Language records
' live in four subtrees of a Languages key: a Default subtree whose key names carry the version, a
' ProgramLanguages list per program version, one last-active record per version, and a
' CurrentLanguage entry per running process id. Plotter install locations are named values under
' Plotter\InstallLocations. Readers open existing keys and return Nothing, an empty collection or
' a default when a level is missing, while writers and most deleters build the path with
' CreateSubKey, so missing levels are created first. The version segment is Major.Minor.Build with
' Build padded to three digits, so version-scoped records written by one build are not found by
' another.
Imports EFMEngine
Imports Microsoft.Win32

Public Class RegistryAccess

    ''' <summary>
    ''' Path segments under HKEY_CURRENT_USER; every method walks SOFTWARE, then the company key,
    ''' then the application key, before going any further.
    ''' </summary>
    Private Const SOFTWARE_KEY As String = "SOFTWARE"
    Private Const COMPANY_NAME As String = "GARNEMEX"
    Private Const APPLICATION_NAME As String = "GARNEMEX-EFM"

    ''' <summary>
    ''' Names of the Languages subtree and its Default child; DEFAULTLANGUAGES is also reused as the
    ''' "Default" entry name in GetPlottersRegistry.
    ''' </summary>
    Private Const LANGUAGES As String = "Languages"
    Private Const DEFAULTLANGUAGES As String = "Default"
    ''' <summary>
    ''' Set when an instance is created; CleanCurrentLanguagesRegistry, the only instance method,
    ''' reads it to recognise this process's own CurrentLanguage entry.
    ''' </summary>
    Private MyProcessID As Integer = Process.GetCurrentProcess.Id

    Public Shared Sub SetDefaultLanguageRegistry(LanguageIn As clsLanguage)
        ' The default-language key name is a fixed prefix plus the version, with Build padded to
        ' at least three digits. Version 3.2.7 gives "English (GARNEMEX) 3.2.007".
        ' GetDefaultLanguageRegistry builds the same string, so the two must change together or
        ' stored defaults stop being found.
        Dim strProgramVersion = $"{"English (GARNEMEX)"} {My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build:000}"
        ' Passing True stores the record under Languages\Default rather than in the per-build
        ' ProgramLanguages list.
        SetLanguageRegistryValues(strProgramVersion, LanguageIn, True)
    End Sub
    ''' <summary>
    ''' Looks up the record written by SetDefaultLanguageRegistry; passing True routes
    ''' GetLanguageFromRegistry into the Default subtree, and Nothing comes back if no default was
    ''' stored for this build.
    ''' </summary>
    Public Shared Function GetDefaultLanguageRegistry() As clsLanguage
        Dim strProgramVersion = $"{"English (GARNEMEX)"} {My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build:000}"
        Return GetLanguageFromRegistry(strProgramVersion, True)
    End Function

    ''' <summary>
    ''' Records the language for this process only, so several running instances can each hold their
    ''' own current language under CurrentLanguage.
    ''' </summary>
    Public Shared Sub SetCurrentLanguage(LanguageIn As clsLanguage)
        SetCurrentLanguageRegistry(LanguageIn)
    End Sub
    ''' <summary>
    ''' Removes this process's CurrentLanguage entry; DeleteSubKey is called with
    ''' throwOnMissingSubKey False, so calling it when no entry exists does not throw.
    ''' </summary>
    Public Shared Sub DeleteCurrentLanguage()
        Dim ProcessID As Integer = Process.GetCurrentProcess.Id()
        DeleteCurrentLangaugeRegistry(Process.GetCurrentProcess.Id())
    End Sub

    ''' <summary>
    ''' Held only in memory and shared by all callers; nothing in this class writes it to the
    ''' registry or reads it from there.
    ''' </summary>
    Private Shared _LastLanguage As clsLanguage = Nothing
    Public Shared Property LastLanguage As clsLanguage
        Get
            Return _LastLanguage
        End Get
        Set(value As clsLanguage)
            _LastLanguage = value
        End Set
    End Property




    ''' <summary>
    ''' Returns a named value stored directly on the application key. A missing company key, a
    ''' missing application key or no value with that name yields defaultValue; the value names are
    ''' scanned and compared with VB's = operator instead of asking GetValue for the name directly.
    ''' </summary>
    Public Shared Function GetStringRegistryValue(key As String, defaultValue As String) As String
        Dim userKey As RegistryKey
        Dim thisKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = userKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            userKey = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not userKey Is Nothing Then
                For Each currentKeyName As String In userKey.GetValueNames()
                    If currentKeyName = key Then
                        Return userKey.GetValue(currentKeyName)
                    End If
                Next
            End If
        End If
        Return defaultValue
    End Function

    ''' <summary>
    ''' Writes a string value on the application key, creating the company and application keys
    ''' first if they are missing. Passing a String makes SetValue store a REG_SZ, and an existing
    ''' value of the same name is overwritten.
    ''' </summary>
    Public Shared Sub SetStringRegistryValue(key As String, stringValue As String)
        Dim userKey As RegistryKey
        Dim thisKey As RegistryKey
        Dim appKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                appKey.SetValue(key, stringValue)
            End If
        End If

    End Sub


    ''' <summary>
    ''' True when this build's ProgramLanguages list has a subkey whose upper-cased name equals the
    ''' upper-cased language Name, so the match ignores case but needs the registry key name to
    ''' equal Name. For example, Name "Deutsch" matches a key named "DEUTSCH" or "deutsch".
    ''' </summary>
    Public Shared Function IsAssociatedLanguage(language As clsLanguage) As Boolean
        Dim languageList As clsLanguages = GetLanguagesFromRegistry()
        Return languageList.Languages.ContainsKey(language.Name.ToUpper())
    End Function
    ''' <summary>
    ''' Builds the associated-language list for the running build from
    ''' Languages\ProgramLanguages\&lt;version&gt;, one clsLanguage per language subkey. Any missing
    ''' level returns an empty clsLanguages rather than Nothing, so callers can always query its
    ''' Languages dictionary.
    ''' </summary>
    Public Shared Function GetLanguagesFromRegistry() As clsLanguages

        ' Version segment only, for example 3.2.007, because ProgramLanguages is keyed by version
        ' with the language names below it.
        Dim strProgramVersion = $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build:000}"
        Dim appKey, thisKey, languagesRoot, LanguagesKey, LanguageKey As RegistryKey
        Dim languageList As New clsLanguages

        appKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = appKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            languagesRoot = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not languagesRoot Is Nothing Then
                LanguagesKey = languagesRoot.OpenSubKey(LANGUAGES, True)

                If Not LanguagesKey Is Nothing Then
                    Dim ProgramLanguagesKey = LanguagesKey.OpenSubKey(PROGRAMLANGUAGES, True)
                    If Not ProgramLanguagesKey Is Nothing Then
                        Dim VersionLanguagesKey = ProgramLanguagesKey.OpenSubKey(strProgramVersion, True)
                        If Not VersionLanguagesKey Is Nothing Then
                            ' Registry key names are case-insensitive, so upper-casing them cannot
                            ' make two subkeys collide, and the Add below never meets a duplicate
                            ' key.
                            For Each strLanguageName In VersionLanguagesKey.GetSubKeyNames().ToList()
                                LanguageKey = VersionLanguagesKey.OpenSubKey(strLanguageName, True)
                                If Not LanguageKey Is Nothing Then
                                    ' Only the value names listed below are read and others are
                                    ' ignored; a missing value leaves that property as clsLanguage
                                    ' initialises it.
                                    Dim language As New clsLanguage
                                    For Each KeyName As String In LanguageKey.GetValueNames()
                                        Select Case KeyName
                                            Case "Name"
                                                language.Name = LanguageKey.GetValue(KeyName)
                                            Case "LanguageFile"
                                                language.LanguageFile = LanguageKey.GetValue(KeyName)
                                            Case "DemonstrationProject"
                                                language.DemonstrationProject = LanguageKey.GetValue(KeyName)
                                            Case "QuickStartGuideFile"
                                                language.QuickStartGuideFile = LanguageKey.GetValue(KeyName)
                                            Case "LanguageCulture"
                                                language.LanguageCulture = LanguageKey.GetValue(KeyName)
                                            ' A flag is set by the mere presence of a value with
                                            ' this name. The stored content is never read.
                                            ' SetLanguageRegistryValues writes IsAssociated for an
                                            ' associated language.
                                            Case "IsAssociated"
                                                language.IsAssociated = True
                                            ' IsSelected and IsDefault are forced to False
                                            ' whenever those value names appear; their stored
                                            ' content is not used.
                                            Case "IsSelected"
                                                language.IsSelected = False
                                            Case "IsDefault"
                                                language.IsDefault = False
                                        End Select
                                    Next

                                    ' The dictionary holds the Clone result rather than the
                                    ' working object, and it is keyed by the upper-cased subkey
                                    ' name, not by the Name value.
                                    languageList.Languages.Add(strLanguageName.ToUpper(), language.Clone)
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End If

        Return languageList
    End Function

    ''' <summary>
    ''' Reads the single last-active record for the running build from
    ''' Languages\LastActiveProgramLanguage\&lt;version&gt;, the place SetLastActiveLanguageRegistry
    ''' writes. Returns Nothing when any level is missing, and the three flags are only ever
    ''' assigned False here.
    ''' </summary>
    Public Shared Function GetLastActiveProgramLanguage() As clsLanguage
        Dim strProgramVersion = $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build:000}"
        Dim appKey, thisKey, languagesRoot, LanguagesKey, LastActiveLanguageKey As RegistryKey

        Dim lastLanguageFound As clsLanguage = Nothing
        appKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = appKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            languagesRoot = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not languagesRoot Is Nothing Then
                LanguagesKey = languagesRoot.OpenSubKey(LANGUAGES, True)

                If Not LanguagesKey Is Nothing Then
                    Dim LastProgramLanguagesKey As RegistryKey = LanguagesKey.OpenSubKey(LASTACTIVEPROGRAMLANGUAGE, True)
                    If Not LastProgramLanguagesKey Is Nothing Then
                        Dim LanguageKey = LastProgramLanguagesKey.OpenSubKey(strProgramVersion, True)
                        If Not LanguageKey Is Nothing Then
                            lastLanguageFound = New clsLanguage
                            For Each KeyName As String In LanguageKey.GetValueNames()
                                Select Case KeyName
                                    Case "Name"
                                        lastLanguageFound.Name = LanguageKey.GetValue(KeyName)
                                    Case "LanguageFile"
                                        lastLanguageFound.LanguageFile = LanguageKey.GetValue(KeyName)
                                    Case "DemonstrationProject"
                                        lastLanguageFound.DemonstrationProject = LanguageKey.GetValue(KeyName)
                                    Case "QuickStartGuideFile"
                                        lastLanguageFound.QuickStartGuideFile = LanguageKey.GetValue(KeyName)
                                    Case "LanguageCulture"
                                        lastLanguageFound.LanguageCulture = LanguageKey.GetValue(KeyName)
                                    Case "IsAssociated"
                                        lastLanguageFound.IsAssociated = False
                                    Case "IsSelected"
                                        lastLanguageFound.IsSelected = False
                                    Case "isDefault"
                                        lastLanguageFound.IsDefault = False
                                End Select
                            Next
                        End If
                    End If
                End If
            End If
        End If

        Return lastLanguageFound

    End Function

    ''' <summary>
    ''' Reads one language record by key name. With isDefault True it looks under Languages\Default,
    ''' which is not split by version, so KeyLanguageName must carry the version itself; otherwise
    ''' it looks under ProgramLanguages\&lt;version&gt;. Nothing is returned when the record is
    ''' absent.
    ''' </summary>
    Public Shared Function GetLanguageFromRegistry(KeyLanguageName As String, Optional isDefault As Boolean = False) As clsLanguage

        Dim strProgramVersion = $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build:000}"
        Dim appKey, thisKey, languagesRoot, LanguagesKey, LanguageKey As RegistryKey

        Dim language As clsLanguage = Nothing
        appKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = appKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            languagesRoot = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not languagesRoot Is Nothing Then
                LanguagesKey = languagesRoot.OpenSubKey(LANGUAGES, True)

                If Not LanguagesKey Is Nothing Then
                    If isDefault Then
                        ' CreateSubKey here means a read creates an empty Default key when it is
                        ' missing; the lookup below then simply finds no record.
                        Dim DefaultKey As RegistryKey = LanguagesKey.CreateSubKey(DEFAULTLANGUAGES)
                        If Not DefaultKey Is Nothing Then

                            LanguageKey = DefaultKey.OpenSubKey(KeyLanguageName, True)
                            If Not LanguageKey Is Nothing Then
                                language = New clsLanguage
                                For Each KeyName As String In LanguageKey.GetValueNames()
                                    Select Case KeyName
                                        Case "Name"
                                            language.Name = LanguageKey.GetValue(KeyName)
                                        Case "LanguageFile"
                                            language.LanguageFile = LanguageKey.GetValue(KeyName)
                                        Case "DemonstrationProject"
                                            language.DemonstrationProject = LanguageKey.GetValue(KeyName)
                                        Case "QuickStartGuideFile"
                                            language.QuickStartGuideFile = LanguageKey.GetValue(KeyName)
                                        Case "LanguageCulture"
                                            language.LanguageCulture = LanguageKey.GetValue(KeyName)
                                        ' Flags follow the branch, not the stored content: here
                                        ' IsAssociated becomes False and IsDefault True, but only
                                        ' when those value names exist, and
                                        ' SetLanguageRegistryValues writes neither of them for
                                        ' default records.
                                        Case "IsAssociated"
                                            language.IsAssociated = Not isDefault
                                        Case "IsSelected"
                                            language.IsSelected = False
                                        Case "IsDefault"
                                            language.IsDefault = isDefault
                                    End Select
                                Next
                            End If
                        End If

                    Else

                        ' As in the Default branch, a missing ProgramLanguages key is created; a
                        ' missing version key is not created, and the method then returns Nothing.
                        Dim ProgramLanguagesKey As RegistryKey = LanguagesKey.CreateSubKey(PROGRAMLANGUAGES)
                        Dim VersionLanguagesKey As RegistryKey = ProgramLanguagesKey.OpenSubKey(strProgramVersion, True)
                        If Not VersionLanguagesKey Is Nothing Then
                            LanguageKey = VersionLanguagesKey.OpenSubKey(KeyLanguageName, True)
                            If Not LanguageKey Is Nothing Then
                                language = New clsLanguage
                                For Each KeyName As String In LanguageKey.GetValueNames()
                                    Select Case KeyName
                                        Case "Name"
                                            language.Name = LanguageKey.GetValue(KeyName)
                                        Case "LanguageFile"
                                            language.LanguageFile = LanguageKey.GetValue(KeyName)
                                        Case "DemonstrationProject"
                                            language.DemonstrationProject = LanguageKey.GetValue(KeyName)
                                        Case "QuickStartGuideFile"
                                            language.QuickStartGuideFile = LanguageKey.GetValue(KeyName)
                                        Case "LanguageCulture"
                                            language.LanguageCulture = LanguageKey.GetValue(KeyName)
                                        ' In this branch IsAssociated becomes True when the marker
                                        ' value exists, matching the "True" that
                                        ' SetLanguageRegistryValues writes for an associated
                                        ' language.
                                        Case "IsAssociated"
                                            language.IsAssociated = Not isDefault
                                        Case "IsSelected"
                                            language.IsSelected = False
                                        Case "IsDefault"
                                            language.IsDefault = isDefault
                                    End Select
                                Next
                            End If
                        End If

                    End If

                End If

            End If
        End If

        Return language

    End Function
    ''' <summary>
    ''' Removes one language subkey from the current build's ProgramLanguages list. The path is
    ''' built with CreateSubKey, so missing levels are created empty before the delete, and
    ''' DeleteSubKey with False does not throw when the language key is absent. DeleteSubKey refuses
    ''' a key that has subkeys; language records hold only values.
    ''' </summary>
    Public Shared Sub DeleteLanguageFromRegistry(KeyLanguageName As String)

        Dim strProgramVersion = $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build:000}"
        Dim userKey As RegistryKey
        Dim thisKey, appKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                Dim languagesKey As RegistryKey = appKey.CreateSubKey(LANGUAGES)
                If Not languagesKey Is Nothing Then
                    Dim ProgramLanguagesKey As RegistryKey = languagesKey.CreateSubKey(PROGRAMLANGUAGES)
                    If Not ProgramLanguagesKey Is Nothing Then
                        Dim VersionLanguagesKey As RegistryKey = ProgramLanguagesKey.CreateSubKey(strProgramVersion)
                        If Not VersionLanguagesKey Is Nothing Then
                            VersionLanguagesKey.DeleteSubKey(KeyLanguageName, False)
                        End If

                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the running build's last-active record; the records of other builds under
    ''' LastActiveProgramLanguage are kept.
    ''' </summary>
    Public Shared Sub DeleteLastActiveLanguageFromRegistry()
        Dim strProgramVersion = $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build:000}"
        Dim userKey As RegistryKey
        Dim thisKey, appKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                Dim languagesKey As RegistryKey = appKey.CreateSubKey(LANGUAGES)
                If Not languagesKey Is Nothing Then
                    Dim LastActiveLanguageKey As RegistryKey = languagesKey.CreateSubKey(LASTACTIVEPROGRAMLANGUAGE)
                    If Not LastActiveLanguageKey Is Nothing Then
                        LastActiveLanguageKey.DeleteSubKey(strProgramVersion, False)
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes every version subtree under ProgramLanguages with DeleteSubKeyTree, so the
    ''' associated languages of all builds go, not just those of the running one. The Default,
    ''' LastActiveProgramLanguage and CurrentLanguage subtrees sit beside ProgramLanguages and are
    ''' left untouched.
    ''' </summary>
    Public Shared Sub DeleteAllAssociatedLanguagesFromRegistry()

        Dim userKey As RegistryKey
        Dim thisKey, appKey As RegistryKey

        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                Dim languagesKey As RegistryKey = appKey.CreateSubKey(LANGUAGES)
                If Not languagesKey Is Nothing Then
                    Dim ProgramLanguagesKey As RegistryKey = languagesKey.CreateSubKey(PROGRAMLANGUAGES)
                    If Not IsNothing(ProgramLanguagesKey) Then
                        ' The subkey names are read once before the loop, so deleting subtrees
                        ' inside it does not disturb the enumeration.
                        For Each strLanguageName As String In ProgramLanguagesKey.GetSubKeyNames().ToList()
                            If strLanguageName <> LASTACTIVEPROGRAMLANGUAGE Then
                                ProgramLanguagesKey.DeleteSubKeyTree(strLanguageName, False)
                            End If
                        Next
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes CurrentLanguage entries left by processes that are no longer running. It does
    ''' nothing unless at least two entries exist, so a lone entry is never examined. As an instance
    ''' method it needs a RegistryAccess instance, whose MyProcessID identifies this process.
    ''' </summary>
    Public Sub CleanCurrentLanguagesRegistry()
        Dim CurrentProcessIDs As List(Of String) = GetCurrentLanguagesProcessIDs()
        If CurrentProcessIDs.Count > 1 Then
            ' Process names are matched without the .exe extension; every running process named
            ' EFM, this one included, is returned.
            Dim CurrentRunningPrograms As Process() = Process.GetProcessesByName("EFM")
            ' ProcessIDsRemove collects, as strings, the ids of running EFM processes other than
            ' this one; CurrentLanguage entries that match them are kept.
            Dim ProcessIDsRemove As New List(Of String)

            For Each program As Process In CurrentRunningPrograms
                If Not (program.Id.ToString() = MyProcessID) Then ProcessIDsRemove.Add(program.Id.ToString())
            Next

            ' An entry of neither another running program nor this one is stale.
            For Each CurrentProcessID In CurrentProcessIDs
                ' Entries 100, 200 and 300, with this process at 100 and EFM processes 100 and 200
                ' running: ProcessIDsRemove is {200} and 100 is this process, so only 300 is
                ' deleted. Entry names must be integers, or Convert.ToInt32 throws.
                If Not ProcessIDsRemove.Contains(CurrentProcessID) AndAlso CurrentProcessID <> MyProcessID.ToString() Then
                    DeleteCurrentLangaugeRegistry(Convert.ToInt32(CurrentProcessID))
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Lists the CurrentLanguage subkey names, which are process ids as strings; the list is empty,
    ''' not Nothing, when any level is missing.
    ''' </summary>
    Public Shared Function GetCurrentLanguagesProcessIDs() As List(Of String)
        Dim appKey, thisKey, languagesRoot, LanguagesKey, CurrentLanguagesKey As RegistryKey
        Dim CurrentProcessIDs As New List(Of String)
        appKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = appKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            languagesRoot = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not languagesRoot Is Nothing Then
                LanguagesKey = languagesRoot.OpenSubKey(LANGUAGES, True)

                If Not LanguagesKey Is Nothing Then
                    CurrentLanguagesKey = LanguagesKey.OpenSubKey(CURRENTLANGUAGE, True)
                    If Not CurrentLanguagesKey Is Nothing Then
                        CurrentProcessIDs = CurrentLanguagesKey.GetSubKeyNames.ToList
                    End If
                End If

            End If
        End If

        Return CurrentProcessIDs
    End Function

    ''' <summary>
    ''' Reads the record SetCurrentLanguageRegistry wrote for this process id, or Nothing if this
    ''' process has none. That writer stores only the five text values, so the flag cases are
    ''' reached only for values written elsewhere; IsSelected would then be True and the other two
    ''' flags False.
    ''' </summary>
    Public Shared Function GetCurrentLanguage() As clsLanguage
        Dim appKey, thisKey, languagesRoot, LanguagesKey, CurrentLanguageKey As RegistryKey

        Dim activeLanguage As clsLanguage = Nothing

        appKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = appKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            languagesRoot = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not languagesRoot Is Nothing Then
                LanguagesKey = languagesRoot.OpenSubKey(LANGUAGES, True)

                If Not LanguagesKey Is Nothing Then
                    ' CreateSubKey creates an empty CurrentLanguage key if it is missing; the
                    ' process lookup below then returns Nothing.
                    CurrentLanguageKey = LanguagesKey.CreateSubKey(CURRENTLANGUAGE)
                    If Not CurrentLanguageKey Is Nothing Then
                        Dim ProcessKey As RegistryKey = CurrentLanguageKey.OpenSubKey(Process.GetCurrentProcess.Id.ToString(), True)
                        If Not ProcessKey Is Nothing Then
                            activeLanguage = New clsLanguage
                            For Each KeyName As String In ProcessKey.GetValueNames()
                                Select Case KeyName
                                    Case "Name"
                                        activeLanguage.Name = ProcessKey.GetValue(KeyName)
                                    Case "LanguageFile"
                                        activeLanguage.LanguageFile = ProcessKey.GetValue(KeyName)
                                    Case "DemonstrationProject"
                                        activeLanguage.DemonstrationProject = ProcessKey.GetValue(KeyName)
                                    Case "QuickStartGuideFile"
                                        activeLanguage.QuickStartGuideFile = ProcessKey.GetValue(KeyName)
                                    Case "LanguageCulture"
                                        activeLanguage.LanguageCulture = ProcessKey.GetValue(KeyName)
                                    Case "IsAssociated"
                                        activeLanguage.IsAssociated = False
                                    Case "IsSelected"
                                        activeLanguage.IsSelected = True
                                    Case "IsDefault"
                                        activeLanguage.IsDefault = False
                                End Select
                            Next
                        End If
                    End If
                End If
            End If
        End If

        Return activeLanguage
    End Function


    ''' <summary>
    ''' Deletes the CurrentLanguage entry for the given process id, creating any missing parent keys
    ''' on the way; DeleteSubKey with False does not throw when that id has no entry.
    ''' </summary>
    Public Shared Sub DeleteCurrentLangaugeRegistry(ProcessID As Integer)
        Dim userKey As RegistryKey
        Dim thisKey, appKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                Dim languagesKey As RegistryKey = appKey.CreateSubKey(LANGUAGES)
                If Not languagesKey Is Nothing Then
                    Dim languageKey As RegistryKey = languagesKey.CreateSubKey(CURRENTLANGUAGE)
                    If Not IsNothing(languageKey) Then

                        languageKey.DeleteSubKey(ProcessID.ToString(), False)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates or overwrites this process's CurrentLanguage record. The Integer process id becomes
    ''' its decimal string as the subkey name, the same form that GetCurrentLanguage and
    ''' DeleteCurrentLangaugeRegistry look up.
    ''' </summary>
    Public Shared Sub SetCurrentLanguageRegistry(LanguageIn As clsLanguage)
        Dim userKey As RegistryKey
        Dim thisKey, appKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                Dim languagesKey As RegistryKey = appKey.CreateSubKey(LANGUAGES)
                If Not languagesKey Is Nothing Then
                    Dim languageKey As RegistryKey = languagesKey.CreateSubKey(CURRENTLANGUAGE)
                    If Not languageKey Is Nothing Then

                        Dim processKey As RegistryKey = languageKey.CreateSubKey(Process.GetCurrentProcess.Id)
                        If Not processKey Is Nothing Then

                            ' SetValue throws on a Nothing value, so all five properties must be
                            ' set before this is called.
                            processKey.SetValue("Name", LanguageIn.Name)
                            processKey.SetValue("LanguageFile", LanguageIn.LanguageFile)
                            processKey.SetValue("DemonstrationProject", LanguageIn.DemonstrationProject)
                            processKey.SetValue("QuickStartGuideFile", LanguageIn.QuickStartGuideFile)
                            processKey.SetValue("LanguageCulture", LanguageIn.LanguageCulture)
                        End If
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Writes the five values directly onto the LastActiveProgramLanguage key, with no version
    ''' subkey; GetLastActiveProgramLanguage reads only the version subkey and so never sees these
    ''' values.
    ''' </summary>
    Public Shared Sub SetLastActiveLanguageRegistry_Old(LanguageIn As clsLanguage)
        Dim userKey As RegistryKey
        Dim thisKey, appKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                Dim languagesKey As RegistryKey = appKey.CreateSubKey(LANGUAGES)
                If Not languagesKey Is Nothing Then
                    Dim lastActiveLanguageKey As RegistryKey = languagesKey.CreateSubKey(LASTACTIVEPROGRAMLANGUAGE)
                    If Not lastActiveLanguageKey Is Nothing Then
                        lastActiveLanguageKey.SetValue("Name", LanguageIn.Name)
                        lastActiveLanguageKey.SetValue("LanguageFile", LanguageIn.LanguageFile)
                        lastActiveLanguageKey.SetValue("DemonstrationProject", LanguageIn.DemonstrationProject)
                        lastActiveLanguageKey.SetValue("QuickStartGuideFile", LanguageIn.QuickStartGuideFile)
                        lastActiveLanguageKey.SetValue("LanguageCulture", LanguageIn.LanguageCulture)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates or overwrites the last-active record for the running build under
    ''' LastActiveProgramLanguage\&lt;version&gt;, the location GetLastActiveProgramLanguage reads.
    ''' </summary>
    Public Shared Sub SetLastActiveLanguageRegistry(LanguageIn As clsLanguage)

        Dim strProgramVersion = $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build:000}"
        Dim userKey As RegistryKey
        Dim thisKey, appKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                Dim languagesKey As RegistryKey = appKey.CreateSubKey(LANGUAGES)
                If Not languagesKey Is Nothing Then
                    Dim lastActiveLanguageKey As RegistryKey = languagesKey.CreateSubKey(LASTACTIVEPROGRAMLANGUAGE)
                    If Not lastActiveLanguageKey Is Nothing Then
                        Dim VersionLanguagesKey As RegistryKey = lastActiveLanguageKey.CreateSubKey(strProgramVersion)
                        If Not VersionLanguagesKey Is Nothing Then
                            VersionLanguagesKey.SetValue("Name", LanguageIn.Name)
                            VersionLanguagesKey.SetValue("LanguageFile", LanguageIn.LanguageFile)
                            VersionLanguagesKey.SetValue("DemonstrationProject", LanguageIn.DemonstrationProject)
                            VersionLanguagesKey.SetValue("QuickStartGuideFile", LanguageIn.QuickStartGuideFile)
                            VersionLanguagesKey.SetValue("LanguageCulture", LanguageIn.LanguageCulture)
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes one language record under KeyName. With isDefault True it goes to
    ''' Languages\Default\KeyName, which is not split by version; otherwise it goes to
    ''' ProgramLanguages\&lt;version&gt;\KeyName, the list that GetLanguagesFromRegistry and
    ''' IsAssociatedLanguage read. Missing levels are created, and existing values with the same
    ''' names are overwritten.
    ''' </summary>
    Public Shared Sub SetLanguageRegistryValues(KeyName As String, LanguageIn As clsLanguage, Optional isDefault As Boolean = False)

        Dim strProgramVersion = $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build:000}"
        Dim userKey As RegistryKey
        Dim thisKey, appKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                Dim languagesKey As RegistryKey = appKey.CreateSubKey(LANGUAGES)
                If Not languagesKey Is Nothing Then
                    If isDefault Then
                        Dim DefaultLanguagesKey As RegistryKey = languagesKey.CreateSubKey(DEFAULTLANGUAGES)
                        If Not DefaultLanguagesKey Is Nothing Then
                            Dim LanguageKey As RegistryKey = DefaultLanguagesKey.CreateSubKey(KeyName)
                            If Not LanguageKey Is Nothing Then
                                LanguageKey.SetValue("Name", LanguageIn.Name)
                                ' LanguageFile becomes an empty string when it is Nothing, since
                                ' SetValue throws on a null value; the other four values get no
                                ' such substitution and must be set.
                                LanguageKey.SetValue("LanguageFile", IIf(IsNothing(LanguageIn.LanguageFile), "", LanguageIn.LanguageFile))
                                LanguageKey.SetValue("DemonstrationProject", LanguageIn.DemonstrationProject)
                                LanguageKey.SetValue("QuickStartGuideFile", LanguageIn.QuickStartGuideFile)
                                LanguageKey.SetValue("LanguageCulture", LanguageIn.LanguageCulture)
                            End If
                        End If
                    Else
                        Dim ProgramLanguagesKey As RegistryKey = languagesKey.CreateSubKey(PROGRAMLANGUAGES)
                        If Not ProgramLanguagesKey Is Nothing Then
                            Dim VersionLanguagesKey As RegistryKey = ProgramLanguagesKey.CreateSubKey(strProgramVersion)
                            If Not VersionLanguagesKey Is Nothing Then
                                Dim LanguageKey As RegistryKey = VersionLanguagesKey.CreateSubKey(KeyName)
                                If Not LanguageKey Is Nothing Then

                                    LanguageKey.SetValue("Name", LanguageIn.Name)
                                    LanguageKey.SetValue("LanguageFile", IIf(IsNothing(LanguageIn.LanguageFile), "", LanguageIn.LanguageFile))
                                    LanguageKey.SetValue("DemonstrationProject", LanguageIn.DemonstrationProject)
                                    LanguageKey.SetValue("QuickStartGuideFile", LanguageIn.QuickStartGuideFile)
                                    LanguageKey.SetValue("LanguageCulture", LanguageIn.LanguageCulture)
                                    ' Only the associated case is recorded, as the string "True";
                                    ' readers treat the mere presence of the value as the flag.
                                    If LanguageIn.IsAssociated Then LanguageKey.SetValue("IsAssociated", "True")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Subkey names under Languages: one entry per process id, one last-active record per build,
    ''' and the per-build associated list.
    ''' </summary>
    Public Const CURRENTLANGUAGE As String = "CurrentLanguage"
    Public Const LASTACTIVEPROGRAMLANGUAGE As String = "LastActiveProgramLanguage"
    Public Const PROGRAMLANGUAGES As String = "ProgramLanguages"

    Public Const LASTACTIVELANGUAGE As String = "LastLanguage"

    ''' <summary>
    ''' Stores a plotter install location as a named value under Plotter\InstallLocations, creating
    ''' missing keys. The value name defaults to "Default", so each version string holds one
    ''' location, and writing the same name again overwrites it.
    ''' </summary>
    Public Shared Sub SetPlotterRegistry(stringValue As String, Optional stringVersion As String = "Default")
        Dim userKey As RegistryKey
        Dim thisKey, appKey As RegistryKey
        userKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, True)

        thisKey = userKey.CreateSubKey(COMPANY_NAME)
        If Not thisKey Is Nothing Then
            appKey = thisKey.CreateSubKey(APPLICATION_NAME)
            If Not appKey Is Nothing Then
                Dim PlotterKey As RegistryKey = appKey.CreateSubKey(EFMPLOTTER)
                If Not PlotterKey Is Nothing Then
                    Dim locationKey As RegistryKey = PlotterKey.CreateSubKey(EFMPLOTTERLOCATIONS)
                    If Not IsNothing(locationKey) Then
                        locationKey.SetValue(stringVersion, stringValue)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the location stored under stringVersion. When a key level is missing the result is
    ''' an empty string; when the keys exist but the value name does not, GetValue yields Nothing.
    ''' </summary>
    Public Shared Function GetPlotterRegistry(Optional stringVersion As String = "Default") As String
        Dim appKey, thisKey, PlotterRoot, PlotterKey, RemLocationKey As RegistryKey
        Dim Plotterlocation As String = ""

        appKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = appKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            PlotterRoot = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not PlotterRoot Is Nothing Then
                PlotterKey = PlotterRoot.OpenSubKey(EFMPLOTTER, True)

                If Not PlotterKey Is Nothing Then
                    RemLocationKey = PlotterKey.OpenSubKey(EFMPLOTTERLOCATIONS, True)
                    If Not RemLocationKey Is Nothing Then
                        Plotterlocation = RemLocationKey.GetValue(stringVersion)
                    End If
                End If
            End If
        End If

        Return Plotterlocation
    End Function

    ''' <summary>
    ''' Returns every stored location by value name. The dictionary always starts with a "Default"
    ''' entry holding an empty string, so callers see that entry even when nothing is stored; a
    ''' stored Default value replaces the empty string.
    ''' </summary>
    Public Shared Function GetPlottersRegistry() As Dictionary(Of String, String)
        Dim appKey, thisKey, PlotterRoot, PlotterKey, RemLocationKey As RegistryKey
        Dim PlotterLocations As New Dictionary(Of String, String)
        PlotterLocations.Add(DEFAULTLANGUAGES, "")

        appKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = appKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            PlotterRoot = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not PlotterRoot Is Nothing Then
                PlotterKey = PlotterRoot.OpenSubKey(EFMPLOTTER, True)

                If Not PlotterKey Is Nothing Then
                    RemLocationKey = PlotterKey.OpenSubKey(EFMPLOTTERLOCATIONS, True)
                    If Not RemLocationKey Is Nothing Then
                        For Each strKey As String In RemLocationKey.GetValueNames
                            If Not PlotterLocations.ContainsKey(strKey) Then
                                PlotterLocations.Add(strKey, "")
                            End If
                            ' Assigning through the indexer after the guarded Add means both new
                            ' names and the pre-seeded Default entry take the stored value.
                            PlotterLocations(strKey) = RemLocationKey.GetValue(strKey)
                        Next

                    End If
                End If
            End If
        End If

        Return PlotterLocations

    End Function

    ''' <summary>
    ''' Removes one location value. Unlike the language deleters it only opens existing keys, so
    ''' nothing is created, and DeleteValue with False does not throw when the name is absent.
    ''' </summary>
    Public Shared Sub DeletePlotterRegistry(Optional stringVersion As String = "Default")

        Dim appKey, thisKey, PlotterRoot, PlotterKey, RemLocationKey As RegistryKey

        appKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = appKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            PlotterRoot = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not PlotterRoot Is Nothing Then
                PlotterKey = PlotterRoot.OpenSubKey(EFMPLOTTER, True)

                If Not PlotterKey Is Nothing Then
                    RemLocationKey = PlotterKey.OpenSubKey(EFMPLOTTERLOCATIONS, True)
                    If Not RemLocationKey Is Nothing Then
                        RemLocationKey.DeleteValue(stringVersion, False)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes every stored location except the one named Default. Removing Default from the
    ''' dictionary first is what keeps that value; the loop changes only the registry, never the
    ''' dictionary it enumerates.
    ''' </summary>
    Public Shared Sub DeleteAllPlotterRegistry()
        Dim PlotterLocations As Dictionary(Of String, String) = GetPlottersRegistry()
        If PlotterLocations.ContainsKey(DEFAULTLANGUAGES) Then PlotterLocations.Remove(DEFAULTLANGUAGES)
        For Each strKey In PlotterLocations.Keys
            DeletePlotterRegistry(strKey)

        Next
        PlotterLocations.Clear()
        PlotterLocations = Nothing
    End Sub

    ''' <summary>
    ''' True when a value named stringVersion exists; names are compared after ToUpper, so "default"
    ''' finds "Default". The value's content is not checked, so an empty location still counts as
    ''' present.
    ''' </summary>
    Public Shared Function ExistPlotterRegistry(Optional stringVersion As String = "Default") As Boolean
        Dim appKey, thisKey, PlotterRoot, PlotterKey, RemLocationKey As RegistryKey
        Dim bExist As Boolean = False

        appKey = Registry.CurrentUser.OpenSubKey(SOFTWARE_KEY, False)
        thisKey = appKey.OpenSubKey(COMPANY_NAME, False)

        If Not thisKey Is Nothing Then
            PlotterRoot = thisKey.OpenSubKey(APPLICATION_NAME, True)
            If Not PlotterRoot Is Nothing Then
                PlotterKey = PlotterRoot.OpenSubKey(EFMPLOTTER, True)

                If Not PlotterKey Is Nothing Then
                    RemLocationKey = PlotterKey.OpenSubKey(EFMPLOTTERLOCATIONS, True)
                    If Not RemLocationKey Is Nothing Then
                        For Each StrKey As String In RemLocationKey.GetValueNames()
                            If StrKey.ToUpper() = stringVersion.ToUpper() Then
                                bExist = True
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        End If

        Return bExist
    End Function

    ''' <summary>
    ''' Subkey names of the plotter subtree and the value name used for the default location, the
    ''' same literal "Default" that the plotter methods use as their optional argument.
    ''' </summary>
    Public Const EFMPLOTTER As String = "Plotter"
    Public Const EFMPLOTTERLOCATIONS As String = "InstallLocations"
    Public Const EFMPLOTTERDEFAULT As String = "Default"

End Class
