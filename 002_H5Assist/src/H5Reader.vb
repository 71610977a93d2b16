#Const DEBUG = True

Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text
Imports HDF5DotNet


Public Class H5Reader
    Implements IDisposable

    ''' <summary>
    ''' Reference to the HDF5 file
    ''' </summary>
    ''' <remarks></remarks>
    Protected FileId As H5FileId

    ''' <summary>
    ''' Name of HDF5-files, set in the constructor
    ''' </summary>
    ''' <remarks></remarks>
    Protected _HDF5File As String = Nothing

    ''' <summary>
    ''' Gets the filename
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Filename() As String
        Get
            Return _HDF5File
        End Get
    End Property

    Public Const PathSeparator As String = "/"
    Public Const Root As String = "/"
    ''' <summary>
    ''' Traces is shared by all readers and gains one stack trace per reader created with logging
    ''' on; nothing here removes entries.
    ''' </summary>
    Public Shared Traces As New List(Of String)
    Public CallingTrace As String
    ''' <summary>
    ''' Operations is kept per reader, unlike the shared lists.
    ''' </summary>
    Public Operations As New List(Of String)
    Public Shared AllOperations As New List(Of String)

    ''' <summary>
    ''' Sets whether or not this class will track operations.  If you have done some debugging on your application, this speeds things up.
    ''' </summary>
    ''' <param name="log"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetLogging(ByVal log As Boolean)
        _logAllowed = log
    End Sub
    ''' <summary>
    ''' Shared, so SetLogging switches logging for every reader, including readers already open.
    ''' </summary>
    Protected Shared _logAllowed As Boolean = True
    Public WasClosed As Boolean = False
    Private Shared h5ReadersOpened As New List(Of H5Reader)


#Region "Basic Initializing, Closing and Copying"

    ''' <summary>
    ''' Open a file and initialize custom-made library for HDF5 access
    ''' </summary>
    ''' <param name="fileName">The HDF5 file to open</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal fileName As String)
        ' The file must exist before H5F.open is called; a missing file raises here before any
        ' HDF5 handle is opened.
        If File.Exists(fileName) Then
            'Open, combination of flags H5F_ACC_RDONLY, H5F_ACC_RDWR, H5F_ACC_CREAT, H5F_ACC_TRUNC (HDF5-definitions)
            FileId = H5F.open(fileName, H5F.OpenMode.ACC_RDONLY)
        Else
            Throw New Exception("Operation failed, does " & fileName & " exist?")
        End If

        'set parameter
        _HDF5File = fileName

        ' With logging off, CallingTrace stays Nothing and nothing is added to Traces or
        ' Operations.
        If _logAllowed Then
            CallingTrace = Environment.StackTrace
            Traces.Add(CallingTrace)
            If _logAllowed Then LogOperation("Open reader with file: " & fileName, CallingTrace)
        End If
        ' The shared list holds a reference to each reader until Dispose removes it, so an
        ' undisposed reader stays reachable.
        h5ReadersOpened.Add(Me)
    End Sub

    ''' <summary>
    ''' This constructor opens no file and does not register in h5ReadersOpened. It records the
    ''' stack trace whatever SetLogging says.
    ''' </summary>
    Protected Sub New()
        CallingTrace = Environment.StackTrace
        Traces.Add(CallingTrace)
    End Sub

    ''' <summary>
    ''' Releases resources of current object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        If _logAllowed Then LogOperation("Closed " & _HDF5File, Environment.StackTrace)
        ' WasClosed is set and the reader unregistered before the file handle is closed.
        WasClosed = True
        h5ReadersOpened.Remove(Me)
        H5F.close(FileId)
    End Sub

    ''' <summary>
    ''' Calls to a Conditional method, and the evaluation of their arguments, are dropped unless
    ''' DEBUG is defined where the call is made. This file defines DEBUG at the top, so its own
    ''' calls are kept.
    ''' </summary>
    <Conditional("DEBUG")>
    Protected Sub LogOperation(ParamArray lines() As String)
        For Each line In lines
            Operations.Add(_ss.GetFirstInstance(line))
        Next

    End Sub

    Private _ss As New SingleString
    ''' <summary>
    ''' Copies one object from the current file to another file.  This can be dangerous, see help notes on H5OCopy
    ''' </summary>
    ''' <param name="Writer"></param>
    ''' <param name="SourceObject"></param>
    ''' <param name="DestinationObject"></param>
    ''' <remarks></remarks>
    Public Sub CopyTo(ByVal Writer As H5Writer, ByVal SourceObject As String, ByVal DestinationObject As String)

        If _logAllowed Then LogOperation("Copy To: " & SourceObject & ", " & DestinationObject)


        ' H5O.copy does not overwrite an existing link, so a group or dataset already at the
        ' destination is deleted first.
        If Writer.ExistsAsGroup(DestinationObject) Or Writer.ExistsAsDataset(DestinationObject) Then
            Writer.Delete(DestinationObject)
        End If

        'V. dangerous, can cause file corruption
        H5O.copy(FileId, SourceObject, Writer.FileId, DestinationObject)

    End Sub

    ''' <summary>
    ''' Returns False for a missing file or one HDF5 cannot open. The trial reader is disposed at
    ''' once, so no handle stays open.
    ''' </summary>
    Public Shared Function IsValid(ByVal filename As String) As Boolean
        'First, try to open file.
        Try
            Using ExploratoryReader As New H5Reader(filename)

            End Using
            Return True
        Catch ex As Exception
            Debug.Print(ex.Message & vbCr & ex.StackTrace)
            Return False
        End Try

    End Function
#End Region


