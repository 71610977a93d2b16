''' <summary>
''' A project tag as a relationship carries it: the project tag's ID and name.
''' </summary>
Public Class GeoQueryTag
    Public Property ID As Integer
    Public Property Name As String = ""

    Public Function Clone() As GeoQueryTag
        Return New GeoQueryTag With {.ID = ID, .Name = Name}
    End Function

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("GeoQueryTag")
        elt.SetAttribute("id", XmlConvert.ToString(ID))
        elt.SetAttribute("name", Name)
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As GeoQueryTag
        Return New GeoQueryTag With {.ID = XmlConvert.ToInt32(elt.GetAttribute("id")), .Name = elt.GetAttribute("name")}
    End Function
End Class
