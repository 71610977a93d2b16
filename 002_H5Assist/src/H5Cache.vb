''' <summary>
''' Generic cache for the contents of a file
''' </summary>
''' <typeparam name="ChunkType">just a Chunk2D or Chunk1D</typeparam>
Public MustInherit Class H5Cache(Of T As Structure, ChunkType As Chunk(Of T))
    ''' <summary>
    ''' Fraction of a dataset's chunks dropped once its limit is exceeded; 0.5 removes the older
    ''' half.
    ''' </summary>
    Public Const CACHE_EVICTION_FRAC As Single = 0.5
    ''' <summary>
    ''' Per-dataset limit in megabytes. Example: 10 MB with 40,000-byte chunks allows ceiling(262.1)
    ''' = 263 chunks.
    ''' </summary>
    Public Property CacheSizePerDataset As Single = 10.0

    'file path and date of file at time the file was cached
    Protected _filename As String
    ''' <summary>
    ''' Set only by the reader constructor. The filename constructor leaves it Nothing and opens a
    ''' reader for each read instead.
    ''' </summary>
    Protected _h5r As H5Reader
    Protected _openFileOnDemand As Boolean
    Protected _filedate As DateTime

    ''' <summary>
    ''' Kept parallel to Cache: position i in both lists is the same dataset, and that position is
    ''' the dsetIndex callers pass.
    ''' </summary>
    Friend _datasetParameters As List(Of DatasetParameters)
    Friend Cache As List(Of Dictionary(Of Integer, ChunkType))

    Protected MustOverride Function GetNumDimensionsExpected() As Integer
    Protected MustOverride Function ComputeBytesPerChunk(ByVal chunkDims As Int64()) As Integer

    Protected Sub New(ByVal h5r As H5Reader)
        _h5r = h5r
        _filename = h5r.Filename
        _filedate = IO.File.GetLastWriteTime(_filename)
        _openFileOnDemand = False

        _datasetParameters = New List(Of DatasetParameters)
        Cache = New List(Of Dictionary(Of Integer, ChunkType))
    End Sub

    ''' <param name="filename">file path</param>
    ''' <remarks>to use this constructor, we open the file on demand</remarks>
    Protected Sub New(ByVal filename As String)
        _filename = filename
        _filedate = IO.File.GetLastWriteTime(_filename)
        _openFileOnDemand = True

        _datasetParameters = New List(Of DatasetParameters)
        Cache = New List(Of Dictionary(Of Integer, ChunkType))
    End Sub

    ''' <summary>
    ''' returns the max number of chunks to hold in cache for a given dataset
    ''' </summary>
    ''' <param name="dsetIndex">index of the datset</param>
    Protected Function GetNumChunksAllowed(ByVal dsetIndex As Integer) As Integer
        ' Ceiling makes the limit at least one chunk whenever the size and BytesPerChunk are
        ' positive.
        Return Math.Ceiling(CacheSizePerDataset * 1024 * 1024 / _datasetParameters(dsetIndex).BytesPerChunk)
    End Function

    Public Overridable Sub AddDataset(ByVal dset As String)
        If _openFileOnDemand Then
            Using r As New H5Reader(_filename)
                AddFileInternal(r, dset)
            End Using
        Else
            AddFileInternal(_h5r, dset)
        End If
    End Sub

    Protected Sub AddFileInternal(ByVal hr As H5Reader, ByVal dset As String)
        ' Debug.Assert is compiled out of release builds, so this existence check does not run
        ' there.
        Debug.Assert(hr.ExistsAsDataset(dset))

        Dim param As New DatasetParameters
        param.Name = dset
        param.ChunkDimensions = hr.GetChunkSize(dset)
        param.Dimensions = hr.GetDatasetDimensions(dset)
        If Not ValidateDatasetDimensions(param) Then Throw New Exception("Dataset " & dset & " had incorrect dimensions.")
        param.BytesPerChunk = ComputeBytesPerChunk(param.ChunkDimensions)

        _datasetParameters.Add(param)
        Cache.Add(New Dictionary(Of Integer, ChunkType))
    End Sub

    Protected Function ValidateDatasetDimensions(ByVal param As DatasetParameters) As Boolean
        If param.Dimensions.Length <> GetNumDimensionsExpected() Then Return False
        ' Changes param in place: a missing or wrong-rank chunk layout falls back to one chunk
        ' covering the whole dataset.
        If param.ChunkDimensions Is Nothing OrElse param.ChunkDimensions.Count <> GetNumDimensionsExpected() Then
            'all dimensions have to be chunked or
            'for this cache object, we just ignore that dataset is not chunked
            param.ChunkDimensions = param.Dimensions
        End If

        ' Only a rank mismatch of the dataset itself returns False.
        Return True
    End Function

    ''' <summary>
    ''' finds the index into the parameter list for the given dataset path
    ''' </summary>
    ''' <param name="dataset">dataset path</param>
    ''' <returns>index into _datasetParameters</returns>
    Public Overridable Function GetIndex(ByVal dataset As String) As Integer
        For i As Integer = 0 To _datasetParameters.Count - 1
            If _datasetParameters(i).Name = dataset Then
                Return i
            End If
        Next
        ' Throws rather than returning -1, so callers need no sentinel check.
        Throw New ArgumentException("Dataset " & dataset & " was not found.")
    End Function

#Region " Cacheizing functions "
    ''' <summary>
    ''' remove chunks/lines from cache if total memory is too much
    ''' </summary>
    Protected Sub CleanIfNeeded(ByVal dsetIndex As Integer)
        Dim curNumChunks As Integer = Me.Cache(dsetIndex).Count
        Dim maxNumChunks As Integer = GetNumChunksAllowed(dsetIndex)
        If curNumChunks > maxNumChunks Then
            ' The conversion to Integer rounds half to even, e.g. 11 * 0.5 = 5.5 becomes 6. The
            ' next line keeps at least one chunk removed.
            Dim numChunksTarget As Integer = curNumChunks * CACHE_EVICTION_FRAC
            numChunksTarget = Math.Min(curNumChunks, Math.Max(1, numChunksTarget))
            Debug.Print("Evicting " & numChunksTarget.ToString & " from " & _datasetParameters(dsetIndex).Name)
            ' Ordering by last-access date evicts the least recently used chunks first.
            Dim keysToRemove = From kvp In Cache(dsetIndex)
                Order By kvp.Value.GetLastAccessedDate
                Take numChunksTarget
                Select kvp.Key

            ' OrderBy reads the whole dictionary before yielding the first key, so removing
            ' entries inside this loop does not disturb the enumeration.
            For Each key In keysToRemove
                Cache(dsetIndex).Remove(key)
            Next
        End If
    End Sub

    ''' <summary>
    ''' ensure cached content is still valid given the date of the file and records of when we entered data
    ''' </summary>
    Public Sub VerifyFileDate()
        Dim d As Date = IO.File.GetLastWriteTime(_filename)

        If d <> _filedate Then
            ' Clear also drops dataset registrations, so dataset indexes handed out earlier no
            ' longer apply until datasets are added again.
            Me.Clear()
            _filedate = d
        End If
    End Sub
#End Region

#Region " Clear "
    ''' <summary>
    ''' clears the cache
    ''' </summary>
    Public Sub Clear()
        ' Both lists are emptied together so positions stay aligned.
        Cache.Clear()
        _datasetParameters.Clear()
        _filedate = IO.File.GetLastWriteTime(_filename)
        Debug.Print("Internal cache for " & IO.Path.GetFileName(_filename) & " was cleared.")
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property Filename As String
        Get
            Return _filename
        End Get
    End Property

    Public ReadOnly Property Datasets As List(Of String)
        Get
            Return _datasetParameters.Select(Function(param) param.Name).ToList
        End Get
    End Property

    Public ReadOnly Property DatasetChunkDimensions As List(Of Long())
        Get
            Return _datasetParameters.Select(Function(param) param.ChunkDimensions).ToList
        End Get
    End Property

    Public ReadOnly Property DatasetDimensions As List(Of Long())
        Get
            Return _datasetParameters.Select(Function(param) param.Dimensions).ToList
        End Get
    End Property

#End Region
End Class
