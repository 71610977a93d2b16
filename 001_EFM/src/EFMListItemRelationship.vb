''' <summary>
''' Records one relationship reference for a list item, with an index and flags for source origin
''' and duplication, and renders it as text that marks source entries.
''' </summary>
Friend Class EFMListItemRelationship
    Implements ICloneable

    Public Sub New(ByVal RelationshipIdentifierIn As String, ByVal IndexIn As Long, ByVal IsFromSourceIn As Boolean)
        RelationshipIdentifier = RelationshipIdentifierIn
        Index = IndexIn
        IsFromSource = IsFromSourceIn
    End Sub

    Public Property RelationshipIdentifier As String = ""
    Public Property Index As Long = -901
    Public Property IsFromSource As Boolean = False
    Public Property IsDuplicate As Boolean = False

    Public Function Display() As Object
        ' Gives the same text as ToString: identifier "R1" shows as "+R1" when IsFromSource,
        ' otherwise as "R1".
        Return String.Format("{0}{1}", IIf(IsFromSource, "+", ""), RelationshipIdentifier)
    End Function

    Public Overrides Function ToString() As String
        Return String.Format("{0}{1}", IIf(IsFromSource, "+", ""), RelationshipIdentifier)
    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Each property is a string or value type, so setting a property on the clone leaves the
        ' original unchanged.
        Return Me.MemberwiseClone
    End Function

End Class
