Imports System.Collections.Concurrent

''' <summary>
''' Manages a synchronized H5Reader() instance. Allows for reading in multi-thread mode. Manages a 
''' cache of 2D chunks.
''' </summary>
Public Class H5Synch(Of T As Structure)
    Implements IDisposable

    Dim _h5Lock As Object

    'Create an h5reader for the data.
    Dim _h5r As H5Reader

    'Cache of chunks for each dataset.
    Dim _datasetChunking As ConcurrentDictionary(Of String, Int64()) = New ConcurrentDictionary(Of String, Long())
    Dim _datasetDimensions As ConcurrentDictionary(Of String, Int64()) = New ConcurrentDictionary(Of String, Long())

    Dim _cache As ConcurrentDictionary(Of String, ConcurrentDictionary(Of Int32, Chunk2D(Of T))) = New ConcurrentDictionary(Of String, ConcurrentDictionary(Of Int32, Chunk2D(Of T)))

    ''' <summary>
    ''' The maximum amount of cache to use (in megabytes).
    ''' </summary>
    Public Property CacheSizeMB As Single = 25.0F

    Public Sub New(ByVal filename As String)

        _h5Lock = New Object

        SyncLock _h5Lock
            _h5r = New H5Reader(filename)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Passing one lock object to several instances serializes their reader calls. manualLock
    ''' must not be Nothing, or SyncLock throws.
    ''' </summary>
    Public Sub New(ByVal filename As String, ByVal manualLock As Object)

        _h5Lock = manualLock

        SyncLock _h5Lock
            _h5r = New H5Reader(filename)
        End SyncLock

    End Sub

    Private Function ReadLoadDims(ByVal dset As String) As Int64()

        ' Two threads can both miss this check; TryAdd keeps only the first value, and the
        ' dimensions are read once per dataset.
        If Not _datasetDimensions.ContainsKey(dset) Then
            SyncLock _h5Lock
                _datasetDimensions.TryAdd(dset, _h5r.GetDatasetDimensions(dset))
            End SyncLock
        End If

        Return _datasetDimensions(dset)

    End Function

    Private Function ReadLoadChunks(ByVal dset As String) As Int64()

        ' Same pattern as ReadLoadDims, so chunk sizes are read once and reused.
        If Not _datasetChunking.ContainsKey(dset) Then
            SyncLock _h5Lock
                _datasetChunking.TryAdd(dset, _h5r.GetChunkSize(dset))
            End SyncLock

        End If

        Return _datasetChunking(dset)

    End Function


    ''' <summary>
    ''' Reads a chunk of data via cache if available, from disk if not in cache. Each call to disk reads in a full chunk into memory.
    ''' </summary>
    Public Function GetColumn(ByVal dset As String, ByVal colIdx As Integer) As T()

        Dim cachedChunk As Chunk2D(Of T) 'Used if found in memory.

        Dim chunkDims = ReadLoadChunks(dset)
        Dim readColumnCount As Integer
        Dim lineBuffer(,) As T
        Dim layerDims = ReadLoadDims(dset)

        Dim rank As Integer
        ' Both the dataset and its chunking must have rank 2; anything else throws below.
        If layerDims.Count = 2 AndAlso chunkDims.Count = 2 Then
            rank = 0
        Else
            rank = 1
        End If

        If rank <> 0 Then
            Throw New Exception("Only 2D Datasets are currently supported.")
        End If

        ' Y is the full row count; X is the chunk width in columns.
        Dim Y As Integer = layerDims(0)
        Dim X As Integer = chunkDims(1)

        Dim colGroupCache As ConcurrentDictionary(Of Int32, Chunk2D(Of T)) = Nothing

        Dim wasFound = _cache.TryGetValue(dset, colGroupCache)

        'If the cache has that row, then check to see if it is loaded. 
        If wasFound Then

            ' Index of the chunk holding the column, e.g. colIdx 250 with a chunk width of 100
            ' gives 2.
            Dim dictionaryIdx As Int32 = Math.Floor(colIdx / X)

            cachedChunk = Nothing
            wasFound = colGroupCache.TryGetValue(dictionaryIdx, cachedChunk)

            If wasFound Then
                Return cachedChunk.GetLine(colIdx)
            End If

        End If

        Dim idxBase As Integer = Math.Floor(colIdx / X) * X

        readColumnCount = Math.Min(layerDims(1) - idxBase, X)

        ReDim lineBuffer(Y - 1, readColumnCount - 1)

        ' The reader is only touched under the shared lock.
        SyncLock _h5Lock
            _h5r.ReadColumns(dset, idxBase, readColumnCount, lineBuffer)
        End SyncLock

        Dim col2D As New List(Of T())
        ' Copies each buffer column into its own array of Y values, one array per column.
        For i = 0 To lineBuffer.GetLength(1) - 1

            Dim colData(Y - 1) As T
            For j = 0 To Y - 1

                colData(j) = lineBuffer(j, i)

            Next
            col2D.Add(colData)

        Next

        Dim useChunk = New Chunk2D(Of T)(col2D, idxBase)


        Dim dic As Integer = Math.Floor(colIdx / X)
        Return useChunk.GetLine(colIdx)

    End Function

    Public Sub Dispose() Implements IDisposable.Dispose

        SyncLock _h5Lock
            _h5r.Dispose()
        End SyncLock

    End Sub
End Class
