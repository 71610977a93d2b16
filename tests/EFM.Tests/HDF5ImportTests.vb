Imports System.Globalization
Imports System.Windows.Forms
Imports EFM
Imports EFMEngine

' The HDF5 jobs on a file written here: a table of dates ("ddMMMyyyy HH:mm:ss") and a table of
' three series, one per column. The batch add is driven through its window, the dataset picker
' answered by a timer as a user answers it; pre-processing runs its worker window.
Public Class HDF5ImportTests
    Implements IDisposable

    Private ReadOnly mFolder As String = NewTempFolder("HDF5ImportTests")
    Private ReadOnly mFile As String = Path.Combine(mFolder, "run.hdf")
    Private ReadOnly mEnUS As CultureInfo = CultureInfo.CreateSpecificCulture("en-US")
    Private Const DatesPath As String = "/Results/Dates"
    Private Const FlowPath As String = "/Results/Flow"

    Public Sub New()
        SetGUILanguage(DefaultLanguage())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DisposeDefaultMainWindow()
        Directory.Delete(mFolder, True)
    End Sub

    ' Hourly from 1 Jan 2001 00:00 to 3 Jan 2001 00:00; series c flows c * 100 + the hours since
    ' the start, so its instantaneous daily mean is c * 100 + 12 on day 0 and c * 100 + 36 on day 1.
    Private Function WriteInput() As List(Of Date)
        Dim dates As List(Of Date) = Enumerable.Range(0, 49).Select(Function(h) #1/1/2001#.AddHours(h)).ToList
        Dim flows(dates.Count - 1, 2) As Single
        For h As Integer = 0 To dates.Count - 1
            For c As Integer = 0 To 2
                flows(h, c) = c * 100 + h
            Next
        Next
        Using w As New H5Assist.H5Writer(mFile)
            w.WriteArray(DatesPath, dates.Select(Function(d) d.ToString("ddMMMyyyy HH:mm:ss", mEnUS)).ToArray)
            w.WriteArray(FlowPath, flows)
            w.WriteAttribute(FlowPath, "Units", "cfs")
        End Using
        Return dates
    End Function

    ' The dataset picker: the dataset's node chosen, then Select.
    Private Shared Sub PickDataset(owner As Form, button As String, datasetPath As String)
        ClickWithDialogs(owner, Sub() Find(Of Button)(owner, button).PerformClick(),
            Sub(dlg)
                Dim tv As TreeView = Find(Of TreeView)(dlg, "HDFView")
                tv.SelectedNode = tv.Nodes.Find(datasetPath, True)(0)
                Find(Of Button)(dlg, "cmdOK").PerformClick()
            End Sub)
    End Sub

    ' The batch-add window with the file chosen, the date table and the series table picked.
    Private Function ShowBatchAdd(model As ModelData) As frmHDF5ImportRegime
        Dim frm As New frmHDF5ImportRegime(mFolder) With {.ModelData = model}
        frm.Show()
        Application.DoEvents()
        frm.FilesHDF.Add(mFile)
        frm.EnableGroupBoxes(True)
        Find(Of TextBox)(frm, "txtFlowRegimeInputFileName").Tag = mFile
        Find(Of TextBox)(frm, "txtFlowRegimeInputFileName").Text = Path.GetFileName(mFile)
        Find(Of RadioButton)(frm, "optUseTableInHDF").Checked = True
        PickDataset(frm, "cmdUseTableHDF", DatesPath)
        PickDataset(frm, "cmdHDF_TSTable_1", FlowPath)
        Find(Of TextBox)(frm, "txtFlowRegimeNamingIdentifier").Text = "Q"
        Return frm
    End Function

    <Fact>
    Public Sub BatchAddMakesAnActiveFlowRegimePerColumnOfTheTable()
        Dim dates As List(Of Date) = WriteInput()
        Dim model As New ModelData
        Using frm As frmHDF5ImportRegime = ShowBatchAdd(model)
            Find(Of CheckBox)(frm, "chkMakeActive").Checked = True
            Assert.Equal("cfs", Find(Of TextBox)(frm, "txtUnitsTable1").Text)
            Find(Of Button)(frm, "cmdApply").PerformClick()
        End Using

        Assert.Equal({"Q0", "Q1", "Q2"}, model.TimeSeriesRecords.Select(Function(q) q.TSIdentifier))
        For c As Integer = 0 To 2
            Dim q As QZData = model.QZData(c + 1)
            Assert.True(q.IsHDF5Import AndAlso q.Active)
            Assert.Equal(mFile, q.TimeSeriesRecordFile)
            Assert.Equal(FlowPath, q.HDF5ImportObj.InputTimesSeriesTables(0).Name)
            Assert.False(q.HDF5ImportObj.InputTimeSeriesValues.ColumnRowsUseRows)
            Assert.Equal(CLng(c), q.HDF5ImportObj.InputTimeSeriesValues.ColumnRowsStartOnColumnRowValue)
            Assert.Equal(dates, New HDF5Transform().GetDatesHDF5Import(q.HDF5ImportObj))
        Next
    End Sub

    <Fact>
    Public Sub BatchAddWithATakenNameAddsNothingAndSaysWhy()
        WriteInput()
        Dim model As New ModelData
        model.AddTimeSeriesRecord("Q1")
        Dim intMessages As Integer = 0
        Using frm As frmHDF5ImportRegime = ShowBatchAdd(model)
            ' The message box is answered OK.
            ClickWithDialogs(frm, Sub() Find(Of Button)(frm, "cmdApply").PerformClick(),
                Sub(dlg)
                    intMessages += 1
                    dlg.Controls.OfType(Of Button).First().PerformClick()
                End Sub)
        End Using

        Assert.Equal(1, intMessages)
        Assert.Equal({"Q1"}, model.TimeSeriesRecords.Select(Function(q) q.TSIdentifier))
    End Sub

    <Fact>
    Public Sub PreProcessingWritesTheDailyMeansOfEachSeries()
        WriteInput()
        Dim imp As New HDF5Import With {.InputDateAndTimeUseHDFTable = True, .InputDateAndTimeHDFTableName = DatesPath}
        imp.FlowRegimeInputFiles.Add(mFile)
        imp.InputTimesSeriesTables.Add(New HDF5TimeSeriesTable)
        imp.InputTimeSeriesValues.ColumnRowsUseAll = True
        Dim key As Guid = Guid.NewGuid
        Dim inputs As New Dictionary(Of Guid, HDF5Dataset) From {{key, New HDF5Dataset With {.Path = FlowPath, .Rows = 49, .Cols = 3, .DataType = "Single"}}}
        Dim outputs As New Dictionary(Of Guid, String) From {{key, "DailyFlow"}}

        Using frm As New frmCancellerPreProcess(mFolder, "daily.hdf", imp, outputs, inputs)
            frm.Show()
            frm.Init_Now()
        End Using

        Dim stamps() As String = Nothing
        Dim daily(,) As Single = Nothing
        Using r As New H5Assist.H5Reader(Path.Combine(mFolder, "daily.hdf"))
            r.ReadDataset("Time Date Stamp", stamps)
            r.ReadDataset("DailyFlow", daily)
        End Using
        Assert.Equal({"01Jan2001 00:00:00", "02Jan2001 00:00:00"}, stamps)
        Assert.Equal({2, 3}, {daily.GetLength(0), daily.GetLength(1)})
        For c As Integer = 0 To 2
            Assert.Equal(c * 100 + 12, daily(0, c), 3)
            Assert.Equal(c * 100 + 36, daily(1, c), 3)
        Next
    End Sub

    ' A second browse replaces the file chosen before.
    <Fact>
    Public Sub PreProcessingBrowsedAgainTakesTheNewFile()
        WriteInput()
        Dim strOther As String = Path.Combine(mFolder, "other.hdf")
        File.Copy(mFile, strOther)
        Using frm As New frmHDF5ProcessData(mFolder)
            frm.Show()
            Application.DoEvents()
            For Each strFile As String In {mFile, strOther}
                ClickWithDialogs(frm, Sub() Find(Of Button)(frm, "cmdHDFbrowse").PerformClick(), Sub(dlg) ChooseFile(dlg, strFile))
            Next
            Assert.Equal({strOther}, frm.FilesHDF)
            Assert.Equal("other.hdf", Find(Of TextBox)(frm, "txtFlowRegimeInputFileName").Text)
        End Using
    End Sub

    ' Period averages: 1 Jan means hours 1-24 (c * 100 + 12.5), 2 Jan hours 25-48 (c * 100 + 36.5).
    ' The season of those days in water year 2001, the only one, is its own 50 % exceedance
    ' (Weibull 1 / 2): c * 100 + 24.5. The arrays are limited to column 1.
    <Fact>
    Public Sub FlowRegimesAddedFromHDF5ComputeAndWriteOnlyTheChosenArrays()
        WriteInput()
        Dim model As New ModelData With {.WorkingFolder = Path.Combine(mFolder, "out"), .ArraysFormat = QZData.enuArraysFormat.eXML}
        Using frm As frmHDF5ImportRegime = ShowBatchAdd(model)
            Find(Of CheckBox)(frm, "chkMakeActive").Checked = True
            Find(Of CheckBox)(frm, "chkLimitArrays").Checked = True
            frm.LimitArraySelectedColRows.Add(1)
            Dim dtStart As DateTimePicker = Find(Of DateTimePicker)(frm, "dtStart"), dtEnd As DateTimePicker = Find(Of DateTimePicker)(frm, "dtEnd")
            dtStart.Value = #1/1/2001# : dtStart.Checked = True
            dtEnd.Value = #1/2/2001# : dtEnd.Checked = True
            Find(Of Button)(frm, "cmdApply").PerformClick()
        End Using

        Dim doc As XmlDocument = ComputeSeasonExceedance(model)
        For c As Integer = 0 To 2
            Dim strQ As String = doc.SelectSingleNode($"/output/finalresults/FQrelationship[@name='FQ']/dataset[@name='Q{c}']/QZ/@Q").Value
            Assert.Equal(c * 100 + 24.5, Double.Parse(strQ, CultureInfo.InvariantCulture), 3)
            Assert.Equal(c = 1, File.Exists(Path.Combine(mFolder, "out", "Arrays", $"FQ_Q{c}.xml")))
        Next
    End Sub

    ' Without a period the regime ends on the day its last reading (3 Jan 00:00) closes, 2 Jan; its
    ' flow is in the units typed for the table, CMS, which the project, not SI, turns into CFS.
    <Fact>
    Public Sub FlowRegimeFromHDF5EndsOnTheDayItsLastReadingClosesInTheUnitsTyped()
        WriteInput()
        Dim model As New ModelData With {.WorkingFolder = Path.Combine(mFolder, "out")}
        Using frm As frmHDF5ImportRegime = ShowBatchAdd(model)
            Find(Of CheckBox)(frm, "chkMakeActive").Checked = True
            Find(Of TextBox)(frm, "txtUnitsTable1").Text = "CMS"
            Find(Of Button)(frm, "cmdApply").PerformClick()
        End Using

        Dim dataset As XmlElement = ComputeSeasonExceedance(model).SelectSingleNode("/output/finalresults/FQrelationship[@name='FQ']/dataset[@name='Q0']")
        Assert.Equal("01/02/2001", dataset.GetAttribute("ending"))
        Assert.Equal(24.5 / 0.028316846592, Double.Parse(dataset.SelectSingleNode("QZ/@Q").Value, CultureInfo.InvariantCulture), 2)
    End Sub

    ' Typed over what the picked table gave, the data type and units are saved in the project and
    ' shown again when the regime is edited.
    <Fact>
    Public Sub DataTypeAndUnitsTypedAreSavedAndShownWhenTheRegimeIsEdited()
        WriteInput()
        Dim model As New ModelData
        Using frm As frmHDF5ImportRegime = ShowBatchAdd(model)
            Find(Of TextBox)(frm, "txtDataTypeTable1").Text = "PER-AVER"
            Find(Of TextBox)(frm, "txtUnitsTable1").Text = "CMS"
            Find(Of Button)(frm, "cmdApply").PerformClick()
        End Using
        model.WriteTo(Path.Combine(mFolder, "River.efm"))
        Dim saved As New ModelData
        saved.ReadFrom(Path.Combine(mFolder, "River.efm"))

        Using frm As New frmHDF5ImportRegime(mFolder, saved.QZData(1), 1) With {.ModelData = saved}
            frm.Show()
            Assert.Equal({"PER-AVER", "CMS"}, {Find(Of TextBox)(frm, "txtDataTypeTable1").Text, Find(Of TextBox)(frm, "txtUnitsTable1").Text})
        End Using
    End Sub

    ' The one relationship of the runs: the 50 % exceedance of 1 and 2 Jan, with its arrays; the
    ' results of the run, which must end without an error.
    Private Function ComputeSeasonExceedance(model As ModelData) As XmlDocument
        model.AddCriterion("FQ")
        With model.CriterionByIndex(1)
            .SeasonalLimitWanted = True : .SeasonStart = "01/01" : .SeasonEnd = "01/02"
            .TimeSeriesSpec.Wanted(0) = True : .TimeSeriesSpec.ExceedancePct = 50 : .TimeSeriesSpec.AnalysisType = 0
            .Options(Criterion.Processing.Arrays) = True
        End With
        Dim compute As EFMCompute = RunCompute(New EFMCompute With {.ModelData = model, .ProjectName = "Test"})
        Assert.Equal("", compute.ErrorMessage)
        Dim doc As New XmlDocument
        doc.Load(compute.LastOutputXMLFilename)
        Return doc
    End Function
End Class
