''' <summary>
''' How the values of the time-series tables are read: each series a row (ColumnRowsUseRows) or a
''' column, all of them or from a given one on, instantaneous or period-average values, the daily
''' transform, and which values mean missing data.
''' </summary>
Public Class HDF5TimeSeriesValues
    Public Property ColumnRowsUseRows As Boolean
    Public Property ColumnRowsUseAll As Boolean
    ''' <summary>
    ''' The start value is stored and written even while this flag is off, so it comes back
    ''' unchanged when the flag is turned on again.
    ''' </summary>
    Public Property ColumnRowsStartOnColumnRowUse As Boolean
    Public Property ColumnRowsStartOnColumnRowValue As Long
    ''' <summary>
    ''' With both defaults, a new object means sampled values and the daily mean, which
    ''' ConvertToDaily routes to TransformFromInstantaneousAverageTo.
    ''' </summary>
    Public Property TimeSeriesType As HDF5Import.TSType = HDF5Import.TSType.Instantaneous
    Public Property TimeSeriesTransformType As HDF5Import.TransFormType = HDF5Import.TransFormType.None
    Public Property UseMissingDataIdentifiers As Boolean
    Public Property MissingDataIdentifiers As New List(Of String)

    ''' <summary>
    ''' MemberwiseClone copies the flags, the numbers and the enums; the list is replaced so that
    ''' edits to the copy's identifiers leave the original's alone.
    ''' </summary>
    Public Function Clone() As HDF5TimeSeriesValues
        Dim copy As HDF5TimeSeriesValues = CType(MemberwiseClone(), HDF5TimeSeriesValues)
        copy.MissingDataIdentifiers = New List(Of String)(MissingDataIdentifiers)
        Return copy
    End Function

    ''' <summary>
    ''' The enums are written by member name, e.g. "Daily_Max", and FromXml parses them back by that
    ''' name, so renaming a member stops saved files from loading.
    ''' </summary>
    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("TimeSeriesValues")
        elt.SetAttribute("useRows", XmlConvert.ToString(ColumnRowsUseRows))
        elt.SetAttribute("useAll", XmlConvert.ToString(ColumnRowsUseAll))
        elt.SetAttribute("useStartOn", XmlConvert.ToString(ColumnRowsStartOnColumnRowUse))
        elt.SetAttribute("startOn", XmlConvert.ToString(ColumnRowsStartOnColumnRowValue))
        elt.SetAttribute("type", TimeSeriesType.ToString)
        elt.SetAttribute("transform", TimeSeriesTransformType.ToString)
        elt.SetAttribute("useMissing", XmlConvert.ToString(UseMissingDataIdentifiers))
        For Each id As String In MissingDataIdentifiers
            Dim idElt As XmlElement = doc.CreateElement("Missing")
            idElt.SetAttribute("value", id)
            elt.AppendChild(idElt)
        Next
        Return elt
    End Function

    ''' <summary>
    ''' Every attribute must be present: XmlConvert.ToBoolean and Enum.Parse throw on "", unlike
    ''' writeArrays in HDF5Import, which has a default.
    ''' </summary>
    Public Shared Function FromXml(elt As XmlElement) As HDF5TimeSeriesValues
        Dim values As New HDF5TimeSeriesValues With {
            .ColumnRowsUseRows = XmlConvert.ToBoolean(elt.GetAttribute("useRows")),
            .ColumnRowsUseAll = XmlConvert.ToBoolean(elt.GetAttribute("useAll")),
            .ColumnRowsStartOnColumnRowUse = XmlConvert.ToBoolean(elt.GetAttribute("useStartOn")),
            .ColumnRowsStartOnColumnRowValue = XmlConvert.ToInt64(elt.GetAttribute("startOn")),
            .TimeSeriesType = CType([Enum].Parse(GetType(HDF5Import.TSType), elt.GetAttribute("type")), HDF5Import.TSType),
            .TimeSeriesTransformType = CType([Enum].Parse(GetType(HDF5Import.TransFormType), elt.GetAttribute("transform")), HDF5Import.TransFormType),
            .UseMissingDataIdentifiers = XmlConvert.ToBoolean(elt.GetAttribute("useMissing"))}
        ' The identifiers come back in document order, duplicates included, just as ToXml wrote
        ' them.
        For Each idElt As XmlElement In elt.SelectNodes("Missing")
            values.MissingDataIdentifiers.Add(idElt.GetAttribute("value"))
        Next
        Return values
    End Function
End Class
