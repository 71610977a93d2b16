' Collects the form's settings into an HDF5Import job, checks its date-time row range and file
' order, and handles the output side of a batch run. It writes a timestamped configuration text
' file and keeps one shared status log writer in mstatuswriter. OpenStatusLogger must run before
' WriteToStatusLogger has any effect, and CloseStatusStatusLogger flushes and releases that
' writer. HandleResultsForm shows the collected mstrStatus lines in frmResult, either modelessly
' or as a dialog owned by this form.
Imports System.IO
Imports System.Runtime.InteropServices
Imports EFMEngine
Partial Public Class frmHDF5ProcessData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the filled HDF5Import, or sets Cancel to True and returns Nothing when the user
    ''' declines the file-order warning. An invalid date-time row range raises an Exception carrying
    ''' a localized message, and Convert.ToDateTime throws on date or time text it cannot parse.
    ''' </summary>
    Private Function CreateHDFFlowRegime(ByRef Cancel As Boolean) As HDF5Import
        Dim hdf As New HDF5Import
        Cancel = False
        With hdf
            .FlowRegimeInputFiles = mlstFilesHDF  'btwn 2 time series pairs or N 1 file pair
            .UseTimeLinkMultipleHDFFiles = chkTimeLinkMultHDFFiles.Checked
            'only if TimeLink is not used between 2 sets of TS
            .UseFlowRegimeInputFilesTransitionSkip = chkTransitions.Checked

            .FlowRegimeInputFilesNumberOfTimeStepsToSkip = txtNumberTimeStepToSkip.Text
            .FlowRegimeInputFilesTransitionType = CType(cboFirstLast.SelectedItem.Value, HDF5Import.TransitionType)
            .InputDateAndTimeUseHDFTable = optUseTableInHDF.Checked

            ' Four-character time text is read as HHmm, so "0930" is appended to the date text as
            ' "09:30". Any other length, including empty, falls back to midnight.
            If txtTimeFrom.Text.Trim.Length = 4 Then
                .InputSpecifyStartAndEndStarting = Convert.ToDateTime(
                    String.Format("{0} {1}:{2}", dtFrom.Text, txtTimeFrom.Text.Trim.Substring(0, 2), txtTimeFrom.Text.Trim.Substring(2, 2)))
            Else
                .InputSpecifyStartAndEndStarting = Convert.ToDateTime(String.Format("{0} {1}:{2}", dtFrom.Text, "00", "00"))
            End If
            If txtTimeTo.Text.Trim.Length = 4 Then
                .InputSpecifyStartAndEndEnding = Convert.ToDateTime(
                    String.Format("{0} {1}:{2}", dtTo.Text, txtTimeTo.Text.Trim.Substring(0, 2), txtTimeTo.Text.Trim.Substring(2, 2)))
            Else
                .InputSpecifyStartAndEndEnding = Convert.ToDateTime(String.Format("{0} {1}:{2}", dtTo.Text, "00", "00"))
            End If

            ' When no interval is selected the interval defaults to 60.
            If cboInterval.SelectedIndex = -1 Then
                .InputSpecifyStartAndEndInterval = 60
            Else
                .InputSpecifyStartAndEndInterval = cboInterval.SelectedItem.Value
            End If

            If txtDateTimeTableName.Text.Trim.Length > 0 Then
                ' Table details come from the dataset object stored in the text box's Tag. If the
                ' Tag is Nothing, the table name, size and type stay unset even though the box has
                ' text.
                Dim ds As HDF5Dataset = CType(txtDateTimeTableName.Tag, HDF5Dataset)
                If Not IsNothing(ds) Then
                    .InputDateAndTimeHDFTableName = ds.Path
                    .InputDateAndTimeHDFTableRows = ds.Rows
                    .InputDateAndTimeHDFTableCols = ds.Cols
                    .InputDateAndTimeHDFTableTableType = ds.DataType
                End If
            End If
            .InputDateAndTimeHDFTableNameColumnRowUseStart = chkDateTimeStartOnColRow.Checked
            ' Non-numeric row text becomes 0. The end-row check below treats 0 as not given.
            If IsNumeric(txtDateTimeStartOnColRow.Text) Then
                .InputDateAndTimeHDFTableNameColumnRowStart = CInt(txtDateTimeStartOnColRow.Text)
            Else
                .InputDateAndTimeHDFTableNameColumnRowStart = 0
            End If
            .InputDateAndTimeHDFTableNameColumnRowUseEnd = chkDateTimeEndColRow.Checked
            If IsNumeric(txtDateTimeEndOnColRow.Text) Then
                .InputDateAndTimeHDFTableNameColumnRowEnd = CInt(txtDateTimeEndOnColRow.Text)
            Else
                .InputDateAndTimeHDFTableNameColumnRowEnd = 0
            End If

            ' Each entry is added through its own Clone call, so the two list items are not the
            ' same instance.
            Dim tsv As HDF5TimeSeriesTable = New HDF5TimeSeriesTable()
            .InputTimesSeriesTables.Add(tsv.Clone())
            .InputTimesSeriesTables.Add(tsv.Clone())

            Dim t As New HDF5TimeSeriesValues
            t.ColumnRowsUseRows = optTSVRows.Checked
            If optTSVInstantaneous.Checked = True Then
                t.TimeSeriesType = HDF5Import.TSType.Instantaneous
            Else
                t.TimeSeriesType = HDF5Import.TSType.Accumulated
            End If
            ' A cboUseDaily value of 0 means no transform and 1 means daily maximum. Every other
            ' value selects daily minimum.
            If Convert.ToInt32(cboUseDaily.SelectedItem.Value) = 0 Then
                t.TimeSeriesTransformType = HDF5Import.TransFormType.None
            ElseIf Convert.ToInt32(cboUseDaily.SelectedItem.Value) = 1 Then
                t.TimeSeriesTransformType = HDF5Import.TransFormType.Daily_Max
            Else
                t.TimeSeriesTransformType = HDF5Import.TransFormType.Daily_Min
            End If
            t.ColumnRowsUseAll = True
            t.UseMissingDataIdentifiers = chkTSVMissingValueScreening.Checked
            t.MissingDataIdentifiers = lstMissingValues
            .InputTimeSeriesValues = t.Clone()

        End With

        Dim strMsg As String = ""
        ' Runs only when the HDF table supplies dates and both row limits are enabled. The end
        ' must be strictly greater than the start, so start 5 with end 5 is rejected. Focus moves
        ' to the start box before the throw so the user lands on the field to correct.
        If hdf.InputDateAndTimeUseHDFTable AndAlso hdf.InputDateAndTimeHDFTableNameColumnRowUseStart AndAlso hdf.InputDateAndTimeHDFTableNameColumnRowUseEnd Then
            If hdf.InputDateAndTimeHDFTableNameColumnRowEnd <= hdf.InputDateAndTimeHDFTableNameColumnRowStart Then 'need to start lower than end
                strMsg = String.Format("{0}.", EFM_RM.GetString("00771"))

                txtDateTimeStartOnColRow.Focus()
                Throw New Exception(strMsg)
            End If
        End If
        If hdf.InputDateAndTimeUseHDFTable AndAlso hdf.InputDateAndTimeHDFTableNameColumnRowUseEnd Then
            ' An enabled end row of 0 is rejected, which also covers non-numeric end text
            ' converted to 0 above.
            If hdf.InputDateAndTimeHDFTableNameColumnRowEnd = 0 Then
                strMsg = String.Format("{0}.", EFM_RM.GetString("00772"))

                txtDateTimeEndOnColRow.Focus()

                Throw New Exception(strMsg)
            End If
        End If

        strMsg = ""
        ' ValidFileOrder fills strMsg with its reason. Answering No cancels the run, while Yes
        ' continues and returns the job unchanged.
        If Not ValidFileOrder(hdf, strMsg) Then
            strMsg = String.Format("{0} {1}?", strMsg, EFM_RM.GetString("00773"))
            If System.Windows.Forms.MessageBox.Show(strMsg, EFM_RM.GetString("00773"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                Cancel = True
                Exit Function
            End If
        End If

        Return hdf
    End Function

    ''' <summary>
    ''' Writes nothing when GetConfigSettingsForOutput returns no lines. The name combines
    ''' OutputFileName with datin as yyyyMMddHHmmss, and an existing file of that name is deleted
    ''' first so it is replaced, not appended.
    ''' </summary>
    Private Sub WriteConfiguration(ByVal strOutputDir As String, OutputFileName As String, ByVal datin As DateTime)
        Dim lstConfig As List(Of String) = GetConfigSettingsForOutput()
        If lstConfig.Count > 0 Then
            Dim strOut As String = IO.Path.Combine(strOutputDir, String.Format("{0}_PreProcess_Config - {1:yyyyMMddHHmmss}.txt", OutputFileName, datin))
            If File.Exists(strOut) Then
                File.Delete(strOut)
            End If

            Dim sw As New IO.StreamWriter(strOut)
            ' Lines are joined with CRLF, so the file has no trailing line break.
            sw.Write(Join(lstConfig.ToArray, vbCrLf))
            sw.Close()
            sw.Dispose()
        End If
    End Sub

    Private Sub OpenStatusLogger(strOutputDir As String, datin As DateTime)

        ' The timestamp comes from datin, so calls with the same datin reuse one log file.
        Dim strOut As String = IO.Path.Combine(strOutputDir, String.Format("EFM_BatchRun_Status - {0:yyyyMMddHHmmss}.txt", datin))
        ' Any writer already open is flushed and closed first, so only one status log is held at a
        ' time.
        CloseStatusStatusLogger()
        ' Reopening an existing log appends to it instead of overwriting earlier status lines.
        If File.Exists(strOut) Then
            mstatuswriter = New System.IO.StreamWriter(strOut, True)
        Else
            mstatuswriter = New System.IO.StreamWriter(strOut)
        End If

    End Sub
    ''' <summary>
    ''' Can be called repeatedly, since it only acts when a writer exists and always leaves the
    ''' field as Nothing.
    ''' </summary>
    Public Sub CloseStatusStatusLogger()
        If Not IsNothing(mstatuswriter) Then
            mstatuswriter.Flush()
            mstatuswriter.Close()
            mstatuswriter.Dispose()
        End If
        mstatuswriter = Nothing
    End Sub
    Public Sub WriteToStatusLogger(ByVal strStatus As String)
        ' Status text is silently dropped while no log is open.
        If Not IsNothing(mstatuswriter) Then
            mstatuswriter.WriteLine(strStatus)
        End If
    End Sub
    ''' <summary>
    ''' UseNonModel True shows frmResult without blocking. False shows a dialog owned by this form,
    ''' which blocks until it closes.
    ''' </summary>
    Private Sub HandleResultsForm(Optional UseNonModel As Boolean = True)

        Dim strCaption As String = String.Format("{0}", EFM_RM.GetString("00775"))
        Dim strTitle As String = String.Empty

        Dim frmresultsTmp As frmResult

        ' An open modeless window is replaced: a new instance copies its position and size, then
        ' the old one is closed, so the results reappear as a dialog in the same place.
        If IsFormOpen(frmResult) AndAlso Not UseNonModel Then 'cannot switch existing form from model to non-modal
            frmresultsTmp = New frmResult
            With frmresultsTmp
                .StartPosition = Windows.Forms.FormStartPosition.Manual
                .Location = frmResult.Location
                .Width = frmResult.Width
                .Height = frmResult.Height
            End With

            frmResult.Close()
        Else
            ' Otherwise the message text is refreshed in place, so an already open window shows
            ' the latest status lines.
            frmResult.txtMessage.Text = Join(mstrStatus.ToArray(), vbCrLf)
        End If
        If Not IsFormOpen(frmResult) Then
            If UseNonModel Then
                frmResult.Text = strCaption
                frmResult.gbLableForTextBox.Text = strTitle
                frmResult.txtMessage.Text = Join(mstrStatus.ToArray(), vbCrLf)
                frmResult.StartPosition = Windows.Forms.FormStartPosition.Manual
                frmResult.ShowInTaskbar = True 'not modal, allow in taskbar
                frmResult.Location = Me.Location
                frmResult.Show()
            Else
                ButtonsEnabled(False)
                ' frmresultsTmp is still Nothing when no window was open before. Only such a new
                ' dialog is centered on this form; a replacement keeps the copied manual position.
                Dim blnNewDialog As Boolean = IsNothing(frmresultsTmp)
                If blnNewDialog Then frmresultsTmp = New frmResult
                frmresultsTmp.ShowInTaskbar = False 'model , dont' allow in taskbar
                frmresultsTmp.Text = strCaption
                frmresultsTmp.gbLableForTextBox.Text = strTitle
                frmresultsTmp.txtMessage.Text = Join(mstrStatus.ToArray(), vbCrLf)
                If blnNewDialog Then frmresultsTmp.StartPosition = Windows.Forms.FormStartPosition.CenterParent
                frmresultsTmp.ShowDialog(Me)
            End If
        Else
            ' The modeless window is still open, so it is redrawn and raised instead of shown
            ' again.
            frmResult.Refresh()
            frmResult.BringToFront()
        End If
    End Sub


    ''' <summary>
    ''' Sequential layout keeps x and y as two consecutive 32-bit integers, matching a native point
    ''' structure when marshaled.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure POINTAPI
        Public x As Int32
        Public y As Int32
    End Structure

End Class
