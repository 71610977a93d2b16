Imports System.Threading
Imports System.Windows.Forms
Imports EFM
Imports EFMEditorLib
Imports EFMEngine

' The batch window on a project whose one flow regime reads /BASIN/SITE1/FLOW//1DAY/OBS/ of a DSS
' file holding SITE1, SITE2 and SITE3; each batch run is compared with a single run of the project
' on that record. The compute posts its events to the thread's window context, as in the program.
Public Class BatchRecalculateTests
    Implements IDisposable

    Private ReadOnly mFolder As String = NewTempFolder("BatchRecalculateTests")
    Private ReadOnly mContext As SynchronizationContext = SynchronizationContext.Current
    Private ReadOnly mModel As New ModelData
    Private ReadOnly mEFM As EFMCom

    Public Sub New()
        SetGUILanguage(DefaultLanguage())
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        ' Site k flows 20k + k, in March (5 + day + 3 a year after 2001) * k + k.
        Dim strDss As String = Path.Combine(mFolder, "sites.dss")
        Dim intDays As Integer = (#9/30/2003# - #10/1/2000#).Days + 1
        Dim sngBase() As Single = Enumerable.Range(0, intDays).Select(Function(i) #10/1/2000#.AddDays(i)).
            Select(Function(d) CSng(If(d.Month = 3 AndAlso d.Day <= 5, 5 + d.Day + (d.Year - 2001) * 3, 20))).ToArray
        For k As Integer = 1 To 3
            Dim sngK As Single = k
            WriteDss(strDss, $"/BASIN/SITE{k}/FLOW//1DAY/OBS/", #10/1/2000#, sngBase.Select(Function(v) v * sngK + sngK).ToArray)
        Next
        mModel.AddTimeSeriesRecord("Natural")
        mModel.set_TimeSeriesRecordFile(1, strDss)
        mModel.QZData(1).SetDSSInfo("BASIN", "", "SITE1", "", "FLOW", "", "OBS", "", "", "", #10/1/2000#, #9/30/2003#, "0")
        mModel.ReferenceTimeSeriesRecord = 1
        ' In 1-5 March: the 50 % exceedance flow, and the highest 3-day mean.
        For Each strName As String In {"MarchFQ", "MarchDuration"}
            With mModel.CriterionByIndex(mModel.AddCriterion(strName))
                .SeasonalLimitWanted = True : .SeasonStart = "03/01" : .SeasonEnd = "03/05"
            End With
        Next
        With mModel.CriterionByIndex(1).TimeSeriesSpec
            .Wanted(0) = True : .ExceedancePct = 50 : .AnalysisType = 0
        End With
        With mModel.CriterionByIndex(2)
            .StatisticalQueryWanted(Criterion.QueryOptions.AsInteger) = True
            .DurationDays = 3 : .DurationType = 1 : .DurationCompute = -1 : .DurationSelect = 2
        End With
        mEFM = New EFMCom
        mEFM.SetModelData(mModel, Path.Combine(mFolder, "batch.efm"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The batch's progress window made the default main window; it goes with the test.
        DisposeDefaultMainWindow()
        SynchronizationContext.SetSynchronizationContext(mContext)
        Directory.Delete(mFolder, True)
    End Sub

    ' The results of a single run of the project on site B, run as FrmCancellerNew runs it.
    Private Function SingleRun(ByVal strB As String) As String
        Dim strFile As String = Path.Combine(mFolder, "batch.efm")
        mModel.WriteTo(strFile)
        Dim objModel As New ModelData
        objModel.ReadFrom(strFile)
        objModel.WorkingFolder = Path.Combine(mFolder, "single" & strB)
        objModel.QZData(1).DSSInfo.SetAttribute("BpartFlow", strB)
        Using objCompute As EFMCompute = RunCompute(New EFMCompute With {.WriteInputToDSS = False, .MaxQZJobSize = 1, .WriteRatingCurvesToDSS = False, .WriteRatingsToArraysHDF = False,
                                                   .BackgroundImageFileName = "", .OutputDSSFile = "", .ProjectName = "batch", .ModelData = objModel})
            Assert.True(objCompute.AllOK, objCompute.ErrorMessage)
            Return objCompute.LastOutputXMLFilename
        End Using
    End Function

    Private Shared Function Results(ByVal strFile As String) As String()
        Dim doc As New XmlDocument
        doc.Load(strFile)
        Return doc.SelectNodes("/output/finalresults//QZ").Cast(Of XmlElement).Select(Function(e) e.OuterXml).ToArray
    End Function

    <Fact>
    Public Sub CyclingThroughPartBRunsEachRecordUnderItsName()
        Dim strOut As String = Path.Combine(mFolder, "out")
        Using frm As New frmBatchRecalculate(mFolder, mEFM)
            frm.Show()
            ' The input file is the flow regime's; naming is by part B.
            Find(Of ComboBox)(frm, "cboCycleThrough").SelectedItem = "A"
            Find(Of ComboBox)(frm, "cboCycleThrough").SelectedItem = "B"
            Assert.Equal("/BASIN/*/FLOW//1DAY/OBS/", Find(Of ComboBox)(frm, "cboCycleThroughPathnamePartsByPart").Text)
            Find(Of TextBox)(frm, "txtOutputFolder").Text = strOut
            Find(Of Button)(frm, "cmdApply").PerformClick()
        End Using

        Dim strRun As String = Path.Combine(strOut, "BatchRun")
        Dim lstResults As New List(Of String())
        For Each strB As String In {"SITE1", "SITE2", "SITE3"}
            lstResults.Add(Results(Path.Combine(strRun, strB & "_efmoutput.xml")))
            Assert.Equal(Results(SingleRun(strB)), lstResults.Last())
        Next
        Assert.Equal(3, lstResults.Select(Function(r) String.Join("", r)).Distinct().Count())
        Dim docSummary As New XmlDocument
        docSummary.Load(Path.Combine(strRun, "efmdatasummary.xml"))
        Assert.Equal({"SITE1", "SITE2", "SITE3"}, docSummary.SelectNodes("/Summary/DataSets[@status='ok']/@batchname").Cast(Of XmlNode).Select(Function(n) n.Value))
    End Sub

    <Fact>
    Public Sub AnEmptyOutputFolderIsRefused()
        Dim lstMessages As New List(Of String)
        Using frm As New frmBatchRecalculate(mFolder, mEFM)
            frm.Show()
            ClickWithDialogs(frm, Sub() Find(Of Button)(frm, "cmdApply").PerformClick(),
                Sub(dlg)
                    If dlg.GetType().Name <> "MessageBoxForm" Then Exit Sub
                    lstMessages.Add(CStr(dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dlg)))
                    dlg.Controls.OfType(Of Button).First().PerformClick()
                End Sub)
        End Using
        Assert.Equal({EFM_RM.GetString("01470")}, lstMessages)
    End Sub
End Class
