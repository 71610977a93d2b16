''' <summary>
''' One result of a relationship on a flow regime: flow Q, stage Z, the frequency Freq (percent
''' exceedance) and the water year WY it belongs to. -901 marks a value not computed.
''' </summary>
Public Class QZ

    Public Property Q As Single = -901
    Public Property Z As Single = -901
    Public Property Freq As Single = -901
    Public Property WY As Integer

    Public Function Clone() As QZ
        Return CType(MemberwiseClone(), QZ)
    End Function

    ''' <summary>The result as &lt;QZ Q="" Z="" Freq="" WY=""/&gt; in a document of its own.</summary>
    Public ReadOnly Property AsXML As XmlElement
        Get
            Dim doc As New XmlDocument
            Dim elt As XmlElement = doc.CreateElement("QZ")
            elt.SetAttribute("Q", Q.ToString(Globalization.CultureInfo.InvariantCulture))
            elt.SetAttribute("Z", Z.ToString(Globalization.CultureInfo.InvariantCulture))
            elt.SetAttribute("Freq", Freq.ToString(Globalization.CultureInfo.InvariantCulture))
            elt.SetAttribute("WY", WY.ToString(Globalization.CultureInfo.InvariantCulture))
            doc.AppendChild(elt)
            Return elt
        End Get
    End Property
End Class
