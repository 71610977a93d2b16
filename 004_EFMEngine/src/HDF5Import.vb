''' <summary>
''' How a flow regime (or a pre-processing run) reads its time series from HDF5 files: the input
''' files, joined in time when several are linked (optionally skipping a number of time steps at
''' each join, at the start of the next file or the end of the previous one); the dates, either a
''' date table in the files (text "ddMMMyyyy HH:mm:ss", optionally only rows Start to End) or a
''' start, an end and an interval in minutes; the time-series tables; and how their values are read.
''' </summary>
Public Class HDF5Import
    ''' <summary>At a join of two linked files, skip the first steps of the next file or the last steps of the previous one.</summary>
    Public Enum TransitionType
        First = 0
        Last = 1
    End Enum

    ''' <summary>Values are instantaneous samples or averages over the period that ends at their time.</summary>
    Public Enum TSType
        Instantaneous = 0
        Accumulated = 1
    End Enum

    ''' <summary>Daily values are the daily mean, or the daily maximum or minimum.</summary>
    Public Enum TransFormType
        None = 0
        Daily_Max = 1
        Daily_Min = 2
    End Enum

    Public Property FlowRegimeInputFiles As New List(Of String)
    Public Property UseTimeLinkMultipleHDFFiles As Boolean
    Public Property UseFlowRegimeInputFilesTransitionSkip As Boolean
    Public Property FlowRegimeInputFilesNumberOfTimeStepsToSkip As Integer
    Public Property FlowRegimeInputFilesTransitionType As TransitionType

    Public Property InputDateAndTimeUseHDFTable As Boolean
    Public Property InputSpecifyStartAndEndStarting As Date
    Public Property InputSpecifyStartAndEndEnding As Date
    Public Property InputSpecifyStartAndEndInterval As Integer = 60

    Public Property InputDateAndTimeHDFTableName As String = ""
    Public Property InputDateAndTimeHDFTableRows As Long
    Public Property InputDateAndTimeHDFTableCols As Long
    Public Property InputDateAndTimeHDFTableTableType As String = ""
    Public Property InputDateAndTimeHDFTableNameColumnRowUseStart As Boolean
    Public Property InputDateAndTimeHDFTableNameColumnRowStart As Integer
    Public Property InputDateAndTimeHDFTableNameColumnRowUseEnd As Boolean
    Public Property InputDateAndTimeHDFTableNameColumnRowEnd As Integer

    Public Property InputTimesSeriesTables As New List(Of HDF5TimeSeriesTable)
    Public Property InputTimeSeriesValues As New HDF5TimeSeriesValues
    ''' <summary>False when the batch that made the flow regime limited the computation arrays to other rows or columns.</summary>
    Public Property WriteArrays As Boolean = True

    Public Function Clone() As HDF5Import
        Dim copy As HDF5Import = CType(MemberwiseClone(), HDF5Import)
        copy.FlowRegimeInputFiles = New List(Of String)(FlowRegimeInputFiles)
        copy.InputTimesSeriesTables = InputTimesSeriesTables.ConvertAll(Function(t) t.Clone)
        copy.InputTimeSeriesValues = InputTimeSeriesValues.Clone
        Return copy
    End Function

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("HDF5Import")
        elt.SetAttribute("timeLink", XmlConvert.ToString(UseTimeLinkMultipleHDFFiles))
        elt.SetAttribute("transitionSkip", XmlConvert.ToString(UseFlowRegimeInputFilesTransitionSkip))
        elt.SetAttribute("stepsToSkip", XmlConvert.ToString(FlowRegimeInputFilesNumberOfTimeStepsToSkip))
        elt.SetAttribute("transitionType", FlowRegimeInputFilesTransitionType.ToString)
        elt.SetAttribute("useDateTable", XmlConvert.ToString(InputDateAndTimeUseHDFTable))
        elt.SetAttribute("starting", XmlConvert.ToString(InputSpecifyStartAndEndStarting, XmlDateTimeSerializationMode.Unspecified))
        elt.SetAttribute("ending", XmlConvert.ToString(InputSpecifyStartAndEndEnding, XmlDateTimeSerializationMode.Unspecified))
        elt.SetAttribute("interval", XmlConvert.ToString(InputSpecifyStartAndEndInterval))
        elt.SetAttribute("writeArrays", XmlConvert.ToString(WriteArrays))
        For Each file As String In FlowRegimeInputFiles
            Dim fileElt As XmlElement = doc.CreateElement("InputFile")
            fileElt.SetAttribute("path", file)
            elt.AppendChild(fileElt)
        Next
        Dim tableElt As XmlElement = doc.CreateElement("DateTable")
        tableElt.SetAttribute("name", InputDateAndTimeHDFTableName)
        tableElt.SetAttribute("rows", XmlConvert.ToString(InputDateAndTimeHDFTableRows))
        tableElt.SetAttribute("cols", XmlConvert.ToString(InputDateAndTimeHDFTableCols))
        tableElt.SetAttribute("type", InputDateAndTimeHDFTableTableType)
        tableElt.SetAttribute("useStart", XmlConvert.ToString(InputDateAndTimeHDFTableNameColumnRowUseStart))
        tableElt.SetAttribute("start", XmlConvert.ToString(InputDateAndTimeHDFTableNameColumnRowStart))
        tableElt.SetAttribute("useEnd", XmlConvert.ToString(InputDateAndTimeHDFTableNameColumnRowUseEnd))
        tableElt.SetAttribute("end", XmlConvert.ToString(InputDateAndTimeHDFTableNameColumnRowEnd))
        elt.AppendChild(tableElt)
        For Each table As HDF5TimeSeriesTable In InputTimesSeriesTables
            elt.AppendChild(table.ToXml(doc))
        Next
        elt.AppendChild(InputTimeSeriesValues.ToXml(doc))
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As HDF5Import
        Dim imp As New HDF5Import With {
            .UseTimeLinkMultipleHDFFiles = XmlConvert.ToBoolean(elt.GetAttribute("timeLink")),
            .UseFlowRegimeInputFilesTransitionSkip = XmlConvert.ToBoolean(elt.GetAttribute("transitionSkip")),
            .FlowRegimeInputFilesNumberOfTimeStepsToSkip = XmlConvert.ToInt32(elt.GetAttribute("stepsToSkip")),
            .FlowRegimeInputFilesTransitionType = CType([Enum].Parse(GetType(TransitionType), elt.GetAttribute("transitionType")), TransitionType),
            .InputDateAndTimeUseHDFTable = XmlConvert.ToBoolean(elt.GetAttribute("useDateTable")),
            .InputSpecifyStartAndEndStarting = XmlConvert.ToDateTime(elt.GetAttribute("starting"), XmlDateTimeSerializationMode.Unspecified),
            .InputSpecifyStartAndEndEnding = XmlConvert.ToDateTime(elt.GetAttribute("ending"), XmlDateTimeSerializationMode.Unspecified),
            .InputSpecifyStartAndEndInterval = XmlConvert.ToInt32(elt.GetAttribute("interval")),
            .WriteArrays = elt.GetAttribute("writeArrays") <> "false"}
        For Each fileElt As XmlElement In elt.SelectNodes("InputFile")
            imp.FlowRegimeInputFiles.Add(fileElt.GetAttribute("path"))
        Next
        Dim tableElt As XmlElement = CType(elt.SelectSingleNode("DateTable"), XmlElement)
        imp.InputDateAndTimeHDFTableName = tableElt.GetAttribute("name")
        imp.InputDateAndTimeHDFTableRows = XmlConvert.ToInt64(tableElt.GetAttribute("rows"))
        imp.InputDateAndTimeHDFTableCols = XmlConvert.ToInt64(tableElt.GetAttribute("cols"))
        imp.InputDateAndTimeHDFTableTableType = tableElt.GetAttribute("type")
        imp.InputDateAndTimeHDFTableNameColumnRowUseStart = XmlConvert.ToBoolean(tableElt.GetAttribute("useStart"))
        imp.InputDateAndTimeHDFTableNameColumnRowStart = XmlConvert.ToInt32(tableElt.GetAttribute("start"))
        imp.InputDateAndTimeHDFTableNameColumnRowUseEnd = XmlConvert.ToBoolean(tableElt.GetAttribute("useEnd"))
        imp.InputDateAndTimeHDFTableNameColumnRowEnd = XmlConvert.ToInt32(tableElt.GetAttribute("end"))
        For Each seriesElt As XmlElement In elt.SelectNodes("TimeSeriesTable")
            imp.InputTimesSeriesTables.Add(HDF5TimeSeriesTable.FromXml(seriesElt))
        Next
        imp.InputTimeSeriesValues = HDF5TimeSeriesValues.FromXml(CType(elt.SelectSingleNode("TimeSeriesValues"), XmlElement))
        Return imp
    End Function
End Class
