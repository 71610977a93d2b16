' Runs a modal pre-processing pass that copies each selected HDF5 input dataset into one output
' file as a date-stamped series, while letting the user cancel between steps. The constructor
' receives the importer settings and two Guid-keyed maps, one giving each input dataset and the
' other its output path. Init_Now deletes any old output file and runs Execute. Execute turns each
' dataset into a list of row or column indices, splits that list into chunks, and hands every
' index to PopulateFromHDF5, which writes one row or column. All work runs on the UI thread, and
' DoEvents calls let the Cancel click set mBatchCanceled, which the loops poll.
Imports System.IO
Imports EFMEngine

Public Class frmCancellerPreProcess
#Region " Variables "
    Private mfrmParent As frmHDF5ProcessData  'Form that created this cancels form
    Private mstrOutputDir As String
    Private mstrOutputFile As String
	''' <summary>
	''' Set only by cmdCancel_Click and read by Execute between chunks and between rows or columns,
	''' so a cancel takes effect at the next check, not at once.
	''' </summary>
	Private mBatchCanceled As Boolean = False 'Flags to set when breaking the batch processing
	''' <summary>
	''' Becomes True only through ComputeComplete, which Execute calls after every input dataset has
	''' been written.
	''' </summary>
	Private mComputeComplete As Boolean = False 'False indicates bust or cancel 'True indicates complete success
   Private mYoImDone As Boolean = False
	''' <summary>
	''' Counts the input datasets that are finished; it drives the overall progress bar and the
	''' "remaining" label and is never reset.
	''' </summary>
	Private mindexCurrent As Long = 0
    Private mPercentComplete As Single
    Private mHDFImporter As New HDF5Import
    ''' <summary>
    ''' Keyed by the same Guids as mdictOutputPaths; Execute looks up the output path with each
    ''' input key, so every input key must also be present there.
    ''' </summary>
    Private mdictInputDatasets As New Dictionary(Of Guid, HDF5Dataset)
    Private mdictOutputPaths As New Dictionary(Of Guid, String)
#End Region
#Region " UI Setup "
    Public Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("00569")

        lblDescription.Text = EFM_RM.GetString("00570")
        lblNumberRuns.Text = EFM_RM.GetString("00571")
        ToolStripStatusLabelTotal.Text = EFM_RM.GetString("00572")
        lblCurrentAnalysisStatus.Text = EFM_RM.GetString("00573")
        cmdCancel.Text = EFM_RM.GetString("00001")


    End Sub
