Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Xml
Imports EFM
Imports EFMEngine
Imports Helpers.Gui
Imports Helpers.Utils
Imports UpgradeSupport.SafeNative.user32

''' <summary>
''' This Class defines how other applications communicate with EFM
''' through COM
''' </summary>
''' <remarks></remarks>
<ComVisible(True)> _
<ClassInterface(ClassInterfaceType.None)> _
<Guid("27EBA11C-735C-4675-828A-B5E65ED9E6B1")> _
Partial Public Class EFMCom
    Implements IEFM

    ''' <summary>
    ''' Pops up this form to show progress in the Compute function
    ''' </summary>
    ''' <remarks>Set to Nothing if running hidden</remarks>
    Private WithEvents mobjfrmCanceller As FrmCancellerNew
    ''' <summary>
    ''' Can run as a stand alone engine
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents mobjEFMCompute As EFMCompute

    'Events that propagate to clients 
    Public Event StatusMessage(ByVal Message As String, ByVal Flash As Boolean)
    Public Event ComputeStatus(ByVal sngVal As Single)
    Public Event ComputeComplete()
    Private mModelData As ModelData

    Dim mobjCurrentCriterion As Criterion
    Dim mcolCurrentCriterionTags As GeoQueryTags
    Dim mobjCurrentCombo As ProjComboRel

    ''' <summary>
    ''' EFM project filename (*.efm)
    ''' </summary>
    ''' <remarks></remarks>
    Private mstrSourcePathname As String = ""
    Private mProjectName As String = ""

    ''' <summary>
    ''' Handle to the EFM application.
    ''' </summary>
    ''' <remarks></remarks>
    Private mHwndEFMeditor As Integer

    Private mBlnShowDisplay2 As Boolean

    Private mOutputDssFile As String = ""

    Private mIsHidden As Boolean = False

    ''' <summary>
    ''' The EFM project path or file name
    ''' </summary>
    ''' <value>Auto-Sets the ProjectName</value>
    ''' <returns>The project filename</returns>
    ''' <remarks></remarks>
    Property SourcePathname() As String Implements IEFM.SourcePathname
        Get
            Return mstrSourcePathname
        End Get
        Set(ByVal Value As String)

            mstrSourcePathname = Value
            ' Replace drops every ".efm" and is case-sensitive: a path ending in Site.efm gives
            ' Site, but Site.EFM stays Site.EFM.
            mProjectName = System.IO.Path.GetFileName(mstrSourcePathname).Replace(".efm", "")
        End Set
    End Property

    ReadOnly Property GetProjectName() As String Implements IEFM.GetProjectName
        Get
            GetProjectName = mProjectName
        End Get
    End Property

    Public Property LoadedModelData() As ModelData Implements IEFM.LoadedModelData
        Get
            LoadedModelData = mModelData
        End Get
        Set(ByVal Value As ModelData)
            mModelData = Value
        End Set
    End Property

    'Gets or sets the working folder
    Public Property WorkingPath() As String Implements IEFM.WorkingPath
        Get
            ' With no project loaded the getter returns an empty string and raises a status
            ' message instead of throwing.
            WorkingPath = String.Empty
            If mModelData Is Nothing Then
                RaiseEvent StatusMessage(String.Format("{0}.", EFM_RM.GetString("01185")), False)
            Else
                WorkingPath = mModelData.WorkingFolder
            End If
        End Get
        Set(ByVal Value As String)
            If mModelData Is Nothing Then
                RaiseEvent StatusMessage(String.Format("{0}.", EFM_RM.GetString("01185")), False)
            Else
                mModelData.WorkingFolder = Value
            End If
        End Set
    End Property

    Public Property CurrentCriterion() As Criterion Implements IEFM.CurrentCriterion
        Get
            CurrentCriterion = mobjCurrentCriterion
        End Get
        Set(ByVal Value As Criterion)
            mobjCurrentCriterion = Value
        End Set
    End Property

    Public Property CurrentCriterionTags() As GeoQueryTags Implements IEFM.CurrentCriterionTags
        Get
            CurrentCriterionTags = mcolCurrentCriterionTags
        End Get
        Set(ByVal Value As GeoQueryTags)
            mcolCurrentCriterionTags = Value
        End Set
    End Property

    Public Property CurrentCombo() As ProjComboRel Implements IEFM.CurrentCombo
        Get
            CurrentCombo = mobjCurrentCombo
        End Get
        Set(ByVal Value As ProjComboRel)
            mobjCurrentCombo = Value
        End Set
    End Property

    ReadOnly Property EFMVersion() As String Implements IEFM.EFMVersion
        Get
            Return My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

        End Get
    End Property

    Public Sub SetModelData(ByVal objModelData As ModelData, ByVal SourcePathnameIn As String) Implements IEFM.SetModelData
        ' The criterion and combo are cleared because they belong to the previous model, but the
        ' criterion tags are kept.
        mobjCurrentCriterion = Nothing
        mobjCurrentCombo = Nothing
        mModelData = objModelData
        SourcePathname = SourcePathnameIn
    End Sub

    ''' <summary>
    ''' Opens the project
    ''' </summary>
    ''' <param name="strPathName">Full path name of the EFM project file</param>
    ''' <remarks></remarks>
    Public Sub openProject(ByRef strPathName As String) Implements IEFM.openProject

        Dim objModelData = New ModelData()

        RaiseEvent StatusMessage(String.Format("{0}", EFM_RM.GetString("01186")), False)
        ' The file is read into a new object before SetModelData, so if ReadFrom throws, the
        ' project loaded earlier stays in place.
        objModelData.ReadFrom(strPathName)

        SetModelData(objModelData, strPathName)

        SourcePathname = strPathName

        RaiseEvent StatusMessage(String.Format("{0}", EFM_RM.GetString("01187")), False)
    End Sub

    ''' <summary>
    ''' Creates a new EFM project
    ''' </summary>
    ''' <param name="strPathName">Full path name of the EFM project file</param>
    ''' <remarks></remarks>
    Public Sub createProject(ByRef strPathName As String) Implements IEFM.createProject
        ' The new model exists only in memory; nothing is written until SaveProject writes it to
        ' this pathname.
        Dim objModelData = New ModelData()

        SetModelData(objModelData, strPathName)

    End Sub

    Public Sub SaveProject() Implements IEFM.SaveProject
        If mModelData Is Nothing Then
            RaiseEvent StatusMessage(String.Format("{0}.", EFM_RM.GetString("01185")), False)
        Else
            mModelData.WriteTo(mstrSourcePathname)
            RaiseEvent StatusMessage(String.Format("{0}", EFM_RM.GetString("01188")), False)
        End If
    End Sub


    '17Feb2008
    '   Any variant<v> can not be an argument to the procedure if used by C#,python,or
    '.           You will now get the error "Type mismatch: cannot convert string to variant in call by reference<r>"

    'COM does not run in its own thread so these procs do not return until the process is complete

    Sub Compute_WATPlan_Historical(ByRef EFMProjectFolder As String, ByRef EFMProjectFile As String, Optional ByRef blnDisplayOutput As Boolean = False, Optional ByRef blnHideCompute As Boolean = False) Implements IEFM.Compute_WATPlan_Historical
        'This sub preforms the same as the Compute sub with the ability to specify the Project File and Show the Display in EFM.

        openProject(EFMProjectFolder + System.IO.Path.DirectorySeparatorChar + EFMProjectFile)
        ' This flag decides whether the editor opens on the Results tab when the compute finishes.
        mBlnShowDisplay2 = blnDisplayOutput
        Compute(blnHideCompute)

    End Sub


    ''' <summary>
    ''' Performs the same function as the Compute subroutine, but specifies
    ''' the paths rather than wat file.  Input as the QZ data, however 
    ''' </summary>
    ''' <param name="EFMProjectFolder"></param>
    ''' <param name="EFMProjectFile"></param>
    ''' <param name="StartDateTime"></param>
    ''' <param name="EndDateTime"></param>
    ''' <param name="strFlowRegimeName"></param>
    ''' <param name="InputDSS_Txt_File"></param>
    ''' <param name="OutputDSSFile"></param>
    ''' <param name="DssPathNameFlow"></param>
    ''' <param name="DssPathNameStageRating"></param>
    ''' <param name="blnHideCompute"></param>
    ''' <remarks></remarks>
    Sub Compute_WATPlan(ByVal EFMProjectFolder As String, ByVal EFMProjectFile As String, _
            ByVal StartDateTime As Date, ByVal EndDateTime As String, _
            ByRef strFlowRegimeName As String, ByRef InputDSS_Txt_File As String, _
            ByRef OutputDSSFile As String, ByRef DssPathNameFlow As String, _
            ByRef DssPathNameStageRating As String, Optional ByRef blnHideCompute As Boolean = False) Implements IEFM.Compute_WATPlan

        'This sub preforms the same as the Compute sub with the ability to specify the Project File and Show the Display in EFM.

        openProject(EFMProjectFolder + System.IO.Path.DirectorySeparatorChar + EFMProjectFile)

        ' All time-series records are cleared so the single record built below, at index 1, is the
        ' only input to the compute.
        RemoveAllQZDate()

        Dim lngIndex As Integer = 1
        Dim datStarting As Date = StartDateTime
        ' CDate parses the end text with the current culture, so the caller must send it in that
        ' format.
        Dim datEnding As Date = CDate(EndDateTime)

        ' Output is stored only when an input file is given and it differs from the output file;
        ' the record is marked as reference and active.
        CreateQZFromInput(lngIndex, datStarting, datEnding, strFlowRegimeName, InputDSS_Txt_File, OutputDSSFile, DssPathNameFlow, DssPathNameStageRating, Not (InputDSS_Txt_File = OutputDSSFile Or InputDSS_Txt_File = ""), True, True)

        ' Math.Max keeps Substring valid for names shorter than four characters. The extension
        ' test ignores case. With no output file, a .dss input doubles as the output.
        If OutputDSSFile = "" And InputDSS_Txt_File.Substring(Math.Max(InputDSS_Txt_File.Length - 4, 0)).ToLower = ".dss" Then
            mOutputDssFile = InputDSS_Txt_File
        Else
            mOutputDssFile = OutputDSSFile
        End If

        ' Always true here, so completion opens the editor on the Results tab.
        mBlnShowDisplay2 = True
        Compute(blnHideCompute)
    End Sub


    ''' <summary>
    ''' Flow and stage data are copied or converted before the dates and specs are written, and the
    ''' record is read back into QZData(lngIndex) last.
    ''' </summary>
    Private Sub CreateQZFromInput(ByRef lngIndex As Integer, ByVal StartDateTime As Date, ByVal EndDateTime As Date, ByRef strFlowRegimeName As String, ByRef InputDSS_Txt_File As String, ByRef OutputDSSFile As String, ByRef DssPathNameFlow As String, Optional ByRef DssPathNameStageRating As String = "", Optional ByRef blnStoreOutput As Boolean = False, Optional ByRef isRef As Boolean = False, Optional ByRef isActive As Boolean = True)

        'clsDom2Dss is the class module that allows us to do this.
        'It contains the typPathname type that defines part A to F in the DSS Path

        Dim dpnFlow As clsDom2Dss.typPathname 'Must give initial value
        Dim dpnStage As clsDom2Dss.typPathname 'Must give initial value
        Dim elemFileLocation As XmlElement

        elemFileLocation = CreateElementFileLocation(CStr(lngIndex), strFlowRegimeName, InputDSS_Txt_File, isRef, isActive)

        ' For input that is not .dss, no DSS path attributes are set and only the dates are
        ' written.
        If InputDSS_Txt_File.Substring(Math.Max(InputDSS_Txt_File.Length - 4, 0)).ToLower = ".dss" Then

            dpnFlow = GetPathNameFromPath(DssPathNameFlow)
            dpnStage = GetPathNameFromPath(DssPathNameStageRating)

            ' This must run before IsRatingCurve, because it writes the RatingCurve attribute that
            ' IsRatingCurve parses.
            SetPathFromDssPathNames(elemFileLocation, dpnFlow, dpnStage)
            StoreWATToRTS(InputDSS_Txt_File, OutputDSSFile, dpnFlow, StartDateTime, EndDateTime, blnStoreOutput)

            ' A FLOW-STAGE stage record is paired data and is copied as such; any other stage
            ' record is a regular series like the flow.
            If Not IsRatingCurve(elemFileLocation) Then
                StoreWATToRTS(InputDSS_Txt_File, OutputDSSFile, dpnStage, StartDateTime, EndDateTime, blnStoreOutput)
            Else
                StoreWATToPD(InputDSS_Txt_File, OutputDSSFile, dpnStage, blnStoreOutput)

            End If

        End If

        Dim datStarting2 As Date
        Dim datEnding2 As Date
        datStarting2 = StartDateTime
        datEnding2 = EndDateTime
        ' The same alignment is used in StoreWATToRTS, so the stored start matches the start of
        ' the written series.
        AlignDates(datStarting2, datEnding2)
        ' The stored ending is the last whole day included. An end of 03/20 06:00 aligns to 03/21
        ' 00:00 and is stored as 03/20 00:00.
        SetFileLocationDates(elemFileLocation, datStarting2, datEnding2.AddDays(-1))

        mModelData.QZData(lngIndex).ReadSpecsFrom(elemFileLocation)

    End Sub
    '#################################################################

    Private Function StoreWATToPD(ByRef InputDSSFile As String, ByRef OutputDSSFile As String, ByRef pn As clsDom2Dss.typPathname, ByRef blnStoreOutput As Boolean)

        Dim datStarting As Integer = Nothing
        Dim strC1unit As String = ""
        Dim strC1type As String = ""
        Dim strC2unit As String = ""
        Dim strC2type As String = ""

        Dim strClabel() As String = {}
        Dim sngValues() As Single = {}

        ' Paired data is copied only when output is requested to a different file; otherwise
        ' nothing is read or written.
        If blnStoreOutput And InputDSSFile <> OutputDSSFile Then

            PDRead(InputDSSFile, pn, datStarting, strC1unit, strC1type, strC2unit, strC2type, sngValues, strClabel)
            PDStore(OutputDSSFile, pn, datStarting, strC1unit, strC1type, strC2unit, strC2type, sngValues, strClabel)


        End If

    End Function

    ' Flow units will be english.
    Private Function StoreWATToRTS(ByRef InputDSSFile As String, ByRef OutputDSSFile As String, ByRef pn As clsDom2Dss.typPathname, ByRef StartDateTime As Date, ByRef EndDateTime As Date, ByRef blnStoreOutput As Boolean)

        Dim strUnits As String = ""
        Dim strType As String = ""

        Dim sngValues() As Single = {}

        Dim datStarting As Date = StartDateTime
        Dim datEnding As Date = EndDateTime

        AlignDates(datStarting, datEnding)

        '28May2010 willing to sacrefice 1 minute resolution for the sake of not seeing .5 minutes in model
        ' willing to sacrefice 60 min resolution for the sake of not seeing limation
        TransFormSeries1Day(InputDSSFile, pn, datStarting, datEnding, sngValues, strUnits, strType)
        ' The daily series is written back into the input file as period averages, and into the
        ' output file only under the condition below.
        RTSStore(InputDSSFile, pn, datStarting, sngValues, strUnits, "PER-AVG")

        If blnStoreOutput _
           And InputDSSFile <> OutputDSSFile Then
            RTSStore(OutputDSSFile, pn, datStarting, sngValues, strUnits, "PER-AVG")

        End If
    End Function

    Private Sub RemoveAllQZDate()

        mModelData.TimeSeriesRecords.Clear()

    End Sub

    Private Function PDStore(ByRef InputDSSFile As String, ByRef pn As clsDom2Dss.typPathname, ByRef lngNord As Integer, ByRef strC1unit As String, ByRef strC1type As String, ByRef strC2unit As String, ByRef strC2type As String, ByRef sngValues() As Single, ByRef strClabel() As String) As Integer

        Dim lngSTAT As Integer

        Using objDss As New HecDssFile
            With objDss

                lngSTAT = .ZOPEN(InputDSSFile)
                .SuppressErrors = True

                ' The status from ZOPEN is overwritten by the status from the store call, so only
                ' the store result is returned.
                .ZSPD(.FormPathname(pn), lngNord, 1, 1, strC1unit, strC1type, strC2unit, strC2type, sngValues, strClabel, 0, lngSTAT)
            End With
        End Using

        PDStore = lngSTAT
    End Function

    Private Function PDRead(ByRef InputDSSFile As String, ByRef pn As clsDom2Dss.typPathname, ByRef lngNord As Integer, ByRef strC1unit As String, ByRef strC1type As String, ByRef strC2unit As String, ByRef strC2type As String, ByRef sngValues() As Single, ByRef strClabel() As String) As Integer

        Dim lngSTAT As Integer

        Using objDss As New HecDssFile
            With objDss
                lngSTAT = .ZOPEN(InputDSSFile)
                .SuppressErrors = True
                .ZRPD(.FormPathname(pn), lngNord, 1, 1, strC1unit, strC1type, strC2unit, strC2type, sngValues, strClabel, 0, lngSTAT)
            End With
        End Using

        ' Returns the ordinate count, which is read back through lngNord, not the status.
        PDRead = lngNord

    End Function

    Private Function RTSStore(ByRef InputDSSFile As String, ByRef pn As clsDom2Dss.typPathname, ByRef datStarting As Date, ByRef sngValues() As Single, ByRef strUnits As String, ByRef strType As String) As Integer

        Dim lngCount As Integer
        Dim lngStat As Integer

        Dim lngDiv10 As New TransformTS

        lngCount = 0

        Using objDss As New HecDssFile
            With objDss

                lngStat = .ZOPEN(InputDSSFile) 'Open or create the DSS File.
                .SuppressErrors = True
                .ZSRTS(.FormPathname(pn), datStarting, sngValues, strUnits, strType, 0, lngStat) ' Try the original path in the DSS file.
                .ZCLOSE()
            End With
        End Using

        RTSStore = lngCount
    End Function

    Private Sub RTSRead(ByRef InputDSSFile As String, ByRef pn As clsDom2Dss.typPathname, ByRef datStarting As Date, ByRef sngValues() As Single, ByRef strUnits As String, ByRef strType As String)

        Dim lngStat As Integer

        Using objDss As New HecDssFile
            With objDss

                lngStat = .ZOPEN(InputDSSFile) 'Open or create the DSS file.
                .SuppressErrors = True
                .ZRRTS(.FormPathname(pn), datStarting, sngValues, strUnits, strType, 0, lngStat) ' Try the original path in the DSS file.
                .ZCLOSE() ' Close the DSS file.
            End With
        End Using

    End Sub

    ''' <summary>Runs the compute of the loaded project</summary>
    ''' <param name="blnHideCompute">Provide optional tag to hide EFM Compute</param>
    ''' <remarks>Uses defined project output DSS filename (FileLocation)</remarks>
    Sub Compute(Optional ByRef blnHideCompute As Boolean = False) Implements IEFM.Compute
        ' This is set even when no project is loaded, and cancelCompute and displayEFM later pick
        ' the compute object or the form by this flag.
        mIsHidden = blnHideCompute

        If mModelData Is Nothing Then
            RaiseEvent StatusMessage(String.Format("{0}.", EFM_RM.GetString("01185")), False)
        Else

            If mIsHidden Then

                ' Only one of the two runners is kept at a time, so the status, completion and
                ' result lookups follow whichever is non-Nothing.
                mobjfrmCanceller = Nothing
                mobjEFMCompute = New EFMCompute

                With mobjEFMCompute
                    .ModelData = mModelData
                    .ProjectName = mProjectName
                    .OutputDSSFile = mOutputDssFile
                    .BackgroundImageFileName = frmMain.DefInstance.BackgroundImageFilename("efm_arrays_background", mModelData.WorkingFolder)
                    .Init_Now()
                End With
            Else
                mobjEFMCompute = Nothing
                mobjfrmCanceller = New FrmCancellerNew
                With mobjfrmCanceller
                    .ModelData = mModelData
                    .ProjectName = mProjectName
                    .OutputDSSFile = mOutputDssFile
                    ' Reading Handle creates the window handle, so the form can be brought forward
                    ' before Show.
                    SetForegroundWindow(.Handle.ToInt32())
                    .Show(frmMain.DefInstance)
                End With

            End If

        End If
    End Sub

    ''' <summary>
    '''Cancels the compute
    ''' </summary>
    ''' <remarks></remarks>
    Sub cancelCompute() Implements IEFM.cancelCompute

        If mModelData Is Nothing Then
            RaiseEvent StatusMessage(String.Format("{0}.", EFM_RM.GetString("01185")), False)
        Else
            RaiseEvent StatusMessage(String.Format("{0}", EFM_RM.GetString("01189")), False)

            ' Cancel goes to the runner matching the mode of the last Compute call; if that runner
            ' is Nothing, only the status message is sent.
            If mIsHidden Then
                If Not IsNothing(mobjEFMCompute) Then mobjEFMCompute.Cancel()
            Else
                If Not IsNothing(mobjfrmCanceller) Then mobjfrmCanceller.Cancel()
            End If

        End If

    End Sub


    ''' <summary>
    ''' Actives the EFM application window and pulls it to the front.  If the EFM application
    ''' has not yet been open, it is opened.
    ''' </summary>
    ''' <remarks>Display Definitions tab is shown</remarks>
    Sub displayApplication() Implements IEFM.displayApplication
        If mModelData Is Nothing Then
            RaiseEvent StatusMessage(String.Format("{0}.", EFM_RM.GetString("01185")), False)
        Else
            displayEFM(0)
        End If
    End Sub

    ''' <summary>
    ''' Actives the EFM application window and pulls it to the front.  If the EFM application
    ''' has not yet been open, it is opened.
    ''' </summary>
    ''' <remarks>Alternatives tab is shown</remarks>
    Sub editAlternative() Implements IEFM.editAlternative

        If mModelData Is Nothing Then
            RaiseEvent StatusMessage(String.Format("{0}.", EFM_RM.GetString("01185")), False)
        Else
            displayEFM(1)
        End If
    End Sub

    ''' <summary>
    ''' Called by DisplayApplication or EditAlternative to show the EFM editor
    ''' </summary>
    ''' <param name="intTab">
    ''' 0 - Display Definitions
    ''' 1 - Alternatives
    ''' 2 - Results
    ''' </param>
    ''' <remarks></remarks>
    Private Sub displayEFM(ByRef intTab As Integer)
        Dim frm As frmMain
        Dim intResponse As Integer

        frm = New frmMain

        ' If EFM is already running ask whether to close it.
        If GetWindow(mHwndEFMeditor, 0) Then

            intResponse = MessageBox.Show(My.Application.Info.ProductName + " " + EFM_RM.GetString("01190"), _
                        My.Application.Info.ProductName + " " + EFM_RM.GetString("01191") + ".", MessageBoxButtons.YesNo)

            If intResponse = System.Windows.Forms.DialogResult.Yes Then
                closeApplication()
            End If
            ' Either answer leaves without opening a new editor; after closing, the caller must
            ' call again to show it.
            GoTo Exit_Here
        End If

        With frm

            RaiseEvent StatusMessage(String.Format("{0}", EFM_RM.GetString("01192")), False)
            .mobjEFM = Me
            frmMain.DefInstance = frm
            .SetModelData(mModelData, mstrSourcePathname)

            'Get a handle to efmeditor
            SetForegroundWindow(.Handle.ToInt32())
            ' This handle is what later calls use to detect or close this editor.
            mHwndEFMeditor = .Handle.ToInt32()

            SSTabHelper.SetSelectedIndex(.SSTab1, intTab)

            If intTab = 2 Then
                If Me.mBlnShowDisplay2 Then

                    frm.IsWATOutput = True
                    frm.HideMenus()
                Else
                    frm.IsWATOutput = False
                End If

                If Me.mIsHidden Then
                    If IsNothing(mobjEFMCompute) Then
                        ' With no compute run in this mode, the results browser shows a blank
                        ' page.
                        frm.brwReports.Navigate(New System.Uri("about:blank"))
                    Else
                        frm.brwReports.Navigate(New System.Uri(mobjEFMCompute.LastOutputXMLFilename))
                    End If
                Else
                    If IsNothing(mobjfrmCanceller) Then
                        frm.brwReports.Navigate(New System.Uri("about:blank"))

                    Else
                        frm.brwReports.Navigate(New System.Uri(mobjfrmCanceller.LastOutputXMLFilename))
                    End If
                End If

            End If

            ' 5 is the Win32 SW_SHOW command.
            ShowWindow(.Handle.ToInt32(), 5)
            RaiseEvent StatusMessage(String.Format("{0}", EFM_RM.GetString("01193")), False)

        End With
