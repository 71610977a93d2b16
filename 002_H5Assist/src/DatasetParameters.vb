''' <summary>
''' Names a dataset with its shape, chunk shape and bytes per chunk.
''' </summary>
Public Class DatasetParameters
    Public Name As String
    Public Dimensions() As Long
    Public ChunkDimensions() As Long
    Public BytesPerChunk As Integer
End Class