#Region "GetInfo public functions"


    Public Function GetAttributeNames(ByVal SetOrGroupName As String) As List(Of String)

        If _logAllowed Then LogOperation("Get Attribute Names", SetOrGroupName)

        Dim numAttributes As Integer
        Dim ret As New List(Of String)

        ' A dataset is tried before a group, and a path that is neither raises at the end.
        If ExistsAsDataset(SetOrGroupName) Then
            'Try as dataset name
            Dim datasetID As H5DataSetId = H5D.open(FileId, SetOrGroupName)
            numAttributes = H5A.getNumberOfAttributes(datasetID)

            For n = 0 To numAttributes - 1
                ' Attributes are indexed by name in increasing order, so names come back in name
                ' order, not creation order.
                ret.Add(H5A.getNameByIndex(datasetID, ".", H5IndexType.NAME, H5IterationOrder.INCREASING, n))
            Next
            H5D.close(datasetID)

            Return ret
        ElseIf ExistsAsGroup(SetOrGroupName) Then
            'Try as group name
            Dim groupID As H5GroupId = H5G.open(FileId, SetOrGroupName)
            numAttributes = H5A.getNumberOfAttributes(groupID)

            For n = 0 To numAttributes - 1
                ret.Add(H5A.getNameByIndex(groupID, ".", H5IndexType.NAME, H5IterationOrder.INCREASING, n))
            Next
            H5G.close(groupID)

            Return ret
        End If

        Throw New Exception("ERROR: dataset " & SetOrGroupName & " not found in GetAttributeNames.")
    End Function

    Public Function GetAttributeType(ByVal SetOrGroupName As String, ByVal attributeName As String) As Type

        If _logAllowed Then LogOperation("Get Attribute Type: " & SetOrGroupName & ", " & attributeName)

        Dim attributeID As H5AttributeId
        Dim type1 As H5DataTypeId
        Dim space As H5DataSpaceId
        Dim rank As Integer
        Dim ret As Type

        If ExistsAsDataset(SetOrGroupName) Then
            Dim dsID As H5DataSetId = H5D.open(FileId, SetOrGroupName)
            ' H5A.exists returns 0 for a missing attribute. Checking before openByName gives this
            ' message instead of a library failure.
            If H5A.exists(dsID, attributeName) = 0 Then H5D.close(dsID) : Throw New Exception("Attribute " & attributeName & " DNE.")

            attributeID = H5A.openByName(dsID, ".", attributeName)
            type1 = H5A.getType(attributeID)
            space = H5A.getSpace(attributeID)
            rank = H5S.getSimpleExtentNDims(space)
            ' The attribute's own rank decides whether an element type or an array type comes
            ' back. Nothing means TypeConvert does not recognise the type.
            ret = TypeConvert(type1, rank)
            H5D.close(dsID)
        ElseIf ExistsAsGroup(SetOrGroupName) Then
            Dim groupID As H5GroupId = H5G.open(FileId, SetOrGroupName)
            If H5A.exists(groupID, attributeName) = 0 Then H5G.close(groupID) : Throw New Exception("Attribute " & attributeName & " DNE.")

            attributeID = H5A.openByName(groupID, ".", attributeName)
            type1 = H5A.getType(attributeID)
            space = H5A.getSpace(attributeID)
            rank = H5S.getSimpleExtentNDims(space)
            ret = TypeConvert(type1, rank)
            H5G.close(groupID)
        Else
            Throw New Exception("Source " & SetOrGroupName & " doesn't exist for GetAttributeType.")
        End If

        H5A.close(attributeID)
        H5T.close(type1)
        H5S.close(space)
        Return ret


    End Function

    Public Function GetAttributeNamesAndTypes(ByVal SetOrGroupName As String) As List(Of KeyValuePair(Of String, Type))

        If _logAllowed Then LogOperation("GetAttributeNamesAndTypes " & SetOrGroupName)

        Dim numAttributes As Integer
        Dim ret As New List(Of KeyValuePair(Of String, Type))

        If ExistsAsDataset(SetOrGroupName) Then
            'Try as dataset name
            Dim datasetID As H5DataSetId = H5D.open(FileId, SetOrGroupName)
            numAttributes = H5A.getNumberOfAttributes(datasetID)

            For n = 0 To numAttributes - 1
                Dim name As String = H5A.getNameByIndex(datasetID, ".", H5IndexType.NAME, H5IterationOrder.INCREASING, n)
                Dim attributeID As H5AttributeId = H5A.openByName(datasetID, ".", name)
                Dim type1 As H5DataTypeId = H5A.getType(attributeID)
                Dim space As H5DataSpaceId = H5A.getSpace(attributeID)
                Dim rank As Integer = H5S.getSimpleExtentNDims(space)
                Dim typeOfThing As Type = TypeConvert(type1, rank)
                ret.Add(New KeyValuePair(Of String, Type)(name, typeOfThing))
                ' Passing Nothing makes Clean close the three attribute handles without throwing.
                Clean(attributeID, type1, space, Nothing)

            Next
            H5D.close(datasetID)

            Return ret
        ElseIf ExistsAsGroup(SetOrGroupName) Then
            'Try as group name
            Dim groupID As H5GroupId = H5G.open(FileId, SetOrGroupName)
            numAttributes = H5A.getNumberOfAttributes(groupID)

            For n = 0 To numAttributes - 1
                Dim name As String = H5A.getNameByIndex(groupID, ".", H5IndexType.NAME, H5IterationOrder.INCREASING, n)
                Dim attributeID As H5AttributeId = H5A.openByName(groupID, ".", name)
                Dim type1 As H5DataTypeId = H5A.getType(attributeID)
                Dim space As H5DataSpaceId = H5A.getSpace(attributeID)
                Dim rank As Integer = H5S.getSimpleExtentNDims(space)
                Dim typeOfThing As Type = TypeConvert(type1, rank)
                ret.Add(New KeyValuePair(Of String, Type)(name, typeOfThing))
                Clean(attributeID, type1, space, Nothing)

            Next
            H5G.close(groupID)

            Return ret
        End If

        Throw New Exception("ERROR: dataset " & SetOrGroupName & " not found in GetAttributeNames.")

    End Function

    Public Function GetAttributeNDims(ByVal SetOrGroupName As String, ByVal AttributeName As String) As Integer

        If _logAllowed Then LogOperation("Get Attribute NDims: " & SetOrGroupName & ", " & AttributeName)


        If ExistsAsDataset(SetOrGroupName) Then
            Dim datasetID As H5DataSetId = H5D.open(FileId, SetOrGroupName)
            ' No existence check is made, so a missing attribute fails inside H5A.open. The result
            ' is the attribute's rank, which is 0 for a scalar.
            Dim attr As H5AttributeId = H5A.open(datasetID, AttributeName)
            Dim dataSpaceID As H5DataSpaceId = H5A.getSpace(attr)
            Dim dims() As Int64 = H5S.getSimpleExtentDims(dataSpaceID)
            H5A.close(attr)
            H5D.close(datasetID)
            H5S.close(dataSpaceID)
            Return dims.Length
        ElseIf ExistsAsGroup(SetOrGroupName) Then
            Dim groupID As H5GroupId = H5G.open(FileId, SetOrGroupName)
            Dim attr As H5AttributeId = H5A.open(groupID, AttributeName)
            Dim dataSpaceID As H5DataSpaceId = H5A.getSpace(attr)
            Dim dims() As Int64 = H5S.getSimpleExtentDims(dataSpaceID)
            H5A.close(attr)
            H5G.close(groupID)
            H5S.close(dataSpaceID)
            Return dims.Length
        End If

        Throw New Exception("ERROR: dataset " & SetOrGroupName & " not found in GetNDims.")

    End Function


    Public Function GetNumAttributes(ByVal datasetOrGroupName As String) As Integer

        If _logAllowed Then LogOperation("Get Number of Attributes: " & datasetOrGroupName)


        Dim ret As Integer = 0

        If ExistsAsDataset(datasetOrGroupName) Then
            Dim datasetID As H5DataSetId = H5D.open(FileId, datasetOrGroupName)
            ' nAttributes comes from the object info, so no attribute names are read.
            Dim objInfo As H5ObjectInfo = H5O.getInfo(datasetID)
            ret = objInfo.nAttributes
            H5D.close(datasetID)
        ElseIf ExistsAsGroup(datasetOrGroupName) Then
            Dim groupID As H5GroupId = H5G.open(FileId, datasetOrGroupName)
            Dim objInfo As H5ObjectInfo = H5O.getInfo(groupID)
            ret = objInfo.nAttributes
            H5G.close(groupID)
        Else
            Throw New Exception("Destination " & datasetOrGroupName & " doesn't exist in CreateAttribute.")
        End If
        Return ret
    End Function


    ''' <summary>
    ''' Worked numbers: 1000 rows of 4-byte values is 4000 bytes per column, and with
    ''' maxBytesPerWrite 10000 the ratio 2.5 rounds up to 3 columns. Rounding up means a chunk can
    ''' exceed the budget by less than one column.
    ''' </summary>
    Public Shared Function ColumnChunkSize(ByVal dsetHeight As Integer, ByVal dsetWidth As Integer, ByVal maxBytesPerWrite As Integer, ByVal bytesPerValue As Integer) As Integer
        '1-d case:  a dset with no columns cannot be chunk-ed, too small
        Dim bytesPerColumnInChunk As Integer = dsetHeight * bytesPerValue
        'number of columns per chunk must be at least 1.  This allows for dsets with a large number of rows.
        Dim ret As Integer = Math.Ceiling(maxBytesPerWrite / bytesPerColumnInChunk)
        'chunk span cannot be greater than actual span.
        ret = Math.Min(ret, dsetWidth)
        ' Always at least one column, even when dsetWidth is 0 or the budget is smaller than one
        ' column.
        ret = Math.Max(ret, 1)
        Return ret
    End Function
    ''' <summary>
    ''' The same rule applies across rows: 500 columns of 8-byte values is 4000 bytes per row, so a
    ''' 10000-byte budget gives 3 rows, capped at dsetHeight.
    ''' </summary>
    Public Shared Function RowChunkSize(ByVal dsetHeight As Integer, ByVal dsetWidth As Integer, ByVal maxBytesPerWrite As Integer, ByVal bytesPerValue As Integer) As Integer
        '1-d case:  a dset with no rows cannot be chunk-ed, too small
        Dim bytesPerRowInChunk As Integer = dsetWidth * bytesPerValue
        'number of rows per chunk must be at least 1.  This allows for dsets with a large number of columns.
        Dim ret As Integer = Math.Ceiling(maxBytesPerWrite / bytesPerRowInChunk)
        'chunk span cannot be greater than actual span.
        ret = Math.Min(ret, dsetHeight)
        ' Always at least one row, even when dsetHeight is 0.
        ret = Math.Max(ret, 1)
        Return ret
    End Function

    ''' <summary>
    ''' Get chunking information for a dataset
    ''' </summary>
    ''' <param name="dsetName">Full name of the dataset</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetChunkSize(ByVal dsetName As String) As Int64()

        If _logAllowed Then LogOperation("Get Chunk Size: " & dsetName)

        If ExistsAsDataset(dsetName) = False Then Throw New Exception("Dataset name " & dsetName & " does not exist in GetChunk.")
        Dim datasetID As H5DataSetId
        datasetID = H5D.open(FileId, dsetName)
        Dim fileSpaceID As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim dims() As Int64 = H5S.getSimpleExtentDims(fileSpaceID)

        Dim propId As H5PropertyListId = H5D.getCreatePropertyList(datasetID)

        Dim ret() As Int64
        Try
            ' Only a chunked layout has chunk dimensions. When getChunk raises
            ' H5PgetChunkException the result is an empty array, so Length = 0 marks a dataset
            ' without chunking.
            ret = H5P.getChunk(propId, dims.Length)
        Catch getChunkException As H5PgetChunkException
            ReDim ret(-1)
        End Try

        H5P.close(propId)
        H5D.close(datasetID)
        H5S.close(fileSpaceID)

        Return ret
    End Function


    ''' <summary>
    ''' Get list of subgroups from absolute path
    ''' </summary>
    ''' <param name="absolutePath">Group-path within the h5-file of which you want to know the subgroups</param>
    ''' <returns>List of subgroup names</returns>
    ''' <remarks>The returned names are nor absolute neither relative but just the name of the group</remarks>
    Public Function GetGroupNames(ByVal absolutePath As String) As List(Of String)

        If _logAllowed Then LogOperation("Get Group Names: " & absolutePath)

        Dim groupID As H5GroupId
        ' Both "/" and "" open the root group; any other path must exist as a link.
        If Not absolutePath = "/" And Not absolutePath = "" Then
            If H5L.Exists(FileId, absolutePath) = False Then
                Throw New Exception("GetSubgroups: " & absolutePath & " does not exist!")
            Else
                groupID = H5G.open(FileId, absolutePath)
            End If
        Else
            groupID = H5G.open(FileId, "/")
            absolutePath = "/"
        End If

        Dim grInfo As H5GInfo = H5G.getInfo(groupID)
        Dim numElements As Integer = grInfo.nLinks
        Dim groupnames As New List(Of String)
        ' i covers every link in the group, but only links whose target is a group are kept. The
        ' names are link names, not full paths.
        For i As Int64 = 0 To numElements - 1
            Dim objinfo As H5ObjectInfo = H5O.getInfoByIndex(FileId, absolutePath, H5IndexType.NAME, H5IterationOrder.INCREASING, i)
            If objinfo.objectType = H5ObjectType.GROUP Then
                groupnames.Add(H5L.getNameByIndex(FileId, absolutePath, H5IndexType.NAME, H5IterationOrder.INCREASING, i))
            End If
        Next

        H5G.close(groupID)

        Return groupnames
    End Function

    ''' <summary>
    ''' Get list of datasets from absolute path
    ''' </summary>
    ''' <param name="absolutePath">Group-path within the h5-file of which you want to know the datasets</param>
    ''' <returns>List of dataset names</returns>
    ''' <remarks>The returned names are not absolute nor relative but just the name of the dataset</remarks>
    Public Function GetDatasetNames(ByVal absolutePath As String) As List(Of String)
        If _logAllowed Then LogOperation("Get Dataset Names: " & absolutePath)


        Dim groupID As H5GroupId

        If Not absolutePath = "/" And Not absolutePath = "" Then
            If H5L.Exists(FileId, absolutePath) = False Then
                Throw New Exception("GetSubDatasets: " & absolutePath & " does not exist!")
            Else
                groupID = H5G.open(FileId, absolutePath)
            End If
        Else
            groupID = H5G.open(FileId, "/")
            absolutePath = "/"
        End If

        Dim grInfo As H5GInfo = H5G.getInfo(groupID)
        Dim numElements As Integer = grInfo.nLinks
        Dim datasetnames As New List(Of String)
        For i As Int64 = 0 To numElements - 1
            Dim objinfo As H5ObjectInfo = H5O.getInfoByIndex(FileId, absolutePath, H5IndexType.NAME, H5IterationOrder.INCREASING, i)
            ' Only links whose target is a dataset are kept.
            If objinfo.objectType = H5ObjectType.DATASET Then
                datasetnames.Add(H5L.getNameByIndex(FileId, absolutePath, H5IndexType.NAME, H5IterationOrder.INCREASING, i))
            End If
        Next

        H5G.close(groupID)

        Return datasetnames
    End Function

    ''' <summary>
    ''' Get the number of dimensions of a dataset
    ''' </summary>
    ''' <param name="DatasetName">Full name of dataset</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDatasetNDims(ByVal DatasetName As String) As Integer
        If _logAllowed Then LogOperation("Get Dataset NDims: " & DatasetName)

        ' Only the link is checked here; H5D.open below still needs it to lead to a dataset.
        If H5L.Exists(FileId, DatasetName) = False Then Throw New Exception("ERROR: dataset " & DatasetName & " not found in GetDatasetNDims.")

        Dim datasetID As H5DataSetId
        Dim DataspaceID As H5DataSpaceId
        Dim dims() As Int64

        datasetID = H5D.open(FileId, DatasetName)
        DataspaceID = H5D.getSpace(datasetID)
        dims = H5S.getSimpleExtentDims(DataspaceID)

        H5D.close(datasetID)
        H5S.close(DataspaceID)

        ' Length is the rank, so a scalar dataset gives 0.
        Return dims.Length

    End Function

    ''' <summary>
    ''' Get an array of dimension sizes for a dataset
    ''' </summary>
    ''' <param name="DatasetName">Full name of the dataset</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDatasetDimensions(ByVal DatasetName As String) As Int64()

        If _logAllowed Then LogOperation("Get Dataset Dimensions: " & DatasetName)

        Dim problem As Boolean = True

        If H5L.Exists(FileId, DatasetName) Then problem = False

        If problem = True Then Throw New Exception("ERROR: dataset " & DatasetName & " not found in GetNDims.")

        Dim datasetID As H5DataSetId
        Dim DataspaceID As H5DataSpaceId
        Dim dims() As Int64

        datasetID = H5D.open(FileId, DatasetName)
        DataspaceID = H5D.getSpace(datasetID)
        dims = H5S.getSimpleExtentDims(DataspaceID)

        H5D.close(datasetID)
        H5S.close(DataspaceID)

        ' One entry per dimension, outermost first.
        Return dims
    End Function


    ''' <summary>
    ''' Get the .Net Type of the object that is stored in the named dataset
    ''' </summary>
    ''' <param name="datasetName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDatasetType(ByVal datasetName As String) As Type

        If _logAllowed Then LogOperation("Get Dataset Type: " & datasetName)

        Dim datasetID1 As H5DataSetId
        Dim typeID1 As H5DataTypeId

        If ExistsAsDataset(datasetName) = False Then
            Throw New Exception("Source " & datasetName & " doesn't exist for GetDatasetType.")
        End If

        datasetID1 = H5D.open(FileId, datasetName)
        typeID1 = H5D.getType(datasetID1)


        ' Passing 0 returns the element type, for example Double for a two-dimensional double
        ' dataset rather than Double(,).
        Dim ret As Type = TypeConvert(typeID1, 0)

        H5T.close(typeID1)
        H5D.close(datasetID1)

        Return ret
    End Function

#End Region

#Region "Exists As"

    ''' <summary>
    ''' Determins whether or not a group exists along a given path, with the given name.
    ''' </summary>
    ''' <param name="absolutePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExistsAsGroup(ByVal absolutePath As String) As Boolean
        If _logAllowed Then LogOperation("Exists As Group: " & absolutePath)

        ' Also True for "/", since the root resolves as a group.
        Return ObjectTypeExists(absolutePath, H5ObjectType.GROUP)
    End Function

    ''' <summary>
    ''' Determins whether or not a dataset exists along a given path, with the given name.
    ''' </summary>
    ''' <param name="absolutePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExistsAsDataset(ByVal absolutePath As String) As Boolean

        If _logAllowed Then LogOperation("Exists as Dataset: " & absolutePath)

        Return ObjectTypeExists(absolutePath, H5ObjectType.DATASET)
    End Function

    ''' <summary>
    ''' Determines whether or not the last item on the path is the specified object type (group or dataset).
    ''' </summary>
    ''' <param name="absolutePath"></param>
    ''' <param name="dsetOrGroup"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ObjectTypeExists(ByVal absolutePath As String, ByVal dsetOrGroup As H5ObjectType) As Boolean


        ' PathExists is checked first so getInfoByName is only called on a path that resolves.
        If Not PathExists(absolutePath) Then Return False
        Dim objinfo As H5ObjectInfo = H5O.getInfoByName(FileId, absolutePath)

        If objinfo.objectType = dsetOrGroup Then Return True

        Return False
    End Function

    Private Function PathExists(ByVal path As String) As Boolean
        ' An empty path is never an object, which also keeps ExistsAsGroup and ExistsAsDataset
        ' false for "".
        If path = "" Then Return False

        ' "/a//b/" splits to "", "a", "", "b", "", and StripEmpty leaves "a", "b", so the loop
        ' tests "a" and then "a/b". A path of just "/" leaves no components, the loop does not
        ' run, and the root counts as existing.
        Dim newPath() As String = path.Split("/"c)
        StripEmpty(newPath)

        Dim currentPath As String = ""
        For Each element As String In newPath
            If currentPath.Length > 0 Then currentPath &= "/"
            currentPath &= element

            'does this object exist in the file?
            Try
                ' Each prefix is checked in turn because H5L.Exists needs every intermediate link
                ' to exist. A missing middle component gives False, and any library error is
                ' caught and also returned as False.
                If Not H5L.Exists(FileId, currentPath) Then Return False
            Catch ex As Exception
                Return False
            End Try

        Next

        Return True

    End Function

