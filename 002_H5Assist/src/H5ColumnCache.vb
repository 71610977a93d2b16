''' <summary>
''' Caches a two-dimensional dataset by column, where a column is one index along the second
''' dimension. Item maps the column to a block of columns and returns it from the per-dataset
''' dictionary if present. Otherwise it reads that block of columns over the full first dimension,
''' splits it with Chunk2D.ParseColumns, stores it and triggers eviction.
''' </summary>
Public Class H5ColumnCache(Of T As Structure)
    Inherits H5Cache2D(Of T)

    Public Sub New(ByVal h5r As H5Reader)
        MyBase.New(h5r)
    End Sub
    Public Sub New(ByVal filename As String)
        MyBase.New(filename)
    End Sub

    Public Overrides Function Item(ByVal dsetIndex As Integer, ByVal columnIndex As Integer) As T()
        Dim param As DatasetParameters = _datasetParameters(dsetIndex)
        Dim chunkDims As Int64() = param.ChunkDimensions
        Dim dsetDims As Int64() = param.Dimensions

        If IsOOB(dsetDims, columnIndex) Then Throw New IndexOutOfRangeException("columnIndex")

        Dim numColumnsInDataset As Integer = dsetDims(0)
        Dim numRowsInDataset As Integer = dsetDims(1)
        Dim numColumnsPerChunk As Integer = chunkDims(1)

        Dim chunkIdx As Integer = ChunkIndex(chunkDims, columnIndex)
        Dim curChunk As Chunk2D(Of T) = Nothing
        If Cache(dsetIndex).TryGetValue(chunkIdx, curChunk) Then
            Return curChunk.GetLine(columnIndex)
        Else
            Dim dsetName As String = _datasetParameters(dsetIndex).Name
            Dim colStart As Integer = chunkIdx * numColumnsPerChunk
            ' The count is capped by the second-dimension extent, so the last block can be short:
            ' an extent of 1000 with 64 per block gives block 15, which starts at 960 and holds 40
            ' columns.
            Dim colCount As Integer = Math.Min(numRowsInDataset - colStart, numColumnsPerChunk)

            ' The buffer spans the whole first dimension by the columns in this block.
            Dim chunkData As T(,) = New T(numColumnsInDataset - 1, colCount - 1) {}
            If _openFileOnDemand Then
                Using r As New H5Reader(_filename)
                    r.ReadColumns(dsetName, colStart, colCount, chunkData)
                End Using
            Else
                _h5r.ReadColumns(dsetName, colStart, colCount, chunkData)
            End If

            curChunk = Chunk2D(Of T).ParseColumns(chunkData, colStart)
            Cache(dsetIndex).Add(chunkIdx, curChunk)
            Debug.Print("Column chunk read.")
            CleanIfNeeded(dsetIndex)
            Return curChunk.GetLine(columnIndex)
        End If
    End Function

    Private Function ChunkIndex(ByVal chunkDims As Int64(), ByVal colIdx As Integer) As Integer
        Return Math.Floor(colIdx / chunkDims(1))
    End Function

    Private Function IsOOB(ByVal dsetDims As Int64(), ByVal colIdx As Integer) As Boolean
        Return colIdx >= dsetDims(1)
    End Function

End Class