Exit_Here:
        Exit Sub

    End Sub
    ''' <summary>
    ''' Closes the EFM application
    ''' </summary>
    ''' <remarks></remarks>
    Sub closeApplication() Implements IEFM.closeApplication
        ' -1 means no editor has been opened or it was already closed.
        If mHwndEFMeditor <> -1 Then
            If GetWindow(mHwndEFMeditor, 0) Then
                ' 16 is the Win32 WM_CLOSE message; the handle is reset only after it is sent to a
                ' live window.
                Call SendMessage(mHwndEFMeditor, 16, 0, 0)
                RaiseEvent StatusMessage(String.Format("{0}", EFM_RM.GetString("01194")), False)
                mHwndEFMeditor = -1
            End If
        End If
    End Sub

    Public Sub New()
        MyBase.New()

        ' The resource manager is shared, so the language is loaded only by the first instance in
        ' the process; the default is en-US when the registry has no value.
        If IsNothing(EFM_RM) Then
            ' The language file is the program's own, beside EFM.exe (where it was loaded from, also
            ' when shadow-copied), not in the host's folder.
            SetGUILanguage(New clsLanguage With {.Name = "English (GARNEMEX)", .LanguageFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(New Uri(GetType(frmMain).Assembly.CodeBase).LocalPath), "EFMLanguage_GARNEMEX.txt"), .LanguageCulture = RegistryAccess.GetStringRegistryValue("Language", "en-US")})
        End If


        ' -1 marks that no editor window is known yet.
        mHwndEFMeditor = -1

    End Sub

    ''' <summary>
    ''' Forwards the compute progress to the clients
    ''' </summary>
    ''' <param name="sngPercent">Progress Percentage: 
    ''' 0.0 to 1.0 where 
    ''' 1.0 equals 100%, 
    ''' 0.5 equals 50% etc
    ''' </param>
    ''' <remarks></remarks>
    Private Sub mobjCanceller_ComputeStatus( _
        ByVal sngPercent As Single) Handles mobjEFMCompute.ComputeStatus, mobjfrmCanceller.ComputeStatus
        ' sngPercent runs from 0.0 to 1.0, where 0.5 means half done.
        RaiseEvent ComputeStatus(sngPercent)
    End Sub

    Private Sub mobjCanceller_StatusMessage(ByVal Message As String, ByVal Flash As Boolean) Handles mobjEFMCompute.StatusMessage, mobjfrmCanceller.StatusMessage
        ' The Flash flag from the source is dropped; clients always receive False.
        RaiseEvent StatusMessage(Message, False)
    End Sub

    ''' <summary>
    ''' Creates a FileLocations element
    ''' </summary>
    ''' <param name="intTSID"></param>
    ''' <param name="strIdentifier"></param>
    ''' <param name="strTimeSeriesRecordFile"></param>
    ''' <param name="isRef"></param>
    ''' <param name="isActive"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateElementFileLocation(ByRef intTSID As Integer, _
            ByRef strIdentifier As String, ByRef strTimeSeriesRecordFile As String, _
            ByRef isRef As Boolean, ByRef isActive As Boolean) As XmlElement
        ' A new document per call serves only as the factory for the element, which is never
        ' appended to it.
        Dim objDOMDoc As XmlDocument
        Dim objElement As XmlElement

        objDOMDoc = New XmlDocument

        objElement = objDOMDoc.CreateElement("FileLocations")
        ' Attributes are lower-case "true"/"false", the form later read back with CBool.
        objElement.SetAttribute("active", isActive.ToString.ToLower)
        objElement.SetAttribute("reference", isRef.ToString.ToLower)
        objElement.SetAttribute("ID", intTSID)

        Dim dssNode As XmlElement = objDOMDoc.CreateElement("Identifier")
        dssNode.InnerText = strIdentifier
        objElement.AppendChild(dssNode)

        dssNode = objDOMDoc.CreateElement("TimeSeriesRecordFile")
        dssNode.InnerText = strTimeSeriesRecordFile
        objElement.AppendChild(dssNode)

        ' An empty DSSinfo child is required, because the path, date and rating-curve steps all
        ' select it by name.
        objElement.AppendChild(objDOMDoc.CreateElement("DSSinfo"))

        Return objElement
    End Function

    ''' <summary>
    ''' Retreive the A to F path parts and set them in a type variable.
    ''' </summary>
    ''' <param name="strDssRecPathName">The Path of the DSS Record </param>
    ''' <returns>clsDom2Dss.typPathname</returns>
    ''' <remarks></remarks>
    Private Function GetPathNameFromPath(ByRef strDssRecPathName As String) _
        As clsDom2Dss.typPathname

        Dim szTemp() As String
        Dim dpn As clsDom2Dss.typPathname

        ' A path such as /A/B/C/D/E/F/ splits with an empty first element, so parts A to F sit at
        ' indexes 1 to 6. An input with fewer than six slashes, including an empty string, throws
        ' IndexOutOfRangeException.
        szTemp = strDssRecPathName.Split("/"c)
        dpn.A = szTemp(1)
        dpn.B = szTemp(2)
        dpn.C = szTemp(3)
        dpn.D = szTemp(4)
        dpn.E = szTemp(5)
        dpn.F = szTemp(6)

        Return dpn
    End Function

    ''' <summary>
    ''' Sets the flow and stage path parts on the DSSinfo element
    ''' </summary>
    ''' <param name="elemFileLocation">The FileLocations element to work with.</param>
    ''' <param name="pn"></param>
    ''' <param name="pnstage"></param>
    ''' <remarks></remarks>
    Private Sub SetPathFromDssPathNames(ByRef elemFileLocation As XmlElement, ByRef pn As clsDom2Dss.typPathname, ByRef pnstage As clsDom2Dss.typPathname)
        Dim objElement As Xml.XmlElement
        objElement = CType(elemFileLocation.SelectSingleNode("DSSinfo"), XmlElement)

        ' Emptied here and filled in by SetFileLocationDates once the dates are aligned.
        objElement.SetAttribute("starting", "")
        objElement.SetAttribute("ending", "")


        objElement.SetAttribute("ApartFlow", pn.A)
        objElement.SetAttribute("ApartStage", pnstage.A)

        objElement.SetAttribute("BpartFlow", pn.B)
        objElement.SetAttribute("BpartStage", pnstage.B)

        objElement.SetAttribute("FpartFlow", pn.F)
        objElement.SetAttribute("FpartStage", pnstage.F)

        objElement.SetAttribute("CpartFlow", pn.C)
        objElement.SetAttribute("CpartStage", pnstage.C)

        ' The comparison is exact and case-sensitive, so only a stage C part of FLOW-STAGE marks a
        ' rating curve.
        If pnstage.C = "FLOW-STAGE" Then
            objElement.SetAttribute("RatingCurve", "true")
        Else
            objElement.SetAttribute("RatingCurve", "false")
        End If

        objElement = Nothing

    End Sub


    Private Sub SetFileLocationDates(ByRef elemFileLocation As XmlElement, ByRef strStartDate As Date, ByRef strEndDate As Date)
        Dim objElement = CType(elemFileLocation.SelectSingleNode("DSSinfo"), XmlElement)
        objElement.SetAttribute("starting", strStartDate.ToString("MM/dd/yyyy hh:mm:ss", Globalization.CultureInfo.InvariantCulture))
        objElement.SetAttribute("ending", strEndDate.ToString("MM/dd/yyyy hh:mm:ss", Globalization.CultureInfo.InvariantCulture))

    End Sub

    ' Get the flow rating curve attribute value.
    Private Function IsRatingCurve(ByRef elemFileLocation As XmlElement) As Boolean

        ' CBool throws if the attribute is missing or empty, which is the case when
        ' SetPathFromDssPathNames has not run.
        Return CBool(CType(elemFileLocation.SelectSingleNode("DSSinfo"), XmlElement).GetAttribute("RatingCurve"))

    End Function

    ' Gets the number of minutes.
    Private Function Interval(ByRef strEPart As String) As Integer
        Interval = 0

        ' Maps a DSS E part to its length in minutes: 1DAY is 24 × 60 = 1440. Any other text
        ' raises error 5.
        Select Case strEPart.Trim
            Case "1DAY"
                Interval = 1440

            Case "12HOUR"
                Interval = 720
            Case "8HOUR"
                Interval = 480
            Case "6HOUR"
                Interval = 360
            Case "4HOUR"
                Interval = 240
            Case "3HOUR"
                Interval = 180
            Case "2HOUR"
                Interval = 120
            Case "1HOUR"
                Interval = 60
            Case "30MIN"
                Interval = 30
            Case "20MIN"
                Interval = 20
            Case "15MIN"
                Interval = 15
            Case "10MIN"
                Interval = 10
            Case "5MIN"
                Interval = 5
            Case "4MIN"
                Interval = 4
            Case "3MIN"
                Interval = 3
            Case "2MIN"
                Interval = 2
            Case "1MIN"
                Interval = 1

            Case Else
                Err.Raise(5, , EFM_RM.GetString("01195") & ": " & strEPart)

        End Select


    End Function

    'Used to remove the milliseconds that cause the mis-
    'alignment of the historical and simulated data series.
    Private Sub AlignDates(ByRef StartDate As Date, ByRef EndDate As Date)

        ' Both dates are cut to midnight. A start of 03/15 14:30:45.5 becomes 03/15 00:00:00. An
        ' end that lies past its own midnight moves to the next midnight, and an end already at
        ' midnight is kept.
        Dim sstruc As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
        'Remove milliseconds from start dates. 
        StartDate = Date.Parse(StartDate.ToString("MM/dd/yyyy 00:00:00", sstruc), System.Globalization.CultureInfo.InvariantCulture)

        'Make sure that the seconds from the end dates are 0.
        Dim sRef As String = EndDate.ToString("MM/dd/yyyy 00:00:00", sstruc)

        If DateDiff("n", EndDate, Date.Parse(sRef, System.Globalization.CultureInfo.InvariantCulture)) <> 0 Then
            EndDate = Date.Parse(EndDate.AddDays(1).ToString("MM/dd/yyyy 00:00:00", sstruc), System.Globalization.CultureInfo.InvariantCulture)
        End If

    End Sub

    Private Sub mobjfrmCanceller_YoImDone() Handles mobjfrmCanceller.YoImDone, mobjEFMCompute.YoImDone

        ' Clients are told the compute is complete before the editor opens, and the editor opens
        ' on Results only when the display flag is set.
        RaiseEvent ComputeComplete()
        If mBlnShowDisplay2 Then displayEFM(2)

    End Sub
End Class