#End Region
    ''' <summary>
    ''' The importer and both dictionaries are stored as references, so Execute's changes to the
    ''' importer's first time-series table are made on the caller's object.
    ''' </summary>
    Public Sub New(ByVal strOutputDir As String, ByVal OutputFile As String, ByVal HDFImporter As HDF5Import, ByVal dictOutputPaths As Dictionary(Of Guid, String), ByVal dictInputDatasets As Dictionary(Of Guid, HDF5Dataset))
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' set form icon to main form icon
        Me.Icon = frmMain.DefInstance.Icon

        mstrOutputDir = strOutputDir
        mstrOutputFile = OutputFile
        mHDFImporter = HDFImporter
        mdictInputDatasets = dictInputDatasets
        mdictOutputPaths = dictOutputPaths

        SetUIChanges()
    End Sub
    ''' <summary>
    ''' Returns the cancel flag as an Object. This is how a caller tells a stopped run apart,
    ''' because Init_Now still sets DialogResult to OK when Execute returns after a cancel.
    ''' </summary>
    Public ReadOnly Property Canceled() As Object
        Get
            Return mBatchCanceled
        End Get
    End Property
    ''' <summary>
    ''' Entry point the owner calls after showing the form. Any exception is rethrown to the caller,
    ''' and the form is closed in every case by the Finally block.
    ''' </summary>
    Public Sub Init_Now()

        Try
            Dim strPath As String = Path.Combine(mstrOutputDir, mstrOutputFile)
            ' Removing an existing file means the output's datasets are all created by this run
            ' rather than reused from an earlier one.
            If File.Exists(strPath) Then File.Delete(strPath)
            ' The literal False is passed to the ByRef Cancel argument, so Execute's cancel signal
            ' is not seen here; the Canceled property carries it instead.
            Execute(strPath, False)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Throw ex

        Finally
            Me.Close()
        End Try
	End Sub

    Private Sub ComputeComplete()
        mComputeComplete = True
    End Sub

    ''' <summary>
    ''' Handles each input dataset in dictionary order. For each one it reads the dataset's
    ''' attributes, points the importer's first table at the dataset, and builds the row or column
    ''' index list. It then splits that list into chunks and, chunk by chunk, fills the shared value
    ''' dictionary and writes every index through PopulateFromHDF5.
    ''' </summary>
    Private Sub Execute(ByVal OutputPath As String, ByRef Cancel As Boolean)

		If Cancel Then Exit Sub
        'Declare variables

        Dim lstDates As List(Of DateTime)


        Try
            Dim mResultSeriesRowColData As List(Of Long)

            Dim hdfimp As HDF5Import = mHDFImporter

            Dim dtStart As DateTime
            Dim dtEnd As DateTime

            GetHDF5StartEndDates(dtStart, dtEnd, hdfimp)

            ' set up progress indicators

            lblNumberRuns.Text = String.Format("{0} {1}",
                                               mdictInputDatasets.Keys.Count,
                                               EFM_RM.GetString("01382"))

            ProgressPercentComplete.Maximum = mdictInputDatasets.Keys.Count
            ProgressPercentComplete.Value = mindexCurrent

            Dim HDF5Trans As New EFMEngine.HDF5Transform

            ' One date list is built from the importer and shared by every dataset;
            ' PopulateFromHDF5 pairs each value with a date by position.
            lstDates = HDF5Trans.GetDatesHDF5Import(hdfimp)
            For Each inputGuid In mdictInputDatasets.Keys

                Dim strInputDSPath = mdictInputDatasets(inputGuid).Path
                Dim rowcount = mdictInputDatasets(inputGuid).Rows
                Dim colcount = mdictInputDatasets(inputGuid).Cols
                Dim dtType = mdictInputDatasets(inputGuid).DataType

                Dim dictatt As New Dictionary(Of String, String)

                ' Attributes are always read from the first flow-regime input file; they are later
                ' copied onto the output dataset when it is created.
                Using _h5in As New H5Assist.H5Reader(hdfimp.FlowRegimeInputFiles(0))
                    dictatt = HDFGetAttributes(_h5in, strInputDSPath)
                End Using


                lblLatelyDoing.Text = String.Format("{0} {1}",
                                                    EFM_RM.GetString("01383"),
                                                    strInputDSPath)

                ' The importer's first table is overwritten for each dataset, because FillHDFDict
                ' and PopulateFromHDF5 both read the current dataset's name, size and type from
                ' it.
                hdfimp.InputTimesSeriesTables(0).Name = strInputDSPath
                hdfimp.InputTimesSeriesTables(0).Rows = rowcount
                hdfimp.InputTimesSeriesTables(0).Columns = colcount
                hdfimp.InputTimesSeriesTables(0).TableType = dtType

                ' With use-all, the indices run from the optional start value to the last row or
                ' column. For example, 5 rows starting at 2 gives 2, 3 and 4. Otherwise only the
                ' single start index is processed.
                If hdfimp.InputTimeSeriesValues.ColumnRowsUseAll Then
                    Dim rowStart As Long = 0
                    Dim rowEnd As Long = 0

                    ' put here "row" data into a list for later processing
                    mResultSeriesRowColData = New List(Of Long)

                    If hdfimp.InputTimeSeriesValues.ColumnRowsStartOnColumnRowUse Then
                        rowStart = hdfimp.InputTimeSeriesValues.ColumnRowsStartOnColumnRowValue
                    End If
                    If hdfimp.InputTimeSeriesValues.ColumnRowsUseRows Then
                        rowEnd = rowcount - 1
                    Else
                        rowEnd = colcount - 1
                    End If


                    For indx As Long = rowStart To rowEnd
                        mResultSeriesRowColData.Add(indx)
                    Next
                Else
                    ' Without use-all the series is the one row or column given.
                    mResultSeriesRowColData = New List(Of Long) From {hdfimp.InputTimeSeriesValues.ColumnRowsStartOnColumnRowValue}
                End If

                ' get them all

                Dim dictSplitColumns As New Dictionary(Of Integer, List(Of Long))

                ' If the highest index is above the FlowRegimeLimit setting, the indices are
                ' grouped into windows of that size so that each chunk's values are loaded
                ' separately.
                Dim datalimit As Object = My.Settings.FlowRegimeLimit
                If mResultSeriesRowColData.Last > datalimit Then

                    Dim breaks As Long = mResultSeriesRowColData.Last
                    Dim startatindex As Long = mResultSeriesRowColData.First
                    Dim keyctr As Integer = 0
                    ' Worked example: with a limit of 100 and indices 0 to 249, the loop makes key
                    ' 0 from 0–99 and key 1 from 100–199, leaving breaks at 49. The remainder step
                    ' then adds key 2 from 200–249. If the indices start at 50, the windows are
                    ' 50–149 and 150–249, and the empty remainder is skipped by the Count check.
                    Do While breaks > datalimit
                        'split the rows
                        Dim newset As List(Of Long) = (From v In mResultSeriesRowColData Where v >= startatindex AndAlso v < (startatindex + datalimit)).ToList
                        If newset.Count > 0 Then dictSplitColumns.Add(keyctr, newset)

                        ' subtract from the count
                        breaks -= datalimit
                        startatindex += datalimit
                        keyctr += 1
                    Loop

                    ' Takes every index from the current window start up to the last index, so no
                    ' index is left out after the loop.
                    If breaks > 0 Then
                        ' add the last remaining
                        Dim newset As List(Of Long) = (From v In mResultSeriesRowColData Where v >= startatindex AndAlso v <= mResultSeriesRowColData.Last).ToList
                        If newset.Count > 0 Then dictSplitColumns.Add(keyctr, newset)
                    End If

                Else
                    ' At or under the limit, the whole index list becomes a single chunk under key
                    ' 0.
                    dictSplitColumns.Add(0, mResultSeriesRowColData)
                End If

                Dim pdhdf As New SortedDictionary(Of Long, Double())

                lblLatelyDoing.Text = String.Format("{0} {1}",
                                                    EFM_RM.GetString("01383"),
                                                    strInputDSPath)

                ' Each chunk first checks for a cancel and pumps messages, then loads its values
                ' and opens its own writer on the output path.
                For Each key In dictSplitColumns.Keys

                    Dim ctr As Long = 0
                    'Declare variables
                    If mBatchCanceled Then
                        Cancel = True
                        Exit Sub
                    End If

                    'UPGRADE_WARNING: DoEvents has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                    System.Windows.Forms.Application.DoEvents()


                    ' Fills pdhdf with this chunk's values keyed by row or column index;
                    ' PopulateFromHDF5 later looks up each index in it.
                    FillHDFDict(hdfimp, pdhdf, dictSplitColumns, key)
                    ' set up progress indicators
                    ProgressBarCurrentElement.Maximum = dictSplitColumns(key).Count
                    ProgressBarCurrentElement.Value = ctr

                    ' The writer is disposed in the Finally block even when a row fails or the
                    ' chunk is cancelled, so the file is released before the exception or the exit
                    ' continues.
                    Dim h5Writer As New H5Assist.H5Writer(OutputPath, True, False)
                    Try
                        If My.Settings.UseCompressOnHDFPreProcessor = False Then
                            h5Writer.UseCompression = False
                        End If

                        For Each lngRowCol In dictSplitColumns(key)

                            ' Exit For leaves only this chunk's loop, so that the writer is
                            ' disposed; the check after the Finally block then ends Execute.
                            If mBatchCanceled Then
                                Cancel = True
                                Exit For
                            End If

                            ' Writes one row or column to the output dataset for this input Guid,
                            ' reading that index's values from pdhdf.
                            PopulateFromHDF5(h5Writer, mdictOutputPaths(inputGuid), hdfimp, lngRowCol, pdhdf, dictatt, lstDates)

                            lblLatelyDoing.Text = String.Format("{0} {1}",
                                                                EFM_RM.GetString("01384"),
                                                                lngRowCol)

                            'UPGRADE_WARNING: DoEvents has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                            System.Windows.Forms.Application.DoEvents()

                            ctr += 1
                            ProgressBarCurrentElement.Value = ctr

                            'UPGRADE_WARNING: DoEvents has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                            System.Windows.Forms.Application.DoEvents()

                        Next lngRowCol

                    Finally
                        If Not IsNothing(h5Writer) Then
                            h5Writer.Dispose()
                            h5Writer = Nothing
                        End If
                    End Try

                    If Not IsNothing(pdhdf) Then
                        pdhdf.Clear()
                        pdhdf = Nothing
                    End If

                    If mBatchCanceled Then
                        Cancel = True
                        Exit Sub
                    End If


                Next ' next in split dictionary key list

                ' Reached only when all chunks of the dataset have finished without a cancel, so
                ' the overall bar moves forward by whole datasets.
                mindexCurrent += 1
                ProgressPercentComplete.Value = mindexCurrent

                'UPGRADE_WARNING: DoEvents has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                System.Windows.Forms.Application.DoEvents()


                lblNumberRuns.Text = String.Format("{0} {1}",
                                                   mdictInputDatasets.Keys.Count - mindexCurrent,
                                                   EFM_RM.GetString("01382"))

            Next inputGuid

            lblLatelyDoing.Text = String.Format("{0}", EFM_RM.GetString("01385"))

            ComputeComplete()
        Catch ex As Exception

            Throw ex

        Finally

            If Not IsNothing(lstDates) Then
                lstDates.Clear()
                lstDates = Nothing
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Writes one row or column. It trims that index's values to the configured start and end,
    ''' pairs them with dates, creates the shared "Time Date Stamp" dataset and the output dataset
    ''' if they are missing, and then appends the values as Single. It throws if the date interval
    ''' is out of range, if no dated values result, or if the date and value counts disagree during
    ''' the conversion.
    ''' </summary>
    Public Sub PopulateFromHDF5(ByVal hw As H5Assist.H5Writer,
                                ByVal strOuputDSPath As String,
                                ByVal HDF5ImportObj As HDF5Import,
                                ByVal lngRowCol As Long, _
                                ByRef dictHDFData As SortedDictionary(Of Long, Double()),
                                ByVal dictatt As Dictionary(Of String, String),
                                ByVal lstDatesForWindow As List(Of DateTime))

        Dim enUS As Globalization.CultureInfo = Globalization.CultureInfo.CreateSpecificCulture("en-US")

        Dim HDF5Trans As New EFMEngine.HDF5Transform
        Dim hdfvalues As New List(Of Double) ' holds ALL values in the hdf5 file from the read method below. The value set read is in a List format.

        Dim missingIdentifiers As IDictionary = Nothing

        ' The identifiers are used as keys and values of a dictionary and are passed only to
        ' CheckSetMissingValue in the daily path.
        If HDF5ImportObj.InputTimeSeriesValues.UseMissingDataIdentifiers Then
            If HDF5ImportObj.InputTimeSeriesValues.MissingDataIdentifiers.Count > 0 Then
                missingIdentifiers = HDF5ImportObj.InputTimeSeriesValues.MissingDataIdentifiers.ToDictionary(Function(p) p, Function(p) p)
            End If
        End If

        ' An interval of zero or above 1440 minutes (one day) stops the write with a message that
        ' includes the interval.
        Dim intInterval As Long = GetIntervalInMinutes(lstDatesForWindow)
        If intInterval = 0 OrElse intInterval > 1440 Then
            Throw New Exception(String.Format("{0} {1}.",
                                              EFM_RM.GetString("01386"),
                                              intInterval))
        End If

        ' Throws if FillHDFDict did not load this index.
        hdfvalues = dictHDFData(lngRowCol).ToList

        ' The end is trimmed before the start so that the end index still counts from the original
        ' first value. For example, 10 values with end 6 gives RemoveRange(7, 3), which keeps
        ' positions 0–6; a start of 2 then removes the first two.
        If HDF5ImportObj.InputDateAndTimeHDFTableNameColumnRowUseEnd Then
            hdfvalues.RemoveRange(HDF5ImportObj.InputDateAndTimeHDFTableNameColumnRowEnd + 1,
                                       hdfvalues.Count - 1 - HDF5ImportObj.InputDateAndTimeHDFTableNameColumnRowEnd)

        End If

        If HDF5ImportObj.InputDateAndTimeHDFTableNameColumnRowUseStart Then
            hdfvalues.RemoveRange(0,
                                      CInt(HDF5ImportObj.InputDateAndTimeHDFTableNameColumnRowStart))
        End If

        ' The read window is the whole date list, so in the daily branch firstindex is 0 and
        ' lastindex is the last position, assuming the dates are not repeated.
        Dim dtbeginread As DateTime = lstDatesForWindow(0)
        Dim dtbeginOrig As DateTime = lstDatesForWindow(0)
        Dim dtendread As DateTime = lstDatesForWindow(lstDatesForWindow.Count - 1)
        Dim dtendOrig As DateTime = lstDatesForWindow(lstDatesForWindow.Count - 1)

        Dim recs As New SortedDictionary(Of DateTime, Double)
        Try
            ' Daily data that has a transform or is not instantaneous is copied date by date.
            ' Every other case goes through ConvertToDaily, which also receives the missing-data
            ' identifiers parsed with Double.Parse in the current culture.
            If intInterval = 1440 AndAlso (HDF5ImportObj.InputTimeSeriesValues.TimeSeriesTransformType <> HDF5Import.TransFormType.None OrElse HDF5ImportObj.InputTimeSeriesValues.TimeSeriesType <> HDF5Import.TSType.Instantaneous) Then
                ' do a daily by chunk
                Dim firstindex As Integer = lstDatesForWindow.IndexOf(dtbeginread)
                Dim lastindex As Integer = lstDatesForWindow.IndexOf(dtendread)
                ' read the value of each row
                For indx As Integer = firstindex To lastindex
                    If HDF5ImportObj.InputTimeSeriesValues.UseMissingDataIdentifiers Then
                        ' The dates and the trimmed values are matched by position. A value list
                        ' shorter than the date list throws here and is reported by the Catch
                        ' below, and a repeated date makes the SortedDictionary Add throw.
                        recs.Add(lstDatesForWindow(indx), CheckSetMissingValue(hdfvalues(indx), missingIdentifiers))
                    Else
                        recs.Add(lstDatesForWindow(indx), hdfvalues(indx))
                    End If
                Next
            Else
                recs = HDF5Trans.ConvertToDaily(dtbeginread,
                                                   dtendread,
                                                   lstDatesForWindow.ToArray,
                                                   hdfvalues.ToArray,
                                                   HDF5ImportObj.InputTimeSeriesValues.TimeSeriesTransformType,
                                                   HDF5ImportObj.InputTimeSeriesValues.TimeSeriesType,
                                                   HDF5ImportObj.InputTimeSeriesValues.MissingDataIdentifiers.ConvertAll(New Converter(Of String, Double)(Function(str As String) As Double
                                                                                                                                                              Return Double.Parse(str)
                                                                                                                                                          End Function)),
                                                   HDF5ImportObj.InputTimeSeriesValues.UseMissingDataIdentifiers)
            End If
        Catch ex As Exception

            ' Any failure is reported as a count mismatch when the date and value counts differ.
            ' When there are more dates, the message shows the first date and the date at the last
            ' value's position. When the counts are equal, the original exception is rethrown.
            If lstDatesForWindow.Count > hdfvalues.Count Then
                Dim strMessage As String = String.Format("{0} {1} {2} {3}",
                                                         EFM_RM.GetString("01387"),
                                                         lstDatesForWindow(0),
                                                         EFM_RM.GetString("01388"),
                                                         lstDatesForWindow(hdfvalues.Count - 1))

                Throw New Exception(strMessage)
            ElseIf hdfvalues.Count > lstDatesForWindow.Count Then
                Dim strMessage As String = String.Format("{0}",
                                                         EFM_RM.GetString("01389"))
                Throw New Exception(strMessage)
            Else
                Throw ex
            End If

        End Try

        ' An empty series would leave no date stamps to size the datasets with, so it is rejected
        ' here.
        If Not IsNothing(recs) AndAlso recs.Count = 0 Then
            Throw New Exception(EFM_RM.GetString("01390"))
        End If

        Dim arrDsPath As String() = Split(strOuputDSPath, "/")
        Dim tpath As String = String.Format("Time Date Stamp")

        Dim strOutputCompleteFileName As String = strOuputDSPath

        ' The date dataset is created only by the first call on a writer that lacks it. It is laid
        ' out as 1×N when writing rows and as length N when writing columns, to match the data.
        If Not hw.ExistsAsDataset(tpath) Then
            If HDF5ImportObj.InputTimeSeriesValues.ColumnRowsUseRows Then
                Dim intCol As Integer = 0
                Dim strDates As String(,) = New String(0, recs.Values.Count - 1) {}
                For Each datStamp In recs.Keys
                    ' With en-US and this pattern every stamp has the same width of 18 characters,
                    ' so the first stamp's length can serve as the fixed string size.
                    strDates(0, intCol) = datStamp.ToString("ddMMMyyyy HH:mm:ss", enUS)
                    intCol += 1
                Next

                hw.Create2dExtendibleStringDataset(tpath, 1, recs.Keys.Count, strDates(0, 0).Length)
                hw.AddStringRows(tpath, strDates, Integer.MinValue)

                strDates = New String(0, 0) {}
                strDates = Nothing
            Else
                Dim s As New List(Of String)
                For Each datStamp In recs.Keys
                    s.Add(datStamp.ToString("ddMMMyyyy HH:mm:ss", enUS))
                Next
                hw.Create1dExtendibleStringDataset(tpath, recs.Keys.Count, s(0).Length)
                hw.WriteArray(tpath, s.ToArray)

                s.Clear()
                s = Nothing
            End If
        End If

        ' add Values to hw mape file
      
        ' create space first


        If Not hw.ExistsAsDataset(strOutputCompleteFileName) Then
            ' The output dataset is sized from the current input's rows and columns, which Execute
            ' copied into the importer's first table, and it receives the attributes read from the
            ' input.
            HDFCreateDataset(hw, strOutputCompleteFileName, dictatt, HDF5ImportObj.InputTimesSeriesTables(0).Rows, HDF5ImportObj.InputTimesSeriesTables(0).Columns)
        End If


        Dim arr As Single(,)
        ' The values are narrowed to Single in date order. The array is 1×N for row output and N×1
        ' for column output, so each call adds one row or one column.
        If HDF5ImportObj.InputTimeSeriesValues.ColumnRowsUseRows Then
            arr = New Single(0, recs.Values.Count - 1) {}

            Application.DoEvents()
            For indx As Long = 0 To recs.Values.Count - 1
                arr(0, indx) = recs.Values(indx)
            Next
            Application.DoEvents()

            HDFAddRowsSingle(hw, strOutputCompleteFileName, arr)
        Else
            arr = New Single(recs.Values.Count - 1, 0) {}

            Application.DoEvents()


            For indx As Long = 0 To recs.Values.Count - 1
                arr(indx, 0) = recs.Values(indx)
            Next

            Application.DoEvents()

            HDFAddColsSingle(hw, strOutputCompleteFileName, arr)
        End If

        If Not IsNothing(arr) Then
            arr = New Single(0, 0) {}
            arr = Nothing
        End If

        If Not IsNothing(missingIdentifiers) Then
            missingIdentifiers.Clear()
            missingIdentifiers = Nothing
        End If

        If Not IsNothing(hdfvalues) Then
            hdfvalues.Clear()
            hdfvalues = Nothing
        End If

        If Not IsNothing(recs) Then
            recs.Clear()
            recs = Nothing
        End If


    End Sub
    ''' <summary>
    ''' Only flags the cancel and disables the button; the running loop sees the flag after its next
    ''' DoEvents and stops at the following check.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        lblLatelyDoing.Text = EFM_RM.GetString("01391")
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        mBatchCanceled = True
        cmdCancel.Enabled = False
    End Sub

    ''' <summary>
    ''' The owner is read late-bound from the sender, which is this form, and the form is centred
    ''' over it.
    ''' </summary>
    Private Sub frmCancellerBatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mfrmParent = sender.Owner
        CenterForm(Me, mfrmParent)

    End Sub

End Class
