''' <summary>
''' One member of a group: the ID of a flow regime or of a relationship, as the group's kind says.
''' </summary>
Public Class GroupMember
    Public Property MemberID As Integer

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("Member")
        elt.SetAttribute("id", XmlConvert.ToString(MemberID))
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As GroupMember
        Return New GroupMember With {.MemberID = XmlConvert.ToInt32(elt.GetAttribute("id"))}
    End Function
End Class
