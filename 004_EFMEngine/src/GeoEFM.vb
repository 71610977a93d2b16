''' <summary>
''' The project's geographic data: an XML element (&lt;GeoEFM&gt;) kept as it is, whose &lt;Tag&gt;
''' elements name project tags.
''' </summary>
Public Class GeoEFM
    Public Property GeoEFMNode As XmlNode = New XmlDocument().CreateElement("GeoEFM")

    ''' <summary>
    ''' Every element of that name under the node whose text is oldText gets newText, so the data
    ''' follows a renamed project tag.
    ''' </summary>
    Public Sub RenameElements(elementName As String, oldText As String, newText As String)
        For Each elt As XmlElement In GeoEFMNode.SelectNodes(".//" & elementName)
            If elt.InnerText = oldText Then elt.InnerText = newText
        Next
    End Sub

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Return CType(doc.ImportNode(GeoEFMNode, True), XmlElement)
    End Function

    Public Shared Function FromXml(elt As XmlElement) As GeoEFM
        Return New GeoEFM With {.GeoEFMNode = elt.CloneNode(True)}
    End Function
End Class
