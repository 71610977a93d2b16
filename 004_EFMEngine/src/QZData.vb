''' <summary>
''' One flow regime: its name, ID, input file and where in it the flow and the stage (or rating
''' curve) are (the DSSinfo element), or its HDF5 import settings. Reading the data and the
''' evaluation state live in the other parts of this class.
''' </summary>
Partial Public Class QZData

    ''' <summary>Format of the computation arrays: DSS, XML or both.</summary>
    Public Enum enuArraysFormat
        eETabDat = 0
        eXML = 1
        eXMLAndETabDat = 2
    End Enum

    ''' <summary>Day 1 is 1 January 1900.</summary>
    Private Shared ReadOnly DayZero As New Date(1899, 12, 31)
    Private Const DateFormat As String = "MM/dd/yyyy hh:mm:ss"

    Private mDSSInfo As XmlElement = NewElement("DSSinfo")

    Public Property TSID As Integer
    Public Property TSIdentifier As String = ""
    ''' <summary>Input file (.dss or .hdf), a full path.</summary>
    Public Property TimeSeriesRecordFile As String = ""
    Public Property Active As Boolean = True
    Public Property IsReference As Boolean
    Public Property IsHDF5Import As Boolean
    Public Property HDF5ImportObj As HDF5Import

    ' Settings the run hands each regime before reading it.
    Public Property UseSI As Boolean
    Public Property CheckMissing As Boolean
    Public Property MissingDataIdentifiers As IDictionary
    Public Property ProjectName As String = ""

    ''' <summary>The DSS parts and dates, edited in place by the path picker:
    ''' ApartFlow ApartStage BpartFlow BpartStage CpartFlow CpartStage DpartStage EpartStage
    ''' FpartFlow FpartStage starting ending RatingCurve.</summary>
    Public ReadOnly Property DSSInfo As XmlElement
        Get
            Return mDSSInfo
        End Get
    End Property

    ''' <summary>A regime can be computed when it has an input file and, unless imported from
    ''' HDF5, a flow record.</summary>
    Public ReadOnly Property Valid As Boolean
        Get
            If TimeSeriesRecordFile.Length = 0 Then Return False
            Return IsHDF5Import OrElse mDSSInfo.GetAttribute("CpartFlow").Length > 0
        End Get
    End Property

    ''' <summary>Sets the DSS parts, the period (Date.MinValue leaves it blank) and whether the
    ''' stage record is a rating curve ("1"/"0").</summary>
    Public Sub SetDSSInfo(ByVal aFlow As String, ByVal aStage As String, ByVal bFlow As String, ByVal bStage As String,
                          ByVal cFlow As String, ByVal cStage As String, ByVal fFlow As String, ByVal fStage As String,
                          ByVal dStage As String, ByVal eStage As String,
                          ByVal starting As Date, ByVal ending As Date, ByVal ratingCurve As String)
        With mDSSInfo
            .SetAttribute("ApartFlow", aFlow)
            .SetAttribute("ApartStage", aStage)
            .SetAttribute("BpartFlow", bFlow)
            .SetAttribute("BpartStage", bStage)
            .SetAttribute("CpartFlow", cFlow)
            .SetAttribute("CpartStage", cStage)
            .SetAttribute("FpartFlow", fFlow)
            .SetAttribute("FpartStage", fStage)
            .SetAttribute("DpartStage", dStage)
            .SetAttribute("EpartStage", eStage)
            .SetAttribute("starting", If(starting = Date.MinValue, "", starting.ToString(DateFormat, Globalization.CultureInfo.InvariantCulture)))
            .SetAttribute("ending", If(ending = Date.MinValue, "", ending.ToString(DateFormat, Globalization.CultureInfo.InvariantCulture)))
            .SetAttribute("RatingCurve", ratingCurve)
        End With
    End Sub

    ''' <summary>Reads a &lt;FileLocations active reference ID&gt; element with its Identifier,
    ''' TimeSeriesRecordFile, DSSinfo and, for an HDF5 import, HDF5Settings children.</summary>
    Public Sub ReadSpecsFrom(ByVal elt As XmlElement)
        Active = elt.GetAttribute("active").ToLower <> "false"
        IsReference = elt.GetAttribute("reference").ToLower = "true"
        TSID = CInt(ReadNum(elt, "ID"))
        TSIdentifier = Child(elt, "Identifier").InnerText
        TimeSeriesRecordFile = Child(elt, "TimeSeriesRecordFile").InnerText
        mDSSInfo = CopyOf(Child(elt, "DSSinfo"))
        Dim hdf = TryCast(elt.SelectSingleNode("HDF5Settings"), XmlElement)
        IsHDF5Import = hdf IsNot Nothing
        HDF5ImportObj = If(IsHDF5Import, HDF5Import.FromXml(FirstElement(hdf)), Nothing)
    End Sub

    ''' <summary>The regime as a FileLocations element; the file is written as given.</summary>
    Public Function WriteSpecsTo(ByVal doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("FileLocations")
        elt.SetAttribute("active", Active.ToString.ToLower)
        elt.SetAttribute("reference", IsReference.ToString.ToLower)
        elt.SetAttribute("ID", CStr(TSID))
        elt.AppendChild(doc.CreateElement("Identifier")).InnerText = TSIdentifier
        elt.AppendChild(doc.CreateElement("TimeSeriesRecordFile")).InnerText = TimeSeriesRecordFile
        elt.AppendChild(doc.ImportNode(mDSSInfo, True))
        If IsHDF5Import AndAlso HDF5ImportObj IsNot Nothing Then
            elt.AppendChild(doc.CreateElement("HDF5Settings")).AppendChild(HDF5ImportObj.ToXml(doc))
        End If
        Return elt
    End Function

    ''' <summary>Day number of a date: 1 January 1900 is day 1.</summary>
    Public Shared Function GetDays(ByVal day As Date) As Integer
        Return CInt((day.Date - DayZero).TotalDays)
    End Function

    Public Shared Function GetDate(ByVal days As Integer) As Date
        Return DayZero.AddDays(days)
    End Function
End Class
