' Shared startup, localisation, input-filtering, DSS, XML and file helpers for a Windows Forms
' program, all kept as module-level members. Main sets process priority and clears stale
' per-process temp folders. It then picks a language, and SetGUILanguage writes that language's
' resource file into a temp folder named by this process id, after which SetLanguage points EFM_RM
' at it. StartStandAlone runs the main form; when it returns, Main releases EFM_RM and clears the
' temp folders and language registry entries. Many DSS, plotter and XML helpers build their
' messages from EFM_RM, so it must be set before they run. GetCatalogAsDataTable chains
' RefreshCatalog, which writes a temporary catalog file, with CatalogAsDataSet, which parses it;
' FindWindowByPartialTitle and EnumCallBack share state through module fields, and TransformXML2
' rewrites stylesheet text with the variable helpers before compiling it.
Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DialogResult = System.Windows.Forms.DialogResult
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.IO
Imports System.IO.Packaging
Imports System.Globalization
Imports System.Resources
Imports EFMEngine

Public Module modMain

#Region "Language"
    ''' <summary>
    ''' Culture name that SetCulture applies to the thread; SetGUILanguage overwrites it just before
    ''' calling SetLanguage, so the "en-US" default only matters when CheckSetEFM_RM builds the
    ''' manager before any language has been chosen.
    ''' </summary>
    Public Property strCulture() As String = "en-US"
    ''' <summary>
    ''' File-based resource manager behind every EFM_RM.GetString call in this module; it stays
    ''' Nothing until SetLanguage runs, and Main releases and clears it once the main form has
    ''' closed.
    ''' </summary>
    Public Property EFM_RM() As ResourceManager
    ''' <summary>
    ''' Folder the resource manager reads from; it starts as the startup folder and SetGUILanguage
    ''' replaces it with the per-process temp folder before SetLanguage runs, so the manager reads
    ''' the file written there.
    ''' </summary>
    Public strResourcePath As String = Application.StartupPath
    ''' <summary>
    ''' The manager is built for the base name "EFM_Language" in strResourcePath, so a matching
    ''' resource file must already exist in that folder; SetGUILanguage writes it there before
    ''' calling SetLanguage.
    ''' </summary>
    Private Sub SetResource()
        EFM_RM = ResourceManager.CreateFileBasedResourceManager("EFM_Language", strResourcePath, Nothing)

    End Sub

    ''' <summary>
    ''' Both the formatting culture and the UI culture are set on the calling thread only; an
    ''' unknown culture name makes the CultureInfo constructor throw before either is changed.
    ''' </summary>
    Private Sub SetCulture()
        Dim newCulture As New CultureInfo(strCulture)
        System.Threading.Thread.CurrentThread.CurrentCulture = newCulture
        System.Threading.Thread.CurrentThread.CurrentUICulture = newCulture
    End Sub

    ''' <summary>
    ''' The culture is applied before the manager is rebuilt, so GetString calls that pass no
    ''' culture pick up the new UI culture straight away.
    ''' </summary>
    Public Sub SetLanguage(ByVal strCultureIn As String)
        strCulture = strCultureIn
        SetCulture()
        SetResource()
    End Sub

    ''' <summary>
    ''' Lazily creates EFM_RM from the current strCulture. If it is still Nothing afterwards, the
    ''' method waits 10 ms and calls itself again, so it returns only once a manager exists.
    ''' </summary>
    Public Sub CheckSetEFM_RM()
        If IsNothing(EFM_RM) Then
            SetLanguage(strCulture)
        End If
        Try
        Catch ex As Exception
            EFM_RM.ReleaseAllResources()
            EFM_RM = Nothing
        End Try
        ' This retry is what keeps callers from continuing with a Nothing manager.
        If IsNothing(EFM_RM) Then
            System.Threading.Thread.Sleep(10)
            CheckSetEFM_RM()
        End If
    End Sub

    ''' <summary>
    ''' Narrows a Double to the nearest Single; values beyond the Single range become infinity.
    ''' GetTrueStartEndTimes uses it as the element converter when a Single array is copied into a
    ''' Double array, where each Single is widened, narrowed back and widened again, so the values
    ''' pass through unchanged.
    ''' </summary>
    Public Function SingleConverter(ByVal dblValue As Double) As Single
        Dim sngValue As Single = 0

        sngValue = Convert.ToSingle(dblValue)

        Return sngValue
    End Function

    ''' <summary>
    ''' Month is expected as 1 to 12; any other number matches no case and returns 0. The leap-year
    ''' flag only matters for month 2, for example DaysIn(2, True) = 29 and DaysIn(2, False) = 28.
    ''' </summary>
    Public Function DaysIn(ByVal Month As Integer, ByVal LeapYear As Boolean) As Integer
        Dim l_iDaysInMonth As Integer = 0

        Select Case Month
            Case 4, 6, 9, 11
                l_iDaysInMonth = 30

            Case 1, 3, 5, 7, 8, 10, 12
                l_iDaysInMonth = 31

            Case 2
                If LeapYear Then
                    l_iDaysInMonth = 29
                Else
                    l_iDaysInMonth = 28
                End If
        End Select

        Return l_iDaysInMonth
    End Function

    ''' <summary>
    ''' Clamps negatives to zero: -3.5 gives 0 and 2 gives 2.
    ''' </summary>
    Public Function ZeroOrMore(ByVal nbr As Single) As Single
        Return Math.Max(0, nbr)
    End Function

    ''' <summary>
    ''' Value GetDriveType returns for a remote (network) drive.
    ''' </summary>
    Private Const DRIVE_REMOTE As Integer = 4

    ''' <summary>
    ''' Borrowed from HEC_DSS_HELPER.
    ''' </summary>
    ''' <param name="strDriveLetter">The drive letter to the file</param>
    ''' <returns>Whether the file is on a network drive</returns>
    ''' <remarks></remarks>
    Public Function IsNetworkDrive(ByRef strDriveLetter As String) As Boolean
        ' A UNC path counts as networked without asking the OS; otherwise only the first two
        ' characters, such as "C:", are passed to GetDriveType, or the whole string if it is
        ' shorter. The ByRef argument is not changed.
        Dim bytRtn As Boolean = False

        ' On this single line the If after Else is a nested statement, so GetDriveType is called
        ' only when the path is not UNC.
        If IsUNC(strDriveLetter) Then bytRtn = True Else If UpgradeSupport.SafeNative.kernel32.GetDriveType(strDriveLetter.Substring(0, Math.Min(2, strDriveLetter.Length))) = DRIVE_REMOTE Then bytRtn = True
        Return bytRtn
    End Function

    ''' <summary>
    ''' Borrowed from HEC_DSS_HELPER.
    ''' </summary>
    ''' <param name="strPath">path to determine whether it is UNC</param>
    ''' <returns>Returns true if the supplied path is a UNC path</returns>
    ''' <remarks></remarks>
    Private Function IsUNC(ByRef strPath As String) As Boolean
        Dim bytRtn As Boolean = False
        ' A path counts as UNC when the last two characters of its root are not ":\". "C:\data"
        ' has root "C:\" and is not UNC, while "\\server\share\x" has root "\\server\share" and
        ' is. A relative path has an empty root and also counts as UNC.
        bytRtn = System.IO.Path.GetPathRoot(strPath).Substring(Math.Max(System.IO.Path.GetPathRoot(strPath).Length - 2, 0)) <> ":\"
        Return bytRtn
    End Function

    ''' <summary>
    ''' Returns true if name is valid.
    ''' </summary>
    ''' <param name="name">Input string or path to check</param>
    ''' <returns></returns>
    Public Function IsValidFileNameOrPath(ByVal name As String) As Boolean
        ' Determine whether  
        ' name is Nothing.
        If name Is Nothing Then
            ' A Nothing name is rejected before the character scan; an empty string passes the
            ' scan and returns True.
            Return False
        End If
        ' Check for invalid path characters.
        Dim s() As Char = System.IO.Path.GetInvalidPathChars()
        For Each c In s
            ' InStr is 1-based and returns 0 when the character is absent, so any positive result
            ' means the character occurs.
            If InStr(name, CType(c, String)) > 0 Then
                Return False
            End If
        Next

        Return True
    End Function

#End Region


#Region "Standalone EFM Code"

    ''' <summary>
    ''' The entry point needs a single-threaded apartment because it shows Windows Forms dialogs and
    ''' runs the main form on this thread.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Dim processObject As Process
        ' Priority is set explicitly in both branches, so the setting always wins over whatever
        ' the process was started with.
        If My.Settings.RunAsHighPriority Then
            processObject = Process.GetCurrentProcess
            processObject.PriorityClass() = ProcessPriorityClass.High
        Else
            processObject = Process.GetCurrentProcess
            processObject.PriorityClass() = ProcessPriorityClass.Normal
        End If

        ' Stale temp resource folders left by earlier runs are removed before this run creates its
        ' own folder under the same parent.
        DeleteLanguageResource()

        Dim defLanguage As clsLanguage = ModLanguage.GetDefaultLanguage() 'Gives the default language culture
        RegistryAccess.SetDefaultLanguageRegistry(defLanguage)
        Try 'we need to start from English version in order to get all of the error messages with the correct id
            ' The language is chosen in order: the language recorded for the current process if it
            ' is associated, else the last active language if the registry still has it, else the
            ' default language.
            If IsNothing(EFM_RM) Then
                Dim runningLanguage As clsLanguage = RegistryAccess.GetCurrentLanguage()
                If (IsNothing(runningLanguage) OrElse Not runningLanguage.IsAssociated) Then
                    'Nothing usable for the current process, try the last active language in the registry.
                    runningLanguage = RegistryAccess.GetLastActiveProgramLanguage()
                    ' A last-active language whose name no longer has a registry entry is
                    ' discarded, so the default is used instead.
                    If Not IsNothing(runningLanguage) AndAlso RegistryAccess.GetLanguageFromRegistry(runningLanguage.Name, False) Is Nothing Then runningLanguage = Nothing
                End If
                ' A name that matches the default language, compared case-insensitively, is
                ' replaced with a fresh default object and saved as current.
                If IsNothing(runningLanguage) OrElse runningLanguage.Name.ToUpper = defLanguage.Name.ToUpper Then
                    runningLanguage = ModLanguage.GetDefaultLanguage()
                    RegistryAccess.SetCurrentLanguage(runningLanguage)
                End If
                ' The language is used only when its file exists and validation returns no
                ' messages; the else branch validates again just to get the messages to display.
                If Not IsNothing(runningLanguage) AndAlso Not IsNothing(runningLanguage.LanguageFile) AndAlso System.IO.File.Exists(runningLanguage.LanguageFile) AndAlso ModLanguage.ValidateResourcesFile(runningLanguage.LanguageFile).Count() <= 0 Then
                    RegistryAccess.SetCurrentLanguage(runningLanguage)
                    SetGUILanguage(runningLanguage)
                Else
                    ' The default language is loaded first in this branch so that EFM_RM exists
                    ' when the missing-file message below is read from it.
                    SetGUILanguage(ModLanguage.GetDefaultLanguage())
                    If Not IsNothing(runningLanguage) AndAlso Not IsNothing(runningLanguage.LanguageFile) Then
                        If System.IO.File.Exists(runningLanguage.LanguageFile) Then
                            Dim lstMessage As List(Of String) = ModLanguage.ValidateResourcesFile(runningLanguage.LanguageFile)
                            If lstMessage.Count > 0 Then
                                Dim dlg As New dlgWarningWithList(lstMessage)
                                dlg.StartPosition = FormStartPosition.CenterScreen
                                dlg.ShowDialog()
                                dlg = Nothing
                            End If
                        Else
                            MessageBox.Show(String.Format("{0}", EFM_RM.GetString("01363")), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                    ' After any failure the default becomes both the current and the last active
                    ' language, so the next start does not retry the rejected file.
                    runningLanguage = ModLanguage.GetDefaultLanguage()
                    RegistryAccess.SetCurrentLanguage(runningLanguage)
                    RegistryAccess.SetLastActiveLanguageRegistry(runningLanguage)
                End If
            End If
        Catch ex As Exception
            ' A missing language file is recognised by the exception's message text, compared
            ' case-insensitively; any other exception gets the generic fatal message with the
            ' exception text.
            If (ex.Message.ToUpper().Contains("Could not find file".ToUpper())) Then
                MessageBox.Show(String.Format("{0} {1}", My.Application.Info.Title, "cannot start because the required language file is missing.  Please confirm that ""EFMLanguage_HEC.txt"" is available in the program’s install directory before opening HEC-EFM.  If it is not there, please add a copy or reinstall HEC-EFM."), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show(String.Format("{0} {1} {2} {0} {3}", My.Application.Info.Title, "had a fatal error while reading language file and was not able to launch. Error was:", ex.Message, "must shutdown."), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' No message loop has been started yet at this point, so MessageLoop is False and the
            ' process ends through Environment.Exit(1) instead of going on to the license check
            ' and the main form.
            If Application.MessageLoop Then
                ' WinForms app
                Application.Exit()
            Else
                ' Console app
                System.Environment.Exit(1)
            End If

        End Try


        ' The registry section name carries the version as Major*100 + Minor*10 + Revision, so
        ' version 4.1 revision 5 reads section "Settings 415". A missing value defaults to "000",
        ' which converts to 0.
        Dim l_SystemStatistic As Integer = CInt(GetSetting(My.Application.Info.Title, "Settings " & (My.Application.Info.Version.Major * 100 + My.Application.Info.Version.Minor * 10 + My.Application.Info.Version.Revision), "System Statistic", "000"))
        ' True when the stored statistic differs from the one computed now, which is the case on
        ' the first run of a version or when the install drive's figures change.
        Dim RegistrySettingAlreadySet As Boolean = Not (ComputeSystemStatistic() = l_SystemStatistic)
        If RegistrySettingAlreadySet Then 'Only if check box is not already check, otherwise, we don't need to display this.
            Cursor.Current = Cursors.Default
            Dim dlg As New dlgLicenseAgreement
            dlg.ShowFirstTime()

            ' The current statistic is stored after the dialog, so the dialog is not shown again
            ' until the computed value changes.
            SaveSetting(My.Application.Info.Title, "Settings " & (My.Application.Info.Version.Major * 100 + My.Application.Info.Version.Minor * 10 + My.Application.Info.Version.Revision), "System Statistic", ComputeSystemStatistic)
        End If

        Try
            ' Command() returns the whole command line after the program name as one string;
            ' StartStandAlone reads it again itself.
            Dim strCommand As String = Command()
            ' This call returns only after the main form closes, because StartStandAlone ends with
            ' Application.Run.
            StartStandAlone(strCommand)
            ' The resource manager is released before the temp folders are removed, so its
            ' resource sets no longer hold the files in this process's folder.
            If Not IsNothing(EFM_RM) Then
                EFM_RM.ReleaseAllResources()
                EFM_RM = Nothing
            End If
            Dim currentLanguage As clsLanguage = RegistryAccess.GetCurrentLanguage()
            If Not IsNothing(currentLanguage) Then
                Dim lnsNew As clsLanguages = RegistryAccess.GetLanguagesFromRegistry()
                lnsNew.Languages.Add(RegistryAccess.GetDefaultLanguageRegistry.Name.ToUpper, RegistryAccess.GetDefaultLanguageRegistry.Clone())
            End If
            ' DeleteLanguageResource leaves this process out of the list of folders to keep, so
            ' this call also removes the folder this run created.
            DeleteLanguageResource()
            ModLanguage.CleanCurrentLanguagesRegistry()
            RegistryAccess.DeleteCurrentLangaugeRegistry(MyProcessID)

            ' Application.Run has already returned, so MessageLoop is False and the process ends
            ' through Environment.Exit with exit code 1.
            If Application.MessageLoop Then
                ' WinForms app
                Application.Exit()
            Else
                ' Console app
                System.Environment.Exit(1)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Temp resource folders are named by process id. A folder is kept only when its name equals
    ''' the id of another running process called "EFM"; every other folder is deleted recursively,
    ''' including the one belonging to the calling process.
    ''' </summary>
    Private Sub DeleteLanguageResource()
        'We should not allow this to crash
        Dim p() As System.Diagnostics.Process
        ' GetProcessesByName matches the process name without its extension.
        p = System.Diagnostics.Process.GetProcessesByName("EFM")
        Dim processId As New List(Of String)
        For Each evt As Process In p
            If Not (evt.Id.ToString = MyProcessID) Then processId.Add(evt.Id.ToString)
        Next
        Try
            ' GetTempPath ends with a directory separator, so plain concatenation yields the
            ' application's folder directly under the temp path.
            Dim fPath As String = String.Format("{0}HEC-EFM", System.IO.Path.GetTempPath()) 'Get out the HEC-EFM_Home temp directory
            If System.IO.Directory.Exists(fPath) Then 'Only if the cache HEC-EFM exists of course
                Dim ProcessIds As List(Of String) = System.IO.Directory.GetDirectories(fPath).ToList
                For Each evt As String In ProcessIds
                    Dim eventParsed() As String
                    eventParsed = Split(evt, System.IO.Path.DirectorySeparatorChar)
                    ' The folder name is the last segment after splitting on the separator; a
                    ' folder "...\1234" yields "1234", which is compared with the running process
                    ' ids.
                    Dim pid As String = eventParsed.Last 'since the path will probably end with the ID we have saved.
                    If Not processId.Contains(pid) Then 'if the process id does not have a running process id then delete it.
                        ' Any exception ends the whole sweep silently, so folders after one that
                        ' cannot be deleted are left for a later run.
                        If System.IO.Directory.Exists(evt) Then System.IO.Directory.Delete(evt, True)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a Language element holding the current UI culture's name and its decimal and group
    ''' separators; for de-DE these are "," and ".". The element is created by xmlDoc but not
    ''' inserted; the caller receives a deep clone to append where it needs it.
    ''' </summary>
    Public Function GetLanguageElement(ByRef xmlDoc As XmlDocument) As XmlElement
        Dim locale As String = System.Globalization.CultureInfo.CurrentUICulture.Name
        Dim decimalSeparator As String = System.Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator
        Dim groupSeparator As String = System.Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberGroupSeparator
        Dim node As XmlElement = xmlDoc.CreateElement("Language")
        node.SetAttribute("locale", locale)
        node.SetAttribute("decimal_separator", decimalSeparator)
        node.SetAttribute("group_separator", groupSeparator)
        Return node.CloneNode(True)
    End Function


    ''' <summary>
    ''' Chooses the culture ("NONE" or blank means the thread's current culture), makes sure the
    ''' per-process temp folder exists, has ModLanguage write the language's resource file there,
    ''' and only then calls SetLanguage, so the manager finds the file it needs.
    ''' </summary>
    Public Sub SetGUILanguage(ByVal objLanguage As clsLanguage)
        If objLanguage.LanguageCulture.ToUpper = "NONE" OrElse objLanguage.LanguageCulture.Trim.Length = 0 Then
            strCulture = System.Globalization.CultureInfo.CurrentCulture.Name
        Else
            strCulture = objLanguage.LanguageCulture
        End If
        ' Constructing the CultureInfo here makes an unknown culture name throw before any folder
        ' or file is created.
        Dim currentCulture As New CultureInfo(strCulture)

        strResourcePath = String.Format("{0}HEC-EFM", System.IO.Path.GetTempPath())
        If Not System.IO.Directory.Exists(strResourcePath) Then
            System.IO.Directory.CreateDirectory(strResourcePath)
        End If
        ' Each process gets its own subfolder named by its id; DeleteLanguageResource depends on
        ' that name to tell live folders from stale ones.
        strResourcePath = System.IO.Path.Combine(strResourcePath, MyProcessID)
        If Not System.IO.Directory.Exists(strResourcePath) Then
            System.IO.Directory.CreateDirectory(strResourcePath)
        End If
        ModLanguage.LanguageResoucePath = strResourcePath
        ' The blank-filling writer is used for any non-default language, and also for the default
        ' language when its file path differs case-insensitively from the default's own file; only
        ' the default language with its own file uses CreateResourcesFile.
        If objLanguage.Name <> ModLanguage.GetDefaultLanguage.Name OrElse (objLanguage.Name = ModLanguage.GetDefaultLanguage.Name AndAlso objLanguage.LanguageFile.ToUpper <> ModLanguage.GetDefaultLanguage.LanguageFile.ToUpper) Then
            ModLanguage.CreateResourcesFileWithBlanksIfMissingID(objLanguage.LanguageFile, currentCulture, "EFM_Language")
        Else
            ModLanguage.CreateResourcesFile(objLanguage.LanguageFile, currentCulture, "EFM_Language")
        End If
        SetLanguage(strCulture)
    End Sub

    ''' <summary>
    ''' Shows the splash screen and then treats a non-empty command line as a model file path: the
    ''' file is read into a new ModelData, handed to the main form, the file menu is refreshed and
    ''' the splash is told to close. Application.Run then blocks until the main form closes. The
    ''' parameter is overwritten with Command(), so the caller's variable changes as well.
    ''' </summary>
    Public Sub StartStandAlone(ByRef strCommandLine As String)
        frmSplash.DefInstance.Show()
        frmSplash.DefInstance.Refresh()
        strCommandLine = Command()
        ' Surrounding quotes are stripped so a quoted path with spaces, such as "C:\My
        ' Models\a.xml" in quotes, arrives as the bare path.
        StripBoundingQuotes(strCommandLine)
        If strCommandLine.Length > 0 Then
            Dim objModelData As New ModelData
            objModelData.ReadFrom(strCommandLine)
            frmMain.DefInstance.SetModelData(objModelData, strCommandLine)
            frmMain.DefInstance.UpdateFileMenu(True)
            frmSplash.DefInstance.CloseSoon()
        End If
        Application.EnableVisualStyles()
        Application.Run(frmMain.DefInstance)
    End Sub

    ''' <summary>
    ''' Trims the string, then removes at most one leading and one trailing double quote, each
    ''' independently: quoted abc gives abc, a lone leading quote before abc gives abc, and an empty
    ''' string stays empty.
    ''' </summary>
    Private Sub StripBoundingQuotes(ByRef S As String)
        S = S.Trim
        If S.StartsWith("""") Then S = S.Substring(1)
        ' For an empty string Math.Max keeps the start index at 0, so the test compares an empty
        ' string and nothing is removed.
        If S.Substring(Math.Max(S.Length - 1, 0)) = """" Then S = S.Substring(0, Math.Min(S.Length - 1, S.Length))
    End Sub

    ''' <summary>
    ''' Centres the license dialog on the primary screen by converting both sizes to twips, halving
    ''' the difference with integer division and converting back. A 1920-pixel-wide screen and a
    ''' 600-pixel form give an x of 660 at 96 dpi. Only the location changes, because
    ''' BoundsSpecified.Location makes SetBounds ignore the zero width and height.
    ''' </summary>
    Public Function CenterForm(ByRef frm As dlgLicenseAgreement) As Object
        frm.SetBounds(VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(frm.Width)) \ 2), VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(frm.Height)) \ 2), 0, 0, BoundsSpecified.Location)
    End Function
#End Region

    Private Const clngDssError As Integer = 7101
    Public Const EFM_PLOTTER_EXE As String = "HEC-EFMPlotter.exe"
    Private Const HH_DISPLAY_TOPIC As Integer = 0
    Private Const HH_SET_WIN_TYPE As Integer = 4
    Private Const HH_GET_WIN_TYPE As Integer = 5
    Private Const HH_GET_WIN_HANDLE As Integer = 6
    Private Const HH_DISPLAY_TEXT_POPUP As Integer = 14
    Private Const HH_HELP_CONTEXT As Integer = 15
    Private Const HH_TP_HELP_CONTEXTMENU As Integer = 16
    Private Const HH_TP_HELP_WM_HELP As Integer = 17
    Private Const EFM_TITLE_REG As String = "HEC-EFM"

    ''' <summary>Constant Required for Setting Top Most Flag</summary>
    Private Const HWND_TOPMOST As Integer = -1
    ''' <summary>Constant Required for Setting Top Most Flag</summary>
    Private Const HWND_NOTOPMOST As Integer = -2
    ''' <summary>Constant Required for Setting Top Most Flag</summary>
    Private Const SWP_NOMOVE As Integer = &H2
    ''' <summary>Constant Required for Setting Top Most Flag</summary>
    Private Const SWP_NOSIZE As Integer = &H1
    ''' <summary>Constant Required for Setting Top Most Flag</summary>
    Private Const flags As Integer = SWP_NOMOVE Or SWP_NOSIZE

    ''' <summary>Constant No Activate and Show Flad the Give Window</summary>
    Public Const SW_SHOWNORMAL As Integer = 1
    ''' <summary>Constant No Activate and Show Flad the Give Window</summary>
    Public Const SW_SHOWMINIMIZED As Integer = 2
    ''' <summary>Constant No Activate and Show Flad the Give Window</summary>
    Public Const SW_SHOWMAXIMIZED As Integer = 3
    ''' <summary>Constant No Activate and Show Flad the Give Window</summary>
    Public Const SW_SHOWNOACTIVATE As Integer = 4
    ''' <summary>Constant No Activate and Show Flad the Give Window</summary>
    Public Const SW_SHOW As Integer = 5
    ''' <summary>Constant No Activate and Show Flad the Give Window</summary>
    Public Const SW_HIDE As Integer = 0

    ''' <summary>Constant No Activate and Show Flad the Give Window</summary>
    Public Const WM_CLOSE As Integer = &H10 'defined constant for Windows Close 

    ''' <summary>
    ''' Used with GetWindow on the desktop window to reach the first top-level window.
    ''' </summary>
    Private Const GW_CHILD As Integer = 5
    ''' <summary>Constant for the top of a windows z-oorder</summary>
    Public Const GW_HWNDFIRST As Integer = 0
    Public Const cMSGTITLE As String = "Warning"
    ''' <summary>
    ''' Used with GetWindow to step to the next window in z-order.
    ''' </summary>
    Private Const GW_HWNDNEXT As Integer = 2

    ''' <param name="HWND">The HWND to move</param>
    ''' <param name="Topmost">Should it be moved to the top</param>
    ''' <returns></returns>
    Public Function SetTopMostWindow(ByRef HWND As Integer, ByRef Topmost As Boolean) As Integer
        Dim error_check As Integer = 0

        If Topmost = True Then
            Return UpgradeSupport.SafeNative.user32.SetWindowPos(HWND, HWND_TOPMOST, 0, 0, 0, 0, flags)
        Else
            error_check = UpgradeSupport.SafeNative.user32.SetWindowPos(HWND, HWND_NOTOPMOST, 0, 0, 0, 0, flags)
            Return 0
        End If

    End Function

    ''' <summary>Constant required for DrawIcon WinAPI fucntion </summary>
    Public Const DI_NORMAL As Integer = 3
    ''' <summary>Constant required for DrawText WinAPI fucntion </summary>
    Public Const DT_SINGLELINE As Integer = &H20 '//Forces DrawText to operate on one line 
    ''' <summary>Constant required for DrawText WinAPI fucntion </summary>
    Public Const DT_VCENTER As Integer = &H4 '//Causes a DrawText statement to calculate the horizontal centering of the formatted text.
    ''' <summary>Constant required for DrawText WinAPI fucntion </summary>
    Public Const DT_CALCRECT As Integer = &H400 '//Causes a DrawText to calculate the width and height of the text. 
    ''' <summary>Constant Plus Never Change</summary>
    Public Const VK_TAB As Integer = &H9


    ''' <summary>
    ''' Search text and result shared between FindWindowByPartialTitle and EnumCallBack, because the
    ''' enumeration callback receives only a window handle and an integer parameter.
    ''' </summary>
    Private m_TargetString As String = ""
    Private m_TargetHwnd As Integer = 0

    ''' <summary>
    ''' Title of the window EnumCallBack last matched.
    ''' </summary>
    Private strWindowName As String = ""
    ''' <summary>
    ''' Handle found by RunEFMPlotter's title search, or 0 when no plotter window is open.
    ''' </summary>
    Private hWndCtlApp As Integer
    ''' <summary>
    ''' Handle stored by EnumWindowsCallBack when a window's owning process id matches.
    ''' </summary>
    Private Found_hWnd As Integer

    ''' <summary>
    ''' Codes of the same ten characters that CheckKeyascii rejects.
    ''' </summary>
    Private Const SingleQuote As Integer = Asc("'")
    Private Const ReverseQuote As Integer = Asc("`")
    Private Const Slash As Integer = Asc("/")
    Private Const Backslash As Integer = Asc("\")
    Private Const AtSymbol As Integer = Asc("@")
    Private Const Pound As Integer = Asc("#")
    Private Const Percent As Integer = Asc("%")
    Private Const Question As Integer = Asc("?")
    Private Const Comma As Integer = Asc(",")
    Private Const Doublequote As Integer = Asc("""")

    ''' <summary>
    ''' Id of the last plotter process started by RunEFMPlotter.
    ''' </summary>
    Private hProcessID As Integer
    ''' <summary>
    ''' This process's id, read once when the module is initialised; it names the per-process temp
    ''' folder and is excluded from the keep list in DeleteLanguageResource.
    ''' </summary>
    Private MyProcessID As Integer = Process.GetCurrentProcess.Id

    ''' <summary>
    ''' KeyPress handler for a ComboBox or TextBox that allows only digits; any sender that is not a
    ''' ComboBox is cast to TextBox and fails the cast otherwise. Text is read late-bound through an
    ''' Object variable.
    ''' </summary>
    Public Sub integerKeyPressPositive(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cbo As Object
        If TypeOf sender Is ComboBox Then
            cbo = DirectCast(sender, System.Windows.Forms.ComboBox)
        Else
            cbo = DirectCast(sender, System.Windows.Forms.TextBox)
        End If

        Dim keyChar As Char = e.KeyChar

        ' A digit is accepted only if the whole text with the key appended at the end is still
        ' numeric; the caret position and any selection are not considered.
        If (Microsoft.VisualBasic.IsNumeric(e.KeyChar) And e.KeyChar <> "-") Then
            e.Handled = Not Microsoft.VisualBasic.IsNumeric(cbo.Text & e.KeyChar)
        ElseIf e.KeyChar = "." Then
            ' A decimal point is always rejected, which keeps the value an integer.
            e.Handled = True
        ElseIf e.KeyChar = "-" Then
            cbo.Text = cbo.Text 'just clear the highlighted piece
            e.Handled = True
        Else ' not numeric
            ' if not control then reject
            If Not Char.IsControl(e.KeyChar) Then
                ' Control keys such as Backspace are let through; any other printable key is
                ' rejected.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the key unchanged unless it is one of ten characters (double quote, #, %,
    ''' apostrophe, comma, slash, ?, @, backslash, backtick), in which case it returns 0. A key of 0
    ''' also returns 0, so callers that test for 0 treat a NUL character as rejected too.
    ''' </summary>
    Public Function CheckKeyascii(ByRef key As Integer) As Integer
        If (key <> Asc(""""c) And key <> Asc("#"c) And key <> Asc("%"c) And key <> Asc("'"c) And
           key <> Asc(","c) And key <> Asc("/"c) And key <> Asc("?"c) And key <> Asc("@"c) And
           key <> Asc("\"c) And key <> Asc("`"c)) Then
            Return key
        End If
        Return 0
    End Function

    ''' <summary>
    ''' KeyPress handler for the grid's active cell that accepts a signed decimal number, parsed
    ''' with en-US rules and NumberStyles.Any. The parsed value in availHrs is never used; only the
    ''' success of TryParse matters.
    ''' </summary>
    Public Sub realKeyPressfg(ByVal fg As Global.FlexCell.Grid, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim availHrs As Double
        Dim l_usCulture As CultureInfo = CultureInfo.CreateSpecificCulture("en-US")

        Dim txt As FlexCell.Cell
        txt = fg.ActiveCell

        Dim key As Char = e.KeyChar

        If (Double.TryParse(e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs) AndAlso e.KeyChar <> "-") Then
            ' A digit is kept only if the cell text with the digit appended still parses, for
            ' example "12" plus "3" gives "123".
            e.Handled = Not Double.TryParse(txt.Text + e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs)
        ElseIf e.KeyChar = "." Then
            ' An empty cell or a cell holding only "-" accepts a decimal point without any check,
            ' so "." or "-." can be typed; otherwise a second point is rejected and a first one
            ' must leave the text parseable.
            If txt.Text.Length > 0 AndAlso txt.Text <> "-" Then
                If txt.Text.Contains(".") Then
                    e.Handled = True
                ElseIf Not txt.Text.Contains(".") Then
                    If Not Double.TryParse(txt.Text + e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs) Then
                        e.Handled = True
                    End If
                End If
            End If
        ElseIf e.KeyChar = "-" Then
            ' A minus sign is rejected only when the text already starts with one; its position is
            ' not checked, so it can be added after digits.
            If txt.Text.StartsWith("-") OrElse Microsoft.VisualBasic.Left(txt.Text, 1) = "-" Then
                e.Handled = True
            End If
        Else ' not numeric
            ' if not control then reject
            If Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Grid variant that never accepts a minus sign. Its digit check uses IsNumeric, which follows
    ''' the current culture, while the decimal-point check uses en-US parsing.
    ''' </summary>
    Public Sub realPositiveKeyPressfg(ByVal fg As Global.FlexCell.Grid, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim availHrs As Double
        Dim l_usCulture As CultureInfo = CultureInfo.CreateSpecificCulture("en-US")

        Dim txt As FlexCell.Cell
        txt = fg.ActiveCell

        Dim key As Char = e.KeyChar

        ' The non-short-circuit And evaluates both sides, which has no side effect here because
        ' TryParse only writes to availHrs.
        If (Double.TryParse(e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs) And e.KeyChar <> "-") Then
            e.Handled = Not Microsoft.VisualBasic.IsNumeric(txt.Text + e.KeyChar)
            txt.Text = txt.Text
        ElseIf e.KeyChar = "." Then
            ' An empty cell accepts a decimal point without a check, so a value can start with
            ' ".".
            If txt.Text.Length > 0 Then
                If txt.Text.Contains(".") Then
                    e.Handled = True
                ElseIf Not txt.Text.Contains(".") Then
                    If Not Double.TryParse(txt.Text + e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs) Then
                        e.Handled = True
                    End If
                End If
            End If
        ElseIf e.KeyChar = "-" Then
            e.Handled = True
            txt.Text = txt.Text
            txt.Refresh()
        Else ' not numeric
            ' if not control then reject
            If Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
                txt.Text = txt.Text
            End If
        End If
    End Sub


    ''' <summary>
    ''' GetKeyboardState fills 256 bytes, one per virtual key, as of the input messages this thread
    ''' has processed; the high bit 0x80 set at index 9 (the Tab key) means Tab is down.
    ''' </summary>
    Public Function IsTabPressed() As Boolean
        Dim keys(255) As Byte
        UpgradeSupport.SafeNative.user32.GetKeyboardState(keys(0))
        Return (keys(&H9) And &H80) = &H80
    End Function

    ''' <summary>
    ''' Opens the plotter for a plot file. The working folder must contain Arrays\arrays.dss,
    ''' otherwise a message is shown and nothing else happens. An already open plotter window for
    ''' the same plot is restored or brought forward; otherwise the plotter executable is located
    ''' through the registry, a search or the user, and started with the quoted plot file as its
    ''' argument. The sender must be the main form, since it is converted to frmMain and used as the
    ''' dialog owner.
    ''' </summary>
    Public Sub RunEFMPlotter(ByVal sender As System.Object, ByVal strPlotfile As String, ByRef strWorkingFolder As String)
        Dim l_frmMain As frmMain
        l_frmMain = sender
        Dim strArraysfolder As String
        Dim strArraysfile As String
        Dim strMyMessage As String
        Dim strTitle As String
        Dim retval As Integer
        Dim wp As UpgradeSupport.UnsafeNative.Structures.WINDOWPLACEMENT
        wp = UpgradeSupport.UnsafeNative.Structures.WINDOWPLACEMENT.CreateInstance

        Try

            strMyMessage = String.Format("{0}.", EFM_RM.GetString("01171"))

            strArraysfolder = strWorkingFolder & Path.DirectorySeparatorChar & "Arrays"
            strArraysfile = strArraysfolder & "\arrays.dss"

            If Not File.Exists(strArraysfile) Then
                strTitle = String.Format("{0}", EFM_RM.GetString("01172"))
                strMyMessage = String.Format("{0} {3}{1}{3} {2}.", EFM_RM.GetString("01173"), EFM_RM.GetString("01174"), EFM_RM.GetString("01175"), """")

                MessageBox.Show(strMyMessage, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

            End If

            ' The title to search for is the plot file's base name plus ".plt - " and a localised
            ' suffix, so a plot file "C:\x\Run1.plt" searches for titles containing "Run1.plt - "
            ' followed by that text.
            strTitle = String.Format("{0}.plt - HEC-EFM {1}", Path.GetFileNameWithoutExtension(strPlotfile), EFM_RM.GetString("01177"))

            ' The match is on part of the title, so the first top-level window whose title
            ' contains this text is taken.
            hWndCtlApp = FindWindowByPartialTitle(strTitle)

            If hWndCtlApp <> 0 Then
                ' GetWindowPlacement requires the structure's length field to be set to its size
                ' before the call.
                wp.length = Marshal.SizeOf(wp)
                retval = UpgradeSupport.SafeNative.user32.GetWindowPlacement(hWndCtlApp, wp)
                If retval > 0 Then
                    ' A minimised window is restored through SetWindowPlacement with
                    ' SW_SHOWNORMAL; a window in any other state is brought to the foreground and
                    ' to the top instead.
                    If wp.showCmd = SW_SHOWMINIMIZED Then
                        wp.length = Marshal.SizeOf(wp)
                        wp.flags = 0
                        wp.showCmd = SW_SHOWNORMAL
                        retval = UpgradeSupport.SafeNative.user32.SetWindowPlacement(hWndCtlApp, wp)
                    Else
                        retval = UpgradeSupport.SafeNative.user32.SetForegroundWindow(hWndCtlApp)
                        retval = UpgradeSupport.SafeNative.user32.BringWindowToTop(hWndCtlApp)
                    End If
                End If
            Else
                strArraysfolder = strWorkingFolder & Path.DirectorySeparatorChar & "Arrays"
                If Not Directory.Exists(strArraysfolder) Then
                    Directory.CreateDirectory(strArraysfolder)
                End If
                strArraysfile = ControlChars.Quote & strArraysfolder & "\arrays.dss" & ControlChars.Quote
                ' The plot file path is quoted so that a path with spaces reaches the plotter as
                ' one argument.
                strPlotfile = ControlChars.Quote & strPlotfile & ControlChars.Quote

                ' The version key is Major.Minor.Build with the build padded to three digits, so
                ' version 4.1 build 7 looks up "4.1.007"; the "Default" key is the fallback.
                Dim strPlotterPath As String = RegistryAccess.GetPlotterRegistry(String.Format("{0}.{1}.{2:000}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build))
                If IsNothing(strPlotterPath) OrElse strPlotterPath.Length = 0 Then
                    strPlotterPath = RegistryAccess.GetPlotterRegistry("Default")
                End If
                If strPlotterPath.Length = 0 OrElse Not File.Exists(strPlotterPath) Then
                    Dim strPlotterName As String = "HEC-EFM Plotter"

                    If ModFindPlot.FindEFMPlotter(strPlotterPath, strPlotterName) Then
                        Dim l_frmPlotterWarning As frmPlotterWarning

                        ' The search result is joined to the executable name by plain
                        ' concatenation, so it must end with a directory separator for File.Exists
                        ' to find the file.
                        If strPlotterPath.Length > 0 AndAlso File.Exists(strPlotterPath & EFM_PLOTTER_EXE) Then
                            strPlotterPath = strPlotterPath & EFM_PLOTTER_EXE
                        Else
                            l_frmPlotterWarning = New frmPlotterWarning
                            l_frmPlotterWarning.ShowDialog(l_frmMain)
                            ' An empty path from the dialog means the user gave none, and the
                            ' method returns without starting anything; a path given is saved
                            ' under "Default" for later runs.
                            If l_frmPlotterWarning.PathToPlotter.Length > 0 Then
                                strPlotterPath = l_frmPlotterWarning.PathToPlotter
                                RegistryAccess.SetPlotterRegistry(l_frmPlotterWarning.PathToPlotter, "Default")
                            Else
                                Return
                            End If
                        End If
                    Else
                        Dim l_frmPlotterWarning As New frmPlotterWarning
                        l_frmPlotterWarning.ShowDialog(l_frmMain)
                        If l_frmPlotterWarning.PathToPlotter.Length > 0 Then
                            strPlotterPath = l_frmPlotterWarning.PathToPlotter
                            RegistryAccess.SetPlotterRegistry(l_frmPlotterWarning.PathToPlotter, "Default")
                        Else : Return
                        End If
                    End If
                End If

                ' UseShellExecute False starts the executable directly, so the path must name an
                ' executable file rather than a document.
                If strPlotterPath.Length > 0 AndAlso File.Exists(strPlotterPath) Then
                    Dim psi As New ProcessStartInfo(strPlotterPath, strPlotfile)
                    psi.WindowStyle = ProcessWindowStyle.Normal
                    psi.UseShellExecute = False
                    hProcessID = Process.Start(psi).Id
                End If
            End If

        Catch ex As Exception
            ' Any exception in the whole sequence is shown in a message box and not rethrown.
            MessageBox.Show(ex.Message, EFM_RM.GetString("00029"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Looks for windows with the target string in their captions.
    ''' </summary>
    ''' <param name="target_string">Find windows whose captions contain this string.</param>
    ''' <returns>Return handels </returns>
    ''' <remarks></remarks>
    Private Function FindWindowByPartialTitle(ByVal target_string As String) As Integer
        ' Stores the search text, clears the previous result, and lets EnumWindows call
        ' EnumCallBack for each top-level window until one matches; the result is 0 when no title
        ' contains the text.
        m_TargetString = target_string
        m_TargetHwnd = 0
        'Find windows from WinAPI
        UpgradeSupport.SafeNative.user32.EnumWindows(AddressOf EnumCallBack, 0)
        Return m_TargetHwnd
    End Function

    ''' <summary>
    ''' Call Back from the FindWindowByPartial Title Function
    ''' </summary>
    ''' <param name="app_hWnd"></param>
    ''' <param name="param"></param>
    ''' <returns></returns>
    ''' <remarks>True if else end</remarks>
    Private Function EnumCallBack(ByVal app_hWnd As Integer,
        ByVal param As Integer) As Integer
        ' Get the window's title.
        Dim window_title_length As Integer =
            UpgradeSupport.SafeNative.user32.GetWindowTextLength(app_hWnd)
        ' The buffer is sized from GetWindowTextLength, and one extra character is allowed in the
        ' count for the terminating null; the number of characters GetWindowText copied is then
        ' used to trim the buffer.
        Dim window_title As String = New String(" "c, window_title_length)
        window_title_length = UpgradeSupport.SafeNative.user32.GetWindowText(app_hWnd, window_title, window_title_length + 1)
        window_title = window_title.Substring(0,
            Math.Min(window_title_length, window_title.Length))

        ' See if this is the one we want.
        If window_title.IndexOf(m_TargetString) >= 0 Then
            ' Found it. Save the handle.
            m_TargetHwnd = app_hWnd
            strWindowName = window_title
            ' Returning 0 stops EnumWindows at the first match; returning non-zero continues. The
            ' comparison is case-sensitive, and an empty target string matches the first window
            ' enumerated.
            Return 0
        Else
            Return 1
        End If
    End Function


    ''' <summary>
    ''' Produces the number Main compares with the registry. It finds the drive whose name equals
    ''' the root of the program folder, such as "C:\", takes that drive's total size in kilobytes as
    ''' an Integer, ORs it bitwise with a fixed constant, and adds the same Major*100 + Minor*10 +
    ''' Revision number used for the registry section.
    ''' </summary>
    Public Function ComputeSystemStatistic() As Integer
        Dim l_Result As Integer
        Dim pathname As String = ""
        Dim drive As System.IO.DriveInfo
        Try

            pathname = My.Application.Info.DirectoryPath

            Dim getDrives() As IO.DriveInfo = System.IO.DriveInfo.GetDrives()
            For Each d As IO.DriveInfo In getDrives
                If d.Name = Path.GetPathRoot(pathname) Then
                    drive = d
                    Exit For
                End If
            Next

            ' TotalSize / 1024 is a Double division that CInt rounds; a drive larger than
            ' Int32.MaxValue kilobytes makes CInt throw, and a program folder on a root matching
            ' no drive leaves drive as Nothing. Both cases end in the Catch. The bitwise Or forces
            ' every bit set in the constant, so different drive sizes can give the same result.
            Dim driveSizeKB As Integer = CInt(drive.TotalSize / 1024) Or 939881100

            l_Result = driveSizeKB + My.Application.Info.Version.Major * 100 + My.Application.Info.Version.Minor * 10 + My.Application.Info.Version.Revision
        Catch ex As System.Exception
            ' Any failure returns the same fixed fallback, so the comparison in Main stays stable
            ' on such machines.
            l_Result = CInt(123456789)
        End Try
        Return l_Result
    End Function

    '''<summary>This subroutine finds when the model data starts and ends</summary>
    '''<param name="dssDBPath">DSS file path</param>
    '''<param name="pntyp">Pathname for the daily values of interest.</param>
    '''<param name="datFirst">The true start time of the model based on the data values.</param>
    '''<param name="datLast">The true end time of the model based on the data values</param>
    Public Sub GetTrueStartEndTimes(ByRef dssDBPath As String, ByRef pntyp As clsDom2Dss.typPathname, ByRef datFirst As Date, ByRef datLast As Date)
        Dim l_zall As Integer
        Dim l_Pathname As String
        Dim l_fpart_notused As String
        Dim l_fpart As String
        Dim l_zstat As Integer
        Dim l_datStart As Date
        Dim l_datEnd As Date
        Dim l_MaxYears As Integer = 10
        Dim l_YearCounter As Integer = 0
        Dim l_FoundNonMissingValue As Boolean = False
        Dim strTemp As String = ""

        Dim datOriginalStart As Date = datFirst

        Dim DSS As New HecDssFile()

        Try
            Using DSS

                l_zall = DSS.ZOPEN(dssDBPath)
                strTemp = String.Format("{0} {1}", EFM_RM.GetString("01178"), dssDBPath)
                If Not l_zall = 0 Then Throw New Exception(strTemp)

                l_Pathname = pntyp.ToString
                l_datEnd = datFirst 'Initialize, for declaration purposes...

                ' The counter runs from 0 to 10 inclusive, so at most eleven windows are read.
                While (l_YearCounter <= l_MaxYears)

                    ' Each window starts on the last day of the previous one, so consecutive
                    ' windows share one day: from 1 Jan 2000 the first window is 1 Jan to 31 Dec
                    ' 2000 and the second starts on 31 Dec 2000.
                    l_datStart = l_datEnd 'reset to prepare for looping
                    'gather one year at a time of data until we get non-missing data
                    l_datEnd = l_datStart.AddYears(1)
                    l_datEnd = l_datEnd.AddDays(-1)

                    ' The window length counts both end days, 366 for 2000. The array is keyed by
                    ' QZData day numbers starting at the window's first day, and the scan below
                    ' indexes it with the same numbers.
                    Dim l_TimeLineArray As New TimeLineArray(CInt((l_datEnd - l_datStart).TotalDays + 1), QZData.GetDays(l_datStart))

                    DSS.SuppressErrors = True

                    ' VB array bounds are inclusive, so this buffer has one more element than the
                    ' window has days.
                    Dim temp(CInt(l_TimeLineArray.DataArray.LongCount)) As Single
                    ' The status checked below is the value ZRRTS leaves in l_zall; anything above
                    ' 5 is treated as a read failure.
                    l_zstat = DSS.ZRRTS(l_Pathname, l_datStart.AddMinutes(1), temp, l_fpart_notused, l_fpart, 0, l_zall)

                    l_TimeLineArray.DataArray() = Array.ConvertAll(Of Single, Double)(temp, Function(s As Single) SingleConverter(s)) 'colvalues

                    strTemp = String.Format("{0} {1}", EFM_RM.GetString("01179"), l_zall)
                    If l_zall > 5 Then Throw New Exception(strTemp)

                    datFirst = l_datStart

                    For cntr As Integer = QZData.GetDays(l_datStart) To QZData.GetDays(l_datEnd)
                        ' -901 and -902 are skipped as missing; the first other value's day
                        ' becomes datFirst.
                        If l_TimeLineArray(cntr) <> -901 AndAlso l_TimeLineArray(cntr) <> -902 Then
                            datFirst = QZData.GetDate(cntr)
                            l_FoundNonMissingValue = True
                            Exit For
                        End If
                    Next

                    ' datFirst only changes when a value is found, and the flag is set at the same
                    ' time, so the loop in effect stops only on found data; a value on the
                    ' window's first day leaves datFirst equal to l_datStart but sets the flag.
                    If datFirst <> l_datStart OrElse l_FoundNonMissingValue Then    'we break when datFirst has been found or when datFirst is the same as l_datStart, in which case we leave datFirst alone.
                        Exit While
                    End If
                    l_YearCounter += 1
                End While

            End Using

            datLast = GetLastDate(dssDBPath, pntyp, datFirst, datLast, 24)

        Catch ex As Exception
            strTemp = String.Format("{0}. {1}{2}", EFM_RM.GetString("01180"), vbNewLine, ex.Message) '<ID = 01180/>Problem with DSS I/O in getTrueStartEndTimes"
            Throw New Exception(strTemp)
        End Try

    End Sub

    ''' <summary>
    ''' Searches forward in windows that each end two months and a day beyond the previous end, and
    ''' returns the date of the last data value that is followed by missing values. It gives up
    ''' after intMaxMonths / 2 windows (12 for 24) and then returns datStart. It has no declared
    ''' return type, so the Date comes back as Object.
    ''' </summary>
    Private Function GetLastDate(dssDBPath As String, pntyp As clsDom2Dss.typPathname, ByVal datStart As Date, ByVal datSuggestEnd As Date, ByVal intMaxMonths As Integer)
        Dim l_fpartNotUsed As String
        Dim l_fpartNotUsed1 As String
        Dim l_array() As Single
        Dim l_CurrentMonth As Integer = 0
        Dim l_fDataFound As Boolean = False
        Dim l_datSearchStart As Date
        Dim l_datLastArrayVal As Date
        Dim l_ProbRtnCode As Integer
        Dim l_datFirstArrayVal As Date
        Dim l_lastValueInArray As Single
        Dim l_Pathname As String
        Dim l_zstat As Integer
        Dim strTemp As String = ""

        l_Pathname = pntyp.ToString()
        Using DSS As New HecDssFile
            l_zstat = DSS.ZOPEN(dssDBPath)
            strTemp = String.Format("{0} {1}", EFM_RM.GetString("01178"), dssDBPath)
            If Not l_zstat = 0 Then Throw New Exception(strTemp)

            ' The search starts from the later of datStart and the suggested end.
            If datStart > datSuggestEnd Then l_datSearchStart = datStart Else l_datSearchStart = datSuggestEnd
            l_datFirstArrayVal = datStart
            l_datLastArrayVal = l_datSearchStart
            While l_CurrentMonth < intMaxMonths

                l_datLastArrayVal = l_datLastArrayVal.AddMonths(2) 'suggested end plus two months
                ' A start of 1 Jan 2000 with a suggested end of 1 Mar 2000 gives a first window
                ' from 1 Jan to 2 May 2000.
                l_datLastArrayVal = l_datLastArrayVal.AddDays(1) 'make it the first of the third month for simplified ZRREAD indexing

                ' ReDim bounds are inclusive, so the array holds the window's days plus two
                ' elements.
                ReDim l_array(CInt((l_datLastArrayVal - l_datFirstArrayVal).TotalDays + 1))

                DSS.SuppressErrors = True

                l_ProbRtnCode = DSS.ZRRTS(l_Pathname, l_datFirstArrayVal.AddMinutes(1), l_array, l_fpartNotUsed1, l_fpartNotUsed, 0, l_zstat)
                strTemp = String.Format("{0} {1}", EFM_RM.GetString("01179"), l_zstat)
                ' As in GetTrueStartEndTimes, the status is what ZRRTS leaves in its last
                ' argument, and values above 5 abort.
                If l_zstat > 5 Then Throw New Exception(strTemp)
                l_lastValueInArray = 0
                ' The scan runs from the end towards index 1. If the last element holds data, the
                ' window's end is still inside the data and the search moves to the next window.
                ' If trailing elements are missing, the first data element before them gives the
                ' answer. An all-missing window also moves on; index 0 is never examined.
                For i As Long = l_array.GetUpperBound(0) To 1 Step -1
                    If (l_array(i) = -901 OrElse l_array(i) = -902) Then
                        l_lastValueInArray = l_array(i)
                    ElseIf l_lastValueInArray = -901 OrElse l_lastValueInArray = -902 Then
                        ' The found date is the window's first date plus the element's index in
                        ' days.
                        l_datFirstArrayVal = DateAdd(DateInterval.Day, i, l_datFirstArrayVal) 'return it
                        l_fDataFound = True
                        Exit While
                    Else
                        Exit For 'we have the end date and it has data in it!
                    End If
                Next

                ' The next window starts where this one ended.
                l_datFirstArrayVal = l_datLastArrayVal
                l_CurrentMonth += 2
            End While 'end loop when we have found the end date or are at the current date

        End Using
        If Not l_fDataFound Then l_datFirstArrayVal = datStart
        Return l_datFirstArrayVal
    End Function

    ''' <summary>
    ''' Builds a pathname from the dictionary's "A", "B", "C" and "F" entries with E fixed to "1DAY"
    ''' and D left unset, then runs the search above with the same ByRef dates.
    ''' </summary>
    Public Sub GetTrueStartEndTimes(ByRef dssDBPath As String, ByRef dictPathname As IDictionary, ByRef datFirst As Date, ByRef datLast As Date)

        Dim pntyp As New clsDom2Dss.typPathname

        Try
            pntyp.A = dictPathname("A")
            pntyp.B = dictPathname("B")
            pntyp.C = dictPathname("C")
            pntyp.E = "1DAY"
            pntyp.F = dictPathname("F")

            GetTrueStartEndTimes(dssDBPath, pntyp, datFirst, datLast)

        Catch myException As Exception
            Throw myException
        End Try
    End Sub


    '''<summary>Returns the path name of a file.</summary>
    '''<param name="fil">The name of the file.</param>
    '''<returns>The path name of the file, if found; the empty string otherwise.</returns>
    Public Function GetPath(ByRef fil As String) As String
        Dim strPathName As String = String.Empty

        ' Static buffers are reused by every call; the path buffer holds 260 characters plus one
        ' for the terminating null.
        Static l_PathRtn As New VB6.FixedLengthString(260 + 1)
        Static lpFilePart As New VB6.FixedLengthString(20)

        Dim lngpos As Integer
        Dim result As String

        strPathName = ""

        ' Dir returns only the file name of the first match, or "" when nothing matches, so a
        ' missing file returns "" before GetFullPathName is called.
        result = VB.Dir(fil)
        If result.Length = 0 Then
            Return strPathName
        End If

        lngpos = UpgradeSupport.SafeNative.kernel32.GetFullPathName(fil & vbNullChar, 260, l_PathRtn.Value, lpFilePart.Value)
        ' A zero return from GetFullPathName means failure and converts to False, leaving the
        ' result empty.
        If lngpos Then strPathName = l_PathRtn.Value.Substring(0, Math.Min(lngpos - result.Length, l_PathRtn.Value.Length))

        Return strPathName
    End Function

    ''' <summary>
    ''' Copies a stylesheet into the output folder and returns the name to reference it by. An
    ''' "http:" address is returned unchanged. A value containing a slash or backslash is treated as
    ''' a path and copied under its own file name. A bare name is looked up in the program folder.
    ''' When the source file is missing the result is "", and an existing copy in the output folder
    ''' is overwritten.
    ''' </summary>
    Public Function CopyStyleSheet(ByRef strOutputPath As String, ByRef strPathName As String) As String
        Dim l_strRtn As String = ""
        If strPathName.ToLower.StartsWith("http:") Then
            l_strRtn = strPathName

        ElseIf strPathName.IndexOf("\"c) >= 0 Or strPathName.IndexOf("/"c) >= 0 Then 'this is it's own path, don't replace it.
            If File.Exists(strPathName) Then
                l_strRtn = Path.GetFileName(strPathName)
                File.Copy(strPathName, strOutputPath & Path.DirectorySeparatorChar & l_strRtn, True)
            End If
        Else 'this is in the efmmanager directory or in the exist output directory
            If File.Exists(My.Application.Info.DirectoryPath & "\" & strPathName) Then ' actually the full path
                l_strRtn = strPathName
                File.Copy(My.Application.Info.DirectoryPath & Path.DirectorySeparatorChar & l_strRtn, strOutputPath & Path.DirectorySeparatorChar & l_strRtn, True)
            End If

        End If
        Return l_strRtn
    End Function

    ''' <summary>
    ''' Rewrites the data of a processing instruction at document level and saves the file in place.
    ''' With XmlResolver set to Nothing, no external resources are fetched while loading. Only
    ''' XmlException is caught and shown; other errors, including the one raised when no such
    ''' instruction exists, reach the caller.
    ''' </summary>
    Public Sub ReplacePI(ByVal FileName As String, ByVal PiName As String, ByVal newValue As String)
        Dim doc As System.Xml.XmlDocument = New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        Try
            doc.Load(FileName)
            ' The absolute path selects a processing instruction that is a direct child of the
            ' document node, before or after the root element, not one inside it.
            Dim xmlNode As XmlProcessingInstruction = doc.SelectSingleNode("/processing-instruction(""" & PiName & """)")
            xmlNode.Value = newValue
            doc.Save(FileName)
        Catch ex As XmlException
            System.Windows.Forms.MessageBox.Show(ex.Message, My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)


        End Try
    End Sub

    ''' <summary>
    ''' Inserts Prefix after every href=" inside the named processing instruction, so
    ''' href="style.xsl" with prefix "..\" becomes href="..\style.xsl". The file is saved only when
    ''' the instruction is found.
    ''' </summary>
    Public Sub InsertPrefixPi(ByVal FileName As String, ByVal PiName As String, ByVal Prefix As String)
        Dim doc As System.Xml.XmlDocument = New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        Try
            doc.Load(FileName)
            Dim xmlNodes As XmlProcessingInstruction = doc.SelectSingleNode("processing-instruction('" & PiName & "')")
            If Not xmlNodes Is Nothing Then
                ' The lookbehind keeps href=" itself in place, and the replacement puts the prefix
                ' before the captured value.
                xmlNodes.Data = System.Text.RegularExpressions.Regex.Replace(xmlNodes.Data, "(?<=href="")([^""]+)", Prefix & "$1")
                doc.Save(FileName)
            End If
        Catch ex As XmlException

            System.Windows.Forms.MessageBox.Show(ex.Message, My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Enumeration callback that compares each window's owning process id with lParam; on a match
    ''' it stores the handle in Found_hWnd and returns 0, which stops the enumeration, and otherwise
    ''' returns -1, a non-zero value that continues it.
    ''' </summary>
    Private Function EnumWindowsCallBack(ByVal HWND As Integer, ByVal lParam As Integer) As Integer
        Dim process_ID As Integer
        UpgradeSupport.SafeNative.user32.GetWindowThreadProcessId(HWND, process_ID)
        If lParam = process_ID Then
            Found_hWnd = HWND
            Return GW_HWNDFIRST 'Found the right one; return GW_HWNDFIRST  = 0 
        End If
        Return -1 ' Not the right one; return -1 
    End Function

    ''' <summary>
    ''' Walks the top-level windows in z-order, starting at the desktop's first child, and returns
    ''' the first one owned by ProcessID, or 0 when none is. The window found need not be visible or
    ''' be the process's main window.
    ''' </summary>
    Public Function GetHwnd(ByVal ProcessID As Integer) As Integer
        Dim process_ID As Integer
        Dim hwnd As Integer
        Dim curhwnd As Integer
        hwnd = UpgradeSupport.SafeNative.user32.GetDesktopWindow()
        curhwnd = UpgradeSupport.SafeNative.user32.GetWindow(hwnd, GW_CHILD)

        Do While curhwnd <> 0
            UpgradeSupport.SafeNative.user32.GetWindowThreadProcessId(curhwnd, process_ID)
            If process_ID = ProcessID Then Exit Do
            curhwnd = UpgradeSupport.SafeNative.user32.GetWindow(curhwnd, GW_HWNDNEXT)

        Loop
        Return curhwnd
    End Function

    ''' <summary>
    ''' If the second character is a space, the text is split on spaces, so "Q i n" gives Q, i and
    ''' n. Otherwise every character becomes its own element, so "Qin" also gives Q, i and n. Text
    ''' shorter than two characters is split on spaces, giving one element holding the text, or ""
    ''' for an empty string.
    ''' </summary>
    Public Sub SplitItems(ByRef strIndex As String, ByRef astrSplitItems() As String)
        'this sub solves the problem with parsing the sake of a tag like 'Qin'  would have a silly blank or four stored in an array
        Dim i As Integer
        If strIndex.Length >= 2 Then
            If strIndex.Substring(1, Math.Min(1, strIndex.Length - 1)) = " " Then
                astrSplitItems = strIndex.Split(" ")
            Else
                For i = 1 To strIndex.Length
                    ' The array grows by one element per character, so it always ends with exactly
                    ' one element per character.
                    ReDim Preserve astrSplitItems(i - 1)
                    astrSplitItems(i - 1) = strIndex.Substring(i - 1, Math.Min(1, strIndex.Length - (i - 1)))
                Next
            End If
        Else
            astrSplitItems = strIndex.Split(" ")

        End If
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the first matching entry, 0 when none matches, and -1 when
    ''' Tags is Nothing or empty. ProjectTag and Group items are compared by their names
    ''' case-insensitively, other items by CStr case-sensitively: with items [ProjectTag "Qin",
    ''' "abc"], "QIN" returns 1 while "ABC" returns 0.
    ''' </summary>
    Public Function FindTag(ByVal Tag_Renamed As String, ByRef Tags As Global.System.Collections.Specialized.OrderedDictionary) As Integer
        Dim l_index As Integer
        Dim l_Return As Integer = 0
        l_index = 0

        If Tags Is Nothing OrElse Tags.Count <= 0 Then
            Return -1
        End If
        For l_index = 1 To Tags.Count
            ' OrderedDictionary.Item with an Integer index returns the value at that position, not
            ' a keyed lookup, so items are visited in insertion order.
            If TypeOf Tags.Item(l_index - 1) Is ProjectTag Then
                If Tags.Item(l_index - 1).Name.ToString.ToLower = Tag_Renamed.ToLower Then
                    l_Return = l_index
                    Exit For
                End If
            ElseIf TypeOf Tags.Item(l_index - 1) Is Group Then
                ' Name is reached late-bound on the Group item.
                If Tags.Item(l_index - 1).name.ToString.ToLower = Tag_Renamed.ToLower Then
                    l_Return = l_index
                    Exit For
                End If
            Else
                If CStr(Tags.Item(l_index - 1)) = Tag_Renamed Then
                    l_Return = l_index
                    Exit For
                End If
            End If
        Next
        Return l_Return
    End Function

    ''' <summary>
    ''' Opens the file after setting the program name, asks for the "NREC" value, and returns the
    ''' count ZINQIR writes into nreccount; a failed open throws with a localised message naming the
    ''' file.
    ''' </summary>
    Public Function GetDSSRecordCount(ByVal strDssFilename As String) As Integer
        Dim _dss = New HecDssFile()
        Dim tmpstr As String = "   " '3 blanks for Version unknown
        Dim nreccount As Integer = 0
        Dim strMsg As String = ""


        Using _dss
            _dss.ZSET("PROGRAM", "EFM")
            If (_dss.ZOPEN(strDssFilename) <> 0) Then
                strMsg = String.Format("{0} {1}.", EFM_RM.GetString("01181"), strDssFilename)
                Throw New System.Exception(strMsg)
            End If

            _dss.ZINQIR("NREC", tmpstr, nreccount)
            _dss.ZCLOSE()
        End Using
        Return nreccount

    End Function

    ''' <summary>Requests a fresh DSS catalog (caller must delete file when finished)</summary>
    ''' <param name="strDssFilename">Filename of the DSS file</param>
    ''' <returns>Catalog file path</returns>
    ''' <remarks></remarks>
    Public Function RefreshCatalog(ByVal strDssFilename As String) As String

        Dim l_strCatalogFilePath As String = ""
        Dim _dss As New HecDssFile
        Dim strMsg As String = ""

        ' An empty file name skips everything and returns an empty string, so callers must handle
        ' "" instead of a catalog path.
        If strDssFilename.Length > 0 Then
            Try
                ' GetTempFileName reserves a unique name; its empty file is deleted at once and
                ' the catalog goes to that name plus ".dsc", which the caller deletes.
                l_strCatalogFilePath = System.IO.Path.GetTempFileName
                System.IO.File.Delete(l_strCatalogFilePath)
                l_strCatalogFilePath &= ".dsc"
                Using _dss
                    _dss.ZSET("PROGRAM", "EFM")
                    If (_dss.ZOPEN(strDssFilename) <> 0) Then
                        strMsg = String.Format("{0} {1}.", EFM_RM.GetString("01181"), strDssFilename)
                        Throw New System.Exception(strMsg)
                    End If
                    ' MakeCat writes the catalog as text at the ".dsc" path; CatalogAsDataSet
                    ' parses that text layout.
                    _dss.MakeCat(l_strCatalogFilePath)
                End Using
            Catch ex As Exception
                Throw ex
            End Try
        End If
        Return l_strCatalogFilePath
    End Function

    ''' <summary>
    ''' Deletes every record named by pnbase's A, B, C, E and F parts combined with each D part
    ''' found in the matching catalog rows. A record is deleted only when ZDTYPE returns a non-zero
    ''' value for its pathname.
    ''' </summary>
    Public Sub PurgeTSData(ByVal DSSFilePath As String, ByRef pnbase As clsDom2Dss.typPathname, ByVal datTable As DataTable)

        Dim pntyp As clsDom2Dss.typPathname = clsDom2Dss.typPathname.CreateInstance
        Dim l_PathName As String = ""
        Dim DSS As New HecDssFile
        Dim l_zall As String
        Dim strFilter As String
        Dim drFiltered() As DataRow

        'DSS
        Using DSS
            DSS.ZSET("PROGRAM", "EFM")
            l_zall = DSS.ZOPEN(DSSFilePath)

            ' When every part is blank the filter is empty, and DataTable.Select with an empty
            ' filter returns all rows, so every row's D part is combined with pnbase's parts.
            strFilter = GetFilterFromPathnameNoDate(pnbase)
            With datTable
                drFiltered = .Select(strFilter)

                For Each dr As DataRow In drFiltered
                    pntyp = pnbase
                    pntyp.D = dr("D").ToString

                    l_PathName = DSS.FormPathname(pntyp)
                    If DSS.ZDTYPE(l_PathName) Then
                        DSS.ZDELET(l_PathName)
                    End If
                Next
            End With

            DSS.ZCLOSE()

        End Using
    End Sub

    ''' <summary>
    ''' Builds a DataTable filter expression from the non-blank A, B, C, E and F parts, joined with
    ''' And; D is never included. Apostrophes are doubled as the expression syntax requires, so A
    ''' "X" and C "O'Hare" give A='X' And C='O''Hare'.
    ''' </summary>
    Private Function GetFilterFromPathnameNoDate(ByVal pnbase As clsDom2Dss.typPathname) As String
        Dim strSQL As String = ""

        If pnbase.A.Trim.Length > 0 Then
            strSQL = "A='" & pnbase.A.Replace("'", "''") & "'"
        End If
        If pnbase.B.Trim.Length > 0 Then
            If strSQL.Length > 0 Then strSQL = strSQL & " And "
            strSQL = strSQL & "B='" & pnbase.B.Replace("'", "''") & "'"
        End If
        If pnbase.C.Trim.Length > 0 Then
            If strSQL.Length > 0 Then strSQL = strSQL & " And "
            strSQL = strSQL & "C='" & pnbase.C.Replace("'", "''") & "'"
        End If
        If pnbase.E.Trim.Length > 0 Then
            If strSQL.Length > 0 Then strSQL = strSQL & " And "
            strSQL = strSQL & "E='" & pnbase.E.Replace("'", "''") & "'"
        End If
        If pnbase.F.Trim.Length > 0 Then
            If strSQL.Length > 0 Then strSQL = strSQL & " And "
            strSQL = strSQL & "F='" & pnbase.F.Replace("'", "''") & "'"
        End If

        Return strSQL
    End Function

    ''' <summary>
    ''' Returns the 1-based index of the first time-series identifier equal to strName, ignoring
    ''' case, or 0 when none matches or there are none.
    ''' </summary>
    Public Function FindFRId(ByVal modeldata As ModelData, ByVal strName As String) As Integer
        Dim i As Integer
        FindFRId = 0
        For i = 1 To modeldata.TimeSeriesRecordFileCount
            If strName.ToUpper = modeldata.TimeSeriesIdentifier(i).ToUpper Then
                FindFRId = i
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Writes a fresh catalog through RefreshCatalog, parses it into a table, and deletes the
    ''' catalog file unless DeleteCatalogFile is False, in which case the file is left for the
    ''' caller.
    ''' </summary>
    Public Function GetCatalogAsDataTable(ByVal strDssFileName As String, Optional ByVal ignoredates As Boolean = False, Optional ByVal DeleteCatalogFile As Boolean = True) As DataTable
        Dim datCatalog As DataTable
        Dim strCatalogFile As String = RefreshCatalog(strDssFileName)
        datCatalog = CatalogAsDataSet(strCatalogFile, ignoredates).Tables(0)
        If (DeleteCatalogFile AndAlso File.Exists(strCatalogFile)) Then File.Delete(strCatalogFile)
        Return datCatalog
    End Function

    ''' <summary>
    ''' Deletes every record whose A and B parts in the catalog table equal the upper-cased
    ''' arguments exactly. Catalog values are compared as stored, so lower-case text in the table
    ''' does not match. The file is opened only when at least one row matches, and each pathname is
    ''' deleted only when ZDTYPE returns non-zero.
    ''' </summary>
    Public Sub DeleteAllDSSRecordsWithABParts(ByVal APart As String, ByVal BPart As String, ByVal DSSFilePath As String, ByVal dataTableCatalog As DataTable)
        Dim lst As List(Of clsDom2Dss.typPathname)
        Dim dss As New HecDssFile
        Dim strFileName As String

        'Use LINQ to get the paths in a list
        If IsNothing(dataTableCatalog) Then Exit Sub
        ' The query rebuilds each row as a pathname with all six parts, including the row's D
        ' part.
        Dim logQueryFiles = From pn In dataTableCatalog Where pn.Field(Of String)("A") = APart.ToUpper AndAlso pn.Field(Of String)("B") = BPart.ToUpper _
        Select New clsDom2Dss.typPathname With {.A = pn.Field(Of String)("A"), .B = pn.Field(Of String)("B"), .C = pn.Field(Of String)("C"), .D = pn.Field(Of String)("D"), .E = pn.Field(Of String)("E"), .F = pn.Field(Of String)("F")}

        'put the new linq to object query in list of files that we can use
        lst = logQueryFiles.ToList

        'use the list to start looping and delete
        If lst.Count > 0 Then
            Using dss
                dss.ZSET("PROGRAM", "EFM")
                strFileName = dss.ZOPEN(DSSFilePath)
                For Each pnbase In lst
                    Dim awpathname As String
                    awpathname = dss.FormPathname(pnbase)
                    If dss.ZDTYPE(awpathname) Then
                        dss.ZDELET(awpathname)
                    End If
                Next
                dss.ZCLOSE()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Parses a catalog text file into a DataSet named "DSSCatalog" with one table, "PathNames".
    ''' The first ten lines are skipped as header, and each remaining line is split on "/": the
    ''' first field holds the record number in its first eight characters and the tag after them,
    ''' and the next six fields are parts A to F. Any line with fewer fields, or an unreadable
    ''' number, aborts the whole read with a generic exception.
    ''' </summary>
    Public Function CatalogAsDataSet(strCatFileName As String, Optional ByVal ignoredates As Boolean = False) As DataSet
        Dim lngRecnum As Integer
        Dim strTag As String = ""
        Dim strPart As String = ""
        Dim strEmpty As String = ""
        Dim acceptedPNs As New List(Of String)

        Dim myNewDataSet As New DataSet("DSSCatalog")
        Dim myNewRow As DataRow

        Dim myNewDataTable As DataTable

        'format version
        '   1          2         3         4         5         6     
        'RecNum   Tag    /A         /B        /C       /D        /E   
        '//BOQN/A/B/C/D/E/
        myNewDataTable = New DataTable
        myNewDataTable = myNewDataSet.Tables.Add("PathNames")
        Dim FNName As String = "CatAsDataSet"
        Try
            Dim intCATRecordLength As Short = 80

            With myNewDataTable.Columns
                ' Every row gets a new GUID, so rows can be told apart even when two pathnames are
                ' identical.
                .Add(New DataColumn("GUID", Type.GetType("System.Guid")))
                .Add(New DataColumn("RecNum", Type.GetType("System.Int32")))
                .Add(New DataColumn("Tag", Type.GetType("System.String")))
                .Add(New DataColumn("A", Type.GetType("System.String")))
                .Add(New DataColumn("B", Type.GetType("System.String")))
                .Add(New DataColumn("C", Type.GetType("System.String")))
                .Add(New DataColumn("D", Type.GetType("System.String")))
                .Add(New DataColumn("E", Type.GetType("System.String")))
                .Add(New DataColumn("F", Type.GetType("System.String")))
            End With

            Dim pnbase As clsDom2Dss.typPathname = clsDom2Dss.typPathname.CreateInstance

            Dim rawTextLine As IO.TextReader = Nothing

            Try
                rawTextLine = New IO.StreamReader(strCatFileName)
                ' The header is skipped only when the file has content; an empty file yields an
                ' empty table.
                If (rawTextLine.Peek() <> -1) Then
                    For cntr As Integer = 1 To 10
                        rawTextLine.ReadLine()
                    Next
                End If

                ' BeginLoadData suspends notifications, index maintenance and constraints while
                ' rows are added in bulk; EndLoadData turns them back on.
                myNewDataTable.BeginLoadData()
                Do Until rawTextLine.Peek() = -1
                    Dim strSplit() As String = VB.Split(rawTextLine.ReadLine, "/")
                    ' For a line "      12 T5     /BASIN/LOC/FLOW/01JAN2000/1DAY/RUN/", the first
                    ' field gives record number 12 from its first eight characters and tag "T5"
                    ' from the ninth character onward.
                    strTag = VB.Trim(Mid(strSplit(0), 9))
                    lngRecnum = CLng(strSplit(0).Substring(0, 8).Trim)
                    pnbase.A = strSplit(1)
                    pnbase.B = strSplit(2)
                    pnbase.C = strSplit(3)
                    ' With ignoredates the D part is blanked, so pathnames that differ only by
                    ' date become identical strings.
                    pnbase.D = IIf(ignoredates, "", strSplit(4))
                    pnbase.E = strSplit(5)
                    pnbase.F = strSplit(6)

                    ' A row is kept unless ignoredates is set and the same dateless pathname was
                    ' already added, so with ignoredates only the first record of each series
                    ' appears.
                    If (ignoredates AndAlso Not acceptedPNs.Contains(pnbase.ToString)) OrElse (Not ignoredates) Then
                        If (ignoredates) Then acceptedPNs.Add(pnbase.ToString)
                        myNewRow = myNewDataTable.NewRow
                        myNewDataTable.Rows.Add(myNewRow)
                        myNewRow.Item("GUID") = System.Guid.NewGuid()
                        myNewRow.Item("RecNum") = lngRecnum
                        myNewRow.Item("Tag") = VB.Trim(strTag)
                        myNewRow.Item("A") = pnbase.A
                        myNewRow.Item("B") = pnbase.B
                        myNewRow.Item("C") = pnbase.C
                        myNewRow.Item("D") = pnbase.D
                        myNewRow.Item("E") = pnbase.E
                        myNewRow.Item("F") = pnbase.F
                    End If
                Loop
                myNewDataTable.EndLoadData()
                rawTextLine.Close()

            Catch ex As Exception
                If rawTextLine IsNot Nothing Then rawTextLine.Close()
                Throw New Exception("Error vbObjectError + DSSErrors.dssCatalogIssue  in " & FNName)
            End Try
            Return myNewDataSet
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "Key Press"
    ''' <summary>
    ''' Compares by reference against the open forms, so a closed form or a different instance of
    ''' the same form class returns False.
    ''' </summary>
    Public Function IsFormOpen(ByVal frm As Form) As Boolean
        If Application.OpenForms.OfType(Of Form)().Contains(frm) Then Return True Else Return False
    End Function

    ''' <summary>
    ''' TextBox-only KeyPress filter for non-negative decimals using en-US parsing. A minus sign is
    ''' always rejected, and printable characters other than digits and the decimal point are
    ''' rejected.
    ''' </summary>
    Public Sub realPositiveKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim l_usCulture As CultureInfo = CultureInfo.CreateSpecificCulture("en-US")

        Dim availHrs As Double
        Dim txt As TextBox
        txt = DirectCast(sender, System.Windows.Forms.TextBox)
        Dim key As Char = e.KeyChar

        If (Double.TryParse(e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs) And e.KeyChar <> "-") Then
            ' The second parse repeats the first on the key alone, so a digit is always accepted
            ' whatever text is already in the box.
            e.Handled = Not Double.TryParse(e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs)
        ElseIf e.KeyChar = "." Then
            ' An empty box accepts a decimal point without a check; otherwise a second point is
            ' rejected and a first one must leave the text parseable.
            If txt.Text.Length > 0 Then
                If txt.Text.Contains(".") Then
                    e.Handled = True
                ElseIf Not txt.Text.Contains(".") Then
                    If Not Double.TryParse(txt.Text + e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs) Then
                        e.Handled = True
                    End If
                End If
            End If
        ElseIf e.KeyChar = "-" Then
            e.Handled = True
        Else ' not numeric
            ' if not control then reject
            If Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' KeyPress filter for a ComboBox or TextBox that accepts a signed decimal number using en-US
    ''' parsing; Text and SelectionStart are read late-bound.
    ''' </summary>
    Public Sub realKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim l_usCulture As CultureInfo = CultureInfo.CreateSpecificCulture("en-US")
        Dim cbo As Object
        If TypeOf sender Is ComboBox Then
            cbo = DirectCast(sender, System.Windows.Forms.ComboBox)
        Else
            cbo = DirectCast(sender, System.Windows.Forms.TextBox)
        End If

        Dim availHrs As Double

        Dim key As Char = e.KeyChar

        If (Double.TryParse(e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs) AndAlso e.KeyChar <> "-") Then
            ' A digit is kept only if the text with the digit appended at the end still parses;
            ' the caret position is ignored for digits.
            e.Handled = Not Double.TryParse(cbo.Text & e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs)
        ElseIf e.KeyChar = "." Then
            If cbo.Text.Length > 0 AndAlso cbo.Text <> "-" Then
                If cbo.Text.Contains(".") Then
                    e.Handled = True
                ElseIf Not cbo.Text.Contains(".") Then
                    If Not Double.TryParse(cbo.Text & e.KeyChar, Globalization.NumberStyles.Any, l_usCulture, availHrs) Then
                        e.Handled = True
                    End If
                End If
            End If
        ElseIf e.KeyChar = "-" Then
            ' A minus sign is accepted only with the caret at position 0 and when the text does
            ' not already start with one.
            If cbo.SelectionStart <> 0 Or Microsoft.VisualBasic.Left(cbo.Text, 1) = "-" Then
                e.Handled = True
            End If
        Else ' not numeric
            ' if not control then reject
            If Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

#End Region

#Region "XML"
    ''' <summary>
    ''' Returns Content with every character that CheckKeyascii rejects replaced by ReplaceWith,
    ''' adding one localised message per replaced character to lstMessage. "a/b" gives "a_b" and one
    ''' message. A Nothing or empty Content returns "" without touching the list.
    ''' </summary>
    Public Function ReplaceIllegalXMLCharacters(ByVal Content As String, ByRef lstMessage As List(Of String), Optional ByVal ReplaceWith As String = "_") As String
        Dim sb As New StringBuilder
        If Content Is Nothing OrElse Content = String.Empty Then Return String.Empty
        Dim c As Char
        Dim strMessage As String
        For cnt As Integer = 0 To Content.Length - 1
            c = Content.Chars(cnt)
            If CheckKeyascii(Asc(c)) <> 0 Then
                sb.Append(c)
            Else
                strMessage = String.Format("{0} {1} {2} ({3}) {4} ({5}).", EFM_RM.GetString("01182"), Content, EFM_RM.GetString("01183"), c, EFM_RM.GetString("01184"), ReplaceWith) '<ID = 01182/>The text """, "</ID = 01183/>"" has illegal characters(", ") that must be changed to "
                ' lstMessage must not be Nothing once a rejected character occurs.
                lstMessage.Add(strMessage)
                sb.Append(ReplaceWith)
            End If
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns True when Content has any character CheckKeyascii rejects, and adds each such
    ''' character to lstIllegalChars once: "a/b/c" returns True and adds "/" a single time. A
    ''' Nothing or empty Content returns False.
    ''' </summary>
    Public Function HasIllegalXMLCharacters(ByVal Content As String, ByRef lstIllegalChars As List(Of String)) As Boolean
        Dim bytRtn As Boolean = False
        Dim sb As New StringBuilder
        If Content Is Nothing OrElse Content = String.Empty Then Return bytRtn
        Dim c As Char
        For cnt As Integer = 0 To Content.Length - 1
            c = Content.Chars(cnt)
            If CheckKeyascii(Asc(c)) = 0 Then
                bytRtn = True
                ' The Char is converted to a String for Contains and Add, so the list holds
                ' one-character strings.
                If Not lstIllegalChars.Contains(c) Then lstIllegalChars.Add(c)
            End If
        Next
        Return bytRtn
    End Function
#End Region

#Region "Memory Usage"

    ''' <summary>
    ''' Gets the Application's allocated memory in bytes
    '''  '''   Dim lMemory As Long lMemory = GetMemoryUsageBytes
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMemoryUsageBytes() As Long

        ' Passing True forces a full collection before measuring, so the call can pause the
        ' program; the figure covers only the managed heap.
        Return GC.GetTotalMemory(True)

    End Function

    ''' <summary>
    ''' Memeory is displayed in a formated string showing current usage 
    ''' and suffix (bytes, KB, MG, GB, TB)  
    '''  '''   Dim sMemory As String Format value string (123.1 KB, 3.22 MB).
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMemoryUsageString() As String
        Dim res As Decimal
        Dim lMemory As Long = GetMemoryUsageBytes()
        Dim suffix As String = "B"

        ' Values under 1024 are shown as whole bytes with suffix "B".
        If lMemory < 1024 Then
            res = lMemory
        ElseIf lMemory >= 1024 AndAlso lMemory < 1048576 Then
            res = Math.Round(lMemory / 1024.0, 2)
            suffix = "KB"
        ElseIf lMemory >= 1048576 AndAlso lMemory < 1073741824 Then
            res = Math.Round(lMemory / 1048576.0, 2)
            suffix = "MB"
        ElseIf lMemory >= 1073741824 AndAlso lMemory < 1099511627776 Then
            res = Math.Round(lMemory / 1073741824.0, 2)
            suffix = "GB"
        ElseIf lMemory >= 1099511627776 Then
            res = Math.Round(lMemory / 1099511627776.0, 2)
            suffix = "TB"
        End If

        Return String.Format("{0} {1}", res, suffix)

    End Function

#End Region

#Region "Validation"
    ''' <summary>
    ''' Requires a non-empty directory part, then checks the file name against the invalid file-name
    ''' characters and the directory against the invalid path characters. "report.xml" returns False
    ''' because it has no directory, while "C:\out\report.xml" returns True.
    ''' </summary>
    Public Function FilenameIsOK(ByVal fileNameAndPath As String) As Boolean

        Try
            Dim strFilename As String = Path.GetFileName(fileNameAndPath)
            Dim strPath As String = Path.GetDirectoryName(fileNameAndPath)
            If strPath.Trim.Length > 0 Then

                For Each c As String In Path.GetInvalidFileNameChars()
                    If strFilename.Contains(c) Then Return False
                Next
                For Each c As String In Path.GetInvalidPathChars()
                    If strPath.Contains(c) Then Return False
                Next

                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try


    End Function

#End Region

#Region "File I/O"
    ''' <summary>
    ''' Saves the element as an XML file in the output folder, replaces any earlier zip of the same
    ''' base name with a package holding that file, then deletes the XML, so only the zip remains:
    ''' "cache.xml" leaves "cache.zip". ReadTempCache needs the same folder and file name to find it
    ''' again.
    ''' </summary>
    Public Sub WriteTempCache(ByVal strOutputDirectory As String, ByVal strFileName As String, ByVal xmlin As XmlElement)
        Dim strdestinationfile As String = Path.Combine(strOutputDirectory, strFileName)
        Dim l_xmlDoc As New XmlDocument
        l_xmlDoc.LoadXml(xmlin.OuterXml.ToString)
        ' The element is copied into a fresh document through its outer XML, so the caller's node
        ' is neither moved nor changed.
        l_xmlDoc.Save(strdestinationfile)
        l_xmlDoc = Nothing
        If File.Exists(Path.Combine(strOutputDirectory, Path.GetFileNameWithoutExtension(strdestinationfile) & ".zip")) Then
            My.Computer.FileSystem.DeleteFile(Path.Combine(strOutputDirectory, Path.GetFileNameWithoutExtension(strdestinationfile) & ".zip"), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
        End If
        CreatePackage(strOutputDirectory, Path.GetFileNameWithoutExtension(strdestinationfile) & ".zip", strdestinationfile)
        My.Computer.FileSystem.DeleteFile(strdestinationfile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
    End Sub

    ''' <summary>
    ''' Loads the XML back from the zip whose base name matches strFileName and returns its root
    ''' element, or Nothing when the zip has no part with that file name.
    ''' </summary>
    Public Function ReadTempCache(ByVal strOutputDirectory As String, ByVal strFileName As String) As XmlElement
        Return DecompressPackageXML(strOutputDirectory, Path.GetFileNameWithoutExtension(Path.Combine(strOutputDirectory, strFileName)) & ".zip", Path.Combine(strOutputDirectory, strFileName))
    End Function

#Region "Zipping Utility"

    'These routines are important but, console releated.
    Private Sub CreatePackage(ByVal strOutputDirectory As String, ByVal strOuputFileName As String, ByVal strXMLFilePathToZip As String)

        ' Only the file name is used for the part URI, so "cache.xml" becomes the part
        ' "/cache.xml" at the package root, which is what the decompress routines match on.
        Dim urixml As New Uri(System.IO.Path.GetFileName(strXMLFilePathToZip), UriKind.Relative)
        Dim uriPart As Uri = PackUriHelper.CreatePartUri(urixml)

        ' Create the Package.
        ' (If the package file already exists, FileMode.Create will
        ' automatically delete it first before creating a new one. 
        ' FileAccess.ReadWrite is necessary to create the package 
        ' because we need to write to the package file.)
        Dim outputfilename As String = Path.Combine(strOutputDirectory, strOuputFileName)

        Using pkg As Package _
            = Package.Open(outputfilename, _
                            FileMode.Create)

            ' Add a Package Part to the Package. 
            ' (Packaging will automatically set the Content Type of the
            ' Part based on its extension.) 
            Dim part As PackagePart _
                = _
                pkg.CreatePart( _
                    uriPart, _
                    "application/zip", _
                    CompressionOption.Maximum)

            ' Copy the source file into the Package Part. 
            Using fileStream As New FileStream(strXMLFilePathToZip, _
                                           FileMode.Open, _
                                           FileAccess.Read)
                ' The part's stream is not closed here; closing the package at the end of the
                ' Using block writes everything out.
                CopyStream(fileStream, part.GetStream)
            End Using
        End Using
    End Sub

    'This returns the string contents of the file that is being read from the zip file
    Private Function DecompressPackageXML(ByVal strOutputDirectory As String, ZipFileName As String, ByVal strFileToGet As String) As XmlElement
        ' source code package should already be in format xml, exe, jpg, png
        Dim zipFilePath As String = Path.Combine(strOutputDirectory, ZipFileName)
        Dim xmlDoc As New XmlDocument
        ' Open the Package.
        ' The package must be closed to completely write it.
        ' To enable the Using statement, Package implements 
        ' IDisposable, which calls Close.
        Using pkg As Package = _
        Package.Open(zipFilePath, _
                        FileMode.Open)

            ' Get each part in the Package.

            For Each part As PackagePart In pkg.GetParts
                ' The combined string is built only to extract the part's file name for the
                ' comparison; part URIs begin with "/".
                Dim saveFilename As String = strOutputDirectory & part.Uri.OriginalString
                If Path.GetFileName(saveFilename) = Path.GetFileName(strFileToGet) Then
                    xmlDoc.Load(part.GetStream)
                    Exit For 'we found it!
                End If
            Next part


        End Using
        ' DocumentElement is Nothing when no part matched, because the document was never loaded.
        Return xmlDoc.DocumentElement


    End Function

    ''' <summary>
    ''' Writes the part whose file name matches strFileToGet to the output directory string followed
    ''' directly by the part URI, which begins with "/". It returns the combined path of the
    ''' directory and strFileToGet whether or not a part matched.
    ''' </summary>
    Private Function DecompressPackage(ByVal strOutputDirectory As String, ZipFileName As String, ByVal strFileToGet As String) As String
        ' source code package should already be in format xml, exe, jpg, png
        Dim zipFilePath As String = Path.Combine(strOutputDirectory, ZipFileName)

        ' Open the Package.
        ' The package must be closed to completely write it.
        ' To enable the Using statement, Package implements 
        ' IDisposable, which calls Close.
        Using pkg As Package _
        = Package.Open(zipFilePath, _
                        FileMode.Open)

            ' Get each part in the Package.

            For Each part As PackagePart In pkg.GetParts
                ' Write the matching part to disk.
                Dim saveFilename As String = strOutputDirectory & part.Uri.OriginalString
                If Path.GetFileName(saveFilename) = Path.GetFileName(strFileToGet) Then
                    DumpStream(part.GetStream, saveFilename)
                    Exit For 'we found it!
                End If
            Next part

        End Using
        Return Path.Combine(strOutputDirectory, strFileToGet)


    End Function

    ''' <summary>
    ''' Copies the whole stream from its beginning regardless of the current position, then restores
    ''' that position so the caller sees no change; the stream must support seeking.
    ''' </summary>
    Private Sub DumpStream(ByVal outStream As Stream, ByVal outputFileName As String)
        outStream.Flush()
        Dim temp As Long = outStream.Position
        outStream.Seek(0, SeekOrigin.Begin)

        Dim dumpStream As Stream = File.OpenWrite(outputFileName)
        CopyStream(outStream, dumpStream)

        outStream.Position = temp
        dumpStream.Close()
    End Sub

    ''' <summary>
    ''' Copies from the input's current position to its end in 8 KB chunks (bound 8191 means 8192
    ''' bytes), stopping when Read returns 0. Neither stream is flushed, closed or repositioned.
    ''' </summary>
    Private Sub CopyStream(ByVal input As Stream,
            ByVal output As Stream)

        Dim buffer(8191) As Byte

        Dim len As Integer

        len = input.Read(buffer, 0, buffer.Length)
        Do While len > 0

            output.Write(buffer, 0, len)

            len = input.Read(buffer, 0, buffer.Length)

        Loop

    End Sub
#End Region

#End Region

#Region "Path Functions"
    ''' <summary>
    ''' Turns an absolute path under strRefPath into a "."-relative one: ref "C:\PROJ" and file
    ''' "C:\PROJ\data\a.dss" give ".\data\a.dss". The containment test upper-cases only the file
    ''' name, while the replacement is case-sensitive, so the reference path must be given in upper
    ''' case and appear in that case in the file name for anything to change.
    ''' </summary>
    Public Function SetRelativePathIfRelative(ByVal strRefPath As String, ByVal strFileNameIn As String) As String
        Dim strOutput As String = strFileNameIn
        If strFileNameIn.ToUpper.Contains(strRefPath) Then
            strOutput = Replace(strFileNameIn, strRefPath, ".", , , CompareMethod.Binary)
        End If
        Return strOutput
    End Function

    ''' <summary>
    ''' Rooted paths come back unchanged; otherwise every ".\" is removed and the rest is joined to
    ''' the project folder, so ".\data\a.dss" with "C:\proj" gives "C:\proj\data\a.dss".
    ''' </summary>
    Public Function GetFullPathFromRelative(ByVal strProjectFolderControl As String, ByVal strProjectFolderLoc As String) As String
        Dim strRtn As String = ""
        If System.IO.Path.IsPathRooted(strProjectFolderControl) Then
            strRtn = strProjectFolderControl
        Else
            strRtn = System.IO.Path.Combine(strProjectFolderLoc, Replace(strProjectFolderControl, ".\", "", , , CompareMethod.Binary))

        End If
        Return strRtn

    End Function

#End Region

#Region "XSL"
    ''' <summary>
    ''' Compiles the stylesheet from its path, transforms the document into a new memory stream and
    ''' rewinds it, so the caller can read from the start; the caller owns the stream.
    ''' </summary>
    Public Function TransformXML(ByVal xmlDoc As XmlDocument, ByVal xlsFilePath As String) As IO.MemoryStream
        Dim retStreamResult As IO.MemoryStream = Nothing

        Try
            ' Create the XslCompiledTransform and load the stylesheet.
            Dim xslt As New XslCompiledTransform()
            xslt.Load(xlsFilePath)

            retStreamResult = New IO.MemoryStream()
            ' Transform the file and send the output to a file.
            xslt.Transform(xmlDoc, Nothing, retStreamResult)
            retStreamResult.Position = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return retStreamResult
    End Function

    ''' <summary>
    ''' Reads the stylesheet as text and, when it declares a "number_formats" variable, looks up the
    ''' separators for the current UI culture in NumberFormats.xsl next to the executable, falling
    ''' back to the installed UI culture when that file or its entry is missing. It then turns the
    ''' variable into a decimal-format declaration, fills the lang and separator variables, and
    ''' compiles the edited text.
    ''' </summary>
    Public Function TransformXML2(ByVal xmlPathDoc As XPathDocument, ByVal xlsFilePath As String) As IO.MemoryStream
        Dim retStreamResult As IO.MemoryStream = Nothing
        Dim strmrdr As IO.StreamReader = Nothing
        Dim strVariableName As String = "NumberFormats.xsl"
        Dim strPath As String = IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
        Dim strXsl As String = ""
        Dim strXslVariables As String = ""
        Dim strlang As String = System.Globalization.CultureInfo.CurrentUICulture.Name
        Dim decimalSeparator As String = System.Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator
        Dim groupSeparator As String = System.Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberGroupSeparator
        ' Create the XslCompiledTransform and load the stylesheet.
        Dim xslt As New XslCompiledTransform()

        Try
            strmrdr = New IO.StreamReader(xlsFilePath)
            strXsl = strmrdr.ReadToEnd()
            strmrdr.Close()

            'Get the number formats in the XSL file
            If VariableExist(strXsl, "number_formats") Then
                'This will give us the decimal value and the group information.
                If IO.File.Exists(IO.Path.Combine(strPath, strVariableName)) Then
                    strmrdr = New IO.StreamReader(IO.Path.Combine(strPath, strVariableName))
                    strXslVariables = strmrdr.ReadToEnd()
                    strmrdr.Close()
                    If Not GetDecimalInfoFromXSLFile(strXslVariables, strlang, decimalSeparator, groupSeparator) Then
                        strlang = System.Globalization.CultureInfo.InstalledUICulture.Name
                        decimalSeparator = System.Globalization.CultureInfo.InstalledUICulture.NumberFormat.NumberDecimalSeparator
                        groupSeparator = System.Globalization.CultureInfo.InstalledUICulture.NumberFormat.NumberGroupSeparator
                    End If
                Else
                    strlang = System.Globalization.CultureInfo.InstalledUICulture.Name
                    decimalSeparator = System.Globalization.CultureInfo.InstalledUICulture.NumberFormat.NumberDecimalSeparator
                    groupSeparator = System.Globalization.CultureInfo.InstalledUICulture.NumberFormat.NumberGroupSeparator
                End If
            End If
            ' When the stylesheet has no "number_formats" variable the replacement finds nothing
            ' and the text is unchanged, so the current UI culture's separators are used only for
            ' the three value variables.
            strXsl = ReplaceVariableWithDecimalValue(strXsl, "number_formats", strlang, groupSeparator, decimalSeparator)

            strXsl = ReplaceVariableValue(strXsl, "lang", strlang)
            strXsl = ReplaceVariableValue(strXsl, "decimal_separator", decimalSeparator)
            strXsl = ReplaceVariableValue(strXsl, "group_separator", groupSeparator)

            'Get the byte array of the xsl file instead of reading it from
            'Application.StartupPath. This will enable us to use different xsl files or 
            'files combined together.

            retStreamResult = New IO.MemoryStream()
            Dim memstrmSource As New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(strXsl))
            ' The original file path is given as the base URI, so relative includes and imports in
            ' the edited text resolve against the stylesheet's real location rather than the
            ' memory stream.
            Dim xmlRead As New XmlTextReader(xlsFilePath, memstrmSource) ' create an XML reader for this file
            xslt.Load(xmlRead)

            ' Transform the file and send the output to a file.
            xslt.Transform(xmlPathDoc, Nothing, retStreamResult)
            ' Rewound so the caller reads the result from the start.
            retStreamResult.Position = 0
        Catch ex As Exception
            Throw ex
        Finally
            xslt = Nothing
        End Try
        Return retStreamResult
    End Function


    'Get the decimal and group separator from the XSL file.
    Public Function GetDecimalInfoFromXSLFile(ByVal StringIn As String, ByVal LanguageLocale As String, ByRef decimalSeperator As String, ByRef groupSeperator As String) As Boolean

        Dim strXMLss As String = String.Format("<xsl:decimal-format name={0}{1}{0}", Chr(34), LanguageLocale)
        Dim i As Integer
        Dim j As Integer
        Dim bytRtn As Boolean = False

        i = StringIn.IndexOf(strXMLss)
        j = -1

        If i > 0 Then
            i += strXMLss.Length
            Dim strFindThisString As String = "/>"

            For icntr As Integer = i To Len(StringIn) - 1
                If StringIn.Substring(icntr, strFindThisString.Length) = strFindThisString Then
                    j = icntr
                    Exit For
                End If
            Next
            If Not j = -1 Then
                'If we found the identifer string then get rip the metadata about theser table.
                bytRtn = True
                ' For <xsl:decimal-format name="de-DE" decimal-separator=","
                ' grouping-separator="."/> the text between the name and "/>" yields decimal ","
                ' and group ".".
                Dim strDecimalFormat As String = StringIn.Substring(i, j - i) ' This is the metadata about the table. It comes after the identifier field

                strDecimalFormat = strDecimalFormat.Replace(strFindThisString, "").Trim
                strDecimalFormat = strDecimalFormat.Replace("""", "")
                Dim dict As New Dictionary(Of String, String)
                ' Quotes are removed before splitting on spaces, so a grouping separator written
                ' as a space leaves an empty value; ReplaceVariableValue later writes such a blank
                ' value as &#160;.
                Dim MetaData() As String = strDecimalFormat.Split(" ")
                For k As Integer = 0 To MetaData.Length - 1
                    Dim KeyValuePair() As String = Split(MetaData(k), "=")
                    ' Keys are lower-cased when stored, and only the first occurrence of each key
                    ' is kept.
                    If IsArray(KeyValuePair) AndAlso KeyValuePair.Length > 1 AndAlso Not dict.ContainsKey(KeyValuePair(0)) Then
                        dict.Add(KeyValuePair(0).ToLower, KeyValuePair(1))
                    End If

                Next k

                If dict.ContainsKey("grouping-separator") Then groupSeperator = dict.Item("grouping-separator")
                If dict.ContainsKey("decimal-separator") Then decimalSeperator = dict.Item("decimal-separator")

            End If

        End If
        Return bytRtn
    End Function

    ''' <summary>
    ''' Returns True when a variable element with this name occurs after position 0 and any "/&gt;"
    ''' follows it somewhere later in the text; the "/&gt;" found need not close this element.
    ''' </summary>
    Public Function VariableExist(ByVal StringIn As String, VariableName As String) As Boolean
        Dim bytRtn As Boolean = False
        Dim strXMLss As String = String.Format("<xsl:variable name={0}{1}{0}", Chr(34), VariableName)
        Dim i As Integer
        Dim j As Integer

        i = StringIn.IndexOf(strXMLss)
        j = -1

        If i > 0 Then
            Dim strFindThisString As String = "/>"

            For icntr As Integer = i To Len(StringIn)
                If StringIn.Substring(icntr, strFindThisString.Length) = strFindThisString Then
                    j = icntr
                    Exit For
                End If
            Next
            If Not j = -1 Then
                bytRtn = True
            End If

        End If
        Return bytRtn
    End Function

    'Get the decimal and group separator from the XSL file.
    Private Function ReplaceVariableWithDecimalValue(ByVal StringIn As String, VariableName As String, strlocal As String, strGroupSeparator As String, strDecimalSeparator As String) As String

        Dim strReturn As String = StringIn
        Dim strXMLss As String = String.Format("<xsl:variable name={0}{1}{0}", Chr(34), VariableName)
        Dim i As Integer = StringIn.IndexOf(strXMLss)
        Dim j As Integer = -1

        If i > 0 Then
            Dim strFindThisString As String = "/>"

            For icntr As Integer = i To Len(StringIn)
                If StringIn.Substring(icntr, strFindThisString.Length) = strFindThisString Then
                    j = icntr
                    Exit For
                End If
            Next

            If Not j = -1 Then
                Dim chgeString As String = StringIn.Substring(i, j - i + strFindThisString.Length)
                Dim strReplaceDecimalInfo As String = String.Format("<xsl:decimal-format name={0}{1}{0} grouping-separator={0}{2}{0} decimal-separator={0}{3}{0}/>", Chr(34), strlocal, strGroupSeparator, strDecimalSeparator)
                strReturn = StringIn.Replace(chgeString, strReplaceDecimalInfo)
            End If
        End If

        Return strReturn
    End Function

    'Get the decimal and group separator from the XSL file.
    Private Function ReplaceVariableValue(ByVal StringIn As String, VariableName As String, VariableValue As String) As String

        Dim strReturn As String = StringIn
        Dim strXMLss As String = String.Format("<xsl:variable name={0}{1}{0}", Chr(34), VariableName)
        Dim i As Integer = StringIn.IndexOf(strXMLss)
        Dim j As Integer = -1

        If i > 0 Then
            Dim strFindThisString As String = "/>"

            For icntr As Integer = i To Len(StringIn)
                If StringIn.Substring(icntr, strFindThisString.Length) = strFindThisString Then
                    j = icntr
                    Exit For
                End If
            Next
            If Not j = -1 Then
                Dim strReplace As String = StringIn.Substring(i, j - i + strFindThisString.Length)
                ' A blank or whitespace-only value is written as &#160;, because
                ' whitespace-only text nodes in a stylesheet are stripped and the variable
                ' would end up empty. A plain space group separator therefore arrives as a
                ' non-breaking space.
                Dim strWith As String = String.Format("<xsl:variable name={0}{1}{0}>{2}</xsl:variable>", Chr(34), VariableName, IIf(VariableValue.Trim = "", "&#160;", VariableValue))
                strReturn = StringIn.Replace(strReplace, strWith)
            End If
        End If

        Return strReturn
    End Function

#End Region

    ''' <summary>
    ''' Centres the form over the parent's client area in screen coordinates, or, without a parent,
    ''' over the working area of the screen containing the form's current location. A parent client
    ''' area at (100,100) of 800x600 and a 400x300 form give (300,250). A form larger than the area
    ''' gets a negative offset.
    ''' </summary>
    Public Sub CenterForm(ByVal frm As Form, Optional ByVal parent As Form = Nothing)
        Dim parentRect As Rectangle

        If Not parent Is Nothing Then
            'Screen Coordinates
            parentRect = parent.RectangleToScreen(parent.ClientRectangle)
        Else
            'Desktop working area
            parentRect = Screen.FromPoint(frm.Location).WorkingArea
        End If

        Dim x = parentRect.Left + (parentRect.Width - frm.Width) \ 2
        Dim y = parentRect.Top + (parentRect.Height - frm.Height) \ 2

        frm.Location = New Point(x, y)

    End Sub

    ''' <summary>
    ''' Applies SetDoubleBuffered to every descendant control, depth first; the control passed in is
    ''' not changed itself.
    ''' </summary>
    Public Sub DoubleBufferControls(ByVal control As Control)
        For Each myctrl As Control In control.Controls
            SetDoubleBuffered(myctrl)
            If myctrl.Controls.Count > 0 Then DoubleBufferControls(myctrl)
        Next
    End Sub

    ''' <summary>
    ''' Set the DoubleBuffered property of a
    ''' given control to the given value.
    ''' </summary>
    ''' <param name="control">The control.</param>
    ''' <remarks>This is useful if you want to have
    ''' custom painted controls that are double buffered
    ''' in their OnPaint handler but you don't want
    ''' to declare a class just for that one control.</remarks>
    Public Sub SetDoubleBuffered(ByVal control As Control)
        ' Change the DoubleBuffered property only on controls 
        ' with custom paint handler.
        ' This property is not intended to be set arbitrarily 
        ' on a control. You should only set it on controls
        ' for which you have declared custom OnPaint
        ' handlers where you respect Graphics.BufferedContext.
        Dim flags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic
        Dim p = control.[GetType]().GetProperty(
        "DoubleBuffered", flags)

        If p IsNot Nothing Then

            p.SetValue(control, True, Nothing)
        End If
    End Sub
End Module
