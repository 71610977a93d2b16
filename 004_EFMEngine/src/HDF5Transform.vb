Imports System.Globalization

''' <summary>
''' Reads the dates of HDF5 imports and turns regular time series into coarser ones (daily).
''' Output intervals are counted from midnight and keyed by their start, so a day is keyed by its
''' date at 00:00. An instantaneous value is a sample at its time; a period-average value is the
''' mean over the input interval that ends at its time. Values -901, -902 and NaN are missing, and
''' an output interval that gets no data is -901.
''' </summary>
Public Class HDF5Transform
    Private Const Missing As Double = -901
    Private Const MinutesPerDay As Integer = 1440
    Private Const DateFormat As String = "ddMMMyyyy HH:mm:ss"
    Private Shared ReadOnly EnUS As CultureInfo = CultureInfo.CreateSpecificCulture("en-US")

    ''' <summary>
    ''' The dates of an import: those of the date table, file after file when linked in time (with
    ''' the steps skipped at each join), then only rows Start to End when asked; or every
    ''' Interval minutes from Starting to Ending.
    ''' </summary>
    Public Function GetDatesHDF5Import(imp As HDF5Import) As List(Of Date)
        If imp.InputDateAndTimeUseHDFTable Then
            Return LinkedRows(imp, Function(file) ReadHDF5OneDateDataset(file, imp.InputDateAndTimeHDFTableName))
        End If
        If imp.InputSpecifyStartAndEndInterval <= 0 Then
            Throw New ArgumentException(String.Format("The interval of an HDF5 import must be positive, not {0}.", imp.InputSpecifyStartAndEndInterval))
        End If
        Dim dates As New List(Of Date)
        Dim d As Date = imp.InputSpecifyStartAndEndStarting
        Do While d <= imp.InputSpecifyStartAndEndEnding
            dates.Add(d)
            d = d.AddMinutes(imp.InputSpecifyStartAndEndInterval)
        Loop
        Return dates
    End Function

    ''' <summary>
    ''' The rows read from each input file in turn (the first file only unless linked in time),
    ''' less the steps skipped at each join; with a date table, then only rows Start to End. The
    ''' dates and the values of an import are cut alike.
    ''' </summary>
    Friend Shared Function LinkedRows(Of T)(imp As HDF5Import, readFile As Func(Of String, List(Of T))) As List(Of T)
        Dim rows As New List(Of T)
        Dim fileCount As Integer = If(imp.UseTimeLinkMultipleHDFFiles, imp.FlowRegimeInputFiles.Count, 1)
        Dim skip As Integer = If(imp.UseTimeLinkMultipleHDFFiles AndAlso imp.UseFlowRegimeInputFilesTransitionSkip, imp.FlowRegimeInputFilesNumberOfTimeStepsToSkip, 0)
        For i As Integer = 0 To fileCount - 1
            Dim fileRows As List(Of T) = readFile(imp.FlowRegimeInputFiles(i))
            If imp.FlowRegimeInputFilesTransitionType = HDF5Import.TransitionType.First AndAlso i > 0 Then
                fileRows.RemoveRange(0, skip)
            ElseIf imp.FlowRegimeInputFilesTransitionType = HDF5Import.TransitionType.Last AndAlso i < fileCount - 1 Then
                fileRows.RemoveRange(fileRows.Count - skip, skip)
            End If
            rows.AddRange(fileRows)
        Next
        If Not imp.InputDateAndTimeUseHDFTable Then Return rows
        ' The end is cut first, so both row numbers count from the first row.
        If imp.InputDateAndTimeHDFTableNameColumnRowUseEnd Then
            rows.RemoveRange(imp.InputDateAndTimeHDFTableNameColumnRowEnd + 1, rows.Count - 1 - imp.InputDateAndTimeHDFTableNameColumnRowEnd)
        End If
        If imp.InputDateAndTimeHDFTableNameColumnRowUseStart Then
            rows.RemoveRange(0, imp.InputDateAndTimeHDFTableNameColumnRowStart)
        End If
        Return rows
    End Function

    ''' <summary>
    ''' The dates of a text dataset (one or two dimensions, read row by row) written
    ''' "ddMMMyyyy HH:mm:ss" in English, e.g. "05Jan2001 00:00:00". Throws if a text is no such date.
    ''' </summary>
    Public Function ReadHDF5OneDateDataset(fileName As String, datasetPath As String) As List(Of Date)
        Dim texts As New List(Of String)
        Using reader As New H5Assist.H5Reader(fileName)
            If reader.GetDatasetNDims(datasetPath) = 1 Then
                Dim values() As String = Nothing
                reader.ReadDataset(datasetPath, values)
                texts.AddRange(values)
            Else
                Dim values(,) As String = Nothing
                reader.ReadDataset(datasetPath, values)
                For Each text As String In values
                    texts.Add(text)
                Next
            End If
        End Using
        Return texts.ConvertAll(Function(text) Date.ParseExact(text.Trim, DateFormat, EnUS))
    End Function

    ''' <summary>
    ''' The daily series of the values dated from dtStart to dtEnd (regular, interval taken from the
    ''' first two dates): the daily mean (time-weighted; instantaneous values joined by straight
    ''' lines) or the daily maximum or minimum. With useMissing, values in missingValues are missing.
    ''' </summary>
    Public Function ConvertToDaily(dtStart As Date, dtEnd As Date, dates() As Date, values() As Double,
                                   transform As HDF5Import.TransFormType, tsType As HDF5Import.TSType,
                                   missingValues As List(Of Double), useMissing As Boolean) As SortedDictionary(Of Date, Double)
        If dates.Length <> values.Length Then
            Throw New ArgumentException(String.Format("{0} dates but {1} values.", dates.Length, values.Length))
        End If
        Dim windowDates As New List(Of Date)
        Dim windowValues As New List(Of Double)
        For i As Integer = 0 To dates.Length - 1
            If dates(i) >= dtStart AndAlso dates(i) <= dtEnd Then
                windowDates.Add(dates(i))
                windowValues.Add(If(useMissing AndAlso missingValues.Contains(values(i)), Missing, values(i)))
            End If
        Next
        Dim interval As Integer = CInt(Math.Abs((windowDates(1) - windowDates(0)).TotalMinutes))

        If transform = HDF5Import.TransFormType.None Then
            If tsType = HDF5Import.TSType.Instantaneous Then
                Return TransformFromInstantaneousAverageTo(windowDates.ToArray, windowValues.ToArray, interval, MinutesPerDay)
            End If
            Return TransformFromAverageTo(windowDates.ToArray, windowValues.ToArray, interval, MinutesPerDay, False)
        End If
        Return ExtremeTo(windowDates.ToArray, windowValues.ToArray, interval, MinutesPerDay, tsType, transform = HDF5Import.TransFormType.Daily_Max)
    End Function

    ''' <summary>
    ''' Period-average values of inInterval minutes to the time-weighted mean over each outInterval,
    ''' a value that spans two output intervals counting in both by its overlap. With
    ''' completeOnly, an output interval not wholly covered by valid values is missing.
    ''' </summary>
    Public Function TransformFromAverageTo(dates() As Date, values() As Double, inInterval As Integer, outInterval As Integer,
                                           completeOnly As Boolean) As SortedDictionary(Of Date, Double)
        If dates.Length <> values.Length Then
            Throw New ArgumentException(String.Format("{0} dates but {1} values.", dates.Length, values.Length))
        End If
        Dim first As Date = IntervalStart(dates(0).AddMinutes(-inInterval), outInterval)
        Dim count As Integer = IntervalCount(first, dates(dates.Length - 1), outInterval)
        Dim sums(count - 1), minutes(count - 1) As Double
        For i As Integer = 0 To dates.Length - 1
            If IsMissing(values(i)) Then Continue For
            Dim periodStart As Date = dates(i).AddMinutes(-inInterval)
            Dim k As Integer = IntervalIndex(periodStart, first, outInterval)
            Do While k < count AndAlso first.AddMinutes(k * outInterval) < dates(i)
                Dim overlap As Double = (Min(dates(i), first.AddMinutes((k + 1) * outInterval)) - Max(periodStart, first.AddMinutes(k * outInterval))).TotalMinutes
                sums(k) += values(i) * overlap
                minutes(k) += overlap
                k += 1
            Loop
        Next

        Dim result As New SortedDictionary(Of Date, Double)
        For k As Integer = 0 To count - 1
            If minutes(k) = 0 OrElse (completeOnly AndAlso minutes(k) < outInterval) Then
                result.Add(first.AddMinutes(k * outInterval), Missing)
            Else
                result.Add(first.AddMinutes(k * outInterval), sums(k) / minutes(k))
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Instantaneous values inInterval minutes apart to the mean over each outInterval of the
    ''' straight lines joining them (trapezoids). Two valid values further apart than inInterval,
    ''' that is with a missing value between them, are not joined.
    ''' </summary>
    Public Function TransformFromInstantaneousAverageTo(dates() As Date, values() As Double, inInterval As Integer,
                                                        outInterval As Integer) As SortedDictionary(Of Date, Double)
        If dates.Length <> values.Length Then
            Throw New ArgumentException(String.Format("{0} dates but {1} values.", dates.Length, values.Length))
        End If
        Dim first As Date = IntervalStart(dates(0), outInterval)
        Dim count As Integer = IntervalCount(first, dates(dates.Length - 1), outInterval)
        Dim integrals(count - 1), minutes(count - 1) As Double
        For i As Integer = 0 To dates.Length - 2
            Dim t0 As Date = dates(i), t1 As Date = dates(i + 1)
            Dim v0 As Double = values(i), v1 As Double = values(i + 1)
            If IsMissing(v0) OrElse IsMissing(v1) OrElse (t1 - t0).TotalMinutes > inInterval Then Continue For
            Dim span As Double = (t1 - t0).TotalMinutes
            Dim k As Integer = IntervalIndex(t0, first, outInterval)
            Do While k < count AndAlso first.AddMinutes(k * outInterval) < t1
                Dim a As Date = Max(t0, first.AddMinutes(k * outInterval))
                Dim b As Date = Min(t1, first.AddMinutes((k + 1) * outInterval))
                Dim va As Double = v0 + (v1 - v0) * (a - t0).TotalMinutes / span
                Dim vb As Double = v0 + (v1 - v0) * (b - t0).TotalMinutes / span
                integrals(k) += (va + vb) / 2 * (b - a).TotalMinutes
                minutes(k) += (b - a).TotalMinutes
                k += 1
            Loop
        Next

        Dim result As New SortedDictionary(Of Date, Double)
        For k As Integer = 0 To count - 1
            result.Add(first.AddMinutes(k * outInterval), If(minutes(k) = 0, Missing, integrals(k) / minutes(k)))
        Next
        Return result
    End Function

    ''' <summary>
    ''' The maximum (or minimum) over each outInterval of the valid values that fall in it: a
    ''' period-average value in every output interval its period overlaps, an instantaneous value
    ''' in the output interval that holds it and, when it lies on the start of one, in the one
    ''' before too. The output intervals are the same as those of the means.
    ''' </summary>
    Private Function ExtremeTo(dates() As Date, values() As Double, inInterval As Integer, outInterval As Integer,
                               tsType As HDF5Import.TSType, useMax As Boolean) As SortedDictionary(Of Date, Double)
        Dim periodMinutes As Integer = If(tsType = HDF5Import.TSType.Instantaneous, 0, inInterval)
        Dim first As Date = IntervalStart(dates(0).AddMinutes(-periodMinutes), outInterval)
        Dim count As Integer = IntervalCount(first, dates(dates.Length - 1), outInterval)
        Dim extremes(count - 1) As Double
        Dim found(count - 1) As Boolean
        For i As Integer = 0 To dates.Length - 1
            If IsMissing(values(i)) Then Continue For
            Dim fromTime As Date = dates(i).AddMinutes(-periodMinutes)
            Dim k As Integer = IntervalIndex(fromTime, first, outInterval)
            ' An instantaneous value on an interval start also ends the interval before.
            If periodMinutes = 0 AndAlso k > 0 AndAlso first.AddMinutes(k * outInterval) = dates(i) Then k -= 1
            Do While k < count AndAlso (first.AddMinutes(k * outInterval) < dates(i) OrElse (periodMinutes = 0 AndAlso first.AddMinutes(k * outInterval) = dates(i)))
                If Not found(k) OrElse (useMax AndAlso values(i) > extremes(k)) OrElse (Not useMax AndAlso values(i) < extremes(k)) Then
                    extremes(k) = values(i)
                    found(k) = True
                End If
                k += 1
            Loop
        Next

        Dim result As New SortedDictionary(Of Date, Double)
        For k As Integer = 0 To count - 1
            result.Add(first.AddMinutes(k * outInterval), If(found(k), extremes(k), Missing))
        Next
        Return result
    End Function

    ''' <summary>Start of the output interval (counted from midnight) that holds t.</summary>
    Private Shared Function IntervalStart(t As Date, outInterval As Integer) As Date
        Return t.Date.AddMinutes(Math.Floor((t - t.Date).TotalMinutes / outInterval) * outInterval)
    End Function

    Private Shared Function IntervalIndex(t As Date, first As Date, outInterval As Integer) As Integer
        Return CInt(Math.Floor((t - first).TotalMinutes / outInterval))
    End Function

    ''' <summary>The output intervals from first that start before the last time; at least one.</summary>
    Private Shared Function IntervalCount(first As Date, lastTime As Date, outInterval As Integer) As Integer
        Return Math.Max(1, CInt(Math.Ceiling((lastTime - first).TotalMinutes / outInterval)))
    End Function

    Friend Shared Function IsMissing(value As Double) As Boolean
        Return value = Missing OrElse value = -902 OrElse Double.IsNaN(value)
    End Function

    Private Shared Function Min(a As Date, b As Date) As Date
        Return If(a < b, a, b)
    End Function

    Private Shared Function Max(a As Date, b As Date) As Date
        Return If(a > b, a, b)
    End Function
End Class
