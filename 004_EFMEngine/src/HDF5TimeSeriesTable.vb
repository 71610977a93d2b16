''' <summary>
''' A dataset of an HDF5 file that holds time series: its path, size, data type and units.
''' </summary>
Public Class HDF5TimeSeriesTable
    Public Property Name As String = ""
    Public Property Rows As Long
    Public Property Columns As Long
    Public Property TableType As String = ""
    Public Property Units As String = ""

    ''' <summary>
    ''' MemberwiseClone is enough here because every field is a string or a Long, so the copy shares
    ''' nothing mutable with the original.
    ''' </summary>
    Public Function Clone() As HDF5TimeSeriesTable
        Return CType(MemberwiseClone(), HDF5TimeSeriesTable)
    End Function

    ''' <summary>
    ''' HDF5Import.ToXml appends one of these elements per table, and HDF5Import.FromXml finds them
    ''' again by the element name "TimeSeriesTable".
    ''' </summary>
    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("TimeSeriesTable")
        elt.SetAttribute("name", Name)
        elt.SetAttribute("rows", XmlConvert.ToString(Rows))
        elt.SetAttribute("columns", XmlConvert.ToString(Columns))
        elt.SetAttribute("type", TableType)
        elt.SetAttribute("units", Units)
        Return elt
    End Function

    ''' <summary>
    ''' An absent text attribute reads as "", but an absent rows or columns attribute makes
    ''' XmlConvert.ToInt64 throw.
    ''' </summary>
    Public Shared Function FromXml(elt As XmlElement) As HDF5TimeSeriesTable
        Return New HDF5TimeSeriesTable With {
            .Name = elt.GetAttribute("name"),
            .Rows = XmlConvert.ToInt64(elt.GetAttribute("rows")),
            .Columns = XmlConvert.ToInt64(elt.GetAttribute("columns")),
            .TableType = elt.GetAttribute("type"),
            .Units = elt.GetAttribute("units")}
    End Function
End Class
