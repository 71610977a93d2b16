''' <summary>
''' generic base class for 2D data cache
''' does the indexing
''' </summary>
Public MustInherit Class H5Cache2D(Of T As Structure)
    Inherits H5Cache(Of T, Chunk2D(Of T))

    Public MustOverride Overloads Function Item(ByVal dsetIndex As Integer, ByVal itemIndex As Integer) As T()

    Public Sub New(ByVal h5r As H5Reader)
        MyBase.New(h5r)
    End Sub
    Public Sub New(ByVal filename As String)
        MyBase.New(filename)
    End Sub

    ''' <summary>
    ''' Bytes in one two-dimensional block: both chunk extents times the element size; for example
    ''' 64 by 128 Int32 values make 32768 bytes.
    ''' </summary>
    Protected Overrides Function ComputeBytesPerChunk(ByVal chunkDims As Int64()) As Integer
        Return chunkDims(0) * chunkDims(1) * Runtime.InteropServices.Marshal.SizeOf(Activator.CreateInstance(Of T))
    End Function

    ''' <summary>
    ''' Datasets of any other rank make AddDataset throw.
    ''' </summary>
    Protected Overrides Function GetNumDimensionsExpected() As Integer
        Return 2
    End Function

End Class
