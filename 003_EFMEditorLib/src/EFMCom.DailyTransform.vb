Option Strict Off
Option Explicit On

Imports EFMEngine

Partial Public Class EFMCom

    ''' <summary>
    ''' Reads the regular series pn of the DSS file from datStarting to datEnding at its own
    ''' interval (the E part) and turns it into daily period averages: sngValues holds one value a
    ''' day, from the day of datStarting to the day before datEnding (both at midnight). A day with
    ''' no valid reading is -901. pn's E part becomes 1DAY, the pathname the daily series is stored
    ''' under.
    ''' </summary>
    Private Sub TransFormSeries1Day(ByRef InputDSSFile As String, ByRef pn As clsDom2Dss.typPathname, ByRef datStarting As Date, ByRef datEnding As Date, ByRef sngValues() As Single, ByRef strUnits As String, ByRef strType As String)
        Dim lngInterval As Integer = Interval(pn.E)
        Dim lngDays As Integer = DateDiff("d", datStarting, datEnding)
        ' A reading counts for the interval that ends at its stamp, so a day is made of the
        ' readings after its 00:00 up to the next day's 00:00; a daily series holds a day at its
        ' own 00:00.
        Dim datFirst As Date = If(lngInterval < 1440, datStarting.AddMinutes(lngInterval), datStarting)
        Dim sngRead(DateDiff("n", datStarting, datEnding) \ lngInterval - 1) As Single
        Dim objTS As New TransformTS
        Dim i As Integer

        ' Readings the file doesn't hold stay missing.
        For i = 0 To sngRead.Length - 1
            sngRead(i) = -901
        Next
        RTSRead(InputDSSFile, pn, datFirst, sngRead, strUnits, strType)

        ' TransformTS averages into each new value the readings after the one before it, and its
        ' Value(0) has none before it; so the readings go in from Value(1), one interval after a
        ' start one interval before the first reading, and each day averages the readings that
        ' close in it.
        With objTS
            .Aggregation = TransformTS.AggregationTypes.atUseAverage
            .SetStarting(datFirst.AddMinutes(-lngInterval), lngInterval)
            .ValueCount = sngRead.Length + 1
            .Value(0) = -901
            For i = 0 To sngRead.Length - 1
                .Value(i + 1) = sngRead(i)
            Next
            .ChangeInterval(1440)

            ReDim sngValues(lngDays - 1)
            For i = 0 To lngDays - 1
                sngValues(i) = .Value(i + 1)
            Next
        End With

        pn.E = "1DAY"
    End Sub

End Class
