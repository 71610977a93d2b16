' Stands in for the installer of the demonstration project, "Rolling River.exe", that Help >
' Install Demonstration Project runs: it writes the project Rolling River (Rolling River.efm, its
' DSS input of three flow regimes over 30 water years, and four relationships) into the folder
' "Rolling River" of the user's documents, and says where.
Module Program

    Private Const Title As String = "Rolling River"
    Private ReadOnly FirstDay As New Date(1989, 10, 1)
    Private ReadOnly LastDay As New Date(2019, 9, 30)

    <STAThread>
    Sub Main()
        Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Title)
        Try
            Dim projectFile = Install(folder)
            MessageBox.Show("The demonstration project is installed:" & vbCrLf & projectFile & vbCrLf & vbCrLf &
                            "Open it with File > Open, then choose Edit > Recalculate.", Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("The demonstration project could not be installed in " & folder & ":" & vbCrLf & ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Writes the input and the project into the folder; returns the project file.</summary>
    Function Install(folder As String) As String
        Directory.CreateDirectory(folder)
        Dim dssFile = Path.Combine(folder, Title & ".dss")
        Dim days = (LastDay - FirstDay).Days + 1
        Dim status As Integer
        Dim model As New ModelData With {.Title = Title, .Location = "Rolling River at Mill Bridge", .WorkingFolder = Path.Combine(folder, "Results"),
            .Description = "Demonstration project: the natural flow regime of the river, today's regulated one and a proposed release plan."}
        Using dss As New HecDssFile
            dss.ZOPEN(dssFile)
            For Each regime In {"Natural", "Current", "Proposed"}
                Dim flow = Enumerable.Range(0, days).Select(Function(i) DailyFlow(regime, FirstDay.AddDays(i))).ToArray()
                dss.ZSRTS("/ROLLING RIVER/MILL BRIDGE/FLOW//1DAY/" & regime.ToUpper & "/", FirstDay, flow, "CFS", "PER-AVG", 0, status)
                dss.ZSRTS("/ROLLING RIVER/MILL BRIDGE/STAGE//1DAY/" & regime.ToUpper & "/", FirstDay, flow.Select(Function(q) CSng(0.5 * q ^ 0.4)).ToArray(), "FT", "INST-VAL", 0, status)
                Dim n = model.AddTimeSeriesRecord(regime)
                model.set_TimeSeriesRecordFile(n, dssFile)
                model.QZData(n).SetDSSInfo("ROLLING RIVER", "ROLLING RIVER", "MILL BRIDGE", "MILL BRIDGE", "FLOW", "STAGE", regime.ToUpper, regime.ToUpper, "", "1DAY", FirstDay, LastDay, "0")
            Next
        End Using
        model.ReferenceTimeSeriesRecord = 1

        With AddRelationship(model, "Spring pulse", "The highest 7-day flow of the snowmelt pulse in a median year", "04/01", "06/30")
            .StatisticalQueryWanted(Criterion.QueryOptions.AsInteger) = True : .DurationDays = 7 : .DurationType = 1 : .DurationCompute = 2
            .TimeSeriesSpec.Wanted(0) = True : .TimeSeriesSpec.ExceedancePct = 50
        End With
        With AddRelationship(model, "Summer low flow", "The lowest 7-day flow of summer that four years in five exceed", "07/01", "09/30")
            .StatisticalQueryWanted(Criterion.QueryOptions.AsInteger) = True : .DurationDays = 7 : .DurationType = 0 : .DurationCompute = 0
            .TimeSeriesSpec.Wanted(0) = True : .TimeSeriesSpec.ExceedancePct = 80
        End With
        With AddRelationship(model, "Spawning recession", "The mean fall of flow in a day while fish spawn, and the share of days it falls 10 cfs or more", "05/15", "06/30")
            .StatisticalQueryWanted(Criterion.QueryOptions.Detailed) = True
            .RateOfChangeDays = 1 : .RateOfChangeValue = 10 : .RateOfChangeParam = 1 : .RateOfChangeCalcType = 1
        End With
        With AddRelationship(model, "Winter base flow", "The flow of winter that half the days exceed", "12/01", "02/28")
            .TimeSeriesSpec.Wanted(0) = True : .TimeSeriesSpec.ExceedancePct = 50 : .TimeSeriesSpec.AnalysisType = 1
        End With

        Dim projectFile = Path.Combine(folder, Title & ".efm")
        model.WriteTo(projectFile)
        Return projectFile
    End Function

    ''' <summary>A new relationship of the model that looks at the season from start to end (m/d).</summary>
    Function AddRelationship(model As ModelData, name As String, description As String, seasonStart As String, seasonEnd As String) As Criterion
        Dim relationship = model.CriterionByIndex(model.AddCriterion(name))
        relationship.Description = description
        relationship.SeasonalLimitWanted = True
        relationship.SeasonStart = seasonStart
        relationship.SeasonEnd = seasonEnd
        Return relationship
    End Function

    ''' <summary>
    ''' A day's flow: a base flow, a snowmelt pulse peaking in late May that differs from year to
    ''' year, and autumn storms. Today's dam halves the pulse, stores winter flow and holds summer
    ''' flows up; the proposed plan gives back part of the pulse and of the winter flow.
    ''' </summary>
    Function DailyFlow(regime As String, day As Date) As Single
        Dim wy = If(day.Month >= 10, day.Year + 1, day.Year)
        Dim pulse = 400 * (1 + 0.6 * Math.Sin(wy * 1.7)) * Math.Exp(-((day.DayOfYear - 145) / 25.0) ^ 2)
        Dim storm = If(day.Month = 11 AndAlso (day.Day + wy) Mod 9 = 0, 150 * (1 + Math.Cos(wy)), 0)
        Dim baseFlow = 40 + 15 * Math.Cos(2 * Math.PI * (day.DayOfYear - 30) / 365.25)
        Select Case regime
            Case "Current" : Return CSng(Math.Max(0.8 * baseFlow, 45) + 0.5 * pulse + storm)
            Case "Proposed" : Return CSng(Math.Max(0.9 * baseFlow, 40) + 0.75 * pulse + storm)
            Case Else : Return CSng(baseFlow + pulse + storm)
        End Select
    End Function

End Module
