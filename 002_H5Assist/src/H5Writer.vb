' Extends the HDF5 reader with writing: it creates or opens a file, builds groups, writes
' attributes, writes fixed-size arrays as datasets, and creates extendible datasets that later
' grow by appended elements, rows or columns. The constructors set the inherited FileId, and every
' later call works through that handle. The UseCompression and MaxChunkSizeBytes fields are read
' each time a dataset is created, so changing them affects only datasets created afterwards. Each
' writer first creates the missing parent groups through GetOneLevelUp and CreateGroup, removes
' any existing object of the same name, and then opens dataspace, datatype, property-list and
' dataset handles, which it closes or hands to Clean before returning. An extendible dataset must
' first be made with one of the Create...Extendible methods; the Add methods then read its current
' extent, enlarge it and write into the newly added region. Strings are stored as ASCII in
' fixed-length C_S1 types, padded with zero bytes.
Imports HDF5DotNet
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Inherits the reader, so the existence checks, logging, Clean and CopyTo used below come from
''' H5Reader, and the writer can read back what it writes through the same FileId.
''' </summary>
Public Class H5Writer
    Inherits H5Reader

    ''' <summary>
    ''' When True, WriteArray makes chunked, deflate-compressed datasets with unlimited maximum
    ''' dimensions instead of plain ones. The Create...Extendible methods always chunk, and add
    ''' deflate only when this is True.
    ''' </summary>
    Public UseCompression As Boolean
    ''' <summary>
    ''' Upper bound in bytes that OptimalChunking aims for per chunk; the default is 1,048,576
    ''' bytes.
    ''' </summary>
    Public MaxChunkSizeBytes As Integer = 1024 * 1024

#Region "Opening"

    ''' <summary>
    ''' Opens a file for Read/Write access (destroying any previously existing file).
    ''' </summary>
    ''' <param name="fileName">The name of the file to be opened.</param>
    ''' <param name="AutoCompress">If True, automatically compresses everything written to the file. (default = True)</param>
    ''' <param name="DeleteExistingFile">If True, destroys any previously exisiting file of the same name. If False, opens the file in Read/Write mode. (default = True)</param>
    Public Sub New(ByVal fileName As String, Optional ByVal AutoCompress As Boolean = True, Optional ByVal DeleteExistingFile As Boolean = True)
        ' VB's Or evaluates both sides. A new file is created when deletion is requested or the
        ' file is missing; only when DeleteExistingFile is False and the file exists is it opened
        ' read/write with its contents kept.
        If DeleteExistingFile Or Not System.IO.File.Exists(fileName) Then
            ' The file is deleted before H5F.create; ACC_TRUNC would in any case empty an existing
            ' file of that name.
            If File.Exists(fileName) Then File.Delete(fileName)
            FileId = H5F.create(fileName, H5F.CreateMode.ACC_TRUNC)
        Else
            FileId = H5F.open(fileName, H5F.OpenMode.ACC_RDWR)
        End If
        ' The path is kept in the inherited field next to the HDF5 handle.
        _HDF5File = fileName
        UseCompression = AutoCompress

        ' Logging happens only when the shared flag on H5Reader allows it.
        If H5Reader._logAllowed Then LogOperation("Open writer with file: " & fileName, CallingTrace)
    End Sub

    ''' <summary>
    ''' Same as the public constructor, plus a read-only branch reached only through
    ''' OpenWithPermissions.
    ''' </summary>
    Private Sub New(ByVal fileName As String, ByVal openReadWriteMode As Boolean, ByVal AutoCompress As Boolean, ByVal DeleteExistingFile As Boolean)
        ' In read/write mode the create-or-open rule is the same as in the public constructor.
        If openReadWriteMode Then
            If DeleteExistingFile Or Not System.IO.File.Exists(fileName) Then
                If File.Exists(fileName) Then File.Delete(fileName)
                FileId = H5F.create(fileName, H5F.CreateMode.ACC_TRUNC)
            Else
                FileId = H5F.open(fileName, H5F.OpenMode.ACC_RDWR)
            End If
        Else
            ' Read-only mode ignores DeleteExistingFile and needs an existing file; a missing file
            ' throws before any HDF5 call is made.
            If File.Exists(fileName) Then
                FileId = H5F.open(fileName, H5F.OpenMode.ACC_RDONLY)
            Else
                Throw New Exception("Operation failed, does " & fileName & " exist?")
            End If
        End If

        _HDF5File = fileName
        ' The compression flag is stored even for a read-only handle, although it only matters
        ' when datasets are created.
        UseCompression = AutoCompress

        If H5Reader._logAllowed Then LogOperation("Open writer with file: " & fileName, CallingTrace)
    End Sub

    ''' <summary>
    ''' Opens a file for Read/Only or Read/Write access, optionally destroying any previously existing file.
    ''' </summary>
    ''' <param name="fileName">The name of the file to be opened.</param>
    ''' <param name="openReadWriteMode">If True, open file in Read/Write mode, else open as Read/Only.</param>
    ''' <param name="AutoCompress">If True, automatically compresses everything written to the file. (default = True)</param>
    ''' <param name="DeleteExistingFile">If True, destroys any previously exisiting file of the same name. If False, opens the file in Read/Write mode. (default = True)</param>
    ''' <returns>H5Writer</returns>
    Public Shared Function OpenWithPermissions(ByVal fileName As String, ByVal openReadWriteMode As Boolean, Optional ByVal AutoCompress As Boolean = True, Optional DeleteExistingFile As Boolean = True) As H5Writer
        ' Gives callers access to the private constructor. With openReadWriteMode False the file
        ' is opened read-only, and the remaining arguments only set the flag or are ignored.
        Return New H5Writer(fileName, openReadWriteMode, AutoCompress, DeleteExistingFile)
    End Function

#End Region

#Region "Chunking"

    ''' <summary>
    ''' Compute a 1D chunk size.
    ''' </summary>
    ''' <param name="DatasetLength">The length of the 1D array.</param>
    ''' <param name="BytesPerVal">The length in bytes of each element.</param>
    ''' <returns>long[1].</returns>
    Private Function OptimalChunking(ByVal DatasetLength As Integer, ByVal BytesPerVal As Integer) As Long()
        ' Starts from the whole length and halves it until one chunk fits in MaxChunkSizeBytes.
        ' Example: 1,000,000 doubles of 8 bytes go 1,000,000 → 500,000 → 250,000 → 125,000;
        ' 125,000 × 8 = 1,000,000 bytes, which fits, so the chunk is 125,000.
        Dim val As Long() = New Long() {DatasetLength}

        ' val(0) is Long, so the product is computed in Long and lengths times element size do not
        ' overflow Integer here.
        While val(0) * BytesPerVal > MaxChunkSizeBytes
            ' An odd count is rounded up before halving so two halves still cover the whole
            ' length; for example 7 becomes 8 and then 4, and two chunks of 4 cover 7.
            If val(0) Mod 2 = 1 Then val(0) += 1
            val(0) \= 2
        End While

        ' An empty array gives 0, but HDF5 chunk dimensions must be positive, so the result is
        ' raised to 1.
        If val(0) = 0 Then val(0) = 1

        Return val

    End Function

    ''' <summary>
    ''' Compute a 2D chunk size.
    ''' </summary>
    ''' <param name="DatasetHeight">The height of the Dataset.</param>
    ''' <param name="DatasetWidth">The width of the Dataset.</param>
    ''' <param name="BytesPerVal">The length in bytes of each element.</param>
    ''' <returns>long[2].</returns>
    Private Function OptimalChunking(ByVal DatasetHeight As Integer, ByVal DatasetWidth As Integer, ByVal BytesPerVal As Integer) As Long()
        ' Keeps the full width and picks how many whole rows fit in MaxChunkSizeBytes, clamped
        ' between 1 and the height. Example: 1000 × 500 doubles give 4000-byte rows; 1,048,576 /
        ' 4000 = 262.1, so the chunk is {262, 500}.
        Dim val As Long() = New Long() {DatasetHeight, DatasetWidth}
        Dim oneRowsize As Integer = DatasetWidth * BytesPerVal

        ' Dividing two Integers with / gives a Double, so Math.Floor truncates the row count
        ' before CLng.
        val(0) = CLng(Math.Floor(MaxChunkSizeBytes / oneRowsize))
        val(0) = Math.Min(val(0), DatasetHeight)
        ' At least one row is always used, so a single row larger than the limit (for example 1 ×
        ' 300,000 doubles) gives a chunk above MaxChunkSizeBytes.
        val(0) = Math.Max(val(0), 1)

        Return val

    End Function

    ''' <summary>
    ''' Compute a 3D chunk size.
    ''' </summary>
    ''' <param name="DatasetDepth">The depth of the Dataset.</param>
    ''' <param name="DatasetHeight">The height of the Dataset.</param>
    ''' <param name="DatasetWidth">The width of the Dataset.</param>
    ''' <param name="BytesPerVal">The length in bytes of each element.</param>
    ''' <returns>long[3].</returns>
    Private Function OptimalChunking(ByVal DatasetDepth As Integer, ByVal DatasetHeight As Integer, ByVal DatasetWidth As Integer, ByVal BytesPerVal As Integer) As Long()
        ' The width is never split. If a whole page (height × width) fits, the chunk takes as many
        ' whole pages as fit. Otherwise the chunk is one page deep with as many rows as fit.
        ' Example: 100 × 200 × 300 floats give 240,000-byte pages, and 1,048,576 / 240,000 = 4.37,
        ' so the chunk is {4, 200, 300}.
        Dim val As Long() = New Long() {DatasetDepth, DatasetHeight, DatasetWidth}

        Dim oneRowsize As Integer = DatasetWidth * BytesPerVal
        Dim onePagesize As Integer = oneRowsize * DatasetHeight

        If onePagesize < MaxChunkSizeBytes Then
            val(0) = CLng(Math.Floor(MaxChunkSizeBytes / onePagesize))
            val(0) = Math.Min(val(0), DatasetDepth)
            val(0) = Math.Max(val(0), 1)
        Else
            ' Pages too large for one chunk: with 10 × 1000 × 1000 doubles a row is 8000 bytes and
            ' 1,048,576 / 8000 = 131.07, so the chunk is {1, 131, 1000}.
            val(0) = 1
            val(1) = CLng(Math.Floor(MaxChunkSizeBytes / oneRowsize))
            val(1) = Math.Min(val(1), DatasetHeight)
            val(1) = Math.Max(val(1), 1)
        End If

        Return val

    End Function

