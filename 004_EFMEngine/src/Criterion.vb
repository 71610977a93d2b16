''' <summary>
''' One relationship: the rule the compute evaluates on each flow regime, with every setting of
''' the relationship page (season, duration, rate of change, time series specification, options,
''' hypothesis curve, confidence, geo tags, summations).
''' The evaluation itself lives in the other parts of this class.
''' </summary>
Partial Public Class Criterion

    ''' <summary>Indexes of Options: the check boxes of the Options frame.</summary>
    Public Enum Processing
        Arrays = 0
        EcoValue = 1
        Confidence = 2
        Summations = 3
    End Enum

    ''' <summary>Indexes of StatisticalQueryWanted: 1 duration, 2 rate of change.</summary>
    Public Enum QueryOptions
        AsInteger = 1
        Detailed = 2
    End Enum

    ''' <summary>The direction a hypothesis expects against the reference regime.</summary>
    Public Enum enuEcoHealthDelta
        eDeltaNegative = -1
        eDeltaNoChange = 0
        eDeltaPositive = 1
        eDeltaDifference = 2
    End Enum

    ''' <summary>A relationship's name and geo tags as the geo query window edits them.</summary>
    Public Structure Relationship
        Public index As Integer
        Public Name As String
        Public GeoQueryTags As GeoQueryTags
    End Structure

    Private mOptions(3) As Boolean
    Private mQueryWanted(2) As Boolean
    Private mDurationUserDef(1) As Double

    Public Property ID As Integer
    Public Property CriterionName As String = ""
    Public Property Description As String = ""
    Public Property Active As Boolean = True

    Public Property SeasonalLimitWanted As Boolean
    ''' <summary>Season start as m/d, e.g. 08/15.</summary>
    Public Property SeasonStart As String = ""
    Public Property SeasonEnd As String = ""

    Public Property DurationDays As Integer
    ''' <summary>0 average low, 1 average high, 2 sustained low, 3 sustained high.</summary>
    Public Property DurationType As Integer
    ''' <summary>"For each duration, compute": 0..4, -1 none.</summary>
    Public Property DurationCompute As Integer = -1
    ''' <summary>"From computed values, select the": 0..4, -1 none.</summary>
    Public Property DurationSelect As Integer = -1

    Public Property RateOfChangeDays As Integer
    Public Property RateOfChangeValue As Double
    ''' <summary>0 stage, 1 flow.</summary>
    Public Property RateOfChangeParam As Integer
    ''' <summary>0 rising, 1 falling, 2 absolute.</summary>
    Public Property RateOfChangeCalcType As Integer

    Public Property TimeSeriesSpec As New TimeSeriesSpec

    Public Property EcoHealthOption As enuEcoHealthDelta = enuEcoHealthDelta.eDeltaPositive
    ''' <summary>Confidence stars, 1 to 5.</summary>
    Public Property ConfidenceLevel As Integer = 1
    ''' <summary>Confidence indexes tracked, letters A to E separated by spaces.</summary>
    Public Property IndexesSelected As String = ""
    ''' <summary>The eco-health curve, &lt;HypoCurve&gt;&lt;item flowfreq value/&gt;&lt;/HypoCurve&gt;.</summary>
    Public Property HypoCurve As XmlElement
    ''' <summary>The multivariate (summation) settings, read by MultivariateAnalysis.AsXML.</summary>
    Public Property EcoValueSummation As XmlElement
    Public Property SummationMethod As Integer
    Public Property ApplyPairedDataset As Boolean
    Public Property OutputTotalsForWholeFlowRegime As Boolean
    Public Property ReportParts As Boolean
    Public Property GeoQueryTags As New GeoQueryTags

    ''' <summary>Water year handed on by the prior relationship during a run.</summary>
    Public Property PriorCritResultWaterYear As Integer

    Public Sub New()
        HypoCurve = NewElement("HypoCurve")
        EcoValueSummation = NewElement("EcoValueSummation")
    End Sub

    ''' <summary>Options frame: Processing.Arrays, .EcoValue (hypothesis tracking),
    ''' .Confidence, .Summations.</summary>
    Public Property Options(ByVal index As Integer) As Boolean
        Get
            Return mOptions(index)
        End Get
        Set(ByVal value As Boolean)
            mOptions(index) = value
        End Set
    End Property

    Public Property StatisticalQueryWanted(ByVal index As Integer) As Boolean
        Get
            Return mQueryWanted(index)
        End Get
        Set(ByVal value As Boolean)
            mQueryWanted(index) = value
        End Set
    End Property

    Public Property DurationUserDef(ByVal index As Integer) As Double
        Get
            Return mDurationUserDef(index)
        End Get
        Set(ByVal value As Double)
            mDurationUserDef(index) = value
        End Set
    End Property

    ''' <summary>The kind of result element: FQ for a flow-frequency exceedance, FD for a
    ''' flow-duration one, TS otherwise.</summary>
    Public ReadOnly Property AnalysisCode As String
        Get
            If Not TimeSeriesSpec.Wanted(0) Then Return "TS"
            If TimeSeriesSpec.AnalysisType = 1 Then Return "FD"
            Return "FQ"
        End Get
    End Property

    Public Function GeoQueryTagsClone() As GeoQueryTags
        Return GeoQueryTags.Clone
    End Function

    ''' <summary>Replaces the tags with a copy of the given ones.</summary>
    Public Sub GeoQueryTagsUpdate(ByVal tags As GeoQueryTags)
        GeoQueryTags = tags.Clone
    End Sub

    Public Function WriteSpecsTo(ByVal doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("Criterion")
        elt.SetAttribute("ID", CStr(ID))
        elt.SetAttribute("name", CriterionName)
        elt.SetAttribute("active", Active.ToString.ToLower)
        elt.SetAttribute("description", Description)

        Dim part As XmlElement = AppendNew(elt, "Season")
        part.SetAttribute("wanted", SeasonalLimitWanted.ToString.ToLower)
        part.SetAttribute("start", SeasonStart)
        part.SetAttribute("end", SeasonEnd)

        part = AppendNew(elt, "Duration")
        part.SetAttribute("wanted", mQueryWanted(1).ToString.ToLower)
        part.SetAttribute("days", CStr(DurationDays))
        part.SetAttribute("type", CStr(DurationType))
        part.SetAttribute("compute", CStr(DurationCompute))
        part.SetAttribute("select", CStr(DurationSelect))
        part.SetAttribute("user1", Num(mDurationUserDef(0)))
        part.SetAttribute("user2", Num(mDurationUserDef(1)))

        part = AppendNew(elt, "RateOfChange")
        part.SetAttribute("wanted", mQueryWanted(2).ToString.ToLower)
        part.SetAttribute("days", CStr(RateOfChangeDays))
        part.SetAttribute("value", Num(RateOfChangeValue))
        part.SetAttribute("param", CStr(RateOfChangeParam))
        part.SetAttribute("calc", CStr(RateOfChangeCalcType))

        elt.AppendChild(TimeSeriesSpec.WriteSpecsTo(doc))

        part = AppendNew(elt, "Options")
        part.SetAttribute("arrays", mOptions(Processing.Arrays).ToString.ToLower)
        part.SetAttribute("hypothesis", mOptions(Processing.EcoValue).ToString.ToLower)
        part.SetAttribute("confidence", mOptions(Processing.Confidence).ToString.ToLower)
        part.SetAttribute("summations", mOptions(Processing.Summations).ToString.ToLower)
        part.SetAttribute("ecoHealthOption", CStr(CInt(EcoHealthOption)))
        part.SetAttribute("stars", CStr(ConfidenceLevel))
        part.SetAttribute("indexes", IndexesSelected)
        part.SetAttribute("summationMethod", CStr(SummationMethod))
        part.SetAttribute("applyPairedData", ApplyPairedDataset.ToString.ToLower)
        part.SetAttribute("outputTotals", OutputTotalsForWholeFlowRegime.ToString.ToLower)
        part.SetAttribute("reportParts", ReportParts.ToString.ToLower)

        elt.AppendChild(doc.ImportNode(HypoCurve, True))
        elt.AppendChild(doc.ImportNode(EcoValueSummation, True))
        elt.AppendChild(doc.CreateElement("Tags")).AppendChild(GeoQueryTags.ToXml(doc))
        Return elt
    End Function

    Public Sub ReadSpecsFrom(ByVal elt As XmlElement)
        Dim flag = Function(e As XmlElement, name As String) e.GetAttribute(name) = "true"
        Dim int = Function(e As XmlElement, name As String) CInt(ReadNum(e, name))
        ID = int(elt, "ID")
        CriterionName = elt.GetAttribute("name")
        Active = flag(elt, "active")
        Description = elt.GetAttribute("description")

        Dim part As XmlElement = Child(elt, "Season")
        SeasonalLimitWanted = flag(part, "wanted")
        SeasonStart = part.GetAttribute("start")
        SeasonEnd = part.GetAttribute("end")

        part = Child(elt, "Duration")
        mQueryWanted(1) = flag(part, "wanted")
        DurationDays = int(part, "days")
        DurationType = int(part, "type")
        DurationCompute = int(part, "compute")
        DurationSelect = int(part, "select")
        mDurationUserDef(0) = ReadNum(part, "user1")
        mDurationUserDef(1) = ReadNum(part, "user2")

        part = Child(elt, "RateOfChange")
        mQueryWanted(2) = flag(part, "wanted")
        RateOfChangeDays = int(part, "days")
        RateOfChangeValue = ReadNum(part, "value")
        RateOfChangeParam = int(part, "param")
        RateOfChangeCalcType = int(part, "calc")

        TimeSeriesSpec = New EFMEngine.TimeSeriesSpec
        TimeSeriesSpec.ReadSpecsFrom(Child(elt, "TimeSeriesSpec"))

        part = Child(elt, "Options")
        mOptions(Processing.Arrays) = flag(part, "arrays")
        mOptions(Processing.EcoValue) = flag(part, "hypothesis")
        mOptions(Processing.Confidence) = flag(part, "confidence")
        mOptions(Processing.Summations) = flag(part, "summations")
        EcoHealthOption = CType(int(part, "ecoHealthOption"), enuEcoHealthDelta)
        ConfidenceLevel = int(part, "stars")
        IndexesSelected = part.GetAttribute("indexes")
        SummationMethod = int(part, "summationMethod")
        ApplyPairedDataset = flag(part, "applyPairedData")
        OutputTotalsForWholeFlowRegime = flag(part, "outputTotals")
        ReportParts = flag(part, "reportParts")

        HypoCurve = CopyOf(Child(elt, "HypoCurve"))
        EcoValueSummation = CopyOf(Child(elt, "EcoValueSummation"))
        GeoQueryTags = EFMEngine.GeoQueryTags.FromXml(FirstElement(Child(elt, "Tags")))
    End Sub
End Class
