' Holds a regular time series of single-precision values with a start time and an interval in
' minutes, and can coarsen it to a longer interval by aggregating fixed-size blocks. Callers set
' the start and interval through SetStarting, size the series with ValueCount or Ending, then read
' or write values by index. ChangeInterval copies the array, has AggFixedInt fill the copy block
' by block using the chosen rule, and then reassigns Ending so the array is trimmed to the new
' count.
Option Strict Off
Option Explicit On

Friend Class TransformTS

    ''' <summary>
    ''' Element 1 is read as Value(0) and gets a -902 flag during aggregation. Data sits at elements
    ''' 2 through the upper bound, so Value(k) is stamped at the start plus k intervals.
    ''' </summary>
    Private msngValues() As Single
    Private mvarStartDateTime As Date
    ''' <summary>
    ''' Sample length in minutes. It must be nonzero before Ending is set, because it divides the
    ''' span.
    ''' </summary>
    Private mInterval As Integer

    ''' <summary>
    ''' Until Aggregation is set, this holds atUseHighest, the first enum member.
    ''' </summary>
    Private AggregationMethod As AggregationTypes
    Private mblnSnapToInterval As Boolean

    Public Enum AggregationTypes
        atUseHighest
        atUseLast
        atUseAverage
    End Enum

    Public WriteOnly Property SnapToInterval() As Boolean
        Set(ByVal Value As Boolean)
            mblnSnapToInterval = Value
        End Set
    End Property

    ' Sets how much multiple time-series data within a single time interval
    ' will be treated (take highest or last)
    Public WriteOnly Property Aggregation() As AggregationTypes
        Set(ByVal Value As AggregationTypes)
            AggregationMethod = Value
        End Set
    End Property
    Public Property Ending() As Date
        Get
            ' Elements 2 to the upper bound hold upper bound minus 1 values. For example, a start
            ' of 00:00, an interval of 15 and an upper bound of 5 give 01:00.
            Ending = mvarStartDateTime.AddMinutes(mInterval * (msngValues.GetUpperBound(0) - 1))
        End Get
        Set(ByVal Value As Date)

            Dim lngNewVals As Integer
            Dim lngInt As Integer
            Dim lngDif As Integer

            lngInt = mInterval

            ' A start equal to the default Date counts as unset.
            If mvarStartDateTime <> #12:00:00 AM# Then
                'if start and end are both set then set size of values array
                lngNewVals = DateDiff("n", mvarStartDateTime, Value) \ lngInt + 1
                ReDim Preserve msngValues(lngNewVals)
            ElseIf msngValues.GetUpperBound(0) > 0 Then
                'if length of values array is defined then
                lngDif = lngInt * (msngValues.GetUpperBound(0) - 1)
                ' When only the length is known, the start is worked back so that the getter
                ' returns this end.
                mvarStartDateTime = Value.AddMinutes(-lngDif)
            Else
                Err.Raise(vbObjectError + 9001, My.Application.Info.DirectoryPath, "Need to set either Starting or ValueCount properties first")
            End If

        End Set
    End Property
    Public ReadOnly Property Starting() As Date
        Get
            Starting = mvarStartDateTime
        End Get
    End Property
    Default Public Property Value(ByVal lngIndex As Integer) As Single
        Get
            'get value
            Return msngValues(lngIndex + 1)
        End Get
        Set(ByVal NewValue As Single)
            'set value
            msngValues(lngIndex + 1) = NewValue
        End Set
    End Property

    Public Property ValueCount() As Integer
        Get
            ValueCount = msngValues.GetUpperBound(0)
        End Get
        Set(ByVal Value As Integer)
            'set value
            If Value Then
                'size the array to the specified size
                ReDim Preserve msngValues(Value)
            Else
                'redimming to 0 not possible
                ReDim msngValues(0)
            End If
        End Set
    End Property


    Public ReadOnly Property DateTime(ByVal lngIndex As Integer) As Date
        Get
            Dim datVal As Date

            ' The index counts intervals from the start, which matches Value's indexing.
            datVal = mvarStartDateTime.AddMinutes(mInterval * lngIndex)

            ' Snapping adds one more interval through DateSnapped, on top of any shift already
            ' made by SetStarting.
            If mblnSnapToInterval Then
                DateTime = DateSnapped(datVal, mInterval)
            Else
                DateTime = datVal
            End If

        End Get
    End Property


    Public Sub ChangeInterval(ByVal lngNewInt As Integer)

        'Changes the current time-series sample interval, possibly aggregating
        'ordinates depending on aggregatin rule specified.

        Dim datStart As Date
        Dim datEnd As Date
        Dim datStartDay As Date
        Dim datEndDay As Date
        Dim lngOldInt As Integer
        Dim lngTotExist As Integer
        Dim lngStartOffset As Integer
        Dim lngStep As Integer
        Dim lngStop As Integer

        Dim sngNewVals() As Single

        lngOldInt = mInterval

        ' Equal or shorter targets, and the listed intervals, leave the series untouched.
        If lngNewInt <= lngOldInt Then Exit Sub
        If lngOldInt = 10080 Then Exit Sub
        If (lngOldInt = 14400 Or lngNewInt = 14400) Then Exit Sub
        If (lngOldInt = 21600 Or lngNewInt = 21600) Then Exit Sub

        'FYI transforming to greater intervals has been supported for
        'some time but transforming to 2 days or greater hasn't been tested.

        'Total number of ordinates that must be aggregated
        lngTotExist = msngValues.GetUpperBound(0) - 1
        ' The end is captured here because the Ending getter depends on mInterval, which changes
        ' below.
        datStart = mvarStartDateTime
        datStartDay = Date.Parse(Helpers.Utils.DateTimeHelper.ToString(datStart))
        datEnd = Me.Ending
        datEndDay = Date.Parse(Helpers.Utils.DateTimeHelper.ToString(datEnd.AddDays(-1)))

        'Set new starting position if only whole days are taken
        lngStartOffset = IIf(lngNewInt >= 1440, DateDiff("d", datStartDay, datEndDay) + 1, 0)

        ' The copy has one extra element. Elements that aggregation does not overwrite keep their
        ' old values until the final Ending assignment trims the array.
        ReDim sngNewVals(msngValues.Length)
        Array.Copy(msngValues, sngNewVals, msngValues.Length)

        Select Case lngOldInt
            Case 1 To 720
                Select Case lngNewInt
                    Case 2 To 1440
                        ' For example, old 15, new 60 and eight values give step 4 and stop 2, so
                        ' two outputs are each built from four inputs. A leftover shorter than a
                        ' full block is not aggregated.
                        lngStep = lngNewInt \ lngOldInt
                        lngStop = lngTotExist \ lngStep
                        ' This check runs before any write, so a target that is not a multiple of
                        ' the old interval changes nothing.
                        If (lngNewInt Mod lngOldInt) <> 0 Then Exit Sub
                        AggFixedInt(lngStep, lngStop, sngNewVals)

                    Case Else
                        Err.Raise(131, , "Nonstandard time interval specified: " & lngNewInt)
                End Select
            Case Else
                Exit Sub
        End Select

        'set data array
        msngValues = sngNewVals
        mInterval = lngNewInt
        mvarStartDateTime = datStart
        Ending = datEnd

    End Sub


    ''' <summary>
    ''' Sets the interval together with the start. This must happen before Ending is assigned,
    ''' because that setter needs both.
    ''' </summary>
    Public Sub SetStarting(ByVal datNew As Date, ByRef lngInterval As Integer)
        mInterval = lngInterval

        If Not mblnSnapToInterval Then
            mvarStartDateTime = datNew
        Else
            ' Snapping rebuilds the time from its date and whole minutes, which drops the seconds
            ' and adds one interval. For example, 08:07:30 with interval 15 becomes 08:22.
            mvarStartDateTime = Date.FromOADate(Math.Floor(datNew.ToOADate) + (DatePart("h", datNew) * 60 + DatePart("n", datNew) + lngInterval) / 24 / 60)
        End If

    End Sub

    ''' <summary>
    ''' Block i covers input elements (i - 1) * step + 2 through i * step + 1 and is written to
    ''' element i + 1. With step 4, block 1 reads elements 2 to 5 and lands in element 2. Inputs at
    ''' or below -901 count as missing, and a block with none present stays at -901.
    ''' </summary>
    Private Sub AggFixedInt(ByVal lngStep As Integer, ByVal lngStop As Integer, ByRef varNewValues As Object)

        'common subroutine for transforming to fixed intervals
        Dim i As Integer
        Dim j As Integer
        Dim sngSum As Single
        Dim sngMax As Single
        Dim lngNum As Integer

        Dim ID_TRANSFORM_TS_ERROR As Integer = 1005

        'initialize missing flag
        varNewValues.SetValue(-902, 1)

        Select Case AggregationMethod
            Case AggregationTypes.atUseLast
                For i = 1 To lngStop
                    varNewValues.SetValue(-901, i + 1)
                    sngMax = -901
                    For j = (i - 1) * lngStep + 2 To i * lngStep + 1
                        ' Each later present value overwrites the one before, leaving the last
                        ' present value in the block.
                        If msngValues(j) > -901 Then sngMax = msngValues(j)
                    Next
                    If sngMax > -901 Then
                        varNewValues.SetValue(sngMax, i + 1)
                    End If
                Next i
            Case AggregationTypes.atUseHighest
                For i = 1 To lngStop
                    varNewValues.SetValue(-901, i + 1)
                    sngMax = -901
                    For j = (i - 1) * lngStep + 2 To i * lngStep + 1
                        ' sngMax starts at -901, so the first present value always replaces it.
                        If msngValues(j) > -901 And msngValues(j) > sngMax Then sngMax = msngValues(j)
                    Next
                    If sngMax > -901 Then
                        varNewValues.SetValue(sngMax, i + 1)
                    End If
                Next i
            Case AggregationTypes.atUseAverage
                For i = 1 To lngStop
                    varNewValues.SetValue(-901, i + 1)
                    sngSum = 0
                    lngNum = 0
                    For j = (i - 1) * lngStep + 2 To i * lngStep + 1
                        If msngValues(j) > -901 Then
                            'accumulate total
                            sngSum = sngSum + msngValues(j)
                            'increment num of ordinates found
                            lngNum = lngNum + 1
                        End If
                    Next

                    ' Missing inputs are left out of both the sum and the count, so the mean
                    ' covers present values only.
                    If lngNum > 0 Then
                        'set average value
                        varNewValues.SetValue(sngSum / lngNum, i + 1)
                    End If
                Next i
            Case Else
                Err.Raise(ID_TRANSFORM_TS_ERROR, My.Application.Info.Title, "Undefined aggregation type")
        End Select


    End Sub
    ''' <summary>
    ''' Always moves the time one full interval later. It does not round to an interval boundary.
    ''' </summary>
    Private Function DateSnapped(ByVal dat As Date, ByVal lngInterval As Integer) As Date

        DateSnapped = dat.AddMinutes(lngInterval)

    End Function
End Class
