Imports H5Assist

''' <summary>
''' Reading of HDF5 time-series tables for the HDF5 windows: a series is a row or a column of a
''' two-dimensional dataset (a one-dimensional dataset is one column).
''' </summary>
Module ModHDF5

    ''' <summary>
    ''' The number of rows (isRows) or columns of a dataset.
    ''' </summary>
    Public Function GetRowOrColCount(ByVal reader As H5Reader, ByVal datasetPath As String, ByVal isRows As Boolean) As Long
        Dim dims() As Long = reader.GetDatasetDimensions(datasetPath)
        If isRows Then
            Return If(dims.Length > 0, dims(0), 1L)
        End If
        Return If(dims.Length > 1, dims(1), 1L)
    End Function

    ''' <summary>
    ''' The values of the series first to first + count - 1 (rows when useRows, else columns) as
    ''' numbers, one array per series, whatever the numeric type stored.
    ''' </summary>
    Public Function ReadSeries(ByVal reader As H5Reader, ByVal datasetPath As String, ByVal first As Long, ByVal count As Long, ByVal useRows As Boolean) As List(Of Double())
        Dim type As Type = reader.GetDatasetType(datasetPath)
        If type Is GetType(Single) Then Return ReadSeriesOf(Of Single)(reader, datasetPath, first, count, useRows)
        If type Is GetType(Double) Then Return ReadSeriesOf(Of Double)(reader, datasetPath, first, count, useRows)
        If type Is GetType(Int32) Then Return ReadSeriesOf(Of Int32)(reader, datasetPath, first, count, useRows)
        If type Is GetType(Int64) Then Return ReadSeriesOf(Of Int64)(reader, datasetPath, first, count, useRows)
        If type Is GetType(String) Then Throw New Exception(String.Format("{0}: {1}", EFM_RM.GetString("00589"), datasetPath))
        Throw New NotSupportedException(String.Format("{0}: {1}", datasetPath, type))
    End Function

    Private Function ReadSeriesOf(Of T)(ByVal reader As H5Reader, ByVal datasetPath As String, ByVal first As Long, ByVal count As Long, ByVal useRows As Boolean) As List(Of Double())
        Dim series As New List(Of Double())
        If reader.GetDatasetNDims(datasetPath) = 1 Then
            ' One column: as a column it is series 0, as rows each value is a series of one.
            Dim values() As T = Nothing
            reader.ReadDataset(datasetPath, values)
            For i As Long = first To first + count - 1
                If useRows Then
                    series.Add(New Double() {Convert.ToDouble(values(CInt(i)))})
                ElseIf i = 0 Then
                    series.Add(Array.ConvertAll(values, Function(v) Convert.ToDouble(v)))
                Else
                    Throw New IndexOutOfRangeException(String.Format("{0} {1}", datasetPath, i))
                End If
            Next
            Return series
        End If

        Dim block(,) As T = Nothing
        If useRows Then
            reader.ReadRows(datasetPath, CInt(first), CInt(count), block)
        Else
            reader.ReadColumns(datasetPath, CInt(first), CInt(count), block)
        End If
        Dim length As Integer = block.GetLength(If(useRows, 1, 0))
        For s As Integer = 0 To CInt(count) - 1
            Dim values(length - 1) As Double
            For i As Integer = 0 To length - 1
                values(i) = Convert.ToDouble(If(useRows, block(s, i), block(i, s)))
            Next
            series.Add(values)
        Next
        Return series
    End Function

End Module
