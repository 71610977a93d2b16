Imports EFMEngine

Public Class HecDssFileTests
    Implements IDisposable

    ''' <summary>
    ''' The "N" format gives a Guid with no dashes, so parallel test instances never share a folder
    ''' or the cat.dsc catalog written into it.
    ''' </summary>
    Private ReadOnly mFolder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "HecDssTests" & Guid.NewGuid().ToString("N"))).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mFolder, True)
    End Sub

    Private Function WriteSeries(file As String, start As Date, vals() As Single) As Integer
        Dim l_Status As Integer
        Using l_Dss As New HecDssFile
            l_Dss.ZSET("PROGRAM", "EFM")
            Assert.Equal(0, l_Dss.ZOPEN(file))
            ' The D part of the pathname is left empty for the write. The block dates in that slot
            ' appear later through ZDTYPE, the catalog and the copy paths.
            l_Dss.ZSRTS("/RIVER/GAGE/FLOW//1DAY/OBS/", start, vals, "CFS", "PER-AVG", 0, l_Status)
            l_Dss.ZCLOSE()
        End Using
        ' Only ZSRTS's status is returned; callers assert it is 0 or ignore it.
        Return l_Status
    End Function

    ' Reads the catalog as modMain.CatalogAsDataSet and the path pickers do.
    Private Shared Function ParseCatalog(file As String) As List(Of String)
        ' A catalog line such as "       1 T1 /RIVER/GAGE/..." splits on "/". The first field
        ' holds the record number in its first 8 characters and the tag after them. The next six
        ' fields are the pathname parts A to F.
        Dim l_Rows As New List(Of String)
        Dim l_Lines() As String = IO.File.ReadAllLines(file)
        ' The first 10 lines of the catalog are taken as header and skipped.
        For Each l_Line As String In l_Lines.Skip(10)
            Dim l_Split() As String = l_Line.Split("/"c)
            Dim l_RecNum As Integer = CInt(l_Split(0).Substring(0, 8).Trim())
            ' Mid is 1-based, so position 9 starts right after the 8 characters read by Substring.
            Dim l_Tag As String = Mid(l_Split(0), 9).Trim()
            l_Rows.Add($"{l_RecNum} {l_Tag} {l_Split(1)}|{l_Split(2)}|{l_Split(3)}|{l_Split(4)}|{l_Split(5)}|{l_Split(6)}")
        Next
        Return l_Rows
    End Function

    <Fact>
    Public Sub DailySeriesIsStoredInYearlyBlocksAndReadAcrossTheYearEnd()
        Dim l_File As String = Path.Combine(mFolder, "in.dss")
        ' The four days 30 Dec 1999 to 2 Jan 2000 straddle the year end. They end up in two yearly
        ' blocks, and the 2000 block is looked up next by its block date.
        Assert.Equal(0, WriteSeries(l_File, #12/30/1999#, New Single() {1, 2, 3, 4}))

        Dim l_Vals(5) As Single
        Dim l_Units As String = "", l_Type As String = "", l_Status As Integer
        Using l_Dss As New HecDssFile
            Assert.Equal(0, l_Dss.ZOPEN(l_File))
            l_Dss.SuppressErrors = True
            ' A regular series record reports type 100; the paired-data record in the rating test
            ' reports 200.
            Assert.Equal(100, l_Dss.ZDTYPE("/RIVER/GAGE/FLOW/01JAN2000/1DAY/OBS/"))
            ' Six daily slots from 29 Dec get -901 for 29 Dec and 3 Jan, which were never written.
            ' The values 1 to 4 sit between them, read across both blocks.
            Dim l_Return As Integer = l_Dss.ZRRTS("/RIVER/GAGE/FLOW//1DAY/OBS/", #12/29/1999#.AddMinutes(1), l_Vals, l_Units, l_Type, 0, l_Status)
            Assert.Equal(1, l_Return)
        End Using
        Assert.Equal(New Single() {-901, 1, 2, 3, 4, -901}, l_Vals)
        Assert.Equal(1, l_Status)
        Assert.Equal("CFS", l_Units)
        Assert.Equal("PER-AVG", l_Type)
    End Sub

    <Fact>
    Public Sub SubDailySeriesIsStoredInMonthlyBlocksAndReadAcrossTheMonthEnd()
        Dim l_File As String = Path.Combine(mFolder, "in.dss")
        Dim l_Vals(5) As Single
        Dim l_Status As Integer
        Dim l_Catalog As String = Path.Combine(mFolder, "cat.dsc")
        Using l_Dss As New HecDssFile
            l_Dss.ZOPEN(l_File)
            ' 29 Feb 2000 exists because 2000 is a leap year. Four 15-minute values from 23:30 run
            ' past midnight into 1 March, and the catalog lists a February and a March block.
            l_Dss.ZSRTS("/RIVER/GAGE/FLOW//15MIN/OBS/", #2/29/2000 11:30:00 PM#, New Single() {1, 2, 3, 4}, "CFS", "PER-AVG", 0, l_Status)
            ' The read starts 20 minutes before the first value, so the first two of the six slots
            ' come back as -901.
            Assert.Equal(1, l_Dss.ZRRTS("/RIVER/GAGE/FLOW//15MIN/OBS/", #2/29/2000 11:10:00 PM#, l_Vals, "", "", 0, l_Status))
            l_Dss.MakeCat(l_Catalog)
        End Using
        Assert.Equal(New Single() {-901, -901, 1, 2, 3, 4}, l_Vals)
        Assert.Equal({"1 T1 RIVER|GAGE|FLOW|01FEB2000|15MIN|OBS", "2 T2 RIVER|GAGE|FLOW|01MAR2000|15MIN|OBS"}, ParseCatalog(l_Catalog).ToArray())
    End Sub

    <Fact>
    Public Sub RatingCurveIsStoredAndReadAsPairedData()
        Dim l_File As String = Path.Combine(mFolder, "rating.dss")
        Dim l_Status As Integer
        Using l_Dss As New HecDssFile
            l_Dss.ZOPEN(l_File)
            ' Empty D and E parts leave the three adjacent slashes seen in the expected path.
            Dim l_Path As String = l_Dss.FormPathname(New With {.A = "RIVER", .B = "GAGE", .C = "FLOW-STAGE", .D = "", .E = "", .F = "USGS"})
            Assert.Equal("/RIVER/GAGE/FLOW-STAGE///USGS/", l_Path)
            ' The six values are the three flows followed by the three stages. "2009" labels the
            ' single curve, and ZRPD later reports Nord as 3.
            l_Dss.ZSPD(l_Path, 3, 1, 1, "CFS", "UNT", "FEET", "UNT", New Single() {0, 100, 1000, 1.5, 3, 7.25}, New String() {"2009"}, 0, l_Status)
            Assert.Equal(0, l_Status)
        End Using

        Dim l_Nord, l_NCurve, l_IHoriz As Integer
        Dim l_C1Unit As String = "", l_C1Type As String = "", l_C2Unit As String = "", l_C2Type As String = ""
        Dim l_Vals() As Single = {}
        Dim l_Labels() As String = {}
        Using l_Dss As New HecDssFile
            l_Dss.ZOPEN(l_File)
            Assert.Equal(200, l_Dss.ZDTYPE("/RIVER/GAGE/FLOW-STAGE///USGS/"))
            l_Dss.ZRPD("/RIVER/GAGE/FLOW-STAGE///USGS/", l_Nord, l_NCurve, l_IHoriz, l_C1Unit, l_C1Type, l_C2Unit, l_C2Type, l_Vals, l_Labels, 0, l_Status)
        End Using
        Assert.Equal(0, l_Status)
        Assert.Equal(3, l_Nord)
        Assert.Equal(New Single() {0, 100, 1000, 1.5, 3, 7.25}, l_Vals)
        Assert.Equal(New String() {"2009"}, l_Labels)
        Assert.Equal("FEET", l_C2Unit)
    End Sub

    <Fact>
    Public Sub RecordIsCopiedCatalogedAndDeleted()
        Dim l_Source As String = Path.Combine(mFolder, "arrays.dss")
        Dim l_Dest As String = Path.Combine(mFolder, "Arrays-batch.dss")
        ' One value falls on 31 Dec 1999 and one on 1 Jan 2000, so the source gets a 1999 block
        ' and a 2000 block.
        WriteSeries(l_Source, #12/31/1999#, New Single() {5, 6})

        Using l_In As New HecDssFile, l_Out As New HecDssFile
            l_In.ZOPEN(l_Source)
            l_Out.ZOPEN(l_Dest)
            Assert.Equal(0, l_In.CopyDSSRecord("/RIVER/GAGE/FLOW/01JAN2000/1DAY/OBS/", "/001-RIVER/GAGE/FLOW/01JAN2000/1DAY/OBS/", l_Out))
            ' No 2001 block was ever written, so the copy fails with a non-zero return.
            Assert.NotEqual(0, l_In.CopyDSSRecord("/RIVER/GAGE/FLOW/01JAN2001/1DAY/OBS/", "/001-RIVER/GAGE/FLOW/01JAN2001/1DAY/OBS/", l_Out))
            ' Removing the 1999 block leaves the 2000 block alone in the source, which NREC = 1
            ' and the catalog confirm.
            l_In.ZDELET("/RIVER/GAGE/FLOW/01JAN1999/1DAY/OBS/")
            l_In.ZCLOSE()
            l_Out.ZCLOSE()
        End Using

        Dim l_Catalog As String = Path.Combine(mFolder, "cat.dsc")
        Dim l_Count As Integer
        Using l_Dss As New HecDssFile
            l_Dss.ZOPEN(l_Source)
            l_Dss.ZINQIR("NREC", "   ", l_Count)
            l_Dss.MakeCat(l_Catalog)
        End Using
        Assert.Equal(1, l_Count)
        Assert.Equal({"1 T1 RIVER|GAGE|FLOW|01JAN2000|1DAY|OBS"}, ParseCatalog(l_Catalog).ToArray())

        Dim l_Vals(1) As Single
        Dim l_Status As Integer
        Using l_Dss As New HecDssFile
            l_Dss.ZOPEN(l_Dest)
            ' Only the 2000 block was copied under the renamed A part, so 31 Dec reads -901 and 1
            ' Jan reads 6.
            l_Dss.ZRRTS("/001-RIVER/GAGE/FLOW//1DAY/OBS/", #12/31/1999#, l_Vals, "", "", 0, l_Status)
        End Using
        Assert.Equal(New Single() {-901, 6}, l_Vals)
    End Sub

    <Fact>
    Public Sub ForeignFileAndIrregularPathAreRefused()
        Dim l_File As String = Path.Combine(mFolder, "other.dss")
        IO.File.WriteAllText(l_File, "ZDSS binary")
        Dim l_Status As Integer
        Using l_Dss As New HecDssFile
            l_Dss.SuppressErrors = True
            ' The text file is refused by ZOPEN, and the final assert shows its bytes are left
            ' unchanged. The same object then opens a new file with 0.
            Assert.NotEqual(0, l_Dss.ZOPEN(l_File))
            Assert.Equal(0, l_Dss.ZOPEN(Path.Combine(mFolder, "new.dss")))
            ' An irregular interval and a 7-minute interval both make ZRRTS return more than 5 on
            ' an empty new file.
            Assert.True(l_Dss.ZRRTS("/RIVER/GAGE/FLOW//IR-MONTH/OBS/", #1/1/2000#, New Single(3) {}, "", "", 0, l_Status) > 5)
            Assert.True(l_Dss.ZRRTS("/RIVER/GAGE/FLOW//7MIN/OBS/", #1/1/2000#, New Single(3) {}, "", "", 0, l_Status) > 5)
        End Using
        Assert.Equal("ZDSS binary", IO.File.ReadAllText(l_File))
    End Sub
End Class
