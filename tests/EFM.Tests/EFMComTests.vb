Imports System.Threading
Imports System.Windows.Forms
Imports EFM
Imports EFMEditorLib
Imports EFMEngine

' EFMCom driven as a host drives it. The compute posts its events to the windows of the thread
' that started it, so each test gives its thread a window context and lets them through while it
' waits for ComputeComplete; the program's texts are read in the thread's culture, so each test
' thread takes the program's, as the thread that loaded them did.
Public Class EFMComTests
    Implements IDisposable

    Private ReadOnly mFolder As String = NewTempFolder("EFMComTests")
    Private ReadOnly mContext As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly mUICulture As Globalization.CultureInfo = Thread.CurrentThread.CurrentUICulture
    Private ReadOnly mMessages As New List(Of String)
    Private ReadOnly mProgress As New List(Of Single)
    Private mComplete As Boolean
    Private WithEvents mEFM As EFMCom

    Public Sub New()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        mEFM = New EFMCom
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(strCulture)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DisposeDefaultMainWindow()
        SynchronizationContext.SetSynchronizationContext(mContext)
        Thread.CurrentThread.CurrentUICulture = mUICulture
        Directory.Delete(mFolder, True)
    End Sub

    Private Sub mEFM_StatusMessage(ByVal Message As String, ByVal Flash As Boolean) Handles mEFM.StatusMessage
        mMessages.Add(Message)
    End Sub

    Private Sub mEFM_ComputeStatus(ByVal sngVal As Single) Handles mEFM.ComputeStatus
        mProgress.Add(sngVal)
    End Sub

    Private Sub mEFM_ComputeComplete() Handles mEFM.ComputeComplete
        mComplete = True
    End Sub

    Private Sub WaitForCompute()
        Assert.True(WaitFor(Function() mComplete), String.Join(Environment.NewLine, mMessages))
    End Sub

    ' Daily flows from 1 October 1999 to 30 September 2001.
    Private Shared ReadOnly First As Date = #10/1/1999#
    Private Shared ReadOnly Flows() As Single = Enumerable.Range(0, (#9/30/2001# - #10/1/1999#).Days + 1).Select(Function(i) CSng(10 + i Mod 30)).ToArray

    Private Sub WriteSeries(ByVal strFile As String, ByVal strF As String, ByVal sngFactor As Single)
        WriteDss(strFile, $"/R/LOC/FLOW//1DAY/{strF}/", First, Flows.Select(Function(v) v * sngFactor).ToArray)
        WriteDss(strFile, $"/R/LOC/STAGE//1DAY/{strF}/", First, Flows.Select(Function(v) v * sngFactor / 10).ToArray, "FT", "INST-VAL")
    End Sub

    ' A project of one flow regime, Base, and the median flow of 1-5 March.
    Private Function WriteProject() As String
        Dim strInput As String = Path.Combine(mFolder, "input.dss")
        WriteSeries(strInput, "OBS", 1)
        Dim objModel As New ModelData With {.WorkingFolder = Path.Combine(mFolder, "out")}
        objModel.AddTimeSeriesRecord("Base")
        objModel.set_TimeSeriesRecordFile(1, strInput)
        objModel.QZData(1).SetDSSInfo("R", "R", "LOC", "LOC", "FLOW", "STAGE", "OBS", "OBS", "", "1DAY", First, #9/30/2001#, "0")
        objModel.ReferenceTimeSeriesRecord = 1
        objModel.AddCriterion("Median")
        With objModel.CriterionByIndex(1)
            .SeasonalLimitWanted = True : .SeasonStart = "03/01" : .SeasonEnd = "03/05"
            .TimeSeriesSpec.Wanted(0) = True : .TimeSeriesSpec.ExceedancePct = 50
        End With
        Dim strProject As String = Path.Combine(mFolder, "River.efm")
        objModel.WriteTo(strProject)
        Return strProject
    End Function

    Private Function Results() As XmlDocument
        Dim objDoc As New XmlDocument
        objDoc.Load(Path.Combine(mEFM.WorkingPath, "efmoutput.xml"))
        Return objDoc
    End Function

    <Fact>
    Public Sub ComputesAnOpenedProjectHidden()
        mEFM.openProject(WriteProject())
        mEFM.Compute(True)
        WaitForCompute()
        Assert.Equal(100, mProgress.Last)
        Assert.NotNull(Results().SelectSingleNode("/output/finalresults/FQrelationship[@name='Median']/dataset[@name='Base']/QZ"))
    End Sub

    ' A visible compute flashes the status line of the main window that owns it, and a click on it
    ' cancels the run, which the status then tells. Without a window's context, which its window
    ' would install, the run goes on within that window's Shown, so the cancel comes at its next
    ' step.
    <Fact>
    Public Sub AClickOnTheFlashingStatusLineCancelsAVisibleCompute()
        mEFM.openProject(WriteProject())
        mMessages.Clear()
        Dim frm As frmMain = frmMain.DefInstance
        AddHandler mEFM.StatusMessage, Sub(message As String, flash As Boolean) If frm.tmrFlashCancel.Enabled Then frm.msg.PerformClick()
        WindowsFormsSynchronizationContext.AutoInstall = False
        Try
            SynchronizationContext.SetSynchronizationContext(Nothing)
            mEFM.Compute(False)
            Assert.True(WaitFor(Function() mMessages.Count >= 2))
        Finally
            WindowsFormsSynchronizationContext.AutoInstall = True
        End Try
        Assert.Equal({"Reading from time series record ""Base""", "Computation cancelled"}, mMessages)
        Assert.Equal("Computation cancelled", frm.msg.Text)
        Assert.False(mComplete)
        Assert.False(File.Exists(Path.Combine(mEFM.WorkingPath, "efmoutput.xml")))
    End Sub

    <Fact>
    Public Sub ComputeWATPlanPutsTheDailySeriesInTheOutputFileAndComputesIt()
        WriteProject()
        Dim strPlan As String = Path.Combine(mFolder, "plan.dss")
        Dim strOutput As String = Path.Combine(mFolder, "output.dss")
        WriteSeries(strPlan, "PLAN", 2)
        mEFM.Compute_WATPlan(mFolder, "River.efm", First, "10/1/2001", "Plan", strPlan, strOutput, "/R/LOC/FLOW/01JAN1999/1DAY/PLAN/", "/R/LOC/STAGE//1DAY/PLAN/", True)
        WaitForCompute()

        ' The output file holds the plan's daily flows from its start to the day before its end.
        Dim sngRead(Flows.Length) As Single
        Dim strUnits As String = "", strType As String = "", intStatus As Integer
        Using objDss As New HecDssFile
            objDss.ZOPEN(strOutput)
            objDss.ZRRTS("/R/LOC/FLOW//1DAY/PLAN/", First, sngRead, strUnits, strType, 0, intStatus)
        End Using
        Assert.Equal(Flows.Select(Function(v) v * 2), sngRead.Take(Flows.Length))
        Assert.Equal(-901, sngRead(Flows.Length))
        Assert.Equal("PER-AVG", strType)

        Assert.NotNull(Results().SelectSingleNode("/output/finalresults/FQrelationship[@name='Median']/dataset[@name='Plan']/QZ"))
        ' The editor opens on the results as the program's main window.
        Assert.True(frmMain.DefInstance.Visible)
        Assert.Equal(2, frmMain.DefInstance.SSTab1.SelectedIndex)
    End Sub

    <Fact>
    Public Sub ComputeWATPlanTurnsAnHourlyPlanSeriesIntoDailyMeans()
        WriteProject()
        Dim strPlan As String = Path.Combine(mFolder, "plan.dss")
        Dim strOutput As String = Path.Combine(mFolder, "output.dss")
        ' 1-5 March 2000, the reading closing hour h of day d flowing 10 (d + 1) + h: the days'
        ' means are 21.5 to 61.5, a day's last reading stamped 00:00 of the next.
        Dim sngHourly() As Single = Enumerable.Range(0, 5 * 24).Select(Function(i) CSng(10 * (i \ 24 + 1) + i Mod 24)).ToArray
        WriteDss(strPlan, "/R/LOC/FLOW//1HOUR/PLAN/", #3/1/2000 1:00:00 AM#, sngHourly)
        WriteDss(strPlan, "/R/LOC/STAGE//1HOUR/PLAN/", #3/1/2000 1:00:00 AM#, sngHourly.Select(Function(v) v / 10).ToArray, "FT", "INST-VAL")
        mEFM.Compute_WATPlan(mFolder, "River.efm", #3/1/2000#, "3/6/2000", "Plan", strPlan, strOutput, "/R/LOC/FLOW//1HOUR/PLAN/", "/R/LOC/STAGE//1HOUR/PLAN/", True)
        WaitForCompute()

        Dim sngRead(4) As Single
        Dim intStatus As Integer
        Using objDss As New HecDssFile
            objDss.ZOPEN(strOutput)
            objDss.ZRRTS("/R/LOC/FLOW//1DAY/PLAN/", #3/1/2000#, sngRead, "", "", 0, intStatus)
        End Using
        Assert.Equal(New Single() {21.5, 31.5, 41.5, 51.5, 61.5}, sngRead)
        Assert.Equal("41.5", Results().SelectSingleNode("/output/finalresults/FQrelationship[@name='Median']/dataset[@name='Plan']/QZ/@Q").Value)
    End Sub

    <Fact>
    Public Sub AnEditInTheEditorOpenedOnTheRelationshipPageIsKeptAfterATabChange()
        mEFM.openProject(WriteProject())
        mEFM.editAlternative()
        Dim frm As frmMain = frmMain.DefInstance
        Assert.Equal(1, frm.SSTab1.SelectedIndex)
        frm.txtSeasonLimit(2).Text = "03/03"
        frm.SSTab1.SelectedIndex = 2
        frm.SSTab1.SelectedIndex = 1
        frm.Dispose()
        Assert.Equal("03/03", mEFM.LoadedModelData.CriterionByIndex(1).SeasonEnd)
    End Sub

    <Fact>
    Public Sub AMissingProjectLeavesNothingToComputeAndSaysSo()
        Assert.Throws(Of FileNotFoundException)(Sub() mEFM.openProject(Path.Combine(mFolder, "missing.efm")))
        mEFM.Compute(True)
        Assert.Contains(EFM_RM.GetString("01185") & ".", mMessages)
        Assert.False(mComplete)
    End Sub

End Class
