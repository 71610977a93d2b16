' Stands in for the HDF5DotNet wrapper library: its id classes, types and the H5F, H5G, H5L, H5O, H5S,
' H5T, H5P, H5D and H5A members that H5Assist calls, each doing the work through the HDF5 C library.
Imports System.Runtime.InteropServices
Imports System.Text

' Each kind of id is its own class, so overloads can be chosen by id kind.
Public Class H5Id
    Friend ReadOnly Id As Long
    Friend Sub New(id As Long)
        Me.Id = id
    End Sub
End Class
Public Class H5ObjectWithAttributes : Inherits H5Id
    Friend Sub New(id As Long)
        MyBase.New(id)
    End Sub
End Class
Public Class H5FileOrGroupId : Inherits H5ObjectWithAttributes
    Friend Sub New(id As Long)
        MyBase.New(id)
    End Sub
End Class
Public NotInheritable Class H5FileId : Inherits H5FileOrGroupId
    Friend Sub New(id As Long)
        MyBase.New(id)
    End Sub
End Class
Public NotInheritable Class H5GroupId : Inherits H5FileOrGroupId
    Friend Sub New(id As Long)
        MyBase.New(id)
    End Sub
End Class
Public NotInheritable Class H5DataSetId : Inherits H5ObjectWithAttributes
    Friend Sub New(id As Long)
        MyBase.New(id)
    End Sub
End Class
Public NotInheritable Class H5DataTypeId : Inherits H5ObjectWithAttributes
    Friend Sub New(id As Long)
        MyBase.New(id)
    End Sub
End Class
Public NotInheritable Class H5DataSpaceId : Inherits H5Id
    Friend Sub New(id As Long)
        MyBase.New(id)
    End Sub
End Class
Public NotInheritable Class H5AttributeId : Inherits H5Id
    Friend Sub New(id As Long)
        MyBase.New(id)
    End Sub
End Class
Public NotInheritable Class H5PropertyListId : Inherits H5Id
    Friend Sub New(id As Long)
        MyBase.New(id)
    End Sub
End Class

