''' <summary>
''' A tag of the project that relationships can carry (geo query tags). The ID stays with the tag
''' through renames.
''' </summary>
Public Class ProjectTag
    Public Property ID As Integer
    Public Property Name As String = ""

    Public Function Clone() As ProjectTag
        Return New ProjectTag With {.ID = ID, .Name = Name}
    End Function

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("ProjectTag")
        elt.SetAttribute("id", XmlConvert.ToString(ID))
        elt.SetAttribute("name", Name)
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As ProjectTag
        Return New ProjectTag With {.ID = XmlConvert.ToInt32(elt.GetAttribute("id")), .Name = elt.GetAttribute("name")}
    End Function
End Class
