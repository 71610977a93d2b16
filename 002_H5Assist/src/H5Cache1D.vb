''' <summary>
''' Caches a one-dimensional dataset in blocks of items. Block size comes from the dataset's chunk
''' size, or from its whole length when it is not chunked. A request maps the item index to a block
''' number and returns the block from the per-dataset dictionary if it is there. Otherwise it reads
''' the block through the shared reader or through a reader opened just for that call, stores it,
''' and has the base class evict the blocks with the oldest access time. The dataset must first be
''' registered with AddDataset, which gives its index.
''' </summary>
Public Class H5Cache1D(Of T As Structure)
    Inherits H5Cache(Of T, Chunk1D(Of T))

    Public Sub New(ByVal h5r As H5Reader)
        MyBase.New(h5r)
    End Sub
    Public Sub New(ByVal filename As String)
        MyBase.New(filename)
    End Sub

    Protected Overrides Function GetNumDimensionsExpected() As Integer
        Return 1
    End Function

    ''' <summary>
    ''' Bytes in one block, which the base class uses to turn its megabyte budget into a block
    ''' count; for example 1024 Double items give 1024 * 8 = 8192 bytes.
    ''' </summary>
    Protected Overrides Function ComputeBytesPerChunk(ByVal chunkDims() As Long) As Integer
        Return chunkDims(0) * Runtime.InteropServices.Marshal.SizeOf(Activator.CreateInstance(Of T))
    End Function

    ''' <summary>
    ''' Block number holding an item, so callers can work out which blocks a run of items spans
    ''' before fetching them with GetLineContaining.
    ''' </summary>
    Public Function GetLineIndex(ByVal dsetIndex As Integer, ByVal itemIndex As Integer) As Integer
        Dim param As DatasetParameters = _datasetParameters(dsetIndex)
        Return ChunkIndex(param.ChunkDimensions, itemIndex)
    End Function

    Private Function ChunkIndex(ByVal chunkDims As Int64(), ByVal itemIdx As Integer) As Integer
        ' The division is floating point and then floored, so with 100 items per block item 250
        ' falls in block 2 and item 99 in block 0.
        Return Math.Floor(itemIdx / chunkDims(0))
    End Function

    Private Function IsOOB(ByVal dsetDims As Int64(), ByVal itemIdx As Integer) As Boolean
        Return itemIdx >= dsetDims(0)
    End Function

    Public Overloads Function Item(ByVal dsetIndex As Integer, ByVal itemIndex As Integer) As T
        Dim param As DatasetParameters = _datasetParameters(dsetIndex)
        Dim chunkDims As Int64() = param.ChunkDimensions
        Dim dsetDims As Int64() = param.Dimensions

        If IsOOB(dsetDims, itemIndex) Then Throw New IndexOutOfRangeException("start index")

        Dim numItemsInDataset As Integer = dsetDims(0)

        'find and, if not already loaded, read the proper chunk
        Dim chunkIdx As Integer = ChunkIndex(chunkDims, itemIndex)
        Dim numItemsInChunk As Integer = chunkDims(0)
        Dim curChunk As Chunk1D(Of T) = Nothing
        Dim value As T
        ' Blocks are keyed by block number, so a hit needs no file access.
        If Cache(dsetIndex).TryGetValue(chunkIdx, curChunk) Then
            'chunk is loaded. get the value and return
            value = curChunk.GetItem(itemIndex)
        Else
            Dim dsetName As String = _datasetParameters(dsetIndex).Name
            Dim chunkStartIdx As Integer = chunkIdx * numItemsInChunk
            ' The last block may be short: with 230 items and 100 per block, block 2 starts at 200
            ' and holds min(30, 100) = 30 items.
            Dim chunkItemCnt As Integer = Math.Min(numItemsInDataset - chunkStartIdx, numItemsInChunk)

            Dim chunkData As T() = New T(chunkItemCnt - 1) {}
            ' In on-demand mode a reader is opened and disposed around each read, so no file
            ' handle stays open between calls.
            If _openFileOnDemand Then
                Using r As New H5Reader(_filename)
                    r.ReadElements(dsetName, chunkStartIdx, chunkItemCnt, chunkData)
                End Using
            Else
                _h5r.ReadElements(dsetName, chunkStartIdx, chunkItemCnt, chunkData)
            End If

            curChunk = New Chunk1D(Of T)(chunkData, chunkStartIdx)
            Cache(dsetIndex).Add(chunkIdx, curChunk)
            Debug.Print("1D chunk read.")
            ' Eviction runs after the new block is added; curChunk still refers to the block even
            ' if it was evicted, so the value below is read from it either way.
            CleanIfNeeded(dsetIndex)

            value = curChunk.GetItem(itemIndex)
        End If

        Return value
    End Function

    ''' <summary>
    ''' Returns the whole block for a block number and writes the block's first item index to
    ''' startItemIdx; for example block 3 with 100 items per block gives 300.
    ''' </summary>
    Public Function GetLineContaining(ByVal dsetIndex As Integer, ByVal chunkIdx As Integer, ByRef startItemIdx As Integer) As T()
        Dim param As DatasetParameters = _datasetParameters(dsetIndex)
        Dim chunkDims As Int64() = param.ChunkDimensions
        Dim dsetDims As Int64() = param.Dimensions

        Dim numItemsInDataset As Integer = dsetDims(0)
        Dim numItemsPerChunk As Integer = chunkDims(0)
        startItemIdx = chunkIdx * numItemsPerChunk

        Dim curChunk As Chunk1D(Of T) = Nothing
        If Cache(dsetIndex).TryGetValue(chunkIdx, curChunk) Then
            'chunk is loaded. get the value and return
            Return curChunk.GetLine()
        Else
            Dim dsetName As String = _datasetParameters(dsetIndex).Name
            Dim chunkItemCnt As Integer = Math.Min(numItemsInDataset - startItemIdx, numItemsPerChunk)

            Dim chunkData As T() = New T(chunkItemCnt - 1) {}
            If _openFileOnDemand Then
                Using r As New H5Reader(_filename)
                    r.ReadElements(dsetName, startItemIdx, chunkItemCnt, chunkData)
                End Using
            Else
                _h5r.ReadElements(dsetName, startItemIdx, chunkItemCnt, chunkData)
            End If

            curChunk = New Chunk1D(Of T)(chunkData, startItemIdx)
            Cache(dsetIndex).Add(chunkIdx, curChunk)
            Debug.Print("1D chunk read.")
            CleanIfNeeded(dsetIndex)

            Return chunkData
        End If
    End Function

End Class
