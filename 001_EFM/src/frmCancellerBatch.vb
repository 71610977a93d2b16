Imports EFMEngine
''' <summary>
''' Progress window that runs each pathname in mlstRunPn as one compute, in list order, and
''' optionally gathers each run's array records into one batch DSS file. Cancel stops the batch
''' after the current run returns.
''' </summary>
Public Class frmCancellerBatch
    Private mlstRunPn As List(Of clsDom2Dss.typPathname)
    Private mobjModelData As ModelData
    Private mfrmParent As frmBatchRecalculate
    Private mstrOutputDir As String
    Private mBatchDSSFileName As String = "EFM_Batch.dss"
    Private mBatchDSSArrays As String = "Arrays.dss"
    Private mBatchDSSTemp As String = "arrays.dss"    ' this is what the DSS filename will be
    ' \sMe is saved as in the primary DSS control dialog.
    ' UCase entire string when comparing
    Private mBatchCanceled As Boolean = False
    Private mComputeComplete As Boolean = False
    Private mYoImDone As Boolean = False
    Private mindexCurrent As Long = 0
    Private mComputeRunning As Boolean = False

    Private mBatchDSSCat As DataTable = Nothing
    ''' <summary>
    ''' WithEvents keeps the Handles clauses below attached when a new EFMCompute is assigned for
    ''' each run.
    ''' </summary>
    Private WithEvents mobjEFMCompute As EFMCompute = New EFMCompute
    Private mPercentComplete As Single
    ''' <summary>
    ''' Must run after InitializeComponent, because these localized texts replace the designer
    ''' texts.
    ''' </summary>
    Private Sub SetUIChanges()
        lblPerformingBatchRun.Text = EFM_RM.GetString("00540")
        StatusStrip1.Text = EFM_RM.GetString("00541")
        lblNumberRuns.Text = EFM_RM.GetString("00542")
        ToolStripStatusTotal.Text = EFM_RM.GetString("00543")
        lblCurrentAnalysis.Text = EFM_RM.GetString("00544")
        [Text] = EFM_RM.GetString("00545")
    End Sub

    Public Sub New(ByVal lstpn As List(Of clsDom2Dss.typPathname), ByVal objefmModelData As ModelData, ByVal strOutputDir As String, ByVal BatchDSSFileName As String, ByVal BatchDSSArraysName As String)
        InitializeComponent()
        SetUIChanges()
        Me.Icon = frmMain.DefInstance.Icon
        mlstRunPn = lstpn
        mobjModelData = objefmModelData
        mstrOutputDir = strOutputDir
        mBatchDSSFileName = BatchDSSFileName
        mBatchDSSArrays = BatchDSSArraysName
    End Sub

    ''' <summary>
    ''' The form always closes at the end. A missing file is logged and shown to the user, while any
    ''' other error is only logged.
    ''' </summary>
    Public Sub Init_Now()
        Try
            RunBatch()
        Catch exFileNotFound As System.IO.FileNotFoundException
            mfrmParent.WriteToStatusLogger(String.Format("{0}: {1}", EFM_RM.GetString("00547"), exFileNotFound.Message))
            MessageBox.Show(exFileNotFound.Message, EFM_RM.GetString("00546"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            mfrmParent.WriteToStatusLogger(String.Format("{0}: {1}", EFM_RM.GetString("00547"), ex.Message))
        Finally
            Me.Close()
        End Try
    End Sub

    Private Sub RunBatch()
        With Me
            .lblNumberRuns.Text = String.Format("{0} Run(s)", mlstRunPn.Count)
            .ProgressPercentComplete.Maximum = mlstRunPn.Count
            .ProgressPercentComplete.Value = mindexCurrent
        End With
        Dim firstBatchPieceNumber As Integer = 1

        Me.lblLatelyDoing.Text = String.Format("{0}...", EFM_RM.GetString("00548"))
        ' All runs read their time series from this file, so it must be filled before the loop.
        Me.mfrmParent.PopulateWorkingDDSFile(Me.mstrOutputDir, mBatchDSSFileName)
        Me.lblLatelyDoing.Text = EFM_RM.GetString("00549")
        ' Without array output, option 0 of every active criterion is switched off in the shared
        ' model data. Criteria are indexed from 1.
        If Not Me.mfrmParent.chkComputeArrays.Checked Then
            With Me.mobjModelData
                Dim max As Integer = .CriterionCount
                Dim i As Integer
                For i = 1 To max
                    If .CriterionByIndex(i).Active Then
                        .CriterionByIndex(i).Options(0) = False
                    End If
                Next i
            End With
        Else
            ' Dont bother doing runs if they already exist. Once the run has been done once
            ' it will be present in the \sPreviousRuns.dss. When the batch starts
            ' copy over the original file so we have something to start with
            ' Then merge \sMyBatchArrays.dss with the model resultant \sArrays.dss
            ' as runs are done. IE Append the data from \sZ.Arrays\sArrays.dss to \sMyBatchArrays.dss
            ' and of course we want the data sets renamed from \s"Natural-3bb..." to
            ' things like \s075-Natural-3bb...
            ' Since run list is being parsed multiple times, we really don't want to open the same DSS
            ' repeatedly while searching for Arrays
            ' These DSS files, in this order:  EFM_Batch.dss, SavedBatchFiles.dss, and Arrays.dss
            ' at startup, any valid EFM_Batch.dss files should be copied onto SaveBatchFiles.dss
            ' then duplicate data sets can be efficiently purged by running a one-time check of the DSS catalog
            ' just after startup.
            ' adding data is easy.  deleting data is a lot of work
            ' Now why make this so hard.... just open the EFM_Batch.dss and Arrays.dss files (from the current
            ' run) and copy all the new records in Arrays over to the Batch dss file with (C:\mygoodrun\sArrays.dss
            '
            ' Note: Don't rename the data sets just copy them. Means less work for us.

            ' as a first pass: if it were me I would write out a new arrays file each time with the same tsxxx names as from
            ' the EFM_Batch.dss file. Once that works fine perhaps continue on to renamed datasets safety.
            ' Since the names of the piece batch are needed to make the dataset names, that will be the 3rd record in mlstRunPn items.
            ' The first one has: mlstRunPn(0).a=DSS A part, .b = DSS B part, .c=DSS C part, .d blank? is file name? .e "TIME SERIES", and .f = blank.
            ' At first, there is no EFM_BatchArrays.dss
            ' so only 1 time: (1) rename data sets and copy to new file, then (2) purge duplicates.
            '
            ' there will be a file with ALL the arrays from the batch run called \sBatchArrays.dss
            ' This is a unique variable and will not get 02 appended in a batch run.
            ' need to also delete and unload the TEMP file after each run on ..ThisFolder..\Arrays

            Dim BatchDSSPath As String = IO.Path.Combine(Me.mstrOutputDir, Me.mBatchDSSArrays)
            ' The old batch arrays catalog is read before the file is deleted. PurgeTSData later
            ' uses it for every run.
            Dim BatchDSSCatalog As String = RefreshCatalog(BatchDSSPath)
            Me.mBatchDSSCat = CatalogAsDataSet(BatchDSSCatalog, False).Tables(0)
            IO.File.Delete(BatchDSSCatalog)
            If IO.File.Exists(BatchDSSPath) Then IO.File.Delete(BatchDSSPath)
        End If

        ' The numbering starts at 1 unless prefix/suffix mode is on and the text is numeric. For
        ' example, "75" numbers three runs 75, 76, 77.
        If mfrmParent.optPrefixSuffix.Checked _
            AndAlso IsNumeric(mfrmParent.txtPathnamePartsSuffix3.Text) Then
            firstBatchPieceNumber = CInt(Me.mfrmParent.txtPathnamePartsSuffix3.Text)
        End If

        ' Checks for a cancel that arrived during the setup steps above.
        If Me.mBatchCanceled Then Exit Sub

        Me.lblLatelyDoing.Text = EFM_RM.GetString("00550")
        For Each pn As clsDom2Dss.typPathname In Me.mlstRunPn
            Me.mfrmParent.WriteToStatusLogger(String.Format("{0}: {1}", EFM_RM.GetString("00551"), pn.ToString()))
            Me.lblLatelyDoing.Text = String.Format("{0}: {1}", EFM_RM.GetString("00551"), pn.ToString())

            Me.RunOneBatch(Me.mstrOutputDir, pn, mobjModelData)
            ' A cancelled run gets no output handling and does not advance the overall progress.
            If Me.mBatchCanceled Then Exit For

            ' Uses the current piece number. It is increased only after this call.
            Dim BatchPieceName As String = mfrmParent.HandleOutput(pn, firstBatchPieceNumber, Me.mstrOutputDir, Me.mobjModelData.WorkingFolder)

            If mfrmParent.optPrefixSuffix.Checked Then firstBatchPieceNumber += 1

            ' copy the data sets from the runs \sArrays.dss file over to a BatchArrays.dss file.
            If Me.mfrmParent.chkComputeArrays.Checked Then
                Me.lblLatelyDoing.Text = EFM_RM.GetString("00552")
                Dim ArraysDir As String = Me.mobjModelData.WorkingFolder & IO.Path.DirectorySeparatorChar & "Arrays"
                ' The temporary arrays file is deleted after copying, so the next run's arrays are
                ' not mixed with these under a new piece name.
                If IO.File.Exists(IO.Path.Combine(ArraysDir, mBatchDSSTemp)) Then
                    mfrmParent.WriteToStatusLogger(String.Format("{0}: {1}", EFM_RM.GetString("00552"), mBatchDSSArrays))
                    HandleArraysOutput(IO.Path.Combine(ArraysDir, mBatchDSSTemp), IO.Path.Combine(Me.mstrOutputDir, mBatchDSSArrays), BatchPieceName)
                    IO.File.Delete(IO.Path.Combine(ArraysDir, mBatchDSSTemp))
                End If
                ' Removes the matching catalog ("arrays.dsc") even when no arrays file was
                ' produced.
                If IO.File.Exists(IO.Path.Combine(ArraysDir, mBatchDSSTemp.Replace("dss", "dsc"))) Then IO.File.Delete(IO.Path.Combine(ArraysDir, mBatchDSSTemp.Replace("dss", "dsc")))
            End If
            Me.mindexCurrent += 1
            ProgressPercentComplete.Value = mindexCurrent
            ' Shows the runs still left. For example, after 2 of 5 runs it shows "3".
            lblNumberRuns.Text = String.Format("{0} {1}", mlstRunPn.Count - mindexCurrent, EFM_RM.GetString("00542"))
            Me.mfrmParent.WriteToStatusLogger("")
        Next

        If Me.mBatchCanceled Then
            Me.lblLatelyDoing.Text = String.Format("{0}!", EFM_RM.GetString("00553"))
        Else
            Me.lblLatelyDoing.Text = String.Format("{0}!", EFM_RM.GetString("00554"))
        End If
        ' Paints the final message and leaves it visible for half a second before Init_Now closes
        ' the form.
        Application.DoEvents()
        System.Threading.Thread.Sleep(500)
    End Sub

    ' Copies all data set arrays from \sArrays.dss to a BatchArrays.dss.
    ' prefixes onto the A part name so as not to cause overwritting. in the future,
    ' this can be in addition to any existing A part text.
    Private Sub HandleArraysOutput(ByVal DSSSource As String, ByVal DSSDest As String, ByVal BatchPieceName As String)

        Dim DSSDestCatalog As String = RefreshCatalog(DSSSource)
        Dim DSSDestCatalogDS As DataSet = CatalogAsDataSet(DSSDestCatalog, False)
        Dim DSSCat As DataTable = DSSDestCatalogDS.Tables(0)

        ' RefreshCatalog returns a catalog file. That file is deleted once it has been parsed into
        ' the table.
        If IO.File.Exists(DSSDestCatalog) Then IO.File.Delete(DSSDestCatalog)
        CopyArrayDSSRecords(DSSCat, DSSSource, DSSDest, BatchPieceName)
    End Sub

    Private Sub CopyArrayDSSRecords(ByVal DSSCatWithDates As DataTable, ByVal DSSSource As String, ByVal DSSDest As String, ByVal BatchPieceName As String)
        Dim lstpn As New List(Of clsDom2Dss.typPathname)
        lstpn = (From pn As DataRow In DSSCatWithDates _
                Select New clsDom2Dss.typPathname With {.a = pn.Field(Of String)("A"), _
                                                        .b = pn.Field(Of String)("B"), _
                                                        .c = pn.Field(Of String)("C"), _
                                                        .d = pn.Field(Of String)("D"), _
                                                        .e = pn.Field(Of String)("E"), _
                                                        .f = pn.Field(Of String)("F")}).ToList

        ' An empty catalog opens no DSS files and copies nothing.
        If lstpn.Count <= 0 Then Exit Sub
        Dim XferDssIn As New HecDssFile
        Dim XferDssOut As New HecDssFile
        Dim istatus As Integer
        Dim intCount As Integer
        Dim intMax As Integer
        Dim CountWrites As Integer
        intMax = lstpn.Count
        Call WritingArraysStatus(intCount, intMax)
        'first remove any old versions of the data so no problem occurs if the file itself is reused
        If IO.File.Exists(DSSDest) AndAlso Not IsNothing(mBatchDSSCat) Then
            For Each pn As clsDom2Dss.typPathname In lstpn
                ' renaming trick: the HEC dll wants to rename the dataset if you write a same-named dataset, even to a blank file. 
                ' this prevents those renames
                ' but it also stinks as you cannot overwrite datasets without first blanking them out.
                '
                Dim tpn As clsDom2Dss.typPathname = pn.Clone
                With tpn
                    ' Must build the same renamed A part as the copy loop, or the purge misses the
                    ' records. For example, piece "075" and A "Natural-3bb" give
                    ' "075-Natural-3bb". The result is cut to 64 characters and trailing spaces
                    ' are trimmed.
                    .a = $"{BatchPieceName}-{.a}"
                    If .a.Length > 64 Then
                        .a = .a.Substring(0, System.Math.Min(64, .a.Length))
                        .a = .a.TrimEnd
                    End If
                End With
                PurgeTSData(DSSDest, tpn, mBatchDSSCat)
            Next
        End If
        XferDssIn.ZSET("PROGRAM", "EFM")
        XferDssOut.ZSET("PROGRAM", "EFM")
        istatus = XferDssIn.ZOPEN(DSSSource)
        istatus = XferDssOut.ZOPEN(DSSDest)
        XferDssIn.SuppressErrors = True
        XferDssOut.SuppressErrors = True
        Dim tempPN As clsDom2Dss.typPathname = Nothing
        ' Drops records that match a run pathname on A, B, C, E and F (D is ignored), so the run
        ' inputs are not copied as arrays.
        lstpn.RemoveAll(Function(f) mlstRunPn.Exists(Function(p) p.a = f.a AndAlso p.b = f.b AndAlso p.c = f.c AndAlso p.e = f.e AndAlso p.f = f.f))
        For Each pn As clsDom2Dss.typPathname In lstpn
            Dim tpn As clsDom2Dss.typPathname = pn.Clone
            With tpn
                .a = $"{BatchPieceName}-{.a}"
                If .a.Length > 64 Then
                    .a = .a.Substring(0, System.Math.Min(64, .a.Length))
                    .a = .a.TrimEnd
                End If
            End With

            ' Copies under the renamed pathname. The source pathname is left as is.
            istatus = XferDssIn.CopyDSSRecord(pn.ToString(), tpn.ToString(), XferDssOut)
            mfrmParent.WriteToStatusLogger($"{EFM_RM.GetString("00568")}: {tpn.ToString()}")
            CountWrites += 1
            ' The total is the count after the removal above, so it can be smaller than the intMax
            ' shown at the start.
            WritingArraysStatus(CountWrites, lstpn.Count)
            Application.DoEvents()
        Next
        XferDssIn.ZCLOSE()
        XferDssOut.ZCLOSE()
    End Sub

    Private Sub RunOneBatch(ByVal strOutputDir As String, ByVal pn As clsDom2Dss.typPathname, ByVal ModelDatain As ModelData)
        Dim objefmModelData As ModelData = ModelDatain
        Dim strMessage As String

        strMessage = String.Format("{0} {1} {2} {3} {4}...", EFM_RM.GetString("00558"), pn.ToString(), EFM_RM.GetString("00559"), IIf(Me.mfrmParent.optUseFirstRecord.Checked, EFM_RM.GetString("00560"), EFM_RM.GetString("00561")), EFM_RM.GetString("00562"))

        Me.mfrmParent.WriteToStatusLogger(strMessage)

        ' Now get the time series and assign the pathname actually used by this run

        Dim i As Integer
        Dim max As Integer = objefmModelData.TimeSeriesRecordFileCount

        ' Record indices start at 1. The reference record is redirected even when it is inactive.
        For i = 1 To max
            If objefmModelData.TimeSeriesRecordActive(i) OrElse i = objefmModelData.ReferenceTimeSeriesRecord Then
                ' Every used record reads from the batch DSS file, and SaveDssInfo points it at
                ' this run's pathname.
                objefmModelData.set_TimeSeriesRecordFile(i, IO.Path.Combine(strOutputDir, mBatchDSSFileName))
                Me.SaveDssInfo(i, pn)
            End If
        Next i

        strMessage = String.Format("{0} {1}", EFM_RM.GetString("00563"), pn.ToString())

        Me.mfrmParent.WriteToStatusLogger(strMessage)

        ' These flags are shared across runs and must be cleared before each compute starts.
        Me.mComputeComplete = False
        Me.mYoImDone = False
        ' This also moves the Arrays folder under the output directory, because RunBatch reads the
        ' same WorkingFolder afterwards.
        ModelDatain.WorkingFolder = strOutputDir
        mobjEFMCompute = New EFMCompute With {
            .ModelData = ModelDatain,
            .BackgroundImageFileName = frmMain.DefInstance.BackgroundImageFilename("efm_arrays_background", strOutputDir),
            .WriteInputToDSS = False
        }
        ' These handlers are attached with AddHandler, since the Handles clauses do not cover
        ' YoImDone and Close.
        AddHandler mobjEFMCompute.YoImDone, AddressOf YoImDone
        AddHandler mobjEFMCompute.Close, AddressOf ComputeComplete

        ' create the subdirectory to hold the outputs and populate that with the outputs
        ' stays in mind that the Arrays dir will be the same for all model runs in the batch.
        If Me.mfrmParent.chkComputeArrays.Checked Then
            Dim strPath As String = ModelDatain.WorkingFolder & IO.Path.DirectorySeparatorChar & "Arrays"
            If Not IO.Directory.Exists(strPath) Then
                IO.Directory.CreateDirectory(strPath)
            End If
        End If

        Me.mobjEFMCompute.Init_Now() ' Go for it...
        Me.mComputeRunning = True
        ' DoEvents keeps the window painting and lets Cancel be clicked. Only the Close event ends
        ' this wait.
        Do Until Me.mComputeComplete
            System.Threading.Thread.Sleep(250)
            Application.DoEvents()
        Loop
        Me.mComputeRunning = False

        ' Close is raised on every finish. YoImDone marks a successful finish only.
        If Me.mYoImDone Then
            Me.mfrmParent.WriteToStatusLogger(EFM_RM.GetString("00556"))
        Else
            If (mobjEFMCompute.ErrorMessage.Trim.Length > 0) Then
                Me.mfrmParent.WriteToStatusLogger(mobjEFMCompute.ErrorMessage)
            End If
            Me.mfrmParent.WriteToStatusLogger(EFM_RM.GetString("00557"))
        End If

        objefmModelData = Nothing
    End Sub

    Private Sub YoImDone()
        Me.mYoImDone = True
    End Sub

    Private Sub ComputeComplete()
        Me.mComputeComplete = True
    End Sub

    Private Sub SaveDssInfo(ByVal i As Integer, ByVal pn As clsDom2Dss.typPathname)
        With mobjModelData.QZData(i).DSSInfo
            ' The same option picks flow or stage in the log message built in RunOneBatch.
            If Me.mfrmParent.optUseFirstRecord.Checked Then
                .SetAttribute("ApartFlow", pn.a)
                .SetAttribute("BpartFlow", pn.b)
                .SetAttribute("CpartFlow", pn.c)
                .SetAttribute("FpartFlow", pn.f)
            Else
                .SetAttribute("ApartStage", pn.a)
                .SetAttribute("BpartStage", pn.b)
                .SetAttribute("CpartStage", pn.c)
                .SetAttribute("FpartStage", pn.f)
            End If
        End With
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.lblLatelyDoing.Text = EFM_RM.GetString("00555")
        ' The running compute is cancelled first. The flag is then checked by RunBatch once
        ' RunOneBatch returns. Disabling the button prevents a repeated cancel.
        mobjEFMCompute.Cancel()
        Me.mfrmParent.Abort()
        Me.mBatchCanceled = True
        Me.cmdCancel.Enabled = False

        Me.mfrmParent.WriteToStatusLogger(EFM_RM.GetString("00555") + ".")
    End Sub

    Private Sub mobjEFMCompute_ComputeStatus(ByVal sngPercent As Single) Handles mobjEFMCompute.ComputeStatus
        Me.mPercentComplete = sngPercent
    End Sub

    Private Sub mobjEFMCompute_LatelyDoing(ByVal Message As String) Handles mobjEFMCompute.LatelyDoing
        Me.lblLatelyDoing.Text = Message
    End Sub

    Private Sub mobjEFMCompute_Progress(ByVal intCount As Integer, ByVal MaxCount As Integer) Handles mobjEFMCompute.Progress
        Dim vButtonCaption As String = Me.lblCurrentAnalysis.Text

        ' Each progress source puts its own caption on the label, so the user sees which phase the
        ' bar shows.
        If (vButtonCaption <> EFM_RM.GetString("00565")) Then
            Me.lblCurrentAnalysis.Text = EFM_RM.GetString("00565")
        End If

        ' Maximum is set before Value, so a new Value is not checked against an older, smaller
        ' Maximum.
        Me.ProgressBarCurrentAnalysis.Maximum = MaxCount
        Me.ProgressBarCurrentAnalysis.Value = intCount
    End Sub

    Private Sub mobjEFMCompute_Progress_Populate(ByVal intCount As Integer, ByVal MaxCount As Integer) Handles mobjEFMCompute.Progress_Populate
        Dim vButtonCaption As String = Me.lblCurrentAnalysis.Text

        If (vButtonCaption <> EFM_RM.GetString("00566")) Then
            Me.lblCurrentAnalysis.Text = EFM_RM.GetString("00566")
        End If

        Me.ProgressBarCurrentAnalysis.Maximum = MaxCount
        Me.ProgressBarCurrentAnalysis.Value = intCount
    End Sub

    Private Sub WritingArraysStatus(ByVal intCount As Integer, ByVal MaxCount As Integer)
        Dim vButtonCaption As String = Me.lblCurrentAnalysis.Text

        If (vButtonCaption <> EFM_RM.GetString("00567")) Then
            Me.lblCurrentAnalysis.Text = EFM_RM.GetString("00567")
        End If

        Me.ProgressBarCurrentAnalysis.Maximum = MaxCount
        Me.ProgressBarCurrentAnalysis.Value = intCount
    End Sub

    Private Sub mobjEFMCompute_StatusMessage(ByVal Message As String, ByVal Flash As Boolean) Handles mobjEFMCompute.StatusMessage
        Me.mfrmParent.WriteToStatusLogger(Message)
    End Sub

    Private Sub frmCancellerBatch_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While a compute is running, closing cancels the batch; Init_Now closes the form afterwards.
        If Me.mComputeRunning Then
            eventArgs.Cancel = True
            If Not Me.mBatchCanceled Then cmdCancel_Click(Me.cmdCancel, System.EventArgs.Empty)
            Exit Sub
        End If
        mobjModelData = Nothing
    End Sub

    Private Sub frmCancellerBatch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The owner must be a frmBatchRecalculate. Init_Now runs from Shown, which comes after
        ' Load, so mfrmParent is set by then.
        mfrmParent = eventSender.Owner
    End Sub

    Private Sub frmCancellerBatch_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Init_Now()
    End Sub
End Class
