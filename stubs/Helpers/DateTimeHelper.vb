' Stands in for Helpers.Utils.DateTimeHelper: a date as text the way the VB6 conversion wrote it.
Namespace Helpers.Utils

    Public NotInheritable Class DateTimeHelper
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The short date alone when the time is midnight, the long time alone when the date is the
        ''' VB6 zero date (30 Dec 1899), otherwise both; in the current culture.
        ''' </summary>
        Public Overloads Shared Function ToString(value As Date) As String
            If value.TimeOfDay = TimeSpan.Zero Then Return value.ToString("d")
            If value.Date = New Date(1899, 12, 30) Then Return value.ToString("T")
            Return value.ToString("G")
        End Function
    End Class

End Namespace