#End Region


#Region "Read Single-Valued Attributes"

    ''' <summary>
    ''' Read single-valued attribute
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="SetOrGroupName">Full name of the Group or DataSet where this </param>
    ''' <param name="AttributeName">Name of Attribute to be read</param>
    ''' <param name="values">Output BY REF</param>
    ''' <remarks></remarks>
    Public Sub ReadAttributeScalar(Of T)(ByVal SetOrGroupName As String, ByVal AttributeName As String, ByRef values As T)

        If _logAllowed Then LogOperation("Read Attribute Scalar " & GetType(T).ToString & ": " & SetOrGroupName & ", " & AttributeName)

        Try
            ' The root is accepted without a link lookup; any other name must exist as a link.
            If SetOrGroupName = "/" OrElse H5L.Exists(FileId, SetOrGroupName) Then
            Else
                Throw New Exception("ERROR: dataset " & SetOrGroupName & " not found in GetDataset.")
            End If
        Catch ex As Exception
            ' Any failure in the check, including the not-found exception above, is rethrown with
            ' this message.
            Throw New Exception("ERROR, illegal name parameter to ReadDataset: " & SetOrGroupName & ". Does this path exist?")
        End Try

        Dim attributeID As H5AttributeId = H5A.openByName(FileId, SetOrGroupName, AttributeName)
        Dim type1 As H5DataTypeId = H5A.getType(attributeID)
        Dim space1 As H5DataSpaceId = H5A.getSpace(attributeID)

        ' Clean closes the three handles and then throws the exception passed in, so each failed
        ' check ends the call without leaving handles open. A rank other than 0 means the
        ' attribute is not scalar.
        If H5S.getSimpleExtentNDims(space1) <> 0 Then Clean(attributeID, type1, space1, New Exception("Incorrect Dimensions in " & SetOrGroupName & "."))
        If Not TypeMatch(Of T)(type1) Then Clean(attributeID, type1, space1, New Exception("Incorrect Type in " & SetOrGroupName & "."))

        ' Strings are read as the raw fixed-size bytes of the stored type and decoded as ASCII, so
        ' any byte above 127 becomes "?".
        If GetType(T) Is GetType(String) Then
            Dim aa As ASCIIEncoding = New ASCIIEncoding()
            Dim size As Integer
            size = H5T.getSize(type1)
            Dim fs(size - 1) As Byte

            H5A.read(attributeID, type1, New H5Array(Of Byte)(fs))
            ' T is generic, so the String has to pass through Object before it can be cast to T.
            ' Trim removes NUL padding from both ends only. With size 8 and the bytes "abc"
            ' followed by five NULs, the result is "abc"; a NUL inside the text is kept.
            values = CType(DirectCast(aa.GetString(fs).Trim(Convert.ToChar(0)), Object), T)
        Else
            ' Non-string values are read through a one-element buffer.
            Dim temp(0) As T
            H5A.read(attributeID, type1, New H5Array(Of T)(temp))
            values = temp(0)
        End If

        Clean(attributeID, type1, space1, Nothing)

    End Sub

#End Region

#Region "Read Multi-Valued Attributes"

    Public Sub ReadAttribute(Of T)(ByVal SetOrGroupName As String, ByVal AttributeName As String, ByRef values() As T)

        If _logAllowed Then LogOperation("Read Attribute 1D " & GetType(T).ToString & ": " & SetOrGroupName & ", " & AttributeName)

        If Not PathExists(SetOrGroupName) Then Throw New Exception("Object " & SetOrGroupName & " doesnt exist.")
        ' GetAttributeNames raises when the object is neither a dataset nor a group, so both
        ' checks end in an exception.
        If Not GetAttributeNames(SetOrGroupName).Contains(AttributeName) Then Throw New Exception("Attribute " & AttributeName & " on " & SetOrGroupName & " does not exist.")

        Dim attributeID As H5AttributeId = H5A.openByName(FileId, SetOrGroupName, AttributeName)
        Dim type1 As H5DataTypeId = H5A.getType(attributeID)
        Dim space1 As H5DataSpaceId = H5A.getSpace(attributeID)
        Dim dims() As Int64 = H5S.getSimpleExtentDims(space1)

        ' values is resized before the rank and type checks, so it may already have been replaced
        ' when one of those checks then fails.
        RedimIfNecessary(values, dims)

        If H5S.getSimpleExtentNDims(space1) <> values.Rank Then Clean(attributeID, type1, space1, New Exception("Incorrect Dimensions in " & SetOrGroupName & "."))
        If Not TypeMatch(Of T)(type1) Then Clean(attributeID, type1, space1, New Exception("Incorrect Type in " & SetOrGroupName & "."))

        If values.GetType Is GetType(String()) Then 'string
            Dim aa As ASCIIEncoding = New ASCIIEncoding()
            Dim size As Integer
            size = H5T.getSize(type1)
            ' Each string gets one fixed-size slot: dims(0) slots of size bytes, with string x at
            ' bytes x*size to x*size+size-1.
            Dim ff(dims(0) * size - 1) As Byte

            H5A.read(attributeID, type1, New H5Array(Of Byte)(ff))

            For x As Integer = 0 To dims(0) - 1
                values(x) = CType(DirectCast(aa.GetString(ff, x * size, size).Trim(Convert.ToChar(0)), Object), T)
            Next
        Else
            H5A.read(attributeID, type1, New H5Array(Of T)(values))
        End If

        Clean(attributeID, type1, space1, Nothing)
    End Sub
    Public Sub ReadAttribute(Of T)(ByVal SetOrGroupName As String, ByVal AttributeName As String, ByRef values(,) As T)

        If _logAllowed Then LogOperation("Read Attribute 2D " & GetType(T).ToString & ": " & SetOrGroupName & ", " & AttributeName)

        If Not PathExists(SetOrGroupName) Then Throw New Exception("Object " & SetOrGroupName & " doesnt exist.")
        If Not GetAttributeNames(SetOrGroupName).Contains(AttributeName) Then Throw New Exception("Attribute " & AttributeName & " on " & SetOrGroupName & " does not exist.")


        Dim attributeID As H5AttributeId = H5A.openByName(FileId, SetOrGroupName, AttributeName)
        Dim type1 As H5DataTypeId = H5A.getType(attributeID)
        Dim space As H5DataSpaceId = H5A.getSpace(attributeID)
        Dim dims() As Int64 = H5S.getSimpleExtentDims(space)

        RedimIfNecessary(values, dims)

        If H5S.getSimpleExtentNDims(space) <> values.Rank Then Clean(attributeID, type1, space, New Exception("Incorrect Dimensions in " & SetOrGroupName & "."))
        If Not TypeMatch(Of T)(type1) Then Clean(attributeID, type1, space, New Exception("Incorrect Type in " & SetOrGroupName & "."))

        If values.GetType Is GetType(String(,)) Then 'string
            'Get length of buffer needed
            Dim aa As ASCIIEncoding = New ASCIIEncoding()
            Dim size As Integer = H5T.getSize(type1)
            Dim ff(,) As Byte = {}
            'dims() here is the full size of the string-containing dataset in x and y.  
            'I use this because it will always be large enough.
            'I use ff() below... so this has to be large enough to hold it all.
            ReDim ff(dims(0) - 1, dims(1) * size - 1)
            ' Row x of ff holds all dims(1) strings of that row back to back, so string (x, y)
            ' starts at byte column y*size.
            H5A.read(attributeID, type1, New H5Array(Of Byte)(ff))

            For x As Integer = 0 To dims(0) - 1
                For y As Integer = 0 To dims(1) - 1
                    Dim thisString(size - 1) As Byte
                    Dim bufferEnd As Integer

                    'This section finds the max length (in bytes) of this string.  
                    'If it is maxLen+1 or more, then a terminating character will be throw in, and it will correctly terminate.
                    '   If it is exactly maxLen, then without the buffering it will be problematic.  
                    'If it is greater than maxLen, then it is problematic and needs more buffer.
                    For bufferEnd = 0 To size - 1
                        If ff(x, y * size + bufferEnd) = 0 Then
                            'number 0 here is an NULL character, which indicates the end of the string.  ASCII (most likely) requires this.
                            Exit For
                        Else
                            thisString(bufferEnd) = ff(x, y * size + bufferEnd)
                        End If
                    Next

                    values(x, y) = CType(DirectCast(aa.GetString(thisString, 0, bufferEnd), Object), T)
                Next
            Next
        Else
            H5A.read(attributeID, type1, New H5Array(Of T)(values))
        End If

        Clean(attributeID, type1, space, Nothing)

    End Sub
    Public Sub ReadAttribute(Of T)(ByVal SetOrGroupName As String, ByVal AttributeName As String, ByRef values(,,) As T)


        If _logAllowed Then LogOperation("Read Attribute 3D " & GetType(T).ToString & ": " & SetOrGroupName & ", " & AttributeName)

        ' Strings are refused before any handle is opened.
        If GetType(T) Is GetType(String) Then Throw New Exception("Strings not supported for 3d datasets")

        If Not PathExists(SetOrGroupName) Then Throw New Exception("Object " & SetOrGroupName & " doesnt exist.")
        If Not GetAttributeNames(SetOrGroupName).Contains(AttributeName) Then Throw New Exception("Attribute " & AttributeName & " on " & SetOrGroupName & " does not exist.")

        Dim attributeID As H5AttributeId = H5A.openByName(FileId, SetOrGroupName, AttributeName)
        Dim type1 As H5DataTypeId = H5A.getType(attributeID)
        Dim space As H5DataSpaceId = H5A.getSpace(attributeID)
        Dim dims() As Int64 = H5S.getSimpleExtentDims(space)

        RedimIfNecessary(values, dims)

        If H5S.getSimpleExtentNDims(space) <> values.Rank Then Clean(attributeID, type1, space, New Exception("Incorrect Dimensions in " & SetOrGroupName & "."))
        If Not TypeMatch(Of T)(type1) Then Clean(attributeID, type1, space, New Exception("Incorrect Type in " & SetOrGroupName & "."))

        H5A.read(attributeID, type1, New H5Array(Of T)(values))

        Clean(attributeID, type1, space, Nothing)
    End Sub

    ''' <summary>
    ''' False covers a missing object or attribute and any read failure. value is assigned only when
    ''' the read succeeds.
    ''' </summary>
    Public Function TryReadAttributeScalar(Of T)(ByVal setOrGroupName As String, ByVal attributeName As String, ByRef value As T) As Boolean
        If _logAllowed Then LogOperation("TryReadAttributeScalar " & GetType(T).ToString & ": " & setOrGroupName & ", " & attributeName)

        Try
            If PathExists(setOrGroupName) AndAlso GetAttributeNames(setOrGroupName).Contains(attributeName) Then
                ReadAttributeScalar(Of T)(setOrGroupName, attributeName, value)
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Any exception gives False, including a type mismatch found after values was resized, so
    ''' values may not keep its old contents.
    ''' </summary>
    Public Function TryReadAttribute(Of T)(ByVal setOrGroupName As String, ByVal attributeName As String, ByRef values() As T) As Boolean
        If _logAllowed Then LogOperation("TryReadAttribute 1D " & GetType(T).ToString & ": " & setOrGroupName & ", " & attributeName)

        Try
            If PathExists(setOrGroupName) AndAlso GetAttributeNames(setOrGroupName).Contains(attributeName) Then
                ReadAttribute(Of T)(setOrGroupName, attributeName, values)
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function TryReadAttribute(Of T)(ByVal setOrGroupName As String, ByVal attributeName As String, ByRef values(,) As T) As Boolean
        If _logAllowed Then LogOperation("TryReadAttribute 2D " & GetType(T).ToString & ": " & setOrGroupName & ", " & attributeName)

        Try
            If PathExists(setOrGroupName) AndAlso GetAttributeNames(setOrGroupName).Contains(attributeName) Then
                ReadAttribute(Of T)(setOrGroupName, attributeName, values)
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function TryReadAttribute(Of T)(ByVal setOrGroupName As String, ByVal attributeName As String, ByRef values(,,) As T) As Boolean
        If _logAllowed Then LogOperation("TryReadAttribute 3D " & GetType(T).ToString & ": " & setOrGroupName & ", " & attributeName)

        Try
            If PathExists(setOrGroupName) AndAlso GetAttributeNames(setOrGroupName).Contains(attributeName) Then
                ReadAttribute(Of T)(setOrGroupName, attributeName, values)
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A stored double or int does not match Single, so such attributes also return defaultValue,
    ''' which is NaN unless given.
    ''' </summary>
    Public Function TryReadSingleAttributeScalar(ByVal setOrGroupName As String, ByVal attributeName As String, Optional ByVal defaultValue As Single = Single.NaN) As Single
        If _logAllowed Then LogOperation("TryReadSingleAttributeScalar: " & setOrGroupName & ", " & attributeName)

        Try
            If (ExistsAsDataset(setOrGroupName) OrElse ExistsAsGroup(setOrGroupName)) AndAlso GetAttributeNames(setOrGroupName).Contains(attributeName) Then
                Dim value As Single
                ReadAttributeScalar(Of Single)(setOrGroupName, attributeName, value)
                Return value
            End If
            Return defaultValue
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function

    Public Function TryReadStringAttributeScalar(ByVal setOrGroupName As String, ByVal attributeName As String, Optional ByVal defaultValue As String = "") As String
        If _logAllowed Then LogOperation("TryReadStringAttributeScalar: " & setOrGroupName & ", " & attributeName)

        Try
            If (ExistsAsDataset(setOrGroupName) OrElse ExistsAsGroup(setOrGroupName)) AndAlso GetAttributeNames(setOrGroupName).Contains(attributeName) Then
                Dim value As String = defaultValue
                ReadAttributeScalar(Of String)(setOrGroupName, attributeName, value)
                Return value
            End If
            Return defaultValue
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function

    ''' <summary>
    ''' With the default of Nothing, any failure returns Nothing.
    ''' </summary>
    Public Function TryReadStringAttribute1D(ByVal setOrGroupName As String, ByVal attributeName As String, Optional ByVal defaultValue As String() = Nothing) As String()
        If _logAllowed Then LogOperation("TryReadStringAttribute1D: " & setOrGroupName & ", " & attributeName)

        Try
            If (ExistsAsDataset(setOrGroupName) OrElse ExistsAsGroup(setOrGroupName)) AndAlso GetAttributeNames(setOrGroupName).Contains(attributeName) Then
                Dim value As String() = defaultValue
                ReadAttribute(Of String)(setOrGroupName, attributeName, value)
                Return value
            End If
            Return defaultValue
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function


