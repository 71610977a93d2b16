' Looks up paired info and values datasets. Each row of an integer info dataset holds a start
' position and a count into a one-dimensional values dataset, and an item's result is that slice
' of values. H5_IndexedCacheV2 reads info rows through a row cache and gathers the slice from a
' block cache of the values, copying across as many blocks as the slice spans. H5_IndexedCache
' reads info rows the same way but loads each values dataset whole in AddDataset and slices it in
' memory. In both classes, AddDataset must run before indices are looked up or items are read.
' When VerifyFileDate finds a changed write time, every registered dataset is cleared and must be
' added again.
Imports System.IO
Imports System.Runtime.InteropServices

Public Class H5_IndexedCacheV2(Of T As Structure)
    Protected _filename As String
    Protected _filedate As DateTime

    Private _info As H5RowCache(Of Integer)
    Private _values As H5Cache1D(Of T)
    Private _infoValueMap As Dictionary(Of String, String) 'to track the mapping between info and value datasets

    Public Sub New(ByVal filename As String)
        _filename = filename
        _filedate = File.GetLastWriteTime(_filename)
        ' Both inner caches are built from the file name, so each of them opens the file only for
        ' the length of a read.
        _info = New H5RowCache(Of Integer)(filename)
        _values = New H5Cache1D(Of T)(filename)
        _infoValueMap = New Dictionary(Of String, String)
    End Sub

    Public Sub Clear()
        _infoValueMap.Clear()
        _info.Clear()
        _values.Clear()

        Debug.Print("Indexed cache was cleared.")

        _filedate = File.GetLastWriteTime(_filename)
    End Sub

    ''' <summary>
    ''' ensure the cache is up-to-date with the file
    ''' </summary>
    Public Sub VerifyFileDate()
        Dim d As Date = File.GetLastWriteTime(_filename)
        If d <> _filedate Then
            Me.Clear()
            _filedate = d
        End If
    End Sub

    ''' <summary>
    ''' The info dataset must be two-dimensional and the values dataset one-dimensional, or the
    ''' inner AddDataset throws. Adding the same info name twice makes the map's Add throw after
    ''' both caches have already registered the pair.
    ''' </summary>
    Public Sub AddDataset(ByVal infoDataset As String, ByVal valueDataset As String)
        Using r As New H5Reader(_filename)
            If Not r.ExistsAsDataset(valueDataset) Then Throw New Exception(valueDataset & " does not exist.")
        End Using
        _info.AddDataset(infoDataset)
        _values.AddDataset(valueDataset)
        _infoValueMap.Add(infoDataset, valueDataset)
    End Sub

    Public Function GetInfoIndex(ByVal dataset As String) As Integer
        Return _info.GetIndex(dataset)
    End Function

    Public Function GetValuesIndex(ByVal dataset As String) As Integer
        Return _values.GetIndex(dataset)
    End Function

    ''' <summary>
    ''' The info row at itemIndex defines the slice: element 0 is the first values item and element
    ''' 1 is the item count. The row is also handed back through infoRow.
    ''' </summary>
    Public Function Item(ByVal infoDatasetIndex As Integer, ByVal valuesDatasetIndex As Integer, ByVal itemIndex As Integer, ByRef infoRow As Int32()) As T()
        infoRow = _info.Item(infoDatasetIndex, itemIndex)

        Dim startRow As Integer = infoRow(0)
        Dim numRows As Integer = infoRow(1)
        ' An empty slice returns a zero-length array without touching the values cache.
        If numRows = 0 Then Return New T(-1) {}
        Dim endRow As Integer = startRow + numRows - 1

        Dim startLineIdx As Integer = _values.GetLineIndex(valuesDatasetIndex, startRow)
        ' Blocks are fetched in order, so chunks(k) and lineIndexes(k) belong to block
        ' startLineIdx + k.
        Dim endLineIdx As Integer = _values.GetLineIndex(valuesDatasetIndex, endRow)

        Dim lineIdx As Integer
        Dim lineIndexes As New List(Of Integer)
        Dim chunks As New List(Of T())
        For i As Integer = startLineIdx To endLineIdx
            Dim line As T() = _values.GetLineContaining(valuesDatasetIndex, i, lineIdx)
            lineIndexes.Add(lineIdx)
            chunks.Add(line)
        Next

        Dim data(numRows - 1) As T
        ' Buffer.BlockCopy works in bytes and accepts only arrays of primitive element types, so
        ' the offsets below are item counts times this size.
        Dim itemSize_bytes As Integer = Marshal.SizeOf(Activator.CreateInstance(Of T))
        If startLineIdx = endLineIdx Then
            'then the entire result is contained here
            Dim start As Integer = startRow - lineIndexes(0)
            ' Example: with 100 items per block, startRow 250 and numRows 20 stay in block 2,
            ' which starts at 200, so copying begins at item 50 of that block.
            Buffer.BlockCopy(chunks(0), start * itemSize_bytes, data, 0, numRows * itemSize_bytes)
        Else
            ' Spanning case, e.g. 100 per block with startRow 250 and numRows 180 (endRow 429):
            ' block 2 gives items 50 to its end (50 items), block 3 gives all 100, block 4 gives
            ' items 0 to 29 (30 items), and 50 + 100 + 30 = 180.
            Dim c As T() = chunks(0)
            Dim c_startLineIdx As Integer = lineIndexes(0)
            Dim c_start As Integer = startRow - c_startLineIdx
            Dim c_stop As Integer = c.Count - c_start
            Dim d_idx As Integer = 0
            Dim cnt_bytes As Integer = c_stop * itemSize_bytes
            Buffer.BlockCopy(c, c_start * itemSize_bytes, data, d_idx, cnt_bytes)
            ' d_idx counts bytes written into data, not items.
            d_idx += cnt_bytes
            For i As Integer = startLineIdx + 1 To endLineIdx - 1
                c = chunks(i - startLineIdx)
                cnt_bytes = c.Count * itemSize_bytes
                Buffer.BlockCopy(c, 0, data, d_idx, cnt_bytes)
                d_idx += cnt_bytes
            Next
            c = chunks.Last
            c_startLineIdx = lineIndexes.Last
            c_stop = endRow - c_startLineIdx + 1
            cnt_bytes = c_stop * itemSize_bytes
            Buffer.BlockCopy(c, 0, data, d_idx, cnt_bytes)
        End If

        Return data
    End Function

    Public ReadOnly Property Filename As String
        Get
            Return _filename
        End Get
    End Property

    ''' <summary>
    ''' Values and Keys come from the same dictionary, so their orders match pair by pair.
    ''' </summary>
    Public ReadOnly Property ValuesDatasets As List(Of String)
        Get
            Return _infoValueMap.Values.ToList()
        End Get
    End Property

    Public ReadOnly Property InfoDatasets As List(Of String)
        Get
            Return _infoValueMap.Keys.ToList()
        End Get
    End Property

End Class

Public Class H5_IndexedCache(Of T As Structure)
    Public Shared Property CacheSizePerDataset As Single = 10.0

    Protected _filename As String
    Protected _filedate As Date

    Private _info As H5RowCache(Of Integer)
    Private _valuesData As List(Of T())
    ''' <summary>
    ''' Parameters of the values datasets, at the same positions as the info datasets in _info and
    ''' the arrays in _valuesData, since AddDataset appends to all three together.
    ''' </summary>
    Public DatasetParameters As List(Of DatasetParameters)
    Private Cache As List(Of Dictionary(Of Integer, Chunk1D(Of T)))

    Public Sub New(ByVal filename As String)
        _filename = filename
        _filedate = File.GetLastWriteTime(_filename)
        _info = New H5RowCache(Of Integer)(filename)
        DatasetParameters = New List(Of DatasetParameters)
        _valuesData = New List(Of T())
        Cache = New List(Of Dictionary(Of Integer, Chunk1D(Of T)))
    End Sub

    ''' <summary>
    ''' check if the cache is valid with regard to the file
    ''' </summary>
    Public Sub VerifyFileDate()
        Dim d As Date = File.GetLastWriteTime(_filename)
        If d <> _filedate Then
            Me.Clear()
            _info.Clear()
            _filedate = d
        End If
    End Sub

    Public Sub Clear()
        _info.Clear()
        DatasetParameters.Clear()
        _valuesData.Clear()
        Cache.Clear()

        Debug.Print("Indexed cache was cleared.")

        _filedate = File.GetLastWriteTime(_filename)
    End Sub

    Public Sub AddDataset(ByVal infoDataset As String, ByVal valueDataset As String)
        Using r As New H5Reader(_filename)
            If Not r.ExistsAsDataset(infoDataset) Then Throw New Exception(infoDataset & " does not exist.")
            If Not r.ExistsAsDataset(valueDataset) Then Throw New Exception(valueDataset & " does not exist.")

            Dim param As New DatasetParameters
            param.Name = valueDataset
            param.ChunkDimensions = r.GetChunkSize(valueDataset)
            param.Dimensions = r.GetDatasetDimensions(valueDataset)

            ' An unchunked values dataset is treated as one chunk covering its whole length; the
            ' next check then rejects anything that is not one-dimensional.
            If param.ChunkDimensions Is Nothing OrElse param.ChunkDimensions.Count <> 1 Then
                param.ChunkDimensions = param.Dimensions
            End If
            If param.ChunkDimensions.Count <> 1 OrElse param.Dimensions.Count <> 1 Then
                Throw New Exception("Values dataset " & valueDataset & " does not fit the Info/Values paradigm")
            End If
            param.BytesPerChunk = param.ChunkDimensions(0) * 4

            _info.AddDataset(infoDataset)
            DatasetParameters.Add(param)

            'save the whole data set
            Dim data As T() = Nothing
            ' The entire values dataset is read here, so later Item calls do no reads of values.
            r.ReadElements(valueDataset, 0, param.Dimensions(0), data)
            _valuesData.Add(data)

            Cache.Add(New Dictionary(Of Integer, Chunk1D(Of T)))
        End Using
    End Sub

    ''' <summary>
    ''' Values dataset names are matched first; any other name is looked up among the info datasets,
    ''' which throws ArgumentException if it is absent.
    ''' </summary>
    Public Overloads Function GetIndex(ByVal dataset As String) As Integer
        For i As Integer = 0 To DatasetParameters.Count - 1
            If DatasetParameters(i).Name = dataset Then
                Return i
            End If
        Next

        Return _info.GetIndex(dataset)
    End Function

    Public Overloads Function Item(ByVal dsetIndex As Integer, ByVal itemIndex As Integer, ByRef rowInfo_StartCount As Int32()) As T()
        ' dsetIndex selects both the info row cache and the stored values array; element 0 of the
        ' info row is the start item and element 1 is the count.
        rowInfo_StartCount = _info.Item(dsetIndex, itemIndex)
        Dim start As Integer = rowInfo_StartCount(0)
        Dim count As Integer = rowInfo_StartCount(1)
        Dim [stop] As Integer = start + count - 1

        Dim data(count - 1) As T
        ' Offsets are scaled by the element size. Example: with 4-byte elements, start 10 and
        ' count 3 copy bytes 40 to 51.
        Dim itemBytes As Integer = Marshal.SizeOf(Activator.CreateInstance(Of T))
        Buffer.BlockCopy(_valuesData(dsetIndex), start * itemBytes, data, 0, count * itemBytes)

        Return data
    End Function

#Region " Properties "
    Public ReadOnly Property Filename As String
        Get
            Return _filename
        End Get
    End Property

    Public ReadOnly Property Datasets As List(Of String)
        Get
            Return DatasetParameters.Select(Function(param) param.Name).ToList
        End Get
    End Property

    Public ReadOnly Property DatasetChunkDimensions As List(Of Long())
        Get
            Return DatasetParameters.Select(Function(param) param.ChunkDimensions).ToList
        End Get
    End Property

    Public ReadOnly Property DatasetDimensions As List(Of Long())
        Get
            Return DatasetParameters.Select(Function(param) param.Dimensions).ToList
        End Get
    End Property
#End Region
End Class
