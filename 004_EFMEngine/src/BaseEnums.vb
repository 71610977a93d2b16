Namespace BaseEnums

    ''' <summary>
    ''' The two kinds of group members: a group of flow regimes lists regime IDs under
    ''' FlowRegimes, a group of relationships lists relationship IDs under Relationships.
    ''' </summary>
    Public NotInheritable Class GroupKind
        Public Const FlowRegimes As String = "flowregimes"
        Public Const Relationships As String = "relationships"

        Private Sub New()
        End Sub
    End Class
End Namespace
