' Holds one list entry (a time-series identifier, an index, and source and duplicate flags), shows
' it with a "+" prefix when it comes from the source, and supports shallow copying.
Option Explicit On

Friend Class EFMListItem
    Implements ICloneable

#Region "Variables"
#End Region 'Variables

#Region "New"
    Public Sub New(ByVal TimeSeriesIdentifierIn As String, ByVal IndexIn As Int64, ByVal IsFromSourceIn As Boolean)
        TimeSeriesIdentifier = TimeSeriesIdentifierIn
        Index = IndexIn
        IsFromSource = IsFromSourceIn
    End Sub

#End Region 'New

#Region "Properities"
    Public Property TimeSeriesIdentifier As String = ""

    Public Property Index As Int64 = -901L

    Public Property IsFromSource As Boolean = False

    ''' <summary>
    ''' Not set by the constructor, so a new item always starts as False until a caller sets it.
    ''' </summary>
    Public Property IsDuplicate As Boolean = False

#End Region 'Properities

#Region "Methods"
    Public Function Display()
        ' Gives the same text as ToString but typed as Object; for example, an item from the
        ' source with identifier "A1" shows as "+A1".
        Return String.Format("{0}{1}", IIf(IsFromSource, "+", ""), TimeSeriesIdentifier)
    End Function

    Public Overrides Function ToString() As String
        Return String.Format("{0}{1}", IIf(IsFromSource, "+", ""), TimeSeriesIdentifier)
    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Copies all four property values into a new object, so changing the copy's flags does not
        ' affect the original.
        Return MemberwiseClone()
    End Function

#End Region 'Methods

End Class