#End Region

#Region "Read a dataset from the file"

    ''' <summary>
    ''' Read single-dimensioned dataset from the file
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="dsetName">Absolute path of the dataset to be read (incl. name of the dataset itself)</param>
    ''' <param name="values">Output BY REF</param>
    ''' <remarks></remarks>
    Public Sub ReadDataset(Of T)(ByVal dsetName As String, ByRef values() As T)
        If _logAllowed Then LogOperation("Read Dataset 1D " & GetType(T).ToString & ": " & dsetName)

        Try
            If H5L.Exists(FileId, dsetName) = False Then Throw New Exception("ERROR: dataset " & dsetName & " not found in GetDataset.")
        Catch ex As Exception
            Throw New Exception("ERROR, illegal name parameter to ReadDataset: " & dsetName & ". Does this path exist?")
        End Try

        Dim datasetID As H5DataSetId = H5D.open(FileId, dsetName)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)
        Dim space As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim dims() As Int64 = H5S.getSimpleExtentDims(space)

        ' RedimIfNecessary throws first if the dataset is not one-dimensional.
        RedimIfNecessary(values, dims)

        ' With zero elements the type and rank checks are skipped as well, so an empty dataset of
        ' any type returns an empty array without error.
        If values.Count <= 0 Then
            'empty dataset, nothing to read
        Else
            If H5S.getSimpleExtentNDims(space) <> values.Rank Then Clean(datasetID, type1, space, New Exception("Incorrect Dimensions in " & dsetName & "."))
            If Not TypeMatch(Of T)(type1) Then Clean(datasetID, type1, space, New Exception("Incorrect Type in " & dsetName & "."))

            If values.GetType Is GetType(String()) Then 'string
                Dim aa As ASCIIEncoding = New ASCIIEncoding()
                Dim size As Integer
                size = H5T.getSize(type1)
                ' Each string gets one fixed-size slot. With 3 strings of size 4 the buffer is 12
                ' bytes, and string 1 sits in bytes 4 to 7.
                Dim ff(dims(0) * size - 1) As Byte

                H5D.read(datasetID, type1, New H5Array(Of Byte)(ff))

                For x As Integer = 0 To dims(0) - 1
                    Dim thisString(size - 1) As Byte
                    Dim bufferEnd As Integer

                    'This section finds the max length (in bytes) of this string.  
                    'If it is maxLen+1 or more, then a terminating character will be throw in, and it will correctly terminate.
                    '   If it is exactly maxLen, then without the buffering it will be problematic.  
                    'If it is greater than maxLen, then it is problematic and needs more buffer.
                    For bufferEnd = 0 To size - 1
                        If ff(x * size + bufferEnd) = 0 Then
                            'number 0 here is an NULL character, which indicates the end of the string.  ASCII (most likely) requires this.
                            Exit For
                        Else
                            thisString(bufferEnd) = ff(x * size + bufferEnd)
                        End If
                    Next

                    values(x) = CType(DirectCast(aa.GetString(thisString, 0, bufferEnd), Object), T)
                Next
            Else
                H5D.read(datasetID, type1, New H5Array(Of T)(values))
            End If
        End If

        Clean(datasetID, type1, space, Nothing)
    End Sub

    ''' <summary>
    ''' Read two-dimensioned dataset from the file
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="dsetName">Absolute path of the dataset to be read (incl. name of the dataset itself)</param>
    ''' <param name="values">Output BY REF</param>
    ''' <remarks></remarks>
    Public Sub ReadDataset(Of T)(ByVal dsetName As String, ByRef values(,) As T)
        If _logAllowed Then LogOperation("Read Dataset 2D " & GetType(T).ToString, dsetName)

        Try
            If H5L.Exists(FileId, dsetName) = False Then Throw New Exception("ERROR: dataset " & dsetName & " not found in GetDataset.")
        Catch ex As Exception
            Throw New Exception("ERROR, illegal name parameter to ReadDataset: " & dsetName & ". Does this path exist?")
        End Try

        Dim datasetID As H5DataSetId = H5D.open(FileId, dsetName)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)
        Dim space As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim dims() As Int64 = H5S.getSimpleExtentDims(space)

        RedimIfNecessary(values, dims)

        If H5S.getSimpleExtentNDims(space) <> values.Rank Then Clean(datasetID, type1, space, New Exception("Incorrect Dimensions in " & dsetName & "."))
        If Not TypeMatch(Of T)(type1) Then Clean(datasetID, type1, space, New Exception("Incorrect Type in " & dsetName & "."))

        If values.GetType Is GetType(String(,)) Then 'string

            'Get length of buffer needed
            Dim aa As ASCIIEncoding = New ASCIIEncoding()
            Dim size As Integer = H5T.getSize(type1)
            Dim ff(,) As Byte = {}
            'dims() here is the full size of the string-containing dataset in x and y.  
            'I use this because it will always be large enough.
            'I use ff() below... so this has to be large enough to hold it all.
            ReDim ff(dims(0) - 1, dims(1) * size - 1)
            H5D.read(datasetID, type1, New H5Array(Of Byte)(ff))

            For x As Integer = 0 To dims(0) - 1
                For y As Integer = 0 To dims(1) - 1
                    Dim thisString(size - 1) As Byte
                    Dim bufferEnd As Integer

                    'This section finds the max length (in bytes) of this string.  
                    'If it is maxLen+1 or more, then a terminating character will be throw in, and it will correctly terminate.
                    '   If it is exactly maxLen, then without the buffering it will be problematic.  
                    'If it is greater than maxLen, then it is problematic and needs more buffer.
                    For bufferEnd = 0 To size - 1
                        If ff(x, y * size + bufferEnd) = 0 Then
                            'number 0 here is an NULL character, which indicates the end of the string.  ASCII (most likely) requires this.
                            Exit For
                        Else
                            thisString(bufferEnd) = ff(x, y * size + bufferEnd)
                        End If
                    Next

                    values(x, y) = CType(DirectCast(aa.GetString(thisString, 0, bufferEnd), Object), T)
                Next
            Next
        Else
            H5D.read(datasetID, type1, New H5Array(Of T)(values))
        End If

        Clean(datasetID, type1, space, Nothing)
    End Sub

    ''' <summary>
    ''' Read three-dimensioned dataset from the file
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="dsetName">Absolute path of the dataset to be read (incl. name of the dataset itself)</param>
    ''' <param name="values">Output BY REF</param>
    ''' <remarks></remarks>
    Public Sub ReadDataset(Of T)(ByVal dsetName As String, ByRef values(,,) As T)
        If _logAllowed Then LogOperation("Read Dataset 3D " & GetType(T).ToString & ": " & dsetName)

        Try
            If H5L.Exists(FileId, dsetName) = False Then Throw New Exception("ERROR: dataset " & dsetName & " not found in GetDataset.")
        Catch ex As Exception
            Throw New Exception("ERROR, illegal name parameter to ReadDataset: " & dsetName & ". Does this path exist?")
        End Try

        Dim datasetID As H5DataSetId = H5D.open(FileId, dsetName)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)
        Dim space As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim dims() As Int64 = H5S.getSimpleExtentDims(space)

        RedimIfNecessary(values, dims)

        If H5S.getSimpleExtentNDims(space) <> values.Rank Then Clean(datasetID, type1, space, New Exception("Incorrect Dimensions in " & dsetName & "."))
        If Not TypeMatch(Of T)(type1) Then Clean(datasetID, type1, space, New Exception("Incorrect Type in " & dsetName & "."))

        H5D.read(datasetID, type1, New H5Array(Of T)(values))

        Clean(datasetID, type1, space, Nothing)
    End Sub

