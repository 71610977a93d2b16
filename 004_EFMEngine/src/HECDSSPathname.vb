''' <summary>
''' A DSS pathname read from a table of pathnames (the batch window keeps a list of them).
''' </summary>
Public Class HECDSSPathname
End Class
