''' <summary>
''' A run of daily values indexed by day number (the numbering of QZData.GetDays): item n is
''' DataArray(n - FirstDay).
''' </summary>
Public Class TimeLineArray

    Private ReadOnly mFirstDay As Integer

    Public Property DataArray As Double()

    Public Sub New(ByVal size As Integer, ByVal firstDay As Integer)
        mFirstDay = firstDay
        DataArray = New Double(size - 1) {}
    End Sub

    Public ReadOnly Property FirstDay As Integer
        Get
            Return mFirstDay
        End Get
    End Property

    Default Public Property Item(ByVal dayNumber As Integer) As Double
        Get
            Return DataArray(dayNumber - mFirstDay)
        End Get
        Set(ByVal value As Double)
            DataArray(dayNumber - mFirstDay) = value
        End Set
    End Property
End Class