#End Region

#Region "Read data from dataset"

    'ReadRows gets multiple rows of a dataset from the file

    Public Sub ReadRows(Of T)(ByVal dsetName As String, ByVal row As Integer, ByRef values(,) As T)
        ' A single row comes back as a two-dimensional array of one row by the dataset width.
        ReadRows(dsetName, row, 1, values)
    End Sub
    Public Sub ReadRows(Of T)(ByVal dsetName As String, ByVal startRow As Integer, ByVal numRows As Integer, ByRef values(,) As T)

        If _logAllowed Then LogOperation("Read Rows " & GetType(T).ToString & ": " & dsetName & ", startrow: " & startRow.ToString & ", numrows: " & numRows.ToString)

        If numRows <= 0 Then Throw New Exception("Must have a positive number for numRows for dataset: " & dsetName)
        If startRow < 0 Then Throw New Exception("Must have a non-negative number for startRow: " & dsetName)

        ' The placeholder exists so that values.Rank can be read below without a null reference.
        ' The array is replaced further down whenever its shape differs from the requested block.
        If values Is Nothing Then Init(values)

        Dim datasetID As H5DataSetId = H5D.open(FileId, dsetName)
        Dim oldSpaceID As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)
        Dim currentDsetDimensions() As Int64 = H5S.getSimpleExtentDims(oldSpaceID)

        If Not TypeMatch(Of T)(type1) Then Clean(datasetID, type1, oldSpaceID, New Exception("Incorrect Type in " & dsetName & "."))
        ' Example: with 10 rows, startRow 7 and numRows 3 reads rows 7 to 9, while numRows 4 fails
        ' the next check.
        If startRow + 1 > currentDsetDimensions(0) Then Clean(datasetID, type1, oldSpaceID, New Exception("Start row is beyond extent of dataset: " & dsetName))
        If numRows > currentDsetDimensions(0) - startRow Then Clean(datasetID, type1, oldSpaceID, New Exception("Start row + number of rows goes beyond extent of dataset: " & dsetName))

        'Creates a temporary data storage space that is the same dimensionality as the datset in question,
        'but is restricted to the requested rows.  
        Dim rank As Integer = values.Rank
        ' The dataset is treated as two-dimensional. The block is numRows rows by the full dataset
        ' width, and the memory space has exactly that shape.
        Dim dims(rank - 1) As Int64
        dims(0) = numRows
        dims(1) = currentDsetDimensions(1)
        Dim newSpaceID As H5DataSpaceId = H5S.create_simple(rank, dims)

        Dim xferPropertyList As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)

        'Define row offset from which data will be extracted
        Dim start(rank - 1) As Int64
        start(0) = startRow
        start(1) = 0

        ' The output is always numRows by the dataset width; a caller's array of that shape is
        ' filled in place.
        If values Is Nothing OrElse values.GetLength(0) <> dims(0) OrElse values.GetLength(1) <> dims(1) Then ReDim values(dims(0) - 1, dims(1) - 1)

        'Selects a hyperslab region to add to the current selected region.
        H5S.selectHyperslab(oldSpaceID, H5S.SelectOperator.SET, start, dims)
        'read(dataset ID, type, memory slab ID, file slab ID, xfer property list ID, the buffer we read into)
        H5D.read(datasetID, type1, newSpaceID, oldSpaceID, xferPropertyList, New H5Array(Of T)(values))

        ' This overload also closes the memory space and transfer list, which exist only once the
        ' checks above have passed. The earlier failures use the three-handle Clean.
        Clean(datasetID, oldSpaceID, type1, newSpaceID, xferPropertyList, Nothing)
    End Sub


    ''' <summary>
    ''' Read rows of data from dataset, must be string, slightly faster than calling ReadRow() multiple times
    ''' </summary>
    ''' <param name="dsetName">Full name of dataset in file</param>
    ''' <param name="startRow">First row to be read (zero-based)</param>
    ''' <param name="numRows">Number of rows to be read</param>
    ''' <param name="values">Output BY REF</param>
    ''' <remarks></remarks>
    Public Sub ReadStringRows(ByVal dsetName As String, ByVal startRow As Integer, ByVal numRows As Integer, ByRef values(,) As String)

        If _logAllowed Then LogOperation("Read String Rows: " & dsetName & ", startrow: " & startRow.ToString & ", numrows: " & numRows.ToString)

        If numRows <= 0 Then Throw New Exception("Must have a positive number for numRows for dataset: " & dsetName)
        If startRow < 0 Then Throw New Exception("Must have a non-negative number for startRow: " & dsetName)

        If values Is Nothing Then Init(values)

        Dim datasetID As H5DataSetId = H5D.open(FileId, dsetName)
        Dim oldSpaceID As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)
        Dim currentDsetDimensions() As Int64 = H5S.getSimpleExtentDims(oldSpaceID)

        If startRow + 1 > currentDsetDimensions(0) Then Clean(datasetID, type1, oldSpaceID, New Exception("Start row is beyond extent of dataset: " & dsetName))
        If numRows > currentDsetDimensions(0) - startRow Then Clean(datasetID, type1, oldSpaceID, New Exception("Start row + number of rows goes beyond extent of dataset: " & dsetName))

        'Creates a temporary data storage space that is the same dimensionality as the datset in question,
        'but is restricted to the requested rows.  
        Dim rank As Integer = values.Rank
        Dim dims(rank - 1) As Int64
        dims(0) = numRows
        dims(1) = currentDsetDimensions(1)
        Dim newSpaceID As H5DataSpaceId = H5S.create_simple(rank, dims)

        Dim xferPropertyList As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)

        'Define row offset from which data will be extracted
        Dim start(rank - 1) As Int64
        start(0) = startRow
        start(1) = 0

        If values Is Nothing OrElse values.GetLength(0) <> dims(0) OrElse values.GetLength(1) <> dims(1) Then ReDim values(dims(0) - 1, dims(1) - 1)

        'Selects a hyperslab region to add to the current selected region.
        H5S.selectHyperslab(oldSpaceID, H5S.SelectOperator.SET, start, dims)

        Dim aa As New ASCIIEncoding
        Dim size As Integer
        size = H5T.getSize(type1)
        ' Strings are read as raw bytes without TypeMatch, so the stored type's size alone fixes
        ' the slot width. With size 16, column 2 of a row is bytes 32 to 47.
        Dim input(dims(0) - 1, (dims(1) * size) - 1) As Byte

        H5D.read(datasetID, type1, newSpaceID, oldSpaceID, xferPropertyList, New H5Array(Of Byte)(input))

        For row = 0 To dims(0) - 1
            For col = 0 To dims(1) - 1
                Dim temp(size - 1) As Byte
                Dim inChar As Integer
                For inChar = 0 To size - 1
                    If input(row, col * size + inChar) = 0 Then
                        Exit For
                    Else
                        temp(inChar) = input(row, col * size + inChar)
                    End If
                Next
                ' inChar stops at the first NUL, or at size when the slot has none, so it is the
                ' string's length in bytes.
                values(row, col) = aa.GetString(temp, 0, inChar)
            Next
        Next

        Clean(datasetID, oldSpaceID, type1, newSpaceID, xferPropertyList, Nothing)
    End Sub

    'ReadColumns gets multiple columns of a dataset from the file
    'These functions are analogous to the read rows functions but read a dataset column-by-column rather than row-by-row

    ''' <summary>
    ''' Read one column from a dataset  
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="dsetName">Absolute path of dataset to be read</param>
    ''' <param name="startCol">Zero-based column to be read</param>
    ''' <param name="values">Output BY REF</param>
    ''' <remarks></remarks>
    Public Sub ReadColumns(Of T)(ByVal dsetName As String, ByVal startCol As Integer, ByRef values(,) As T)
        ' A single column comes back as a two-dimensional array of the dataset height by one
        ' column.
        ReadColumns(dsetName, startCol, 1, values)
    End Sub

    ''' <summary>
    ''' Read a number of columns from a dataset  
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="dsetName">Absolute path of dataset to be read</param>
    ''' <param name="startCol">Zero-based column to be read</param>
    ''' <param name="numCols">Number of columns to be read</param>
    ''' <param name="values">Output BY REF</param>
    ''' <remarks></remarks>
    Public Sub ReadColumns(Of T)(ByVal dsetName As String, ByVal startCol As Integer, ByVal numCols As Integer, ByRef values(,) As T)

        If _logAllowed Then LogOperation("Read Columns " & GetType(T).ToString & ": " & dsetName & ", startCol: " & startCol.ToString & ", numCols: " & numCols.ToString)

        If numCols <= 0 Then Throw New Exception("Must have a positive number for numCols for dataset: " & dsetName)
        If startCol < 0 Then Throw New Exception("Must have a non-negative number for startCol for dataset: " & dsetName)

        If values Is Nothing Then Init(values)

        Dim datasetID As H5DataSetId = H5D.open(FileId, dsetName)
        Dim oldSpaceID As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)
        Dim currentDsetDimensions() As Int64 = H5S.getSimpleExtentDims(oldSpaceID)

        If Not TypeMatch(Of T)(type1) Then Clean(datasetID, type1, oldSpaceID, New Exception("Incorrect Type in " & dsetName & "."))
        If currentDsetDimensions.Length <> 2 Then Clean(datasetID, type1, oldSpaceID, New Exception("Incorrect rank in ReadColumns for " & dsetName))
        If startCol + 1 > currentDsetDimensions(1) Then Clean(datasetID, type1, oldSpaceID, New Exception("Start Column is beyond extent of dataset: " & dsetName))
        If numCols > currentDsetDimensions(1) - startCol Then Clean(datasetID, type1, oldSpaceID, New Exception("Start column + number of cols goes beyond extent of dataset: " & dsetName))

        Dim rank As Integer = values.Rank
        Dim dims(rank - 1) As Int64
        ' Every column read spans all rows of the dataset.
        dims(0) = currentDsetDimensions(0)
        dims(1) = numCols
        Dim newSpaceID As H5DataSpaceId = H5S.create_simple(rank, dims)

        Dim xferPropertyList As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)

        Dim start(rank - 1) As Int64
        start(0) = 0
        start(1) = startCol


        If values Is Nothing OrElse values.GetLength(0) <> dims(0) OrElse values.GetLength(1) <> dims(1) Then ReDim values(dims(0) - 1, dims(1) - 1)

        H5S.selectHyperslab(oldSpaceID, H5S.SelectOperator.SET, start, dims)
        H5D.read(datasetID, type1, newSpaceID, oldSpaceID, xferPropertyList, New H5Array(Of T)(values))

        Clean(datasetID, oldSpaceID, type1, newSpaceID, xferPropertyList, Nothing)

    End Sub


    ''' <summary>
    ''' Read multiple columns from a dataset 
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="DatasetName">Absolute path of dataset to be read</param>
    ''' <param name="StartColumns">Zero-based columns to be read</param>
    ''' <param name="Values">Output BY REF</param>
    ''' <remarks></remarks>
    Public Sub ReadColumns(Of T)(ByVal DatasetName As String, ByVal StartColumns As List(Of Integer), ByRef Values(,) As T)
        'Read multiple columns of values from the source, any number can be read at once, and will speed memory access significantly versus multiple calls to read single columns, especially for large sets and widely-spaced columns

        Dim NumColumns As New List(Of Integer)
        ' Capacity only preallocates the list; each start column gets a count of 1 below.
        NumColumns.Capacity = StartColumns.Capacity

        For n = 1 To StartColumns.Count
            NumColumns.Add(1)
        Next
        ReadColumns(DatasetName, StartColumns, NumColumns, Values)

    End Sub

    ''' <summary>
    ''' Read multiple columns from a dataset 
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="DatasetName">Absolute path of dataset to be read</param>
    ''' <param name="StartColumns">Zero-based columns to be read</param>
    ''' <param name="NumColumns">Number of columns to be read for each item in StartColumns</param>
    ''' <param name="Values">Output BY REF</param>
    ''' <remarks></remarks>
    Public Sub ReadColumns(Of T)(ByVal DatasetName As String, ByVal StartColumns As List(Of Integer), ByVal NumColumns As List(Of Integer), ByRef Values(,) As T)

        If _logAllowed Then LogOperation("MultiReadColumns " & GetType(T).ToString & ": " & DatasetName)

        If Values Is Nothing Then Init(Values)

        Dim datasetID As H5DataSetId = H5D.open(FileId, DatasetName)
        Dim oldSpaceID As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)

        If Not TypeMatch(Of T)(type1) Then Clean(datasetID, type1, oldSpaceID, New Exception("Incorrect Type in " & DatasetName & "."))

        Dim currentDsetDimensions() As Int64 = H5S.getSimpleExtentDims(oldSpaceID)

        'Assumes that there is a both an x and y value
        If currentDsetDimensions.Length <> 2 Then Clean(datasetID, type1, oldSpaceID, New Exception("Incorrect rank in MultiReadColumns for " & DatasetName))

        Dim numRows As Int64 = currentDsetDimensions(0)

        ' Clearing the selection lets the loop build the union from nothing. The first range uses
        ' SET and every later range uses B_OR.
        H5S.selectNone(oldSpaceID)

        Dim rank As Integer = Values.Rank

        Dim dims(rank - 1) As Int64
        Dim startXY(rank - 1) As Int64
        Dim chunkSize(rank - 1) As Int64

        dims(0) = numRows
        For i = 0 To StartColumns.Count - 1
            If StartColumns(i) + 1 > currentDsetDimensions(1) Then Clean(datasetID, type1, oldSpaceID, New Exception("Start column is beyond extent of dataset: " & DatasetName))
            If NumColumns(i) > currentDsetDimensions(1) - StartColumns(i) Then Clean(datasetID, type1, oldSpaceID, New Exception("Start column + number of cols goes beyond extent of dataset: " & DatasetName))

            ' The memory width is the sum of all NumColumns entries, so the ranges must not
            ' overlap. B_OR merges shared columns, and the file selection would then hold fewer
            ' elements than the memory space sized here.
            dims(1) += NumColumns(i)
            startXY(0) = 0
            startXY(1) = StartColumns(i)
            chunkSize(0) = numRows
            chunkSize(1) = NumColumns(i)
            Dim selectType As H5S.SelectOperator = If(i = 0, H5S.SelectOperator.SET, H5S.SelectOperator.B_OR)
            ' HDF5 reads a hyperslab union in file order, not in the order the ranges were added,
            ' so Values gets the selected columns left to right as they lie in the dataset. With
            ' StartColumns {5, 2} and one column each, Values(r, 0) holds file column 2 and
            ' Values(r, 1) holds file column 5.
            H5S.selectHyperslab(oldSpaceID, selectType, startXY, chunkSize)
        Next

        If Values Is Nothing OrElse Values.GetLength(0) <> dims(0) OrElse Values.GetLength(1) <> dims(1) Then ReDim Values(dims(0) - 1, dims(1) - 1)

        Dim newSpaceID As H5DataSpaceId = H5S.create_simple(rank, dims)
        Dim xferPropertyList As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)

        H5D.read(datasetID, type1, newSpaceID, oldSpaceID, xferPropertyList, New H5Array(Of T)(Values))

        Clean(datasetID, oldSpaceID, type1, newSpaceID, xferPropertyList, Nothing)

    End Sub


