Imports EFMEngine
Imports H5Assist

Partial Class frmCancellerPreProcess

    ''' <summary>
    ''' The value written for missing data.
    ''' </summary>
    Private Const MissingValue As Double = -901

    ''' <summary>
    ''' The first and the last date of the import.
    ''' </summary>
    Private Sub GetHDF5StartEndDates(ByRef dtStart As DateTime, ByRef dtEnd As DateTime, ByVal hdfimp As HDF5Import)
        Dim dates As List(Of DateTime) = New HDF5Transform().GetDatesHDF5Import(hdfimp)
        If dates.Count = 0 Then Throw New Exception(String.Format("{0}.", EFM_RM.GetString("00755")))
        dtStart = dates(0)
        dtEnd = dates(dates.Count - 1)
    End Sub

    ''' <summary>
    ''' The attributes of a dataset, by name, their values as text.
    ''' </summary>
    Private Function HDFGetAttributes(ByVal reader As H5Reader, ByVal datasetPath As String) As Dictionary(Of String, String)
        Dim atts As New Dictionary(Of String, String)
        For Each att As KeyValuePair(Of String, Type) In reader.GetAttributeNamesAndTypes(datasetPath)
            atts.Add(att.Key, HDF5Writer.AttributeText(reader, datasetPath, att.Key, att.Value))
        Next
        Return atts
    End Function

    ''' <summary>
    ''' Creates the empty, extendible dataset of Single that the daily series are added to, in
    ''' chunks of at most 1024 by 1024 values of the input table's size, with the input dataset's
    ''' attributes (as text).
    ''' </summary>
    Private Sub HDFCreateDataset(ByVal writer As H5Writer, ByVal datasetPath As String, ByVal atts As Dictionary(Of String, String), ByVal rows As Long, ByVal cols As Long)
        writer.Create2dExtendibleDataset(datasetPath, GetType(Single), CInt(Math.Max(1, Math.Min(rows, 1024))), CInt(Math.Max(1, Math.Min(cols, 1024))))
        For Each att As KeyValuePair(Of String, String) In atts
            writer.WriteAttribute(datasetPath, att.Key, att.Value)
        Next
    End Sub

    ''' <summary>
    ''' Appends the rows of values below those of the dataset.
    ''' </summary>
    Private Sub HDFAddRowsSingle(ByVal writer As H5Writer, ByVal datasetPath As String, ByVal values(,) As Single)
        writer.AddRows(datasetPath, values)
    End Sub

    ''' <summary>
    ''' Appends the columns of values right of those of the dataset.
    ''' </summary>
    Private Sub HDFAddColsSingle(ByVal writer As H5Writer, ByVal datasetPath As String, ByVal values(,) As Single)
        writer.AddColumns(datasetPath, values)
    End Sub

    ''' <summary>
    ''' Fills dict (made anew when Nothing) with the values of each series (row or column of the
    ''' first time-series table) listed under key: those of the first input file or, when the files
    ''' are linked in time, of every file in turn less the steps skipped at each join, as the
    ''' dates of the import are joined.
    ''' </summary>
    Private Sub FillHDFDict(ByVal hdfimp As HDF5Import, ByRef dict As SortedDictionary(Of Long, Double()), ByVal dictSplit As Dictionary(Of Integer, List(Of Long)), ByVal key As Integer)
        If dict Is Nothing Then dict = New SortedDictionary(Of Long, Double())
        dict.Clear()
        Dim indexes As List(Of Long) = dictSplit(key)
        If indexes.Count = 0 Then Exit Sub

        Dim first As Long = indexes.Min
        Dim count As Long = indexes.Max - first + 1
        Dim fileCount As Integer = If(hdfimp.UseTimeLinkMultipleHDFFiles, hdfimp.FlowRegimeInputFiles.Count, 1)
        Dim skip As Integer = If(hdfimp.UseTimeLinkMultipleHDFFiles AndAlso hdfimp.UseFlowRegimeInputFilesTransitionSkip, hdfimp.FlowRegimeInputFilesNumberOfTimeStepsToSkip, 0)
        Dim joined As New Dictionary(Of Long, List(Of Double))
        For Each index As Long In indexes
            joined.Add(index, New List(Of Double))
        Next

        For fileIndex As Integer = 0 To fileCount - 1
            Dim series As List(Of Double())
            Using reader As New H5Reader(hdfimp.FlowRegimeInputFiles(fileIndex))
                series = ModHDF5.ReadSeries(reader, hdfimp.InputTimesSeriesTables(0).Name, first, count, hdfimp.InputTimeSeriesValues.ColumnRowsUseRows)
            End Using
            For Each index As Long In indexes
                Dim values As New List(Of Double)(series(CInt(index - first)))
                If hdfimp.FlowRegimeInputFilesTransitionType = HDF5Import.TransitionType.First AndAlso fileIndex > 0 Then
                    values.RemoveRange(0, skip)
                ElseIf hdfimp.FlowRegimeInputFilesTransitionType = HDF5Import.TransitionType.Last AndAlso fileIndex < fileCount - 1 Then
                    values.RemoveRange(values.Count - skip, skip)
                End If
                joined(index).AddRange(values)
            Next
        Next

        For Each index As Long In indexes
            dict.Add(index, joined(index).ToArray)
        Next
    End Sub

    ''' <summary>
    ''' The missing value when value is one of the identifiers (the keys of mi), else value.
    ''' </summary>
    Private Function CheckSetMissingValue(ByVal value As Double, ByVal mi As IDictionary) As Double
        If mi Is Nothing Then Return value
        For Each identifier As Object In mi.Keys
            Dim missing As Double
            If Double.TryParse(CStr(identifier), missing) AndAlso missing = value Then Return MissingValue
        Next
        Return value
    End Function

    ''' <summary>
    ''' The minutes between the first two dates; 0 when there are fewer than two.
    ''' </summary>
    Private Function GetIntervalInMinutes(ByVal dates As List(Of DateTime)) As Long
        If dates.Count < 2 Then Return 0
        Return CLng(Math.Abs((dates(1) - dates(0)).TotalMinutes))
    End Function

End Class
