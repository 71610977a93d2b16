''' <summary>
''' Pairs a shown text with an integer value. ToString returns Display for list controls, and two
''' instances are equal when both Display and Value match.
''' </summary>
Class iValue

    Public Sub New(ByVal sDisplay As String, ByVal sValue As Integer)
        Me.Display = sDisplay
        Me.Value = sValue
    End Sub

    Public Property Display As String
    Public Property Value As Integer

    Public Overrides Function ToString() As String
        Return Me.Display
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' The types must match exactly, so a subclass instance or a cValue never equals an iValue.
        If obj Is Nothing OrElse Me.GetType().Equals(obj.GetType()) = False Then
            Return False
        Else
            Dim sv As iValue = DirectCast(obj, iValue)
            Return (Me.Display = sv.Display) AndAlso (Me.Value = sv.Value)
        End If
    End Function

End Class