#End Region

#Region "Read Elements"

    ''' <summary>
    ''' Read elements from an array
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="DatasetName"></param>
    ''' <param name="startElement"></param>
    ''' <param name="numElements"></param>
    ''' <param name="values"></param>
    ''' <remarks></remarks>
    Public Sub ReadElements(Of T)(ByVal DatasetName As String, ByVal startElement As Integer, ByVal numElements As Integer, ByRef values() As T)

        If _logAllowed Then LogOperation("Read Elements " & GetType(T).ToString & ": " & DatasetName & ", startElement: " & startElement.ToString & ", numElements: " & numElements.ToString)

        If numElements <= 0 Then Throw New Exception("Must have a positive number for numElements for dataset: " & DatasetName)
        If startElement < 0 Then Throw New Exception("Must have a non-negative number for startElement for dataset: " & DatasetName)

        If values Is Nothing Then Init(values)

        Dim datasetID As H5DataSetId = H5D.open(FileId, DatasetName)
        Dim oldSpaceID As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)
        Dim currentDsetDimensions() As Int64 = H5S.getSimpleExtentDims(oldSpaceID)

        '1d dataset check
        If currentDsetDimensions.Length <> 1 Then Clean(datasetID, type1, oldSpaceID, New Exception("Incorrect rank in ReadElements for dataset " & DatasetName & ". (It's not 1-dimensional)"))

        If Not TypeMatch(Of T)(type1) Then Clean(datasetID, type1, oldSpaceID, New Exception("Incorrect Type in " & DatasetName & "."))

        ' Example: with 10 elements, start 8 and count 2 reads elements 8 and 9, while count 3
        ' fails the next check.
        If startElement + 1 > currentDsetDimensions(0) Then Clean(datasetID, type1, oldSpaceID, New Exception("Start Element is beyond extent of dataset: " & DatasetName))
        If numElements > currentDsetDimensions(0) - startElement Then Clean(datasetID, type1, oldSpaceID, New Exception("Start column + number of cols goes beyond extent of dataset: " & DatasetName))

        Dim rank As Integer = values.Rank

        Dim dims(rank - 1) As Int64

        dims(0) = numElements

        Dim newSpaceID As H5DataSpaceId = H5S.create_simple(rank, dims)

        Dim xferPropertyList As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)

        Dim start(rank - 1) As Int64
        start(0) = startElement

        ' Resized to numElements when its length differs, so an array of the right size is filled
        ' in place.
        If values Is Nothing OrElse values.GetLength(0) <> dims(0) Then ReDim values(dims(0) - 1)

        H5S.selectHyperslab(oldSpaceID, H5S.SelectOperator.SET, start, dims)
        H5D.read(datasetID, type1, newSpaceID, oldSpaceID, xferPropertyList, New H5Array(Of T)(values))

        Clean(datasetID, oldSpaceID, type1, newSpaceID, xferPropertyList, Nothing)


    End Sub

    Public Sub ReadStringElements(ByVal dsetName As String, ByVal startElement As Integer, ByVal numElements As Integer, ByRef values() As String)

        If _logAllowed Then LogOperation("Read String Elements: " & dsetName & ", startElement: " & startElement.ToString & ", numElements: " & numElements.ToString)

        If numElements <= 0 Then Throw New Exception("Must have a positive number for numElements for dataset: " & dsetName)
        If startElement < 0 Then Throw New Exception("Must have a non-negative number for startElement for dataset: " & dsetName)

        If values Is Nothing Then Init(values)

        Dim datasetID As H5DataSetId = H5D.open(FileId, dsetName)
        Dim oldSpaceID As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)
        Dim currentDsetDimensions() As Int64 = H5S.getSimpleExtentDims(oldSpaceID)

        ' No type check is made here; the stored type's size fixes the width of each string slot.
        If startElement + 1 > currentDsetDimensions(0) Then Clean(datasetID, type1, oldSpaceID, New Exception("Start Element is beyond extent of dataset: " & dsetName))
        If numElements > currentDsetDimensions(0) - startElement Then Clean(datasetID, type1, oldSpaceID, New Exception("Start column + number of cols goes beyond extent of dataset: " & dsetName))

        Dim rank As Integer = values.Rank

        Dim dims(rank - 1) As Int64
        dims(0) = numElements

        Dim newSpaceID As H5DataSpaceId = H5S.create_simple(rank, dims)
        Dim xferPropertyList As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)

        Dim start(rank - 1) As Int64
        start(0) = startElement

        If values Is Nothing OrElse values.GetLength(0) <> dims(0) Then ReDim values(dims(0) - 1)

        H5S.selectHyperslab(oldSpaceID, H5S.SelectOperator.SET, start, dims)

        Dim aa As New ASCIIEncoding
        Dim size As Integer
        size = H5T.getSize(type1)
        Dim ff(dims(0) * size - 1) As Byte

        H5D.read(datasetID, type1, newSpaceID, oldSpaceID, xferPropertyList, New H5Array(Of Byte)(ff))

        For i = 0 To dims(0) - 1
            Dim temp(size - 1) As Byte
            Dim j As Integer
            For j = 0 To size - 1
                If ff(i * size + j) = 0 Then
                    Exit For
                Else
                    temp(j) = ff(i * size + j)
                End If
            Next
            ' j stops at the first NUL, or at size when the slot has none, so it is the string's
            ' length in bytes.
            values(i) = aa.GetString(temp, 0, j)
        Next

        Clean(datasetID, oldSpaceID, type1, newSpaceID, xferPropertyList, Nothing)

    End Sub


    Public Sub MultiReadElements(Of T)(ByVal dsetName As String, ByVal startElement() As Integer, ByVal numElements() As Integer, ByRef values() As T)

        If _logAllowed Then LogOperation("Read Elements " & GetType(T).ToString & ": " & dsetName & ", startElement: " & startElement.ToString & ", numElements: " & numElements.ToString)

        If values Is Nothing Then Init(values)

        Dim datasetID As H5DataSetId = H5D.open(FileId, dsetName)
        Dim oldSpaceID As H5DataSpaceId = H5D.getSpace(datasetID)
        Dim type1 As H5DataTypeId = H5D.getType(datasetID)
        Dim currentDsetDimensions() As Int64 = H5S.getSimpleExtentDims(oldSpaceID)

        '1d dataset check
        If currentDsetDimensions.Length <> 1 Then Clean(datasetID, type1, oldSpaceID, New Exception("Incorrect rank in ReadElements for dataset " & dsetName & ". (It's not 1-dimensional)"))

        If Not TypeMatch(Of T)(type1) Then Clean(datasetID, type1, oldSpaceID, New Exception("Incorrect Type in " & dsetName & "."))

        H5S.selectNone(oldSpaceID)

        Dim rank As Integer = values.Rank

        Dim dims(rank - 1) As Int64
        Dim startXY(rank - 1) As Int64
        Dim chunkSize(rank - 1) As Int64

        For i = 0 To startElement.Length - 1
            If startElement(i) + 1 > currentDsetDimensions(0) Then Clean(datasetID, type1, oldSpaceID, New Exception("Start Element is beyond extent of dataset: " & dsetName))
            If numElements(i) > currentDsetDimensions(0) - startElement(i) Then Clean(datasetID, type1, oldSpaceID, New Exception("Start column + number of cols goes beyond extent of dataset: " & dsetName))

            ' startElement and numElements are paired by index, so numElements needs at least as
            ' many entries as startElement.
            dims(0) += numElements(i)
            startXY(0) = startElement(i)
            chunkSize(0) = numElements(i)

            Dim selectType As H5S.SelectOperator = H5S.SelectOperator.B_OR
            If i = 0 Then selectType = H5S.SelectOperator.SET
            ' The multi-column read's ordering rule applies here too. The union is read in
            ' ascending element order, whatever order startElement lists. Overlapping ranges would
            ' leave fewer selected elements than the summed dims(0).
            H5S.selectHyperslab(oldSpaceID, selectType, startXY, chunkSize)
        Next


        If values Is Nothing OrElse values.GetLength(0) <> dims(0) Then ReDim values(dims(0) - 1)

        Dim newSpaceID As H5DataSpaceId = H5S.create_simple(rank, dims)
        Dim xferPropertyList As H5PropertyListId = H5P.create(H5P.PropertyListClass.DATASET_XFER)

        H5D.read(datasetID, type1, newSpaceID, oldSpaceID, xferPropertyList, New H5Array(Of T)(values))

        Clean(datasetID, oldSpaceID, type1, newSpaceID, xferPropertyList, Nothing)


    End Sub

