''' <summary>
''' The summation settings of a relationship (Criterion.EcoValueSummation): how the eco values of
''' paired flow regimes combine (NumricalMethod 0 product, 1 product to the nth root, 2 mean,
''' 3 minimum) and the pairings. As XML:
''' &lt;EcoValueSummation method="0"&gt;&lt;FlowRegime id="5"&gt;&lt;Pairing flowregime="7" relationship="3"/&gt;...
''' </summary>
Public Class MultivariateAnalysis
    Public Property NumricalMethod As Integer
    Public Property Pairings As New MultivariatePairings

    ''' <summary>
    ''' Takes the settings from the element; a relationship that has none (Nothing, or a new one's
    ''' empty element) leaves the defaults.
    ''' </summary>
    Public Sub AsXML(elt As XmlElement)
        NumricalMethod = 0
        Pairings = New MultivariatePairings
        If elt Is Nothing Then Exit Sub
        If elt.HasAttribute("method") Then NumricalMethod = XmlConvert.ToInt32(elt.GetAttribute("method"))
        For Each regimeElt As XmlElement In elt.SelectNodes("FlowRegime")
            Dim pairs As New Dictionary(Of Integer, Integer)
            For Each pairElt As XmlElement In regimeElt.SelectNodes("Pairing")
                pairs.Add(XmlConvert.ToInt32(pairElt.GetAttribute("flowregime")), XmlConvert.ToInt32(pairElt.GetAttribute("relationship")))
            Next
            Pairings.FlowRegimes.Add(XmlConvert.ToInt32(regimeElt.GetAttribute("id")), pairs)
        Next
    End Sub

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("EcoValueSummation")
        elt.SetAttribute("method", XmlConvert.ToString(NumricalMethod))
        For Each regime As KeyValuePair(Of Integer, Dictionary(Of Integer, Integer)) In Pairings.FlowRegimes
            Dim regimeElt As XmlElement = doc.CreateElement("FlowRegime")
            regimeElt.SetAttribute("id", XmlConvert.ToString(regime.Key))
            For Each pair As KeyValuePair(Of Integer, Integer) In regime.Value
                Dim pairElt As XmlElement = doc.CreateElement("Pairing")
                pairElt.SetAttribute("flowregime", XmlConvert.ToString(pair.Key))
                pairElt.SetAttribute("relationship", XmlConvert.ToString(pair.Value))
                regimeElt.AppendChild(pairElt)
            Next
            elt.AppendChild(regimeElt)
        Next
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As MultivariateAnalysis
        Dim analysis As New MultivariateAnalysis
        analysis.AsXML(elt)
        Return analysis
    End Function
End Class
