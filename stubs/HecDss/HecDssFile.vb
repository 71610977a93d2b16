' Stands in for the maker's native DSS file library, which can't be had. It keeps the records of a
' .dss file by pathname /A/B/C/D/E/F/ in an XML file of its own format under the same name:
' regular series (E part 1MIN to 12HOUR, an interval that divides a day, or 1DAY) in blocks of a
' month, daily ones of a year (D part 01MMMyyyy), and paired data such as rating curves. Only the
' members the program calls are here.
Public Class HecDssFile
    Implements IDisposable

    ''' <summary>Value of a day that holds no data.</summary>
    Public Const Missing As Single = -901

    ' Status values: 0 all found, 1 some values missing, 4 no such data, 10 the call can't be done.
    Private Const StatusOK As Integer = 0
    Private Const StatusSomeMissing As Integer = 1
    Private Const StatusNoData As Integer = 4
    Private Const StatusError As Integer = 10
    Private Const KindRTS As String = "RTS"
    Private Const KindPD As String = "PD"

    Private Class DssRecord
        Public Kind As String           'RTS regular time series or PD paired data
        Public Units As String          'RTS
        Public DataType As String       'RTS, e.g. PER-AVG
        Public Values As Single()       'RTS: one value an interval of the block; PD: ordinates, then each curve
        Public NCurve As Integer        'PD
        Public IHoriz As Integer        'PD
        Public C1Unit As String, C1Type As String, C2Unit As String, C2Type As String  'PD
        Public Labels As String()       'PD, one a curve

        Public Function Copy() As DssRecord
            Dim l_Copy As DssRecord = DirectCast(MemberwiseClone(), DssRecord)
            l_Copy.Values = DirectCast(Values.Clone(), Single())
            If Labels IsNot Nothing Then l_Copy.Labels = DirectCast(Labels.Clone(), String())
            Return l_Copy
        End Function
    End Class

    Private mFileName As String
    Private mProgram As String = ""
    Private mChanged As Boolean
    Private ReadOnly mRecords As New SortedDictionary(Of String, DssRecord)(StringComparer.Ordinal)

    ''' <summary>When False, errors are also written to the standard error stream.</summary>
    Public Property SuppressErrors As Boolean

    ''' <summary>Sets the name of the program that writes the file ("PROGRAM").</summary>
    Public Sub ZSET(ByVal param As String, ByVal value As String)
        If param.ToUpperInvariant() <> "PROGRAM" Then Throw New ArgumentException("Unknown DSS parameter " & param)
        mProgram = value
    End Sub

    ''' <summary>Opens the file, creating it if missing. Returns 0, or -1 when it can't be read or made.</summary>
    Public Function ZOPEN(ByVal fileName As String) As Integer
        ZCLOSE()
        Try
            If File.Exists(fileName) AndAlso New FileInfo(fileName).Length > 0 Then
                Dim l_Doc As New XmlDocument
                l_Doc.Load(fileName)
                If l_Doc.DocumentElement.Name <> "HecDss" Then Throw New InvalidDataException("Not a DSS file of this program.")
                For Each l_Elt As XmlElement In l_Doc.DocumentElement.SelectNodes("Record")
                    mRecords(l_Elt.GetAttribute("path")) = ReadRecord(l_Elt)
                Next
                mFileName = fileName
            Else
                mFileName = fileName
                Save()
            End If
            Return 0
        Catch ex As Exception
            mRecords.Clear()
            mFileName = Nothing
            Report($"Can't open {fileName}: {ex.Message}")
            Return -1
        End Try
    End Function

    ''' <summary>Writes the file if anything changed, and closes it.</summary>
    Public Sub ZCLOSE()
        If mFileName IsNot Nothing AndAlso mChanged Then Save()
        mFileName = Nothing
        mRecords.Clear()
    End Sub

    ''' <summary>"NREC" gives the number of records in number.</summary>
    Public Sub ZINQIR(ByVal param As String, ByRef alpha As String, ByRef number As Integer)
        If param.ToUpperInvariant() <> "NREC" Then Throw New ArgumentException("Unknown DSS inquiry " & param)
        number = mRecords.Count
    End Sub

    ''' <summary>Forms /A/B/C/D/E/F/ from a pathname structure with the parts A to F.</summary>
    Public Function FormPathname(ByVal pn As Object) As String
        Return String.Format("/{0}/{1}/{2}/{3}/{4}/{5}/", pn.A, pn.B, pn.C, pn.D, pn.E, pn.F)
    End Function

    ''' <summary>The record's type: 100 regular time series, 200 paired data, 0 no such record.</summary>
    Public Function ZDTYPE(ByVal pathname As String) As Integer
        Dim l_Record As DssRecord = Nothing
        If Not mRecords.TryGetValue(pathname, l_Record) Then Return 0
        Return If(l_Record.Kind = KindRTS, 100, 200)
    End Function

    Public Sub ZDELET(ByVal pathname As String)
        If mRecords.Remove(pathname) Then mChanged = True
    End Sub

    ''' <summary>
    ''' Reads vals.Length values, one an interval of the E part, from start (cut to the interval:
    ''' a daily series ignores the time of day) on, over as many blocks as the span takes; the D
    ''' part of pathname is ignored. Times with no data read -901. Returns the status also given in
    ''' status: 0 all found, 1 some missing, 4 none found, 10 not a regular pathname or no file
    ''' open. offset is not used.
    ''' </summary>
    Public Function ZRRTS(ByVal pathname As String, ByVal start As Date, ByRef vals() As Single, ByRef units As String, ByRef type As String, ByVal offset As Integer, ByRef status As Integer) As Integer
        Dim l_Minutes As Integer
        Dim l_Parts() As String = SeriesParts(pathname, l_Minutes, status)
        If l_Parts Is Nothing Then Return status
        Dim l_Block As DssRecord = Nothing
        Dim l_BlockStart As Date
        Dim l_Found As Integer = 0
        units = ""
        type = ""
        For i As Integer = 0 To vals.Length - 1
            Dim l_Time As Date = IntervalTime(start, l_Minutes, i)
            If i = 0 OrElse l_Time = BlockStart(l_Time, l_Minutes) Then
                l_BlockStart = BlockStart(l_Time, l_Minutes)
                If mRecords.TryGetValue(BlockPath(l_Parts, l_BlockStart), l_Block) AndAlso units = "" Then
                    units = l_Block.Units
                    type = l_Block.DataType
                End If
            End If
            vals(i) = If(l_Block Is Nothing, Missing, l_Block.Values(CInt((l_Time - l_BlockStart).TotalMinutes) \ l_Minutes))
            If vals(i) <> Missing Then l_Found += 1
        Next
        status = If(l_Found = vals.Length, StatusOK, If(l_Found = 0, StatusNoData, StatusSomeMissing))
        Return status
    End Function

    ''' <summary>
    ''' Stores values, one an interval of the E part, from start (cut to the interval) on, into the
    ''' blocks the span covers; the D part of pathname is ignored and times of a new block outside
    ''' the span are -901. status is 0, or 10 for a pathname that isn't regular or no file open.
    ''' plan is not used (values replace those stored).
    ''' </summary>
    Public Sub ZSRTS(ByVal pathname As String, ByVal start As Date, ByVal vals() As Single, ByVal units As String, ByVal type As String, ByVal plan As Integer, ByRef status As Integer)
        Dim l_Minutes As Integer
        Dim l_Parts() As String = SeriesParts(pathname, l_Minutes, status)
        If l_Parts Is Nothing Then Return
        Dim l_Block As DssRecord = Nothing
        Dim l_BlockStart As Date
        For i As Integer = 0 To vals.Length - 1
            Dim l_Time As Date = IntervalTime(start, l_Minutes, i)
            If i = 0 OrElse l_Time = BlockStart(l_Time, l_Minutes) Then
                l_BlockStart = BlockStart(l_Time, l_Minutes)
                Dim l_Path As String = BlockPath(l_Parts, l_BlockStart)
                If Not mRecords.TryGetValue(l_Path, l_Block) OrElse l_Block.Kind <> KindRTS Then
                    Dim l_Count As Integer = CInt((If(l_Minutes < 1440, l_BlockStart.AddMonths(1), l_BlockStart.AddYears(1)) - l_BlockStart).TotalMinutes) \ l_Minutes
                    l_Block = New DssRecord With {.Kind = KindRTS, .Values = Enumerable.Repeat(Missing, l_Count).ToArray()}
                    mRecords(l_Path) = l_Block
                End If
                l_Block.Units = units
                l_Block.DataType = type
            End If
            l_Block.Values(CInt((l_Time - l_BlockStart).TotalMinutes) \ l_Minutes) = vals(i)
        Next
        mChanged = True
        status = StatusOK
    End Sub

    ''' <summary>
    ''' Stores paired data: vals holds the nord ordinates, then nord values of each of the ncurve
    ''' curves; labels one a curve. status is 0, or 10 when vals is too short or no file open.
    ''' plan is not used (the record is replaced).
    ''' </summary>
    Public Sub ZSPD(ByVal pathname As String, ByVal nord As Integer, ByVal ncurve As Integer, ByVal ihoriz As Integer, ByVal c1unit As String, ByVal c1type As String, ByVal c2unit As String, ByVal c2type As String, ByVal vals() As Single, ByVal labels() As String, ByVal plan As Integer, ByRef status As Integer)
        If mFileName Is Nothing OrElse PathParts(pathname) Is Nothing OrElse nord < 1 OrElse ncurve < 1 OrElse vals Is Nothing OrElse vals.Length < nord * (ncurve + 1) Then
            status = StatusError
            Report($"Can't store paired data {pathname}")
            Return
        End If
        Dim l_Record As New DssRecord With {.Kind = KindPD, .NCurve = ncurve, .IHoriz = ihoriz, .C1Unit = c1unit, .C1Type = c1type, .C2Unit = c2unit, .C2Type = c2type}
        ReDim l_Record.Values(nord * (ncurve + 1) - 1)
        Array.Copy(vals, l_Record.Values, l_Record.Values.Length)
        ReDim l_Record.Labels(ncurve - 1)
        For i As Integer = 0 To ncurve - 1
            l_Record.Labels(i) = If(labels IsNot Nothing AndAlso i < labels.Length, If(labels(i), ""), "")
        Next
        mRecords(pathname) = l_Record
        mChanged = True
        status = StatusOK
    End Sub

    ''' <summary>
    ''' Reads paired data in the layout ZSPD stores. status is 0, 4 when there is no such paired
    ''' data record (nord is then 0), or 10 when no file is open. flag is not used.
    ''' </summary>
    Public Sub ZRPD(ByVal pathname As String, ByRef nord As Integer, ByRef ncurve As Integer, ByRef ihoriz As Integer, ByRef c1unit As String, ByRef c1type As String, ByRef c2unit As String, ByRef c2type As String, ByRef vals() As Single, ByRef labels() As String, ByVal flag As Integer, ByRef status As Integer)
        Dim l_Record As DssRecord = Nothing
        If mFileName Is Nothing OrElse Not mRecords.TryGetValue(pathname, l_Record) OrElse l_Record.Kind <> KindPD Then
            nord = 0
            status = If(mFileName Is Nothing, StatusError, StatusNoData)
            Return
        End If
        ncurve = l_Record.NCurve
        ihoriz = l_Record.IHoriz
        nord = l_Record.Values.Length \ (ncurve + 1)
        c1unit = l_Record.C1Unit
        c1type = l_Record.C1Type
        c2unit = l_Record.C2Unit
        c2type = l_Record.C2Type
        vals = DirectCast(l_Record.Values.Clone(), Single())
        labels = DirectCast(l_Record.Labels.Clone(), String())
        status = StatusOK
    End Sub

    ''' <summary>
    ''' Copies the record fromPath of this file into dest (open on another file) as toPath. Returns
    ''' 0, 4 when there is no such record, or 10 when a file isn't open or toPath is malformed.
    ''' </summary>
    Public Function CopyDSSRecord(ByVal fromPath As String, ByVal toPath As String, ByVal dest As HecDssFile) As Integer
        Dim l_Record As DssRecord = Nothing
        If mFileName Is Nothing OrElse dest.mFileName Is Nothing OrElse PathParts(toPath) Is Nothing Then
            Report($"Can't copy {fromPath} to {toPath}")
            Return StatusError
        End If
        If Not mRecords.TryGetValue(fromPath, l_Record) Then Return StatusNoData
        dest.mRecords(toPath) = l_Record.Copy()
        dest.mChanged = True
        Return StatusOK
    End Function

    ''' <summary>
    ''' Writes the catalog of the open file: 10 header lines, then one line a record in pathname
    ''' order: the record number right-aligned in columns 1-7, a blank, the tag, then the pathname.
    ''' </summary>
    Public Sub MakeCat(ByVal catalogFile As String)
        If mFileName Is Nothing Then Throw New InvalidOperationException("No DSS file is open.")
        Using l_Writer As New StreamWriter(catalogFile)
            l_Writer.WriteLine("DSS catalog of " & Path.GetFullPath(mFileName))
            l_Writer.WriteLine($"Made {Date.Now.ToString("ddMMMyyyy HH:mm", CultureInfo.InvariantCulture).ToUpperInvariant()} for {mProgram}")
            l_Writer.WriteLine("Number of records: " & mRecords.Count)
            For i As Integer = 4 To 9
                l_Writer.WriteLine()
            Next
            l_Writer.WriteLine(" RecNum Tag     Pathname")
            Dim l_RecNum As Integer = 0
            For Each l_Path As String In mRecords.Keys
                l_RecNum += 1
                l_Writer.WriteLine($"{l_RecNum,7} {"T" & l_RecNum,-8}{l_Path}")
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ZCLOSE()
    End Sub

    ' The six parts of /A/B/C/D/E/F/ at indexes 1 to 6, or Nothing for a malformed pathname.
    Private Shared Function PathParts(ByVal pathname As String) As String()
        If pathname Is Nothing Then Return Nothing
        Dim l_Parts() As String = pathname.Split("/"c)
        If l_Parts.Length <> 8 OrElse l_Parts(0) <> "" OrElse l_Parts(7) <> "" Then Return Nothing
        Return l_Parts
    End Function

    ' The parts of a regular series' pathname, and in minutes its interval (the E part).
    Private Function SeriesParts(ByVal pathname As String, ByRef minutes As Integer, ByRef status As Integer) As String()
        Dim l_Parts() As String = PathParts(pathname)
        Dim l_Match As Match = Regex.Match(If(l_Parts Is Nothing, "", l_Parts(5).ToUpperInvariant()), "^([0-9]{1,4})(MIN|HOUR|DAY)$")
        minutes = If(l_Match.Success, CInt(l_Match.Groups(1).Value) * If(l_Match.Groups(2).Value = "MIN", 1, If(l_Match.Groups(2).Value = "HOUR", 60, 1440)), 0)
        If mFileName Is Nothing OrElse minutes = 0 OrElse 1440 Mod minutes <> 0 Then
            status = StatusError
            Report($"Can't use {pathname} as a regular series of an open file")
            Return Nothing
        End If
        Return l_Parts
    End Function

    ' The time of value index of a series from start, cut to the interval.
    Private Shared Function IntervalTime(ByVal start As Date, ByVal minutes As Integer, ByVal index As Integer) As Date
        Dim l_Ticks As Long = TimeSpan.TicksPerMinute * minutes
        Return New Date((start.Ticks \ l_Ticks + index) * l_Ticks)
    End Function

    ' The start of the block that holds time: its month, for a daily series its year.
    Private Shared Function BlockStart(ByVal time As Date, ByVal minutes As Integer) As Date
        Return New Date(time.Year, If(minutes < 1440, time.Month, 1), 1)
    End Function

    ' Pathname of the block of a series that starts at blockStart.
    Private Shared Function BlockPath(ByVal parts() As String, ByVal blockStart As Date) As String
        Return $"/{parts(1)}/{parts(2)}/{parts(3)}/{blockStart.ToString("ddMMMyyyy", CultureInfo.InvariantCulture).ToUpperInvariant()}/{parts(5)}/{parts(6)}/"
    End Function

    Private Sub Report(ByVal message As String)
        If Not SuppressErrors Then Console.Error.WriteLine("DSS: " & message)
    End Sub

    Private Shared Function ReadRecord(ByVal elt As XmlElement) As DssRecord
        Dim l_Record As New DssRecord With {.Kind = elt.GetAttribute("kind")}
        If l_Record.Kind = KindRTS Then
            l_Record.Units = elt.GetAttribute("units")
            l_Record.DataType = elt.GetAttribute("type")
        Else
            l_Record.NCurve = Integer.Parse(elt.GetAttribute("ncurve"), CultureInfo.InvariantCulture)
            l_Record.IHoriz = Integer.Parse(elt.GetAttribute("ihoriz"), CultureInfo.InvariantCulture)
            l_Record.C1Unit = elt.GetAttribute("c1unit")
            l_Record.C1Type = elt.GetAttribute("c1type")
            l_Record.C2Unit = elt.GetAttribute("c2unit")
            l_Record.C2Type = elt.GetAttribute("c2type")
            l_Record.Labels = (From l_Label As XmlElement In elt.SelectNodes("Label") Select l_Label.InnerText).ToArray()
        End If
        l_Record.Values = Array.ConvertAll(elt.SelectSingleNode("Values").InnerText.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries), Function(s) Single.Parse(s, CultureInfo.InvariantCulture))
        Return l_Record
    End Function

    Private Sub Save()
        Dim l_Doc As New XmlDocument
        Dim l_Root As XmlElement = l_Doc.CreateElement("HecDss")
        l_Doc.AppendChild(l_Root)
        l_Root.SetAttribute("program", mProgram)
        For Each l_Item As KeyValuePair(Of String, DssRecord) In mRecords
            Dim l_Record As DssRecord = l_Item.Value
            Dim l_Elt As XmlElement = l_Doc.CreateElement("Record")
            l_Root.AppendChild(l_Elt)
            l_Elt.SetAttribute("path", l_Item.Key)
            l_Elt.SetAttribute("kind", l_Record.Kind)
            If l_Record.Kind = KindRTS Then
                l_Elt.SetAttribute("units", l_Record.Units)
                l_Elt.SetAttribute("type", l_Record.DataType)
            Else
                l_Elt.SetAttribute("ncurve", l_Record.NCurve.ToString(CultureInfo.InvariantCulture))
                l_Elt.SetAttribute("ihoriz", l_Record.IHoriz.ToString(CultureInfo.InvariantCulture))
                l_Elt.SetAttribute("c1unit", l_Record.C1Unit)
                l_Elt.SetAttribute("c1type", l_Record.C1Type)
                l_Elt.SetAttribute("c2unit", l_Record.C2Unit)
                l_Elt.SetAttribute("c2type", l_Record.C2Type)
                For Each l_Label As String In l_Record.Labels
                    l_Elt.AppendChild(l_Doc.CreateElement("Label")).InnerText = l_Label
                Next
            End If
            l_Elt.AppendChild(l_Doc.CreateElement("Values")).InnerText = String.Join(" ", Array.ConvertAll(l_Record.Values, Function(v) v.ToString("R", CultureInfo.InvariantCulture)))
        Next
        l_Doc.Save(mFileName)
        mChanged = False
    End Sub
End Class