#End Region

#Region "Transferring"

    ''' <summary>
    ''' Copies one root attribute from the reader to the writer. It reads into a variable of the
    ''' attribute's rank so the matching ReadAttribute overload fills it, and WriteAttribute then
    ''' picks the HDF5 type from the runtime type. Ranks above 3 throw NotImplementedException.
    ''' </summary>
    Private Shared Sub Transfer(Of T)(ByVal h5r As H5Reader, ByVal h5w As H5Writer, ByVal name As String, ByVal nDims As Integer)
        If nDims = 0 Then
            ' For value types, Nothing here is the type's default value (0), which the read then
            ' replaces.
            Dim Value As T = Nothing
            h5r.ReadAttributeScalar(Of T)("/", name, Value)
            h5w.WriteAttribute("/", name, Value)
        ElseIf nDims = 1 Then
            Dim Value() As T = Nothing
            h5r.ReadAttribute(Of T)("/", name, Value)
            h5w.WriteAttribute("/", name, Value)
        ElseIf nDims = 2 Then
            Dim Value(,) As T = Nothing
            h5r.ReadAttribute(Of T)("/", name, Value)
            h5w.WriteAttribute("/", name, Value)
        ElseIf nDims = 3 Then
            Dim Value(,,) As T = Nothing
            h5r.ReadAttribute(Of T)("/", name, Value)
            h5w.WriteAttribute("/", name, Value)
        Else
            Throw New System.NotImplementedException()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites a file into a new one by copying its root-level groups and datasets with the
    ''' inherited CopyTo, then its root attributes. The source and destination paths inside the file
    ''' are the same. The writer uses the default arguments, so the copy is compressed and any file
    ''' at destFile is replaced.
    ''' </summary>
    Public Shared Sub Squeeze(ByVal sourceFile As String, ByVal destFile As String)
        ' File.Delete does not throw when the file is absent, so a missing destination is fine.
        File.Delete(destFile)

        ' The nested Using blocks dispose both objects when the block exits, including when an
        ' exception escapes partway. In that case the groups and datasets already copied stay in
        ' the destination file.
        Using h5mIn As H5Reader = New H5Reader(sourceFile)
            Using h5out As H5Writer = New H5Writer(destFile)

                Dim groupNames As List(Of String) = h5mIn.GetGroupNames("/")
                Dim datasetNames As List(Of String) = h5mIn.GetDatasetNames("/")

                For Each group As String In groupNames
                    h5mIn.CopyTo(h5out, group, group)
                Next

                For Each dataset As String In datasetNames
                    h5mIn.CopyTo(h5out, dataset, dataset)
                Next

                ' Attributes are handled only at the root "/"; attributes on the copied groups and
                ' datasets depend on CopyTo.
                Dim attslist = h5mIn.GetAttributeNamesAndTypes("/")
                For Each KVP In attslist

                    Dim name As String = KVP.Key
                    ' An attribute whose type comes back as Nothing is skipped without error.
                    If KVP.Value IsNot Nothing Then
                        Dim btype As Type = KVP.Value
                        Dim nDims As Integer = 0
                        ' An array type is split into rank and element type; for example Double(,)
                        ' gives nDims 2 and btype Double, and a scalar Double keeps nDims 0.
                        If btype.IsArray Then
                            nDims = btype.GetArrayRank()
                            btype = btype.GetElementType()
                        End If

                        If btype = GetType(String) Then
                            Transfer(Of String)(h5mIn, h5out, name, nDims)
                        ElseIf btype = GetType(Integer) Then
                            Transfer(Of Integer)(h5mIn, h5out, name, nDims)
                        ElseIf btype = GetType(Long) Then
                            Transfer(Of Long)(h5mIn, h5out, name, nDims)
                        ElseIf btype = GetType(Single) Then
                            Transfer(Of Single)(h5mIn, h5out, name, nDims)
                        ElseIf btype = GetType(Double) Then
                            Transfer(Of Double)(h5mIn, h5out, name, nDims)
                        Else
                            Throw New System.NotImplementedException()
                        End If
                    End If
                Next
            End Using
        End Using

    End Sub

#End Region

#Region "Creating Groups"

    ''' <summary>
    ''' Creates each group in the path if it doesn't exist already.
    ''' </summary>
    ''' <param name="absolutePath">The path to the group.</param>
    Public Sub CreateGroup(ByVal absolutePath As String)
        ' Walks the path one segment at a time and creates each missing group. For the segments
        ' {"a","b","c"} it checks "/a", then "/a/b", then "/a/b/c". Groups that already exist are
        ' left as they are, and if no segments remain, nothing is created.
        LogOperation("Group Created: " & absolutePath)
        Dim crntName As String
        Dim t As String() = absolutePath.Split(New Char() {"/"c})
        Dim aSplit() As String = t
        StripEmpty(aSplit)
        crntName = "/"
        For i As Integer = 0 To aSplit.Length - 1
            ' crntName always ends in "/", so appending the next segment builds the next absolute
            ' path.
            If ExistsAsGroup(crntName & aSplit(i)) Then
                crntName &= aSplit(i) & "/"
            Else
                ' The handle is closed straight away, because only the link in the file is needed.
                Dim groupHid As H5GroupId = H5G.create(FileId, crntName & aSplit(i))
                crntName &= aSplit(i) & "/"
                H5G.close(groupHid)
            End If
        Next
    End Sub
#End Region

#Region "Deleting"
    Public Sub Delete(ByVal setOrGroupName As String)
        LogOperation("Group Deleted: " & setOrGroupName)
        ' Checking H5L.Exists first makes deleting a missing name a no-op rather than an HDF5
        ' error. This removes only the link, for datasets as well as groups; HDF5 does not shrink
        ' the file, and Squeeze rewrites only the objects that are still linked.
        If H5L.Exists(FileId, setOrGroupName) Then H5L.Delete(FileId, setOrGroupName)
    End Sub

#End Region

#Region "Attributes"

    ''' <summary>
    ''' Chooses the HDF5 writer by the runtime type of value: scalars of Integer, Long, Single and
    ''' Double map to the matching native type, strings to the fixed-length string writers, and 1-,
    ''' 2- and 3-D numeric arrays to WriteAttributeArray with dimensions from GetLength. A value of
    ''' any other type, including Nothing, Byte or String(,,), matches no branch, and no attribute
    ''' is written.
    ''' </summary>
    Private Sub CreateAttributeFromH5ID(ByVal dataset As H5Id, ByVal name As String, ByVal value As Object)
        If TypeOf value Is Integer Then
            WriteAttributeScalar(dataset, name, CInt(value), H5T.H5Type.NATIVE_INT)

        ElseIf TypeOf value Is Long Then
            WriteAttributeScalar(dataset, name, CLng(value), H5T.H5Type.NATIVE_LLONG)

        ElseIf TypeOf value Is Single Then
            WriteAttributeScalar(dataset, name, CSng(value), H5T.H5Type.NATIVE_FLOAT)

        ElseIf TypeOf value Is Double Then
            WriteAttributeScalar(dataset, name, CDbl(value), H5T.H5Type.NATIVE_DOUBLE)

        ElseIf TypeOf value Is String Then
            WriteAttributeString(dataset, name, CStr(value))

        ElseIf TypeOf value Is Integer() Then
            Dim ary As Integer() = DirectCast(value, Integer())
            ' ary.Rank is 1 here, so the dataspace gets the one length taken from GetLength(0).
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_INT, ary.Rank, New Long() {ary.GetLength(0)})

        ElseIf TypeOf value Is Long() Then
            Dim ary As Long() = DirectCast(value, Long())
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_LLONG, ary.Rank, New Long() {ary.GetLength(0)})

        ElseIf TypeOf value Is Single() Then
            Dim ary As Single() = DirectCast(value, Single())
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_FLOAT, ary.Rank, New Long() {ary.GetLength(0)})

        ElseIf TypeOf value Is Double() Then
            Dim ary As Double() = DirectCast(value, Double())
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_DOUBLE, ary.Rank, New Long() {ary.GetLength(0)})

        ElseIf TypeOf value Is String() Then
            Dim ary As String() = DirectCast(value, String())
            WriteAttributeString(dataset, name, ary)

        ElseIf TypeOf value Is Integer(,) Then
            Dim ary As Integer(,) = DirectCast(value, Integer(,))
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_INT, ary.Rank, New Long() {ary.GetLength(0), ary.GetLength(1)})

        ElseIf TypeOf value Is Long(,) Then
            Dim ary As Long(,) = DirectCast(value, Long(,))
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_LLONG, ary.Rank, New Long() {ary.GetLength(0), ary.GetLength(1)})

        ElseIf TypeOf value Is Single(,) Then
            Dim ary As Single(,) = DirectCast(value, Single(,))
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_FLOAT, ary.Rank, New Long() {ary.GetLength(0), ary.GetLength(1)})

        ElseIf TypeOf value Is Double(,) Then
            Dim ary As Double(,) = DirectCast(value, Double(,))
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_DOUBLE, ary.Rank, New Long() {ary.GetLength(0), ary.GetLength(1)})

        ElseIf TypeOf value Is String(,) Then
            Dim ary As String(,) = DirectCast(value, String(,))
            WriteAttributeString(dataset, name, ary)

        ElseIf TypeOf value Is Integer(,,) Then
            Dim ary As Integer(,,) = DirectCast(value, Integer(,,))
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_INT, ary.Rank, New Long() {ary.GetLength(0), ary.GetLength(1), ary.GetLength(2)})

        ElseIf TypeOf value Is Long(,,) Then
            Dim ary As Long(,,) = DirectCast(value, Long(,,))
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_LLONG, ary.Rank, New Long() {ary.GetLength(0), ary.GetLength(1), ary.GetLength(2)})

        ElseIf TypeOf value Is Single(,,) Then
            Dim ary As Single(,,) = DirectCast(value, Single(,,))
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_FLOAT, ary.Rank, New Long() {ary.GetLength(0), ary.GetLength(1), ary.GetLength(2)})

        ElseIf TypeOf value Is Double(,,) Then
            Dim ary As Double(,,) = DirectCast(value, Double(,,))
            WriteAttributeArray(dataset, name, ary, H5T.H5Type.NATIVE_DOUBLE, ary.Rank, New Long() {ary.GetLength(0), ary.GetLength(1), ary.GetLength(2)})

        End If

    End Sub

    ''' <summary>
    ''' Joins every segment except the last, each prefixed by "/", and appends a final "/". For the
    ''' segments {"a","b","data"} it returns "/a/b/"; with a single segment it returns "/". The
    ''' writers pass the result to CreateGroup so the parent groups exist before H5D.create.
    ''' </summary>
    Private Function GetOneLevelUp(ByVal setOrGroupName As String) As String
        Dim ret As String = ""
        Dim aSplit() As String = setOrGroupName.Split(New Char() {"/"c})
        StripEmpty(aSplit)
        For i As Integer = 0 To aSplit.Length - 2
            ret = ret + "/" + aSplit(i)
        Next
        ret = ret + "/"
        Return ret
    End Function

    ''' <summary>
    ''' Attaches an attribute to an existing dataset or group; datasets are checked first. A path
    ''' that is neither throws. The log line includes value.ToString only when value is not Nothing.
    ''' </summary>
    Public Sub WriteAttribute(ByVal absolutePath As String, ByVal name As String, ByVal value As Object)

        Dim s As String = "Write Attribute: " & absolutePath & ", " & name
        If Not value Is Nothing Then s = s + ", " + value.ToString
        LogOperation(s)

        If ExistsAsDataset(absolutePath) Then
            Dim ds As H5DataSetId = H5D.open(FileId, absolutePath)
            ' H5A.create fails if the name already exists, so an existing attribute of that name
            ' is deleted first; writing again therefore replaces the attribute, even with a
            ' different type or shape.
            If H5A.exists(ds, name) <> 0 Then H5A.Delete(ds, name)
            CreateAttributeFromH5ID(ds, name, value)
            H5D.close(ds)
        ElseIf ExistsAsGroup(absolutePath) Then
            Dim gr As H5GroupId = H5G.open(FileId, absolutePath)
            If H5A.exists(gr, name) <> 0 Then H5A.Delete(gr, name)
            CreateAttributeFromH5ID(gr, name, value)
            H5G.close(gr)
        Else
            Throw New System.Exception("Destination " & absolutePath & " doesn't exist in CreateAttribute.")
        End If
    End Sub

    ''' <summary>
    ''' Creates a dataspace from rank and dims, copies the predefined type, creates the attribute
    ''' and writes the whole array, then closes the attribute, space and type. dims must have rank
    ''' entries that match the array's lengths. The three overloads differ only in array rank, so
    ''' that H5Array is built over the right shape.
    ''' </summary>
    Private Sub WriteAttributeArray(Of T)(ByVal objID As H5Id, ByVal name As String, ByVal value As T(), ByVal h5type As H5T.H5Type, ByVal rank As Integer, ByVal dims() As Long)
        Dim dSpace As H5DataSpaceId = H5S.create_simple(rank, dims)
        ' A copy of the predefined type is taken so the handle can be closed at the end like the
        ' other handles.
        Dim dType As H5DataTypeId = H5T.copy(h5type)
        Dim att As H5AttributeId = H5A.create(objID, name, dType, dSpace)

        H5A.write(att, dType, New H5Array(Of T)(value))

        H5A.close(att)
        H5S.close(dSpace)
        H5T.close(dType)

    End Sub

    Private Sub WriteAttributeArray(Of T)(ByVal objID As H5Id, ByVal name As String, ByVal value As T(,), ByVal h5type As H5T.H5Type, ByVal rank As Integer, ByVal dims() As Long)
        Dim dSpace As H5DataSpaceId = H5S.create_simple(rank, dims)
        Dim dType As H5DataTypeId = H5T.copy(h5type)
        Dim att As H5AttributeId = H5A.create(objID, name, dType, dSpace)

        H5A.write(att, dType, New H5Array(Of T)(value))

        H5A.close(att)
        H5S.close(dSpace)
        H5T.close(dType)

    End Sub

    Private Sub WriteAttributeArray(Of T)(ByVal objID As H5Id, ByVal name As String, ByVal value As T(,,), ByVal h5type As H5T.H5Type, ByVal rank As Integer, ByVal dims() As Long)
        Dim dSpace As H5DataSpaceId = H5S.create_simple(rank, dims)
        Dim dType As H5DataTypeId = H5T.copy(h5type)
        Dim att As H5AttributeId = H5A.create(objID, name, dType, dSpace)

        H5A.write(att, dType, New H5Array(Of T)(value))

        H5A.close(att)
        H5S.close(dSpace)
        H5T.close(dType)
    End Sub

    ''' <summary>
    ''' Uses a SCALAR dataspace. The value is wrapped in a one-element array because H5Array wraps
    ''' arrays, not single values.
    ''' </summary>
    Private Sub WriteAttributeScalar(Of T)(ByVal dataset As H5Id, ByVal name As String, ByVal value As T, ByVal h5type As H5T.H5Type)
        Dim dSpace As H5DataSpaceId = H5S.create(H5S.H5SClass.SCALAR)
        Dim dType As H5DataTypeId = H5T.copy(h5type)
        Dim att As H5AttributeId = H5A.create(dataset, name, dType, dSpace)

        H5A.write(att, dType, New H5Array(Of T)(New T() {value}))

        H5A.close(att)
        H5S.close(dSpace)
        H5T.close(dType)

    End Sub

    Private Sub WriteAttributeString(ByVal dataset As H5Id, ByVal name As String, ByVal value As String)
        ' HDF5 string types need a size of at least 1, so an empty string is stored as one null
        ' character.
        If value = "" Then value = vbNullChar

        Dim ascii As New System.Text.ASCIIEncoding()
        ' ASCIIEncoding gives one byte per UTF-16 character (characters outside ASCII become "?"),
        ' so data.Length equals value.Length, the size set on the type.
        Dim data() As Byte = ascii.GetBytes(value)

        Dim sid As H5DataSpaceId = H5S.create(H5S.H5SClass.SCALAR)
        Dim tid As H5DataTypeId = H5T.copy(H5T.H5Type.C_S1)
        Dim aid As H5AttributeId

        H5T.setSize(tid, value.Length)
        aid = H5A.create(dataset, name, tid, sid)

        H5A.write(aid, tid, New H5Array(Of Byte)(data))

        H5A.close(aid)
        H5S.close(sid)
        H5T.close(tid)
    End Sub

    ''' <summary>
    ''' Stores a 1-D string array as fixed-length strings as wide as the longest element. Example:
    ''' {"ab","xyz"} gives width 3 and the 6-byte buffer a b 0 x y z. Every element must be
    ''' non-Nothing, because GetMaxStringSize reads each Length.
    ''' </summary>
    Private Sub WriteAttributeString(ByVal objID As H5Id, ByVal name As String, ByVal value As String())
        Dim ascii As New System.Text.ASCIIEncoding()
        Dim maxSize As Integer = GetMaxStringSize(value)
        Dim oneString() As Byte
        Dim allstringbytes() As Byte
        Dim dims() As Long = New Long() {value.GetLength(0)}

        Dim dspace As H5DataSpaceId = H5S.create_simple(1, dims)
        Dim dtype As H5DataTypeId = H5T.copy(H5T.H5Type.C_S1)
        ' ReDim creates a zero-filled byte array, so the bytes after each shorter string are
        ' already zero.
        ReDim allstringbytes(CInt(dims(0)) * maxSize - 1)

        For i As Integer = 0 To CInt(dims(0)) - 1
            oneString = ascii.GetBytes(value(i))
            ' Element i starts at byte i × maxSize, matching the fixed-length layout HDF5 expects.
            oneString.CopyTo(allstringbytes, i * maxSize)
        Next i

        H5T.setSize(dtype, maxSize)

        Dim att As H5AttributeId = H5A.create(objID, name, dtype, dspace)
        H5A.write(att, dtype, New H5Array(Of Byte)(allstringbytes))

        H5A.close(att)
        H5S.close(dspace)
        H5T.close(dtype)

    End Sub

    ''' <summary>
    ''' Same scheme in 2-D: the buffer has one row per i, dims(1) × maxSize bytes wide, and string
    ''' (i, j) starts at column j × maxSize. Row-major order then matches the dataset's element
    ''' order.
    ''' </summary>
    Private Sub WriteAttributeString(ByVal objID As H5Id, ByVal name As String, ByVal value As String(,))
        Dim ascii As New System.Text.ASCIIEncoding()
        Dim maxSize As Integer = GetMaxStringSize(value)
        Dim oneString() As Byte
        Dim allstringbytes(,) As Byte
        Dim k As Integer
        Dim dims() As Long = New Long() {value.GetLength(0), value.GetLength(1)}

        Dim dspace As H5DataSpaceId = H5S.create_simple(2, dims)
        Dim dtype As H5DataTypeId = H5T.copy(H5T.H5Type.C_S1)
        ReDim allstringbytes(CInt(dims(0)) - 1, CInt(dims(1)) * maxSize - 1)

        For i As Integer = 0 To CInt(dims(0)) - 1
            For j As Integer = 0 To CInt(dims(1)) - 1
                oneString = ascii.GetBytes(value(i, j))
                For k = 0 To oneString.GetLength(0) - 1
                    allstringbytes(i, j * maxSize + k) = oneString(k)
                Next
                ' After a completed VB For loop, k is one past its last value, which is the byte
                ' count of the string; for an empty string the loop body never runs and k stays 0.
                ' The padding therefore fills exactly the rest of the slot.
                For kPad As Integer = k To maxSize - 1
                    allstringbytes(i, j * maxSize + kPad) = 0
                Next
            Next j
        Next i

        H5T.setSize(dtype, maxSize)

        Dim att As H5AttributeId = H5A.create(objID, name, dtype, dspace)
        H5A.write(att, dtype, New H5Array(Of Byte)(allstringbytes))

        H5A.close(att)
        H5S.close(dspace)
        H5T.close(dtype)

    End Sub

    ''' <summary>
    ''' Starts at 1 so an array of empty strings, or an empty array, still gives a valid positive
    ''' type size; for example {"", ""} gives 1. Length counts UTF-16 characters, which equals the
    ''' ASCII byte count.
    ''' </summary>
    Private Function GetMaxStringSize(ByVal values() As String) As Integer
        Dim ret As Integer = 1
        For i As Integer = 0 To values.GetLength(0) - 1
            If values(i).Length > ret Then ret = values(i).Length
        Next
        Return ret
    End Function

    Private Function GetMaxStringSize(ByVal values(,) As String) As Integer
        Dim ret As Integer = 1
        For i As Integer = 0 To values.GetLength(0) - 1
            For j As Integer = 0 To values.GetLength(1) - 1
                If values(i, j).Length > ret Then ret = values(i, j).Length
            Next
        Next
        Return ret
    End Function

    Private Function GetMaxStringSize(ByVal values(,,) As String) As Integer
        Dim ret As Integer = 1
        For i As Integer = 0 To values.GetLength(0) - 1
            For j As Integer = 0 To values.GetLength(1) - 1
                For k As Integer = 0 To values.GetLength(2) - 1
                    If values(i, j, k).Length > ret Then ret = values(i, j, k).Length
                Next k
            Next j
        Next i
        Return ret
    End Function