''' <summary>A buffer for reads and writes; VB arrays are row-major, as HDF5 stores them.</summary>
Public Class H5Array(Of T)
    Private ReadOnly _data As Array
    Public Sub New(data As T())
        _data = data
    End Sub
    Public Sub New(data As T(,))
        _data = data
    End Sub
    Public Sub New(data As T(,,))
        _data = data
    End Sub
    ' The array stays pinned for the one native call.
    Friend Function Pinned(fn As Func(Of IntPtr, Integer)) As Integer
        Dim h As GCHandle = GCHandle.Alloc(_data, GCHandleType.Pinned)
        Try
            Return fn(h.AddrOfPinnedObject())
        Finally
            h.Free()
        End Try
    End Function
End Class

Public Enum H5ObjectType
    UNKNOWN = -1
    GROUP = 0
    DATASET = 1
    NAMED_DATATYPE = 2
End Enum
Public Enum H5IndexType
    NAME = 0
    CRT_ORDER = 1
End Enum
Public Enum H5IterationOrder
    INCREASING = 0
    DECREASING = 1
    NATIVE = 2
End Enum
Public Structure H5ObjectInfo
    Public objectType As H5ObjectType
    Public nAttributes As Long
End Structure
Public Structure H5GInfo
    Public nLinks As Long
End Structure
Public Class H5PgetChunkException : Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class

Friend Module Info
    ' H5O_info_t (160 bytes): type (int) at 16, num_attrs (hsize_t) at 56. Fields: BASIC | NUM_ATTRS.
    Friend Const Fields As UInteger = 5
    Friend Function ObjectInfo(fill As Func(Of Byte(), Integer), fn As String) As H5ObjectInfo
        Dim b(159) As Byte
        Ok(fill(b), fn)
        Return New H5ObjectInfo With {.objectType = CType(BitConverter.ToInt32(b, 16), H5ObjectType), .nAttributes = BitConverter.ToInt64(b, 56)}
    End Function
    ' The first call gives the name's length, the second fills it.
    Friend Function NameByIndex(getName As Func(Of StringBuilder, IntPtr, IntPtr), fn As String) As String
        Dim n As Long = Ok(getName(Nothing, IntPtr.Zero).ToInt64(), fn)
        Dim sb As New StringBuilder(CInt(n) + 1)
        Ok(getName(sb, New IntPtr(n + 1)).ToInt64(), fn)
        Return sb.ToString()
    End Function
End Module

Public NotInheritable Class H5F
    Public Enum OpenMode As UInteger
        ACC_RDONLY = 0
        ACC_RDWR = 1
    End Enum
    Public Enum CreateMode As UInteger
        ACC_TRUNC = 2
        ACC_EXCL = 4
    End Enum
    Public Enum Scope
        LOCAL = 0
        [GLOBAL] = 1
    End Enum
    Public Shared Function open(filename As String, mode As OpenMode) As H5FileId
        Return New H5FileId(Ok(H5Fopen(filename, mode, 0), "H5Fopen " & filename))
    End Function
    Public Shared Function create(filename As String, mode As CreateMode) As H5FileId
        Return New H5FileId(Ok(H5Fcreate(filename, mode, 0, 0), "H5Fcreate " & filename))
    End Function
    Public Shared Sub flush(id As H5FileId, scope As Scope)
        Ok(H5Fflush(id.Id, scope), "H5Fflush")
    End Sub
    Public Shared Sub close(id As H5FileId)
        Ok(H5Fclose(id.Id), "H5Fclose")
    End Sub
End Class

Public NotInheritable Class H5G
    Public Shared Function create(loc As H5FileOrGroupId, name As String) As H5GroupId
        Return New H5GroupId(Ok(H5Gcreate2(loc.Id, name, 0, 0, 0), "H5Gcreate2 " & name))
    End Function
    Public Shared Function open(loc As H5FileOrGroupId, name As String) As H5GroupId
        Return New H5GroupId(Ok(H5Gopen2(loc.Id, name, 0), "H5Gopen2 " & name))
    End Function
    ' H5G_info_t (32 bytes): nlinks (hsize_t) at 8.
    Public Shared Function getInfo(id As H5GroupId) As H5GInfo
        Dim b(31) As Byte
        Ok(H5Gget_info(id.Id, b), "H5Gget_info")
        Return New H5GInfo With {.nLinks = BitConverter.ToInt64(b, 8)}
    End Function
    Public Shared Sub close(id As H5GroupId)
        Ok(H5Gclose(id.Id), "H5Gclose")
    End Sub
End Class

Public NotInheritable Class H5L
    ' A missing last link gives False; a missing link before it fails.
    Public Shared Function Exists(loc As H5FileOrGroupId, name As String) As Boolean
        Return Ok(H5Lexists(loc.Id, name, 0), "H5Lexists " & name) > 0
    End Function
    Public Shared Function getNameByIndex(loc As H5FileOrGroupId, groupName As String, idx As H5IndexType, order As H5IterationOrder, n As Long) As String
        Return NameByIndex(Function(sb, size) H5Lget_name_by_idx(loc.Id, groupName, idx, order, n, sb, size, 0), "H5Lget_name_by_idx " & groupName)
    End Function
    Public Shared Sub Delete(loc As H5FileOrGroupId, name As String)
        Ok(H5Ldelete(loc.Id, name, 0), "H5Ldelete " & name)
    End Sub
End Class

Public NotInheritable Class H5O
    Public Shared Function getInfo(obj As H5ObjectWithAttributes) As H5ObjectInfo
        Return ObjectInfo(Function(b) H5Oget_info2(obj.Id, b, Fields), "H5Oget_info2")
    End Function
    Public Shared Function getInfoByName(loc As H5FileOrGroupId, name As String) As H5ObjectInfo
        Return ObjectInfo(Function(b) H5Oget_info_by_name2(loc.Id, name, b, Fields, 0), "H5Oget_info_by_name2 " & name)
    End Function
    Public Shared Function getInfoByIndex(loc As H5FileOrGroupId, groupName As String, idx As H5IndexType, order As H5IterationOrder, n As Long) As H5ObjectInfo
        Return ObjectInfo(Function(b) H5Oget_info_by_idx2(loc.Id, groupName, idx, order, n, b, Fields, 0), "H5Oget_info_by_idx2 " & groupName)
    End Function
    Public Shared Sub copy(src As H5FileOrGroupId, srcName As String, dst As H5FileOrGroupId, dstName As String)
        Ok(H5Ocopy(src.Id, srcName, dst.Id, dstName, 0, 0), "H5Ocopy " & srcName)
    End Sub
End Class

Public NotInheritable Class H5S
    Public Enum SelectOperator
        NOOP = -1
        [SET] = 0
        B_OR = 1
        B_AND = 2
        B_XOR = 3
        NOTB = 4
        NOTA = 5
        APPEND = 6
        PREPEND = 7
    End Enum
    Public Enum H5SClass
        SCALAR = 0
        SIMPLE = 1
        NULL = 2
    End Enum
    Public Shared Function create(cls As H5SClass) As H5DataSpaceId
        Return New H5DataSpaceId(Ok(H5Screate(cls), "H5Screate"))
    End Function
    Public Shared Function create_simple(rank As Integer, dims As Long()) As H5DataSpaceId
        Return New H5DataSpaceId(Ok(H5Screate_simple(rank, dims, Nothing), "H5Screate_simple"))
    End Function
    ' A maximum of -1 is H5S_UNLIMITED.
    Public Shared Function create_simple(rank As Integer, dims As Long(), maxDims As Long()) As H5DataSpaceId
        Return New H5DataSpaceId(Ok(H5Screate_simple(rank, dims, maxDims), "H5Screate_simple"))
    End Function
    Public Shared Function getSimpleExtentNDims(id As H5DataSpaceId) As Integer
        Return CInt(Ok(H5Sget_simple_extent_ndims(id.Id), "H5Sget_simple_extent_ndims"))
    End Function
    Public Shared Function getSimpleExtentDims(id As H5DataSpaceId) As Long()
        Dim dims(getSimpleExtentNDims(id) - 1) As Long
        Ok(H5Sget_simple_extent_dims(id.Id, dims, Nothing), "H5Sget_simple_extent_dims")
        Return dims
    End Function
    Public Shared Sub selectHyperslab(id As H5DataSpaceId, op As SelectOperator, start As Long(), count As Long())
        Ok(H5Sselect_hyperslab(id.Id, op, start, Nothing, count, Nothing), "H5Sselect_hyperslab")
    End Sub
    Public Shared Sub selectNone(id As H5DataSpaceId)
        Ok(H5Sselect_none(id.Id), "H5Sselect_none")
    End Sub
    Public Shared Sub close(id As H5DataSpaceId)
        Ok(H5Sclose(id.Id), "H5Sclose")
    End Sub
End Class

Public NotInheritable Class H5T
    Public Enum H5Type
        NATIVE_UCHAR
        NATIVE_INT
        NATIVE_LLONG
        NATIVE_FLOAT
        NATIVE_DOUBLE
        C_S1
    End Enum
    ' The library's own ids (H5T_NATIVE_INT_g ...), never closed; copy gives a closable one.
    Private Shared ReadOnly Ids As Long() = Array.ConvertAll([Enum].GetNames(GetType(H5Type)), Function(n) GlobalId("H5T_" & n & "_g"))
    Public Shared Function copy(t As H5Type) As H5DataTypeId
        Return New H5DataTypeId(Ok(H5Tcopy(Ids(t)), "H5Tcopy"))
    End Function
    Public Shared Function equal(a As H5DataTypeId, b As H5DataTypeId) As Boolean
        Return Ok(H5Tequal(a.Id, b.Id), "H5Tequal") > 0
    End Function
    Public Shared Function getSize(t As H5DataTypeId) As Integer
        Dim size As Long = H5Tget_size(t.Id).ToInt64()
        ' A size of zero throws a plain Exception in this stub, whereas HDF5DotNet throws its own
        ' H5TgetSizeException, so a handler that catches only that type will not catch this
        ' failure.
        If size = 0 Then Throw New Exception("H5Tget_size failed.")
        Return CInt(size)
    End Function
    Public Shared Sub setSize(t As H5DataTypeId, size As Integer)
        Ok(H5Tset_size(t.Id, New IntPtr(size)), "H5Tset_size")
    End Sub
    Public Shared Sub close(t As H5DataTypeId)
        Ok(H5Tclose(t.Id), "H5Tclose")
    End Sub
End Class

Public NotInheritable Class H5P
    Public Enum PropertyListClass
        DATASET_CREATE
        DATASET_ACCESS
        DATASET_XFER
        LINK_CREATE
    End Enum
    Private Shared ReadOnly Classes As Long() = Array.ConvertAll([Enum].GetNames(GetType(PropertyListClass)), Function(n) GlobalId("H5P_CLS_" & n & "_ID_g"))
    Private Const H5D_CHUNKED As Integer = 2
    Public Shared Function create(cls As PropertyListClass) As H5PropertyListId
        Return New H5PropertyListId(Ok(H5Pcreate(Classes(cls)), "H5Pcreate"))
    End Function
    Public Shared Sub setChunk(p As H5PropertyListId, dims As Long())
        Ok(H5Pset_chunk(p.Id, dims.Length, dims), "H5Pset_chunk")
    End Sub
    ' Only a chunked layout has chunk dimensions; any other raises H5PgetChunkException.
    Public Shared Function getChunk(p As H5PropertyListId, maxRank As Integer) As Long()
        If Ok(H5Pget_layout(p.Id), "H5Pget_layout") <> H5D_CHUNKED Then Throw New H5PgetChunkException("H5Pget_chunk: the dataset is not chunked.")
        Dim dims(maxRank - 1) As Long
        ReDim Preserve dims(CInt(Ok(H5Pget_chunk(p.Id, maxRank, dims), "H5Pget_chunk")) - 1)
        Return dims
    End Function
    Public Shared Sub setDeflate(p As H5PropertyListId, level As UInteger)
        Ok(H5Pset_deflate(p.Id, level), "H5Pset_deflate")
    End Sub
    Public Shared Sub setFillValue(Of T As Structure)(p As H5PropertyListId, typeId As H5DataTypeId, value As T)
        Ok(New H5Array(Of T)(New T() {value}).Pinned(Function(v) H5Pset_fill_value(p.Id, typeId.Id, v)), "H5Pset_fill_value")
    End Sub
    Public Shared Sub close(p As H5PropertyListId)
        Ok(H5Pclose(p.Id), "H5Pclose")
    End Sub
End Class

Public NotInheritable Class H5D
    Public Shared Function create(loc As H5FileOrGroupId, name As String, typeId As H5DataTypeId, spaceId As H5DataSpaceId) As H5DataSetId
        Return New H5DataSetId(Ok(H5Dcreate2(loc.Id, name, typeId.Id, spaceId.Id, 0, 0, 0), "H5Dcreate2 " & name))
    End Function
    Public Shared Function create(loc As H5FileOrGroupId, name As String, typeId As H5DataTypeId, spaceId As H5DataSpaceId, lcpl As H5PropertyListId, dcpl As H5PropertyListId, dapl As H5PropertyListId) As H5DataSetId
        Return New H5DataSetId(Ok(H5Dcreate2(loc.Id, name, typeId.Id, spaceId.Id, lcpl.Id, dcpl.Id, dapl.Id), "H5Dcreate2 " & name))
    End Function
    Public Shared Function open(loc As H5FileOrGroupId, name As String) As H5DataSetId
        Return New H5DataSetId(Ok(H5Dopen2(loc.Id, name, 0), "H5Dopen2 " & name))
    End Function
    Public Shared Function getSpace(id As H5DataSetId) As H5DataSpaceId
        Return New H5DataSpaceId(Ok(H5Dget_space(id.Id), "H5Dget_space"))
    End Function
    Public Shared Shadows Function [getType](id As H5DataSetId) As H5DataTypeId
        Return New H5DataTypeId(Ok(H5Dget_type(id.Id), "H5Dget_type"))
    End Function
    Public Shared Function getCreatePropertyList(id As H5DataSetId) As H5PropertyListId
        Return New H5PropertyListId(Ok(H5Dget_create_plist(id.Id), "H5Dget_create_plist"))
    End Function
    Public Shared Sub setExtent(id As H5DataSetId, dims As Long())
        Ok(H5Dset_extent(id.Id, dims), "H5Dset_extent")
    End Sub
    ' Without spaces the whole dataset is read or written (H5S_ALL, H5P_DEFAULT).
    Public Shared Sub read(Of T)(id As H5DataSetId, memType As H5DataTypeId, buf As H5Array(Of T))
        Ok(buf.Pinned(Function(p) H5Dread(id.Id, memType.Id, 0, 0, 0, p)), "H5Dread")
    End Sub
    Public Shared Sub read(Of T)(id As H5DataSetId, memType As H5DataTypeId, memSpace As H5DataSpaceId, fileSpace As H5DataSpaceId, xfer As H5PropertyListId, buf As H5Array(Of T))
        Ok(buf.Pinned(Function(p) H5Dread(id.Id, memType.Id, memSpace.Id, fileSpace.Id, xfer.Id, p)), "H5Dread")
    End Sub
    Public Shared Sub write(Of T)(id As H5DataSetId, memType As H5DataTypeId, buf As H5Array(Of T))
        Ok(buf.Pinned(Function(p) H5Dwrite(id.Id, memType.Id, 0, 0, 0, p)), "H5Dwrite")
    End Sub
    Public Shared Sub write(Of T)(id As H5DataSetId, memType As H5DataTypeId, memSpace As H5DataSpaceId, fileSpace As H5DataSpaceId, xfer As H5PropertyListId, buf As H5Array(Of T))
        Ok(buf.Pinned(Function(p) H5Dwrite(id.Id, memType.Id, memSpace.Id, fileSpace.Id, xfer.Id, p)), "H5Dwrite")
    End Sub
    Public Shared Sub close(id As H5DataSetId)
        Ok(H5Dclose(id.Id), "H5Dclose")
    End Sub
End Class

Public NotInheritable Class H5A
    Public Shared Function create(obj As H5ObjectWithAttributes, name As String, typeId As H5DataTypeId, spaceId As H5DataSpaceId) As H5AttributeId
        Return New H5AttributeId(Ok(H5Acreate2(obj.Id, name, typeId.Id, spaceId.Id, 0, 0), "H5Acreate2 " & name))
    End Function
    Public Shared Function open(obj As H5ObjectWithAttributes, name As String) As H5AttributeId
        Return New H5AttributeId(Ok(H5Aopen(obj.Id, name, 0), "H5Aopen " & name))
    End Function
    Public Shared Function openByName(obj As H5ObjectWithAttributes, objName As String, attName As String) As H5AttributeId
        Return New H5AttributeId(Ok(H5Aopen_by_name(obj.Id, objName, attName, 0, 0), "H5Aopen_by_name " & attName))
    End Function
    Public Shared Function exists(obj As H5ObjectWithAttributes, name As String) As Boolean
        Return Ok(H5Aexists(obj.Id, name), "H5Aexists " & name) > 0
    End Function
    Public Shared Sub Delete(obj As H5ObjectWithAttributes, name As String)
        Ok(H5Adelete(obj.Id, name), "H5Adelete " & name)
    End Sub
    Public Shared Function getNumberOfAttributes(obj As H5ObjectWithAttributes) As Integer
        Return CInt(H5O.getInfo(obj).nAttributes)
    End Function
    Public Shared Function getNameByIndex(obj As H5ObjectWithAttributes, objName As String, idx As H5IndexType, order As H5IterationOrder, n As Long) As String
        Return NameByIndex(Function(sb, size) H5Aget_name_by_idx(obj.Id, objName, idx, order, n, sb, size, 0), "H5Aget_name_by_idx")
    End Function
    Public Shared Shadows Function [getType](id As H5AttributeId) As H5DataTypeId
        Return New H5DataTypeId(Ok(H5Aget_type(id.Id), "H5Aget_type"))
    End Function
    Public Shared Function getSpace(id As H5AttributeId) As H5DataSpaceId
        Return New H5DataSpaceId(Ok(H5Aget_space(id.Id), "H5Aget_space"))
    End Function
    Public Shared Sub read(Of T)(id As H5AttributeId, memType As H5DataTypeId, buf As H5Array(Of T))
        Ok(buf.Pinned(Function(p) H5Aread(id.Id, memType.Id, p)), "H5Aread")
    End Sub
    Public Shared Sub write(Of T)(id As H5AttributeId, memType As H5DataTypeId, buf As H5Array(Of T))
        Ok(buf.Pinned(Function(p) H5Awrite(id.Id, memType.Id, p)), "H5Awrite")
    End Sub
    Public Shared Sub close(id As H5AttributeId)
        Ok(H5Aclose(id.Id), "H5Aclose")
    End Sub
End Class
