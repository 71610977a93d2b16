''' <summary>
''' A dataset of an HDF5 file as the dataset picker shows it: its path in the file, its size, its
''' type ("String" for text, as date tables are) and its attributes.
''' </summary>
Public Class HDF5Dataset
    Public Property Path As String = ""
    Public Property Rows As Long
    Public Property Cols As Long
    Public Property DataType As String = ""
    Public Property Attributes As New List(Of HDF5Attribute)

    Public Function Clone() As HDF5Dataset
        Dim copy As New HDF5Dataset With {.Path = Path, .Rows = Rows, .Cols = Cols, .DataType = DataType}
        For Each att As HDF5Attribute In Attributes
            copy.Attributes.Add(New HDF5Attribute With {.Name = att.Name, .DataType = att.DataType, .Values = att.Values})
        Next
        Return copy
    End Function
End Class
