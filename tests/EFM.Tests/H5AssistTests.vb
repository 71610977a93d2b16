' H5Assist's jobs on HDF5 files made in a temp folder: the writer, the reader and the caches.
Public Class H5AssistTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own folder and flows.h5;
    ''' Dispose removes it.
    ''' </summary>
    Private ReadOnly _dir As String = NewTempFolder("h5assist-")
    Private ReadOnly _file As String = Path.Combine(_dir, "flows.h5")
    Private Const Flows As String = "/regime/flows"

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete also removes plain.txt, which the missing-path test writes beside
        ' flows.h5.
        Directory.Delete(_dir, True)
    End Sub

    ' 10 x 4 values r*10+c; rows of 16 bytes in a 48-byte budget give chunks of 3 rows.
    Private Sub WriteFlows()
        Dim data(9, 3) As Single
        For r = 0 To 9
            For c = 0 To 3
                data(r, c) = r * 10 + c
            Next
        Next
        Using w As New H5Assist.H5Writer(_file)
            ' The first test reads this budget back through GetChunkSize as {3, 4}: 48 / 16 = 3
            ' rows, all 4 columns.
            w.MaxChunkSizeBytes = 48
            w.WriteArray(Flows, data)
            w.WriteAttribute(Flows, "units", "cfs")
            ' Both attributes hang on the dataset written just above, so that dataset must exist
            ' before they are written.
            w.WriteAttribute(Flows, "startYear", 1990)
        End Using
    End Sub

    <Fact>
    Public Sub WriterMakesChunkedDatasetThatReadsBackWholeAndInPart()
        WriteFlows()
        Using r As New H5Assist.H5Reader(_file)
            Assert.Equal({"flows"}, r.GetDatasetNames("/regime"))
            Assert.Equal(New Long() {3, 4}, r.GetChunkSize(Flows))
            Dim units As String = Nothing, year As Integer
            r.ReadAttributeScalar(Flows, "units", units)
            r.ReadAttributeScalar(Flows, "startYear", year)
            Assert.Equal("cfs", units)
            Assert.Equal(1990, year)

            Dim all(,) As Single = Nothing
            r.ReadDataset(Flows, all)
            Assert.Equal(New Long() {10, 4}, {all.GetLongLength(0), all.GetLongLength(1)})
            ' The last element is 9 * 10 + 3 = 93, so the whole 10 x 4 array came back.
            Assert.Equal(93.0F, all(9, 3))

            Dim rows(,) As Single = Nothing
            ' Start row 7 with a count of 3 takes rows 7 to 9. Rows 7 and 8 end the chunk of rows
            ' 6 to 8, and row 9 is the last chunk on its own.
            r.ReadRows(Flows, 7, 3, rows)
            Assert.Equal({3, 4}, {rows.GetLength(0), rows.GetLength(1)})
            Assert.Equal({70.0F, 81.0F, 93.0F}, {rows(0, 0), rows(1, 1), rows(2, 3)})

            ' Columns come back in file order, whatever order they are asked in.
            Dim cols(,) As Single = Nothing
            r.ReadColumns(Flows, New List(Of Integer) From {3, 1}, cols)
            Assert.Equal({10, 2}, {cols.GetLength(0), cols.GetLength(1)})
            ' Column 1 lands in slot 0 although it was listed second, so row 5 gives 51 and then
            ' 53.
            Assert.Equal({51.0F, 53.0F}, {cols(5, 0), cols(5, 1)})
        End Using
    End Sub

    <Fact>
    Public Sub CachesGiveRowsAndColumnsAcrossChunks()
        WriteFlows()
        Dim rows As New H5Assist.H5RowCache(Of Single)(_file)
        rows.AddDataset(Flows)
        ' Row 9 is alone in the fourth chunk; row 4, read next, comes from the second chunk (rows
        ' 3 to 5).
        Assert.Equal({90.0F, 91.0F, 92.0F, 93.0F}, rows.Item(0, 9)) ' the last chunk holds one row
        Assert.Equal({40.0F, 41.0F, 42.0F, 43.0F}, rows.Item(0, 4))
        Using r As New H5Assist.H5Reader(_file)
            Dim cols As New H5Assist.H5ColumnCache(Of Single)(r)
            cols.AddDataset(Flows)
            ' Column 2 is r * 10 + 2 for r = 0 to 9, which gathers one value from each of the four
            ' chunks.
            Assert.Equal({2.0F, 12.0F, 22.0F, 32.0F, 42.0F, 52.0F, 62.0F, 72.0F, 82.0F, 92.0F}, cols.Item(0, 2))
        End Using
    End Sub

    <Fact>
    Public Sub MissingPathsGiveFalseOrAnError()
        WriteFlows()
        Using r As New H5Assist.H5Reader(_file)
            Assert.False(r.ExistsAsDataset("/nothing/flows"))
            Dim units As String = Nothing
            ' A missing dataset or attribute gives False from these checks, while ReadDataset on
            ' the same missing path throws.
            Assert.False(r.TryReadAttributeScalar(Flows, "nothing", units))
            Dim values(,) As Single = Nothing
            Dim ex = Assert.Throws(Of Exception)(Sub() r.ReadDataset("/nothing/flows", values))
            Assert.Contains("Does this path exist?", ex.Message)
        End Using
        Dim notHdf5 As String = Path.Combine(_dir, "plain.txt")
        File.WriteAllText(notHdf5, "not an HDF5 file")
        ' IsValid is given a plain text file, not a missing one.
        Assert.False(H5Assist.H5Reader.IsValid(notHdf5))
    End Sub
End Class
