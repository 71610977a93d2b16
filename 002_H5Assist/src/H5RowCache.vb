''' <summary>
''' cache designed to use chunking for linear access of data, favored by row access
''' </summary>
Public Class H5RowCache(Of T As Structure)
    Inherits H5Cache2D(Of T)

    Public Sub New(ByVal h5r As H5Reader)
        MyBase.New(h5r)
    End Sub
    Public Sub New(ByVal filename As String)
        MyBase.New(filename)
    End Sub

    ''' <summary>
    ''' Returns one row, meaning one index along the first dimension. If the block of rows that
    ''' contains it is not cached, the whole block is loaded.
    ''' </summary>
    Public Overrides Overloads Function Item(ByVal dsetIndex As Integer, ByVal rowIndex As Integer) As T()
        Dim param As DatasetParameters = _datasetParameters(dsetIndex)
        Dim chunkDims As Int64() = param.ChunkDimensions
        Dim dsetDims As Int64() = param.Dimensions

        If IsOOB(dsetDims, rowIndex) Then Throw New IndexOutOfRangeException("rowIndex")

        Dim numColumnsInDataset As Integer = dsetDims(1)
        Dim numRowsInDataset As Integer = dsetDims(0)
        Dim numRowsPerChunk As Integer = chunkDims(0)

        Dim chunkIdx As Integer = ChunkIndex(chunkDims, rowIndex)
        Dim curChunk As Chunk2D(Of T) = Nothing
        If Cache(dsetIndex).TryGetValue(chunkIdx, curChunk) Then
            Return curChunk.GetLine(rowIndex)
        Else
            Dim dsetName As String = _datasetParameters(dsetIndex).Name
            Dim rowStart As Integer = chunkIdx * numRowsPerChunk
            ' The last block can be short: 1000 rows with 64 per block put row 970 in block 15,
            ' which starts at 960 and holds min(40, 64) = 40 rows.
            Dim rowCount As Integer = Math.Min(numRowsInDataset - rowStart, numRowsPerChunk)

            ' Each row in the buffer spans every column of the dataset, not only the chunk's
            ' column extent.
            Dim chunkData As T(,) = New T(rowCount - 1, numColumnsInDataset - 1) {}
            If _openFileOnDemand Then
                Using r As New H5Reader(_filename)
                    r.ReadRows(dsetName, rowStart, rowCount, chunkData)
                End Using
            Else
                _h5r.ReadRows(dsetName, rowStart, rowCount, chunkData)
            End If
            Debug.Print("Row chunk read")
            ' The block gets rowStart as its offset, and GetLine below is passed the absolute row
            ' index.
            curChunk = Chunk2D(Of T).ParseRows(chunkData, rowStart)
            Cache(dsetIndex).Add(chunkIdx, curChunk)
            ' Eviction runs after insertion; curChunk keeps the block usable for the return even
            ' if it was evicted.
            CleanIfNeeded(dsetIndex)
            Return curChunk.GetLine(rowIndex)
        End If
    End Function

    Private Function ChunkIndex(ByVal chunkDims As Int64(), ByVal rowIdx As Integer) As Integer
        Return Math.Floor(rowIdx / chunkDims(0))
    End Function

    Private Function IsOOB(ByVal dsetDims As Int64(), ByVal rowIdx As Integer) As Boolean
        Return rowIdx >= dsetDims(0)
    End Function

End Class