#End Region


#Region "WriteArray"
    ''' <summary>
    ''' Replaces any object of that name with a new 1-D dataset holding the whole array. Strings
    ''' become fixed-length C_S1 as wide as the longest element; the other supported types map to
    ''' native types. Compression switches to a chunked, unlimited layout. values is ByRef but is
    ''' never reassigned.
    ''' </summary>
    Public Sub WriteArray(Of T)(ByVal DatasetName As String, ByRef values() As T)
        LogOperation("Write Array 1D " & GetType(T).ToString & ": " & DatasetName)
        ' H5D.create fails if the name exists, so an old dataset or group of that name is removed
        ' first; both checks run because VB's Or does not short-circuit.
        If ExistsAsDataset(DatasetName) Or ExistsAsGroup(DatasetName) Then Delete(DatasetName)

        Dim chunk As Long()
        If values.GetType = GetType(String()) Then
            ' For string arrays, chunk sizing assumes a fixed 16 bytes per element instead of the
            ' actual string width.
            chunk = OptimalChunking(values.GetLength(0), 16)
        Else
            ' Marshal.SizeOf gives the unmanaged size, such as 4 for Integer and 8 for Double, and
            ' is evaluated before the type check below.
            chunk = OptimalChunking(values.GetLength(0), Marshal.SizeOf(GetType(T)))
        End If

        Dim upjoin As String = GetOneLevelUp(DatasetName)
        CreateGroup(upjoin)

        Dim dataset As H5DataSetId
        Dim maxStringSize As Integer
        Dim dims As Long()
        Dim strings() As String = Nothing
        Dim rank As Integer = values.Rank
        ReDim dims(rank - 1)
        dims(0) = values.GetLength(0)

        Dim dspace As H5DataSpaceId = H5S.create_simple(rank, dims)
        Dim ascii As New System.Text.ASCIIEncoding()
        Dim dtype As H5DataTypeId

        Select Case values.GetType
            Case GetType(Single())
                dtype = H5T.copy(H5T.H5Type.NATIVE_FLOAT)
            Case GetType(Double())
                dtype = H5T.copy(H5T.H5Type.NATIVE_DOUBLE)
            Case GetType(Integer())
                dtype = H5T.copy(H5T.H5Type.NATIVE_INT)
            Case GetType(Long())
                dtype = H5T.copy(H5T.H5Type.NATIVE_LLONG)
            Case GetType(Byte())
                dtype = H5T.copy(H5T.H5Type.NATIVE_UCHAR)
            Case GetType(String())
                dtype = H5T.copy(H5T.H5Type.C_S1)
                ReDim strings(values.Length - 1)
                ' T is String in this branch; copying into a typed String() lets the String()
                ' overload of GetMaxStringSize compute the width.
                Array.Copy(values, strings, values.Length)
                maxStringSize = GetMaxStringSize(strings)
                H5T.setSize(dtype, maxStringSize)
            Case Else
                Throw New Exception("Type not supported.")
        End Select

        If UseCompression Then
            ' -1 is HDF5's unlimited extent. Unlimited dimensions and the deflate filter both need
            ' chunked storage, hence the chunk property below.
            Dim maxdims() As Long = New Long() {-1}
            ' The first dataspace is closed before it is replaced, since only the new handle is
            ' passed to Clean.
            H5S.close(dspace)
            dspace = H5S.create_simple(rank, dims, maxdims)

            Dim lcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.LINK_CREATE)
            Dim dapl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_ACCESS)
            Dim dcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_CREATE)
            H5P.setChunk(dcpl, chunk)
            ' Deflate level 1 is the lowest, fastest gzip setting.
            H5P.setDeflate(dcpl, 1)

            dataset = H5D.create(FileId, DatasetName, dtype, dspace, lcpl, dcpl, dapl)
            H5P.close(lcpl)
            H5P.close(dapl)
            H5P.close(dcpl)
        Else
            ' Without compression, the dataset is created with default (contiguous) storage and a
            ' fixed size.
            dataset = H5D.create(FileId, DatasetName, dtype, dspace)
        End If

        If values.GetType Is GetType(String()) Then
            Dim allstringbytes() As Byte
            Dim oneString() As Byte
            ReDim allstringbytes(CInt(dims(0)) * maxStringSize - 1)

            For i As Integer = 0 To CInt(dims(0)) - 1
                oneString = ascii.GetBytes(strings(i))
                oneString.CopyTo(allstringbytes, i * maxStringSize)
            Next i
            ' Strings go through as raw bytes in the fixed-length layout; the zero-filled buffer
            ' supplies the padding.
            H5D.write(Of Byte)(dataset, dtype, New H5Array(Of Byte)(allstringbytes))
        Else
            H5D.write(dataset, dtype, New H5Array(Of T)(values))
        End If

        Clean(dataset, dtype, dspace)
    End Sub

    ''' <summary>
    ''' 2-D counterpart of the 1-D WriteArray: the dataset has the array's row and column counts,
    ''' strings are stored as fixed-length elements, and the chunk comes from the 2-D
    ''' OptimalChunking.
    ''' </summary>
    Public Sub WriteArray(Of T)(ByVal DatasetName As String, ByRef values(,) As T)
        LogOperation("Write Array 2D " & GetType(T).ToString & ": " & DatasetName)
        If ExistsAsDataset(DatasetName) Or ExistsAsGroup(DatasetName) Then Delete(DatasetName)

        Dim chunk As Long()
        If values.GetType = GetType(String(,)) Then
            chunk = OptimalChunking(values.GetLength(0), values.GetLength(1), 16)
        Else
            chunk = OptimalChunking(values.GetLength(0), values.GetLength(1), Marshal.SizeOf(GetType(T)))
        End If

        Dim upjoin As String = GetOneLevelUp(DatasetName)
        CreateGroup(upjoin)

        Dim dataset As H5DataSetId
        Dim maxStringSize As Integer
        Dim dims As Long()
        Dim strings(,) As String = Nothing
        Dim rank As Integer = values.Rank
        ReDim dims(rank - 1)
        dims(0) = values.GetLength(0)
        dims(1) = values.GetLength(1)

        Dim dspace As H5DataSpaceId = H5S.create_simple(rank, dims)
        Dim ascii As New System.Text.ASCIIEncoding()
        Dim dtype As H5DataTypeId

        Select Case values.GetType
            Case GetType(Single(,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_FLOAT)
            Case GetType(Double(,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_DOUBLE)
            Case GetType(Integer(,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_INT)
            Case GetType(Long(,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_LLONG)
            Case GetType(Byte(,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_UCHAR)
            Case GetType(String(,))
                dtype = H5T.copy(H5T.H5Type.C_S1)
                ReDim strings(values.GetLength(0) - 1, values.GetLength(1) - 1)
                ' Array.Copy walks both rectangular arrays in row-major order, so every element
                ' keeps its (i, j) position.
                Array.Copy(values, strings, values.GetLength(0) * values.GetLength(1))
                maxStringSize = GetMaxStringSize(strings)
                H5T.setSize(dtype, maxStringSize)
            Case Else
                Throw New Exception("Type not supported.")
        End Select

        If UseCompression Then
            Dim maxdims() As Long = New Long() {-1, -1}
            H5S.close(dspace)
            dspace = H5S.create_simple(rank, dims, maxdims)

            Dim lcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.LINK_CREATE)
            Dim dapl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_ACCESS)
            Dim dcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_CREATE)
            H5P.setChunk(dcpl, chunk)
            H5P.setDeflate(dcpl, 1)

            dataset = H5D.create(FileId, DatasetName, dtype, dspace, lcpl, dcpl, dapl)
            H5P.close(lcpl)
            H5P.close(dapl)
            H5P.close(dcpl)
        Else
            dataset = H5D.create(FileId, DatasetName, dtype, dspace)
        End If

        If values.GetType Is GetType(String(,)) Then
            Dim allstringbytes(,) As Byte
            Dim oneString() As Byte
            Dim k As Integer
            ' A 2-D byte buffer of dims(0) rows, each dims(1) × maxStringSize bytes wide, has in
            ' memory the same row-major order as the dataset's elements.
            ReDim allstringbytes(CInt(dims(0)) - 1, CInt(dims(1)) * maxStringSize - 1)

            For i As Integer = 0 To CInt(dims(0)) - 1
                For j As Integer = 0 To CInt(dims(1)) - 1
                    oneString = ascii.GetBytes(strings(i, j))
                    For k = 0 To oneString.GetLength(0) - 1
                        allstringbytes(i, j * maxStringSize + k) = oneString(k)
                    Next
                    ' k is the byte count left after the copy loop, so the padding starts right
                    ' after the string; for an empty string it starts at 0.
                    For kPad As Integer = k To maxStringSize - 1
                        allstringbytes(i, j * maxStringSize + kPad) = 0
                    Next
                Next j
            Next i
            H5D.write(Of Byte)(dataset, dtype, New H5Array(Of Byte)(allstringbytes))
        Else
            H5D.write(dataset, dtype, New H5Array(Of T)(values))
        End If

        Clean(dataset, dtype, dspace)
    End Sub

    ''' <summary>
    ''' 3-D numeric arrays only. The chunk comes from the 3-D OptimalChunking and the dataset has
    ''' the array's three lengths.
    ''' </summary>
    Public Sub WriteArray(Of T)(ByVal DatasetName As String, ByRef values(,,) As T)
        LogOperation("Write Array 3D " & GetType(T).ToString & ": " & DatasetName)
        ' 3-D strings are rejected before anything is deleted, so an existing dataset of that name
        ' survives the failed call.
        If values.GetType = GetType(String(,,)) Then Throw New Exception("3D strings not supported")
        If ExistsAsDataset(DatasetName) Or ExistsAsGroup(DatasetName) Then Delete(DatasetName)

        Dim chunk As Long() = OptimalChunking(values.GetLength(0), values.GetLength(1), values.GetLength(2), Marshal.SizeOf(GetType(T)))

        Dim upjoin As String = GetOneLevelUp(DatasetName)
        CreateGroup(upjoin)

        Dim dims As Long()
        Dim rank As Integer = values.Rank
        ReDim dims(rank - 1)
        dims(0) = values.GetLength(0)
        dims(1) = values.GetLength(1)
        dims(2) = values.GetLength(2)

        Dim dspace As H5DataSpaceId = H5S.create_simple(rank, dims)
        Dim dtype As H5DataTypeId
        Select Case values.GetType
            Case GetType(Single(,,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_FLOAT)
            Case GetType(Double(,,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_DOUBLE)
            Case GetType(Integer(,,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_INT)
            Case GetType(Long(,,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_LLONG)
            Case GetType(Byte(,,))
                dtype = H5T.copy(H5T.H5Type.NATIVE_UCHAR)
            Case Else
                Throw New Exception("Type not supported.")
        End Select

        Dim dataset As H5DataSetId
        If UseCompression Then
            Dim maxdims() As Long = New Long() {-1, -1, -1}
            H5S.close(dspace)
            dspace = H5S.create_simple(rank, dims, maxdims)

            Dim lcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.LINK_CREATE)
            Dim dapl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_ACCESS)
            Dim dcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_CREATE)
            H5P.setChunk(dcpl, chunk)
            H5P.setDeflate(dcpl, 1)

            dataset = H5D.create(FileId, DatasetName, dtype, dspace, lcpl, dcpl, dapl)
            H5P.close(lcpl)
            H5P.close(dapl)
            H5P.close(dcpl)
        Else
            dataset = H5D.create(FileId, DatasetName, dtype, dspace)
        End If

        H5D.write(dataset, dtype, New H5Array(Of T)(values))

        Clean(dataset, dtype, dspace)
    End Sub
#End Region

#Region "Datasets and SetElements"

    ''' <summary>
    ''' Create an extendible 2D dataset of the designated type.
    ''' </summary>
    ''' <param name="dsetName">Dataset name.</param>
    ''' <param name="type">Element type.</param>
    ''' <param name="NumberRowsPerChunk">Internal chunk size.</param>
    ''' <param name="NumberColumnsPerChunk">Internal chunk size.</param>
    Public Sub Create2dExtendibleDataset(ByVal dsetName As String, ByVal type As Type, ByVal NumberRowsPerChunk As Integer, ByVal NumberColumnsPerChunk As Integer)
        ' Creates an empty 0 × 0 dataset with unlimited rows and columns, using the caller's chunk
        ' shape as given. AddRows and AddColumns grow it later. Cells that growth exposes but no
        ' call writes read back as the fill value: NaN for floating types, MinValue for Integer
        ' and Long, and 0 for Byte.
        LogOperation("Create 2D Extendible Dataset: " & type.ToString & ", " & dsetName)
        Dim dcpl As H5PropertyListId
        Dim chunk() As Long = New Long() {NumberRowsPerChunk, NumberColumnsPerChunk}

        Dim upjoin As String = GetOneLevelUp(dsetName)
        CreateGroup(upjoin)

        ' Here the old object is removed after the parent groups are ensured; H5L.Exists guards
        ' the delete.
        If H5L.Exists(FileId, dsetName) Then
            Delete(dsetName)
        End If

        Dim dataset As H5DataSetId
        Dim dims() As Long = New Long() {0, 0}
        Dim maxdims() As Long = New Long() {-1, -1}
        Dim dspace As H5DataSpaceId = H5S.create_simple(2, dims, maxdims)
        Dim dtype As H5DataTypeId

        dcpl = H5P.create(H5P.PropertyListClass.DATASET_CREATE)
        ' Chunking is set even without compression, because HDF5 needs chunked storage for
        ' unlimited dimensions.
        H5P.setChunk(dcpl, chunk)
        If UseCompression Then
            H5P.setDeflate(dcpl, 1)
        End If
        If type Is GetType(Single) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_FLOAT)
            H5P.setFillValue(dcpl, dtype, Single.NaN)
        ElseIf type Is GetType(Double) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_DOUBLE)
            H5P.setFillValue(dcpl, dtype, Double.NaN)
        ElseIf type Is GetType(Integer) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_INT)
            H5P.setFillValue(dcpl, dtype, Integer.MinValue)
        ElseIf type Is GetType(Long) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_LLONG)
            H5P.setFillValue(dcpl, dtype, Long.MinValue)
        ElseIf type Is GetType(Byte) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_UCHAR)
            H5P.setFillValue(dcpl, dtype, Byte.MinValue)
        Else
            Throw New Exception("Type not supported.")
        End If

        Dim lcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.LINK_CREATE)
        Dim dapl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_ACCESS)
        dataset = H5D.create(FileId, dsetName, dtype, dspace, lcpl, dcpl, dapl)

        ' All six handles, including the three property lists, go to Clean.
        Clean(dataset, dspace, dtype, dcpl, lcpl, dapl)
    End Sub

    ''' <summary>
    ''' Create an extendible 1D dataset of strings.
    ''' </summary>
    ''' <param name="dsetName">Dataset name.</param>
    ''' <param name="NumberElementsPerChunk">Internal chunk size.</param>
    ''' <param name="MaxStringSize">The maximum string size in bytes.</param>
    Public Sub Create1dExtendibleStringDataset(ByVal dsetName As String, ByVal NumberElementsPerChunk As Integer, ByVal MaxStringSize As Integer)
        ' Creates an empty 1-D dataset of fixed-length strings, each MaxStringSize bytes, with
        ' unlimited length. AddStringElements appends to it and reads the width back from the
        ' stored type.
        LogOperation("Create 1D Extendible String Dataset: " & dsetName)
        Dim dcpl As H5PropertyListId
        Dim chunk() As Long = New Long() {NumberElementsPerChunk}

        Dim upjoin As String = GetOneLevelUp(dsetName)
        CreateGroup(upjoin)

        If H5L.Exists(FileId, dsetName) Then Delete(dsetName)

        Dim dataset As H5DataSetId
        ' Dim dims(1) declares two elements in VB, but rank 1 is passed to create_simple, so only
        ' dims(0) = 0 and maxdims(0) = -1 are used.
        Dim dims(1) As Long
        dims(0) = 0
        Dim maxdims(1) As Long
        maxdims(0) = -1
        Dim dtype As H5DataTypeId = H5T.copy(H5T.H5Type.C_S1)
        H5T.setSize(dtype, MaxStringSize)
        Dim dspace As H5DataSpaceId = H5S.create_simple(1, dims, maxdims)

        dcpl = H5P.create(H5P.PropertyListClass.DATASET_CREATE)
        H5P.setChunk(dcpl, chunk)
        If UseCompression Then H5P.setDeflate(dcpl, 1)

        Dim lcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.LINK_CREATE)
        Dim dapl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_ACCESS)
        dataset = H5D.create(FileId, dsetName, dtype, dspace, lcpl, dcpl, dapl)

        Clean(dataset, dspace, dtype, dcpl, lcpl, dapl)
    End Sub

    ''' <summary>
    ''' Create an extendible 2D dataset of strings.
    ''' </summary>
    ''' <param name="dsetName">Dataset name.</param>
    ''' <param name="NumberRowsPerChunk">Internal chunk size.</param>
    ''' <param name="NumberColumnsPerChunk">Internal chunk size.</param>
    ''' <param name="MaxStringSize">The maximum string size in bytes.</param>
    Public Sub Create2dExtendibleStringDataset(ByVal dsetName As String, ByVal NumberRowsPerChunk As Integer, ByVal NumberColumnsPerChunk As Integer, ByVal MaxStringSize As Integer)
        ' 2-D version: an empty 0 × 0 dataset of MaxStringSize-byte strings, unlimited in both
        ' directions, filled by AddStringRows.
        LogOperation("Create 2D Extendible String Dataset: " & dsetName)
        Dim dcpl As H5PropertyListId
        Dim chunk() As Long = New Long() {NumberRowsPerChunk, NumberColumnsPerChunk}

        Dim upjoin As String = GetOneLevelUp(dsetName)
        CreateGroup(upjoin)

        If H5L.Exists(FileId, dsetName) Then Delete(dsetName)

        Dim dataset As H5DataSetId
        Dim dims() As Long = New Long() {0, 0}
        Dim maxdims() As Long = New Long() {-1, -1}
        Dim dtype As H5DataTypeId = H5T.copy(H5T.H5Type.C_S1)
        H5T.setSize(dtype, MaxStringSize)
        Dim dspace As H5DataSpaceId = H5S.create_simple(2, dims, maxdims)

        dcpl = H5P.create(H5P.PropertyListClass.DATASET_CREATE)
        H5P.setChunk(dcpl, chunk)
        If UseCompression Then H5P.setDeflate(dcpl, 1)

        Dim lcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.LINK_CREATE)
        Dim dapl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_ACCESS)
        dataset = H5D.create(FileId, dsetName, dtype, dspace, lcpl, dcpl, dapl)

        Clean(dataset, dspace, dtype, dcpl, lcpl, dapl)
    End Sub

    ''' <summary>
    ''' Appends strings to the end of a 1-D string dataset. By default the whole array is written;
    ''' when elementsToWrite is given, only its first entries are. Example: a dataset of length 10
    ''' and 3 strings gives an extent of 13 and a selection starting at offset 10 with count 3.
    ''' Integer.MinValue is the "not given" marker.
    ''' </summary>
    Public Sub AddStringElements(ByVal dsetName As String, ByRef values() As String, Optional ByVal elementsToWrite As Integer = Integer.MinValue)
        LogOperation("Add String Elements: " & dsetName)
        If Not ExistsAsDataset(dsetName) Then Throw New Exception(dsetName & " not found in AddStringElements")

        Dim dataset As H5DataSetId = H5D.open(FileId, dsetName)
        Dim dtype As H5DataTypeId = H5D.getType(dataset)
        Dim dspace As H5DataSpaceId = H5D.getSpace(dataset)

        Dim stringSize As Integer
        Dim dims(), dimsT(), offset() As Long
        Dim rank As Integer
        Dim ascii As System.Text.ASCIIEncoding
        Dim j As Integer

        ' The current length decides where the new elements start.
        dimsT = H5S.getSimpleExtentDims(dspace)

        rank = values.Rank
        ReDim dims(rank - 1)
        If elementsToWrite = Integer.MinValue Then
            dims(0) = values.GetLength(0)
        Else
            dims(0) = elementsToWrite
        End If

        Dim memspace As H5DataSpaceId = H5S.create_simple(rank, dims)
        ReDim offset(rank - 1)
        offset(0) = dimsT(0)

        Dim dims2() As Long
        ReDim dims2(rank - 1)
        dims2(0) = dimsT(0) + dims(0)

        Dim dxpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)
        ' The extent must be enlarged before the new file dataspace is fetched; the old dspace
        ' still describes the previous size.
        H5D.setExtent(dataset, dims2)
        Dim filespace2 As H5DataSpaceId = H5D.getSpace(dataset)

        ' The selection covers only the new tail, so existing elements are left as they are.
        H5S.selectHyperslab(filespace2, H5S.SelectOperator.SET, offset, dims)
        Dim allstringbytes() As Byte
        Dim oneString() As Byte
        ' The width comes from the stored type, not from the strings, so every element is written
        ' at the width chosen when the dataset was created.
        stringSize = H5T.getSize(dtype)
        ascii = New System.Text.ASCIIEncoding()
        ReDim allstringbytes(CInt(dims(0)) * stringSize - 1)

        For i As Integer = 0 To CInt(dims(0)) - 1
            oneString = ascii.GetBytes(values(i))
            'can a .net string ever contain zeros??  If so replacing those with spaces would be a better solution
            For j = 0 To oneString.GetLength(0) - 1
                allstringbytes(i * stringSize + j) = oneString(j)
            Next j
            ' j equals the string's byte count after the copy loop, so the rest of the slot up to
            ' stringSize is zeroed.
            For jPad As Integer = j To stringSize - 1
                allstringbytes(i * stringSize + jPad) = 0
            Next jPad
        Next i
        H5D.write(Of Byte)(dataset, dtype, memspace, filespace2, dxpl, New H5Array(Of Byte)(allstringbytes))

        Clean(dataset, memspace, dspace, filespace2, dtype, dxpl)
    End Sub

    ''' <summary>
    ''' Creates an empty 1-D dataset with unlimited length. The requested chunk length passes
    ''' through OptimalChunking, so it may be halved: 1,000,000 Doubles become chunks of 125,000.
    ''' Fill values follow the same per-type rule as the 2-D version.
    ''' </summary>
    Public Sub Create1dExtendibleDataset(ByVal dsetName As String, ByVal type As Type, ByVal NumberElementsPerChunk As Integer)
        LogOperation("Create 1D Extendible Dataset: " & type.ToString & ", " & dsetName)
        Dim dcpl As H5PropertyListId
        ' Marshal.SizeOf runs on type before the supported-type check below.
        Dim Chunks() As Long = OptimalChunking(NumberElementsPerChunk, Marshal.SizeOf(type))

        Dim upjoin As String = GetOneLevelUp(dsetName)
        CreateGroup(upjoin)

        If H5L.Exists(FileId, dsetName) Then
            Delete(dsetName)
        End If

        Dim dataset As H5DataSetId
        Dim dims() As Long = New Long() {0}
        Dim maxdims() As Long = New Long() {-1}
        Dim dspace As H5DataSpaceId = H5S.create_simple(1, dims, maxdims)
        Dim dtype As H5DataTypeId

        dcpl = H5P.create(H5P.PropertyListClass.DATASET_CREATE)
        H5P.setChunk(dcpl, Chunks)
        If UseCompression Then H5P.setDeflate(dcpl, 1)

        If type Is GetType(Single) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_FLOAT)
            H5P.setFillValue(dcpl, dtype, Single.NaN)
        ElseIf type Is GetType(Double) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_DOUBLE)
            H5P.setFillValue(dcpl, dtype, Double.NaN)
        ElseIf type Is GetType(Integer) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_INT)
            H5P.setFillValue(dcpl, dtype, Integer.MinValue)
        ElseIf type Is GetType(Long) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_LLONG)
            H5P.setFillValue(dcpl, dtype, Long.MinValue)
        ElseIf type Is GetType(Byte) Then
            dtype = H5T.copy(H5T.H5Type.NATIVE_UCHAR)
            H5P.setFillValue(dcpl, dtype, Byte.MinValue)
        Else
            Throw New Exception("Type not supported.")
        End If

        Dim lcpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.LINK_CREATE)
        Dim dapl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_ACCESS)
        dataset = H5D.create(FileId, dsetName, dtype, dspace, lcpl, dcpl, dapl)

        Clean(dataset, dspace, dtype, dcpl, lcpl, dapl)

    End Sub

    ''' <summary>
    ''' Appends numeric values to the end of a 1-D extendible dataset. The new extent is the old
    ''' length plus the number written, and the selection starts at the old length. With
    ''' ElementsToWrite given, only the first ElementsToWrite entries are sent.
    ''' </summary>
    Public Sub AddElements(Of T)(ByVal dsetName As String, ByVal values() As T, Optional ByVal ElementsToWrite As Integer = Integer.MinValue)
        LogOperation("Add Elements " & GetType(T).ToString & ": " & dsetName)
        If Not ExistsAsDataset(dsetName) Then Throw New Exception(dsetName & " not found in AddElements")
        ' The sentinel Integer.MinValue never exceeds Length, so this check applies only to an
        ' explicit count.
        If ElementsToWrite > values.Length Then Throw New Exception("Err: You're trying to write more elements than your array contains.")

        Dim dataset As H5DataSetId = H5D.open(FileId, dsetName)
        Dim dtype As H5DataTypeId = H5D.getType(dataset)
        Dim dspace As H5DataSpaceId = H5D.getSpace(dataset)
        Dim dimsT() As Long = H5S.getSimpleExtentDims(dspace)

        ' A rank mismatch sends the open handles and an exception to Clean.
        If dimsT.Length <> 1 Then
            Clean(dataset, dtype, dspace, New Exception("Incorrect rank for " + dsetName + " in AddElements, only 1D allowed"))
        End If

        ' The runtime array type must match the stored native type. Byte() is not listed here and
        ' falls into Case Else.
        Select Case values.GetType
            Case GetType(Single())
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_FLOAT) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Double())
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_DOUBLE) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Integer())
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_INT) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Long())
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_LLONG) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case Else
                Clean(dataset, dtype, dspace, New Exception("Type not supported."))
        End Select

        Dim rank As Integer = values.Rank
        Dim dims(rank - 1) As Long
        ' Integer.MinValue, the default, means the whole array is written.
        If ElementsToWrite = Integer.MinValue Then
            dims(0) = values.GetLength(0)
        Else
            dims(0) = ElementsToWrite
        End If

        Dim memspace As H5DataSpaceId = H5S.create_simple(rank, dims)

        Dim offset(rank - 1) As Long
        offset(0) = dimsT(0)

        Dim dims2(rank - 1) As Long
        dims2(0) = dimsT(0) + dims(0)

        Dim dxpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)
        H5D.setExtent(dataset, dims2)
        Dim filespace2 As H5DataSpaceId = H5D.getSpace(dataset)

        H5S.selectHyperslab(filespace2, H5S.SelectOperator.SET, offset, dims)

        ' The whole array is wrapped, but the memspace has dims(0) elements, so HDF5 transfers
        ' only the first dims(0) entries of the buffer.
        H5D.write(dataset, dtype, memspace, filespace2, dxpl, New H5Array(Of T)(values))

        Clean(dataset, memspace, dspace, filespace2, dtype, dxpl)

    End Sub

    ''' <summary>
    ''' Appends a block of columns to the right of a 2-D dataset: the write starts at row 0 and
    ''' column old-width. Example: a 5 × 4 dataset and a 3 × 2 block give extent 5 × 6; rows 0–2 of
    ''' columns 4–5 get the data and rows 3–4 keep the fill value. A 7 × 2 block would make the
    ''' extent 7 × 6 instead, with rows 5–6 of the old columns filled.
    ''' </summary>
    Public Sub AddColumns(Of T)(ByVal dsetName As String, ByVal values(,) As T)
        LogOperation("Add Columns " & GetType(T).ToString & ": " & dsetName)
        If Not ExistsAsDataset(dsetName) Then Throw New Exception(dsetName & " not found in AddColumns")

        Dim dataset As H5DataSetId = H5D.open(FileId, dsetName)
        Dim dtype As H5DataTypeId = H5D.getType(dataset)
        Dim dspace As H5DataSpaceId = H5D.getSpace(dataset)
        Dim dimsT() As Long = H5S.getSimpleExtentDims(dspace)

        If dimsT.Length <> 2 Then
            Clean(dataset, dtype, dspace, New Exception("Incorrect rank for " + dsetName + " in AddColumns, only 2D allowed"))
        End If

        Select Case values.GetType
            Case GetType(Single(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_FLOAT) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Double(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_DOUBLE) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Integer(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_INT) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Long(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_LLONG) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case Else
                Clean(dataset, dtype, dspace, New Exception("Type not supported."))
        End Select

        Dim rank As Integer = values.Rank
        Dim dims(rank - 1) As Long
        dims(0) = values.GetLength(0)
        dims(1) = values.GetLength(1)

        Dim memspace As H5DataSpaceId = H5S.create_simple(rank, dims)

        Dim offset(rank - 1) As Long
        offset(0) = 0
        offset(1) = dimsT(1)

        Dim dims2(rank - 1) As Long
        ' Rows are never reduced; the height becomes the larger of the block's and the dataset's.
        dims2(0) = Math.Max(dims(0), dimsT(0))
        dims2(1) = dimsT(1) + dims(1)

        Dim dxpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)
        H5D.setExtent(dataset, dims2)
        Dim filespace2 As H5DataSpaceId = H5D.getSpace(dataset)

        H5S.selectHyperslab(filespace2, H5S.SelectOperator.SET, offset, dims)

        H5D.write(dataset, dtype, memspace, filespace2, dxpl, New H5Array(Of T)(values))

        Clean(dataset, memspace, dspace, filespace2, dtype, dxpl)
    End Sub

    ''' <summary>
    ''' Appends rows below the current last row, starting at column 0. Example: a 10 × 3 dataset and
    ''' a 4 × 3 block give extent 14 × 3 and offset (10, 0). Because rows are contiguous in
    ''' row-major memory, rowsToWrite sends only the first rowsToWrite rows of values. Columns grow
    ''' to the wider of block and dataset, and the extra cells get the fill value.
    ''' </summary>
    Public Sub AddRows(Of T)(ByVal dsetName As String, ByVal values(,) As T, Optional ByVal rowsToWrite As Integer = Integer.MinValue)
        LogOperation("Add Rows " & GetType(T).ToString & ": " & dsetName)
        If Not ExistsAsDataset(dsetName) Then
            Throw New Exception(dsetName & " not found in AddColumns")
        End If

        Dim dataset As H5DataSetId = H5D.open(FileId, dsetName)
        Dim dtype As H5DataTypeId = H5D.getType(dataset)
        Dim dspace As H5DataSpaceId = H5D.getSpace(dataset)
        Dim dimsT() As Long = H5S.getSimpleExtentDims(dspace)

        If Not (dimsT.Length = 2) Then
            Clean(dataset, dtype, dspace, New Exception("Incorrect rank for " + dsetName + " in AddRows, only 2d allowed at the moment"))
        End If

        Select Case values.GetType
            Case GetType(Single(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_FLOAT) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Double(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_DOUBLE) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Integer(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_INT) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Long(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_LLONG) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Byte(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_UCHAR) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case Else
                Clean(dataset, dtype, dspace, New Exception("Type not supported."))
        End Select

        Dim rank As Integer = values.Rank
        Dim dims(rank - 1) As Long
        If rowsToWrite = Integer.MinValue Then
            ' Integer.MinValue, the default, means all rows of values are written.
            dims(0) = values.GetLength(0)
        Else
            dims(0) = rowsToWrite
        End If
        dims(1) = values.GetLength(1)

        Dim memspace As H5DataSpaceId = H5S.create_simple(rank, dims)

        Dim offset(rank - 1) As Long
        offset(0) = dimsT(0)
        offset(1) = 0

        Dim dims2(rank - 1) As Long
        dims2(0) = dimsT(0) + dims(0)
        dims2(1) = Math.Max(dims(1), dimsT(1))

        Dim dxpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)
        H5D.setExtent(dataset, dims2)
        Dim filespace2 As H5DataSpaceId = H5D.getSpace(dataset)

        H5S.selectHyperslab(filespace2, H5S.SelectOperator.SET, offset, dims)

        H5D.write(dataset, dtype, memspace, filespace2, dxpl, New H5Array(Of T)(values))

        Clean(dataset, memspace, dspace, filespace2, dtype, dxpl)
    End Sub

    ''' <summary>
    ''' Writes rows at a chosen row instead of the end, so it can overwrite existing rows or leave a
    ''' gap. The extent only grows. Example: in a 10 × 3 dataset, 4 rows at row 8 give extent 12 ×
    ''' 3, overwrite rows 8–9 and add rows 10–11; at row 20 the extent becomes 24 × 3 and rows 10–19
    ''' hold the fill value.
    ''' </summary>
    Public Sub AddRows(Of T)(ByVal dsetName As String, ByVal values(,) As T, ByVal RowsToWrite As Integer, ByVal DstStartRow As Integer)
        LogOperation("Add Rows " & GetType(T).ToString & ": " & dsetName)
        If Not ExistsAsDataset(dsetName) Then
            Throw New Exception(dsetName & " not found in AddRows")
        End If

        Dim dataset As H5DataSetId = H5D.open(FileId, dsetName)
        Dim dtype As H5DataTypeId = H5D.getType(dataset)
        Dim dspace As H5DataSpaceId = H5D.getSpace(dataset)

        Select Case values.GetType
            Case GetType(Single(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_FLOAT) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Double(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_DOUBLE) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Integer(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_INT) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Long(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_LLONG) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case GetType(Byte(,))
                If Not IsNativeType(dtype, H5T.H5Type.NATIVE_UCHAR) Then Clean(dataset, dtype, dspace, New Exception("Incorrect Type in " & dsetName & "."))
            Case Else
                Clean(dataset, dtype, dspace, New Exception("Type not supported."))
        End Select

        Dim rank As Integer = values.Rank
        Dim dimsT() As Long = H5S.getSimpleExtentDims(dspace)
        Dim dims(rank - 1) As Long
        ' The row count is taken as given, not bounded by values.GetLength(0).
        dims(0) = RowsToWrite
        dims(1) = values.GetLength(1)

        Dim memspace As H5DataSpaceId = H5S.create_simple(rank, dims)

        Dim offset(rank - 1) As Long
        offset(0) = DstStartRow
        offset(1) = 0

        Dim dims2(rank - 1) As Long
        ' The Math.Max calls keep the dataset from shrinking when the target rows lie inside the
        ' current extent.
        dims2(0) = Math.Max(dimsT(0), offset(0) + dims(0))
        dims2(1) = Math.Max(dimsT(1), dims(1))

        Dim dxpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)
        H5D.setExtent(dataset, dims2)
        Dim filespace2 As H5DataSpaceId = H5D.getSpace(dataset)

        H5S.selectHyperslab(filespace2, H5S.SelectOperator.SET, offset, dims)

        H5D.write(dataset, dtype, memspace, filespace2, dxpl, New H5Array(Of T)(values))

        Clean(dataset, memspace, dspace, filespace2, dtype, dxpl)
    End Sub

    ''' <summary>
    ''' String counterpart of AddRows: rows are appended below the current last row, and each cell
    ''' is written at the fixed width of the stored type. Strings are ASCII-encoded and zero-padded
    ''' to that width. rowsToWrite limits the call to the first rows of values.
    ''' </summary>
    Public Sub AddStringRows(ByVal dsetName As String, ByVal values(,) As String, Optional ByVal rowsToWrite As Integer = Integer.MinValue)
        LogOperation("Add String Rows: " & dsetName)
        If Not ExistsAsDataset(dsetName) Then Throw New Exception(dsetName & " not found in AddColumns")

        Dim dataset As H5DataSetId = H5D.open(FileId, dsetName)
        Dim dtype As H5DataTypeId = H5D.getType(dataset)
        Dim dspace As H5DataSpaceId = H5D.getSpace(dataset)

        Dim stringSize As Integer
        Dim dims(), dimsT(), offset() As Long
        Dim rank As Integer
        Dim ascii As System.Text.ASCIIEncoding
        Dim k As Integer

        dimsT = H5S.getSimpleExtentDims(dspace)

        rank = values.Rank
        ReDim dims(rank - 1)
        If rowsToWrite = Integer.MinValue Then
            dims(0) = values.GetLength(0)
        Else
            dims(0) = rowsToWrite
        End If
        dims(1) = values.GetLength(1)

        Dim memspace As H5DataSpaceId = H5S.create_simple(rank, dims)
        ReDim offset(rank - 1)
        offset(0) = dimsT(0)
        offset(1) = 0

        Dim dims2() As Long
        ReDim dims2(rank - 1)
        dims2(0) = dimsT(0) + dims(0)
        dims2(1) = Math.Max(dims(1), dimsT(1))

        Dim dxpl As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)
        H5D.setExtent(dataset, dims2)
        Dim filespace2 As H5DataSpaceId = H5D.getSpace(dataset)

        H5S.selectHyperslab(filespace2, H5S.SelectOperator.SET, offset, dims)
        Dim allstringbytes(,) As Byte
        Dim oneString() As Byte
        ' The width comes from the dataset's type, so it is whatever MaxStringSize was given at
        ' creation.
        stringSize = H5T.getSize(dtype)
        ascii = New System.Text.ASCIIEncoding()
        ' The buffer has one row per written row, each dims(1) × stringSize bytes wide, in the
        ' same row-major order as the selected file region.
        ReDim allstringbytes(CInt(dims(0)) - 1, CInt(dims(1)) * stringSize - 1)

        For i As Integer = 0 To CInt(dims(0)) - 1
            For j As Integer = 0 To CInt(dims(1)) - 1
                oneString = ascii.GetBytes(values(i, j))
                'can a .net string ever contain zeros??  If so replacing those with spaces would be a better solution
                For k = 0 To oneString.GetLength(0) - 1
                    allstringbytes(i, j * stringSize + k) = oneString(k)
                Next
                ' k equals the string's byte count after the copy loop, so this zeroes the rest of
                ' cell (i, j); an empty string is zeroed from byte 0.
                For kPad As Integer = k To stringSize - 1
                    allstringbytes(i, j * stringSize + kPad) = 0
                Next
            Next j
        Next i
        H5D.write(Of Byte)(dataset, dtype, memspace, filespace2, dxpl, New H5Array(Of Byte)(allstringbytes))

        Clean(dataset, memspace, dspace, filespace2, dtype, dxpl)
    End Sub

    Public Sub Flush()
        LogOperation("Flush")
        ' Pushes buffered data to disk without closing the file; GLOBAL scope covers the whole
        ' virtual file, including any files mounted in it.
        H5F.flush(FileId, H5F.Scope.GLOBAL)
    End Sub
#End Region

End Class