#End Region

#Region "Jagged Lines"

    Public Sub ReadJaggedLine(Of T)(ByVal infoDataset As String, ByVal valuesDataset As String, ByVal element As Integer, ByRef values() As T)
        If _logAllowed Then LogOperation("ReadJaggedLine " & GetType(T).ToString & ": " & infoDataset & "/" & valuesDataset & ", element: " & element.ToString)

        Dim element_info(,) As Integer = Nothing
        ReadRows(infoDataset, element, element_info)

        ' Row element of the info dataset holds the start index in column 0 and the count in
        ' column 1. ReadRows requires the info dataset to be two-dimensional native int.
        Dim start_index As Integer = element_info(0, 0)
        Dim cnt As Integer = element_info(0, 1)

        ' ReadElements rejects a count of 0, so an empty line raises instead of returning an empty
        ' array.
        ReadElements(valuesDataset, start_index, cnt, values)
    End Sub
    Public Sub ReadJaggedLine(Of T)(ByVal infoDataset As String, ByVal valuesDataset As String, ByVal element As Integer, ByRef values(,) As T)
        If _logAllowed Then LogOperation("ReadJaggedLine " & GetType(T).ToString & ": " & infoDataset & "/" & valuesDataset & ", element: " & element.ToString)

        Dim element_info(,) As Integer = Nothing
        ReadRows(infoDataset, element, element_info)

        Dim start_index As Integer = element_info(0, 0)
        Dim cnt As Integer = element_info(0, 1)

        ' Here the start and count select rows of a two-dimensional values dataset.
        ReadRows(valuesDataset, start_index, cnt, values)
    End Sub

#End Region

