''' <summary>
''' A DSS pathname read from a table of pathnames (the batch window keeps a list of them), with
''' the DSS file that holds it.
''' </summary>
Public Class HECDSSPathname
    ''' <summary>The DSS file of the record; "" for the file the table's window names.</summary>
    Public Property FileName As String = ""
    Public Property Pathname As clsDom2Dss.typPathname = clsDom2Dss.typPathname.CreateInstance()
End Class
