''' <summary>
''' The time series specification of a relationship: which statistic is taken from the flow
''' regime and over which water years. Wanted(0..6) are the seven check boxes of the relationship
''' page: 0 % exceedance, 1 water-year range, 2 individual water year, 3 relationship-defined
''' water year, 4 lookup, 5 count of peaks, 6 flow-duration option.
''' </summary>
Public Class TimeSeriesSpec

    ''' <summary>How the water years are chosen.</summary>
    Public Enum enuTsSpecType
        eTsSpecNone = 0
        eTsSpecRange = 1
        eTsSpecIndividual = 2
        eTsSpecPrior = 3
    End Enum

    Private mWanted(6) As Boolean

    ''' <summary>Lookup wanted (check box 4).</summary>
    Public mblnLookup As Boolean

    ''' <summary>% exceedance to find (check box 0).</summary>
    Public Property ExceedancePct As Double
    ''' <summary>0 flow frequency, 1 flow duration.</summary>
    Public Property AnalysisType As Integer
    Public Property WaterYearStart As Integer
    Public Property WaterYearEnd As Integer
    Public Property IndividualWaterYear As Integer
    ''' <summary>Position (1-based) of the relationship whose result picks the water year; 0 none.</summary>
    Public Property PriorCriterionNumber As Integer
    ''' <summary>0 flow, 1 stage.</summary>
    Public Property LookupParam As Integer
    ''' <summary>0 single value, 1 table, 2 range, 3 range table.</summary>
    Public Property LookupType As Integer
    Public Property LookupValue As Double
    Public Property LookupRangeMin As Double
    Public Property LookupRangeMax As Double
    ''' <summary>The lookup table (types 1 and 3) as &lt;LookupTable&gt;&lt;item .../&gt;&lt;/LookupTable&gt;.</summary>
    Public Property LookupTable As XmlElement
    ''' <summary>A lookup value outside the data gives 0 or 100 % instead of an error.</summary>
    Public Property HandleOutOfRange0Or100 As Boolean
    Public Property PeaksLower As Double
    Public Property PeaksUpper As Double
    Public Property FlowDurationOption As Double

    Public Sub New()
        LookupTable = NewElement("LookupTable")
    End Sub

    Public Property Wanted(ByVal index As Integer) As Boolean
        Get
            If index = 4 Then Return mblnLookup
            Return mWanted(index)
        End Get
        Set(ByVal value As Boolean)
            If index = 4 Then
                mblnLookup = value
            Else
                mWanted(index) = value
            End If
        End Set
    End Property

    ''' <summary>The water-year choice: a relationship-defined year wins over an individual year,
    ''' which wins over a range.</summary>
    Public ReadOnly Property SpecType As enuTsSpecType
        Get
            If mWanted(3) Then Return enuTsSpecType.eTsSpecPrior
            If mWanted(2) Then Return enuTsSpecType.eTsSpecIndividual
            If mWanted(1) Then Return enuTsSpecType.eTsSpecRange
            Return enuTsSpecType.eTsSpecNone
        End Get
    End Property

    Public Function WriteSpecsTo(ByVal doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("TimeSeriesSpec")
        Dim wanted As New List(Of String)
        For i As Integer = 0 To 6
            If Me.Wanted(i) Then wanted.Add(CStr(i))
        Next
        elt.SetAttribute("wanted", String.Join(" ", wanted))
        elt.SetAttribute("exceedancePct", Num(ExceedancePct))
        elt.SetAttribute("analysis", CStr(AnalysisType))
        elt.SetAttribute("wyStart", CStr(WaterYearStart))
        elt.SetAttribute("wyEnd", CStr(WaterYearEnd))
        elt.SetAttribute("wy", CStr(IndividualWaterYear))
        elt.SetAttribute("priorCriterion", CStr(PriorCriterionNumber))
        elt.SetAttribute("lookupParam", CStr(LookupParam))
        elt.SetAttribute("lookupType", CStr(LookupType))
        elt.SetAttribute("lookupValue", Num(LookupValue))
        elt.SetAttribute("lookupMin", Num(LookupRangeMin))
        elt.SetAttribute("lookupMax", Num(LookupRangeMax))
        elt.SetAttribute("handleOutOfRange", HandleOutOfRange0Or100.ToString.ToLower)
        elt.SetAttribute("peaksLower", Num(PeaksLower))
        elt.SetAttribute("peaksUpper", Num(PeaksUpper))
        elt.SetAttribute("fdOption", Num(FlowDurationOption))
        elt.AppendChild(doc.ImportNode(LookupTable, True))
        Return elt
    End Function

    Public Sub ReadSpecsFrom(ByVal elt As XmlElement)
        For i As Integer = 0 To 6
            Wanted(i) = False
        Next
        For Each part As String In elt.GetAttribute("wanted").Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Wanted(CInt(part)) = True
        Next
        ExceedancePct = ReadNum(elt, "exceedancePct")
        AnalysisType = CInt(ReadNum(elt, "analysis"))
        WaterYearStart = CInt(ReadNum(elt, "wyStart"))
        WaterYearEnd = CInt(ReadNum(elt, "wyEnd"))
        IndividualWaterYear = CInt(ReadNum(elt, "wy"))
        PriorCriterionNumber = CInt(ReadNum(elt, "priorCriterion"))
        LookupParam = CInt(ReadNum(elt, "lookupParam"))
        LookupType = CInt(ReadNum(elt, "lookupType"))
        LookupValue = ReadNum(elt, "lookupValue")
        LookupRangeMin = ReadNum(elt, "lookupMin")
        LookupRangeMax = ReadNum(elt, "lookupMax")
        HandleOutOfRange0Or100 = (elt.GetAttribute("handleOutOfRange") = "true")
        PeaksLower = ReadNum(elt, "peaksLower")
        PeaksUpper = ReadNum(elt, "peaksUpper")
        FlowDurationOption = ReadNum(elt, "fdOption")
        LookupTable = CopyOf(Child(elt, "LookupTable"))
    End Sub
End Class