#Region "Protected methods"

    ''' <summary>
    ''' Returns True for String whatever the stored type is, so string reads depend only on the
    ''' stored type's byte size.
    ''' </summary>
    Protected Function TypeMatch(Of T)(ByVal typeId As H5DataTypeId) As Boolean

        Dim requestedType As Type = GetType(T)

        If requestedType Is GetType(Single) Then
            ' H5T.equal compares the whole type, including size and byte order. A stored type that
            ' differs from the native one in either fails the match, even when it holds the same
            ' kind of value.
            If Not IsNativeType(typeId, H5T.H5Type.NATIVE_FLOAT) Then Return False
        ElseIf requestedType Is GetType(Double) Then
            If Not IsNativeType(typeId, H5T.H5Type.NATIVE_DOUBLE) Then Return False
        ElseIf requestedType Is GetType(Int32) Then
            If Not IsNativeType(typeId, H5T.H5Type.NATIVE_INT) Then Return False
        ElseIf requestedType Is GetType(Int64) Then
            If Not IsNativeType(typeId, H5T.H5Type.NATIVE_LLONG) Then Return False
        ElseIf requestedType Is GetType(Byte) Then
            ' Byte reads need the stored type to be exactly native unsigned char.
            If Not IsNativeType(typeId, H5T.H5Type.NATIVE_UCHAR) Then Return False
        ElseIf requestedType Is GetType(String) Then
            'Some extra flexibility here
        Else
            ' An unsupported T throws instead of returning False. The TryRead functions catch this
            ' and give False or their default instead.
            Throw New Exception("Type " & GetType(T).ToString & " not supported.")
        End If

        Return True

    End Function


    ''' <summary>
    ''' Cleans up resources for a typical DataSet read.  Closes all marked resources, then throws an exception if one was sent in.
    ''' </summary>
    ''' <param name="datasetId"></param>
    ''' <param name="typeId"></param>
    ''' <param name="spaceId"></param>
    ''' <param name="ex"></param>
    ''' <remarks>Will throw exception, previously defined exception or nothing.  Will close all resources in failure or success mode to prevent memory/resource leaks.</remarks>
    Protected Sub Clean(ByVal datasetId As H5DataSetId, ByVal typeId As H5DataTypeId, ByVal spaceId As H5DataSpaceId, Optional ByVal ex As Exception = Nothing)
        H5D.close(datasetId)
        H5T.close(typeId)
        H5S.close(spaceId)

        ' Callers pass an exception to use Clean as a throwing exit once the handles are closed.
        ' Passing Nothing makes it a plain cleanup after a successful read.
        If ex IsNot Nothing Then
            Throw ex
        End If
    End Sub

    Protected Sub Clean(ByVal attributeId As H5AttributeId, ByVal typeId As H5DataTypeId, ByVal spaceId As H5DataSpaceId, Optional ByVal ex As Exception = Nothing)
        H5A.close(attributeId)
        H5T.close(typeId)
        H5S.close(spaceId)

        If ex IsNot Nothing Then
            Throw ex
        End If
    End Sub

    ''' <summary>
    ''' Cleans up resources for a typical DataSet Hyperslab read.  Closes all marked resources, then throws an exception if one was sent in.
    ''' </summary>
    ''' <param name="datasetId"></param>
    ''' <param name="spaceId"></param>
    ''' <param name="typeId"></param>
    ''' <param name="xferId"></param>
    ''' <param name="ex"></param>
    ''' <remarks>
    ''' Preserves memory on both success and failure.
    ''' </remarks>
    Protected Sub Clean(ByVal datasetId As H5DataSetId, ByVal spaceId As H5DataSpaceId, ByVal typeId As H5DataTypeId, ByVal hyperslabId As H5DataSpaceId, ByVal xferId As H5PropertyListId, Optional ByVal ex As Exception = Nothing)
        H5D.close(datasetId)
        H5S.close(spaceId)
        H5T.close(typeId)
        H5S.close(hyperslabId)
        H5P.close(xferId)

        If Not ex Is Nothing Then
            Throw ex
        End If
    End Sub
    Protected Sub Clean(ByVal datasetId As H5DataSetId, ByVal spaceId As H5DataSpaceId, ByVal typeId As H5DataTypeId, ByVal p1 As H5PropertyListId, ByVal p2 As H5PropertyListId, ByVal p3 As H5PropertyListId, Optional ByVal ex As Exception = Nothing)
        H5D.close(datasetId)
        H5S.close(spaceId)
        H5T.close(typeId)
        H5P.close(p1)
        H5P.close(p2)
        H5P.close(p3)

        If ex IsNot Nothing Then
            Throw ex
        End If
    End Sub

    Protected Sub Clean(ByVal datasetId As H5DataSetId, ByVal hyperslabId As H5DataSpaceId, ByVal oldSpaceId As H5DataSpaceId, ByVal newSpaceId As H5DataSpaceId, ByVal typeId As H5DataTypeId, ByVal xfer As H5PropertyListId, Optional ByVal ex As Exception = Nothing)
        H5D.close(datasetId)
        H5S.close(hyperslabId)
        H5S.close(oldSpaceId)
        H5S.close(newSpaceId)
        H5T.close(typeId)
        H5P.close(xfer)

        If Not ex Is Nothing Then
            Throw ex
        End If
    End Sub

    ''' <summary>
    ''' These give one-element placeholders of the right rank for ByRef outputs that the caller
    ''' passed as Nothing.
    ''' </summary>
    Private Sub Init(Of T)(ByRef arr() As T)
        ReDim arr(0)
    End Sub
    Private Sub Init(Of T)(ByRef arr(,) As T)
        ReDim arr(0, 0)
    End Sub
    Private Sub Init(Of T)(ByRef arr(,,) As T)
        ReDim arr(0, 0, 0)
    End Sub

    ''' <summary>
    ''' ndims picks the rank of the returned type: 0 gives the element type, and 1 to 3 give arrays
    ''' of that rank. There is no branch for unsigned char, so such types return Nothing, as does
    ''' any rank above 3 or any unmatched type.
    ''' </summary>
    Protected Shared Function TypeConvert(ByVal typeId As H5DataTypeId, ByVal ndims As Integer) As Type
        If ndims = 0 Then
            If IsNativeType(typeId, H5T.H5Type.NATIVE_FLOAT) Then Return GetType(Single)
            If IsNativeType(typeId, H5T.H5Type.NATIVE_DOUBLE) Then Return GetType(Double)
            If IsNativeType(typeId, H5T.H5Type.NATIVE_INT) Then Return GetType(Int32)
            If IsNativeType(typeId, H5T.H5Type.NATIVE_LLONG) Then Return GetType(Int64)

            ' The stored size is copied onto a C_S1 type so that a fixed-length string of any
            ' width can compare equal. The other string properties must still match C_S1.
            Dim strTypeId As H5DataTypeId = H5T.copy(H5T.H5Type.C_S1)
            H5T.setSize(strTypeId, H5T.getSize(typeId))

            Dim isString As Boolean = H5T.equal(typeId, strTypeId)
            H5T.close(strTypeId)
            If isString Then Return GetType(String)
        ElseIf ndims = 1 Then
            If IsNativeType(typeId, H5T.H5Type.NATIVE_FLOAT) Then Return GetType(Single())
            If IsNativeType(typeId, H5T.H5Type.NATIVE_DOUBLE) Then Return GetType(Double())
            If IsNativeType(typeId, H5T.H5Type.NATIVE_INT) Then Return GetType(Int32())
            If IsNativeType(typeId, H5T.H5Type.NATIVE_LLONG) Then Return GetType(Int64())

            Dim strTypeId As H5DataTypeId = H5T.copy(H5T.H5Type.C_S1)
            H5T.setSize(strTypeId, H5T.getSize(typeId))
            Dim isString As Boolean = H5T.equal(typeId, strTypeId)
            H5T.close(strTypeId)
            If isString Then Return GetType(String())
        ElseIf ndims = 2 Then
            If IsNativeType(typeId, H5T.H5Type.NATIVE_FLOAT) Then Return GetType(Single(,))
            If IsNativeType(typeId, H5T.H5Type.NATIVE_DOUBLE) Then Return GetType(Double(,))
            If IsNativeType(typeId, H5T.H5Type.NATIVE_INT) Then Return GetType(Int32(,))
            If IsNativeType(typeId, H5T.H5Type.NATIVE_LLONG) Then Return GetType(Int64(,))

            Dim strTypeId As H5DataTypeId = H5T.copy(H5T.H5Type.C_S1)
            H5T.setSize(strTypeId, H5T.getSize(typeId))
            Dim isString As Boolean = H5T.equal(typeId, strTypeId)
            H5T.close(strTypeId)
            If isString Then Return GetType(String(,))
        ElseIf ndims = 3 Then
            If IsNativeType(typeId, H5T.H5Type.NATIVE_FLOAT) Then Return GetType(Single(,,))
            If IsNativeType(typeId, H5T.H5Type.NATIVE_DOUBLE) Then Return GetType(Double(,,))
            If IsNativeType(typeId, H5T.H5Type.NATIVE_INT) Then Return GetType(Int32(,,))
            If IsNativeType(typeId, H5T.H5Type.NATIVE_LLONG) Then Return GetType(Int64(,,))

            Dim strTypeId As H5DataTypeId = H5T.copy(H5T.H5Type.C_S1)
            H5T.setSize(strTypeId, H5T.getSize(typeId))
            Dim isString As Boolean = H5T.equal(typeId, strTypeId)
            H5T.close(strTypeId)
            If isString Then Return GetType(String(,,))
        End If

        Return Nothing
    End Function

    Protected Shared Function IsNativeType(ByVal typeId As H5DataTypeId, ByVal nativeType As H5T.H5Type) As Boolean
        Dim nativeId As H5DataTypeId = H5T.copy(nativeType)
        Dim ret As Boolean = H5T.equal(typeId, nativeId)
        H5T.close(nativeId)
        Return ret
    End Function

    ''' <summary>
    ''' If Dimensions of "values" don't match "size", then re-create "values" so that it does.
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="values"></param>
    ''' <param name="size"></param>
    ''' <remarks>Does not preserve data</remarks>
    Private Sub RedimIfNecessary(Of T)(ByRef values() As T, ByVal size() As Int64)
        ' The file rank must equal the array rank; for example, a two-dimensional dataset read
        ' into values() fails here.
        If size.GetLength(0) <> 1 Then Throw New Exception("Requested array is dimensioned incorrectly.")
        ' The caller's array is reused when its length already matches, so the read lands in
        ' place. Otherwise it is reallocated and the old contents are lost. An extent of 0 gives
        ' ReDim values(-1), an empty array.
        If values Is Nothing OrElse values.GetLength(0) <> size(0) Then ReDim values(size(0) - 1)
    End Sub
    Private Sub RedimIfNecessary(Of T)(ByRef values(,) As T, ByVal size() As Int64)
        If size.GetLength(0) <> 2 Then Throw New Exception("Requested array is dimensioned incorrectly.")
        If values Is Nothing OrElse values.GetLength(0) <> size(0) OrElse values.GetLength(1) <> size(1) Then ReDim values(size(0) - 1, size(1) - 1)
    End Sub
    Private Sub RedimIfNecessary(Of T)(ByRef values(,,) As T, ByVal size() As Int64)
        If size.GetLength(0) <> 3 Then Throw New Exception("Requested array is dimensioned incorrectly.")
        If values Is Nothing OrElse values.GetLength(0) <> size(0) OrElse values.GetLength(1) <> size(1) OrElse values.GetLength(2) <> size(2) Then ReDim values(size(0) - 1, size(1) - 1, size(2) - 1)
    End Sub

    ''' <summary>
    ''' Removes empty strings in place and keeps the rest in their original order.
    ''' </summary>
    Protected Shared Sub StripEmpty(ByRef newStrings() As String)
        Dim pos As Integer = 0
        ' The upper bound newStrings.Length gives one spare slot, so the buffer can hold every
        ' input element even when none are empty.
        Dim strings(newStrings.Length) As String

        For i = 0 To newStrings.Length - 1
            If newStrings(i) = "" Then
                Continue For
            End If

            strings(pos) = newStrings(i)
            pos += 1
        Next

        ' pos counts the non-empty entries; when every entry is empty the array becomes zero
        ' length. The caller's array is reallocated only when its length changes.
        If newStrings Is Nothing OrElse newStrings.Length <> pos Then
            ReDim newStrings(pos - 1)
        End If

        Array.Copy(strings, newStrings, pos)
    End Sub

#End Region


End Class
