''' <summary>
''' An attribute of an HDF5 group or dataset as the dataset picker lists it: name, type and value,
''' all as text.
''' </summary>
Public Class HDF5Attribute
    Public Property Name As String = ""
    Public Property DataType As String = ""
    Public Property Values As String = ""
End Class
