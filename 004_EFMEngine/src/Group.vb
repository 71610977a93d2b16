''' <summary>
''' A named group of flow regimes or relationships. The members are kept per kind ("flowregimes",
''' "relationships", in any case), each kind an OrderedDictionary keyed by the member ID as text
''' whose values are GroupMember, so a member is listed once and can be removed by its ID.
''' </summary>
Public Class Group
    Public Property Name As String = ""

    Private ReadOnly mMembers As New Dictionary(Of String, OrderedDictionary)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' The members of one kind, in the order they were added. A kind not seen yet starts empty.
    ''' </summary>
    Public Function GroupMembers(kind As String) As OrderedDictionary
        If Not mMembers.ContainsKey(kind) Then mMembers.Add(kind, New OrderedDictionary)
        Return mMembers(kind)
    End Function

    ''' <summary>
    ''' Adding an ID already in the group leaves it where it is.
    ''' </summary>
    Public Sub AddMember(kind As String, memberID As Integer)
        Dim members As OrderedDictionary = GroupMembers(kind)
        If Not members.Contains(CStr(memberID)) Then
            members.Add(CStr(memberID), New GroupMember With {.MemberID = memberID})
        End If
    End Sub

    Public Sub ClearMembers(kind As String)
        GroupMembers(kind).Clear()
    End Sub

    Public Function Clone() As Group
        Dim copy As New Group With {.Name = Name}
        For Each kind As String In mMembers.Keys
            For Each entry As DictionaryEntry In mMembers(kind)
                copy.AddMember(kind, CType(entry.Value, GroupMember).MemberID)
            Next
        Next
        Return copy
    End Function

    ''' <summary>
    ''' &lt;Group name="..."&gt;&lt;Members kind="flowregimes"&gt;&lt;Member id="3"/&gt;...
    ''' </summary>
    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("Group")
        elt.SetAttribute("name", Name)
        For Each kind As String In mMembers.Keys
            Dim kindElt As XmlElement = doc.CreateElement("Members")
            kindElt.SetAttribute("kind", kind)
            For Each entry As DictionaryEntry In mMembers(kind)
                kindElt.AppendChild(CType(entry.Value, GroupMember).ToXml(doc))
            Next
            elt.AppendChild(kindElt)
        Next
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As Group
        Dim grp As New Group With {.Name = elt.GetAttribute("name")}
        For Each kindElt As XmlElement In elt.SelectNodes("Members")
            Dim kind As String = kindElt.GetAttribute("kind")
            grp.GroupMembers(kind)
            For Each memberElt As XmlElement In kindElt.SelectNodes("Member")
                grp.AddMember(kind, GroupMember.FromXml(memberElt).MemberID)
            Next
        Next
        Return grp
    End Function
End Class
