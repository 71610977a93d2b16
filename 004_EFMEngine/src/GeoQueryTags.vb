''' <summary>
''' The tags of one relationship, in order. Item and Remove take 1-based positions; names match
''' ignoring case, as tag names do elsewhere (modMain.FindTag).
''' </summary>
Public Class GeoQueryTags
    Private ReadOnly mTags As New List(Of GeoQueryTag)

    Public ReadOnly Property Count As Integer
        Get
            Return mTags.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As GeoQueryTag
        Get
            Return mTags(index - 1)
        End Get
    End Property

    Public Sub Add(tag As GeoQueryTag)
        mTags.Add(tag)
    End Sub

    Public Sub Remove(index As Integer)
        mTags.RemoveAt(index - 1)
    End Sub

    ''' <summary>
    ''' The tag itself (not a copy), or Nothing when the relationship has no tag of that name.
    ''' </summary>
    Public Function GetByName(name As String) As GeoQueryTag
        Return mTags.Find(Function(t) String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Sub RemoveByName(name As String)
        mTags.RemoveAll(Function(t) String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
    End Sub

    ''' <summary>
    ''' The names joined with ", ", e.g. "Depth, Soils"; "" when there are none.
    ''' </summary>
    Public Function FormTagsString() As String
        Return String.Join(", ", mTags.ConvertAll(Function(t) t.Name))
    End Function

    Public Function Clone() As GeoQueryTags
        Dim copy As New GeoQueryTags
        For Each tag As GeoQueryTag In mTags
            copy.Add(tag.Clone)
        Next
        Return copy
    End Function

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("GeoQueryTags")
        For Each tag As GeoQueryTag In mTags
            elt.AppendChild(tag.ToXml(doc))
        Next
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As GeoQueryTags
        Dim tags As New GeoQueryTags
        For Each tagElt As XmlElement In elt.SelectNodes("GeoQueryTag")
            tags.Add(GeoQueryTag.FromXml(tagElt))
        Next
        Return tags
    End Function
End Class
