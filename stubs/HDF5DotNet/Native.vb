' Stands in for the HDF5DotNet wrapper library: the C calls of Debian's HDF5 1.10 (libhdf5-103-1).
' hid_t and hsize_t are Long, herr_t and htri_t Integer, size_t and ssize_t IntPtr.
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Declares the HDF5 C functions as P/Invoke entry points of one shared library. The module's
''' constructor runs once, before any member is first used: it calls H5open so the library's global
''' ids are set, switches off HDF5's automatic printing of errors, and loads the same library again
''' through dlopen with mode 2 (RTLD_NOW). GlobalId uses that handle to read the 64-bit value of a
''' named global variable, such as a predefined type id, and throws EntryPointNotFoundException when
''' the symbol is absent. Ok turns any negative id or status into an exception naming the call and
''' passes every other value through.
''' </summary>
Friend Module Native
    Private Const L As String = "libhdf5_serial.so.103"

    ' Predefined type and property-list class ids are global variables, set by H5open.
    Private ReadOnly _lib As IntPtr
    Sub New()
        H5open()
        H5Eset_auto2(0, IntPtr.Zero, IntPtr.Zero) ' errors come back as exceptions, not printed
        _lib = dlopen(L, 2)
    End Sub
    Function GlobalId(symbol As String) As Long
        Dim p As IntPtr = dlsym(_lib, symbol)
        If p = IntPtr.Zero Then Throw New EntryPointNotFoundException(symbol)
        Return Marshal.ReadInt64(p)
    End Function

    ' A negative return is a failure of the named call.
    Function Ok(r As Long, fn As String) As Long
        If r < 0 Then Throw New Exception(fn & " failed.")
        Return r
    End Function

    <DllImport("libdl.so.2", CharSet:=CharSet.Ansi)> Function dlopen(file As String, mode As Integer) As IntPtr
    End Function
    <DllImport("libdl.so.2", CharSet:=CharSet.Ansi)> Function dlsym(handle As IntPtr, name As String) As IntPtr
    End Function
    <DllImport(L)> Function H5open() As Integer
    End Function
    <DllImport(L)> Function H5Eset_auto2(estack As Long, func As IntPtr, data As IntPtr) As Integer
    End Function

    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Fcreate(name As String, flags As UInteger, fcpl As Long, fapl As Long) As Long
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Fopen(name As String, flags As UInteger, fapl As Long) As Long
    End Function
    <DllImport(L)> Function H5Fflush(id As Long, scope As Integer) As Integer
    End Function
    <DllImport(L)> Function H5Fclose(id As Long) As Integer
    End Function

    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Gcreate2(loc As Long, name As String, lcpl As Long, gcpl As Long, gapl As Long) As Long
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Gopen2(loc As Long, name As String, gapl As Long) As Long
    End Function
    <DllImport(L)> Function H5Gget_info(id As Long, info As Byte()) As Integer
    End Function
    <DllImport(L)> Function H5Gclose(id As Long) As Integer
    End Function

    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Lexists(loc As Long, name As String, lapl As Long) As Integer
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Lget_name_by_idx(loc As Long, group As String, idx As Integer, order As Integer, n As Long, name As StringBuilder, size As IntPtr, lapl As Long) As IntPtr
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Ldelete(loc As Long, name As String, lapl As Long) As Integer
    End Function

    <DllImport(L)> Function H5Oget_info2(id As Long, info As Byte(), fields As UInteger) As Integer
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Oget_info_by_name2(loc As Long, name As String, info As Byte(), fields As UInteger, lapl As Long) As Integer
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Oget_info_by_idx2(loc As Long, group As String, idx As Integer, order As Integer, n As Long, info As Byte(), fields As UInteger, lapl As Long) As Integer
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Ocopy(src As Long, srcName As String, dst As Long, dstName As String, ocpypl As Long, lcpl As Long) As Integer
    End Function

    <DllImport(L)> Function H5Screate(cls As Integer) As Long
    End Function
    <DllImport(L)> Function H5Screate_simple(rank As Integer, dims As Long(), maxdims As Long()) As Long
    End Function
    <DllImport(L)> Function H5Sget_simple_extent_ndims(id As Long) As Integer
    End Function
    <DllImport(L)> Function H5Sget_simple_extent_dims(id As Long, dims As Long(), maxdims As Long()) As Integer
    End Function
    <DllImport(L)> Function H5Sselect_hyperslab(id As Long, op As Integer, start As Long(), stride As Long(), count As Long(), block As Long()) As Integer
    End Function
    <DllImport(L)> Function H5Sselect_none(id As Long) As Integer
    End Function
    <DllImport(L)> Function H5Sclose(id As Long) As Integer
    End Function

    <DllImport(L)> Function H5Tcopy(id As Long) As Long
    End Function
    <DllImport(L)> Function H5Tequal(a As Long, b As Long) As Integer
    End Function
    <DllImport(L)> Function H5Tget_size(id As Long) As IntPtr
    End Function
    <DllImport(L)> Function H5Tset_size(id As Long, size As IntPtr) As Integer
    End Function
    <DllImport(L)> Function H5Tclose(id As Long) As Integer
    End Function

    <DllImport(L)> Function H5Pcreate(cls As Long) As Long
    End Function
    <DllImport(L)> Function H5Pset_chunk(id As Long, ndims As Integer, dims As Long()) As Integer
    End Function
    <DllImport(L)> Function H5Pget_layout(id As Long) As Integer
    End Function
    <DllImport(L)> Function H5Pget_chunk(id As Long, maxNdims As Integer, dims As Long()) As Integer
    End Function
    <DllImport(L)> Function H5Pset_deflate(id As Long, level As UInteger) As Integer
    End Function
    <DllImport(L)> Function H5Pset_fill_value(id As Long, typeId As Long, value As IntPtr) As Integer
    End Function
    <DllImport(L)> Function H5Pclose(id As Long) As Integer
    End Function

    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Dcreate2(loc As Long, name As String, typeId As Long, spaceId As Long, lcpl As Long, dcpl As Long, dapl As Long) As Long
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Dopen2(loc As Long, name As String, dapl As Long) As Long
    End Function
    <DllImport(L)> Function H5Dget_space(id As Long) As Long
    End Function
    <DllImport(L)> Function H5Dget_type(id As Long) As Long
    End Function
    <DllImport(L)> Function H5Dget_create_plist(id As Long) As Long
    End Function
    <DllImport(L)> Function H5Dset_extent(id As Long, dims As Long()) As Integer
    End Function
    <DllImport(L)> Function H5Dread(id As Long, memType As Long, memSpace As Long, fileSpace As Long, xfer As Long, buf As IntPtr) As Integer
    End Function
    <DllImport(L)> Function H5Dwrite(id As Long, memType As Long, memSpace As Long, fileSpace As Long, xfer As Long, buf As IntPtr) As Integer
    End Function
    <DllImport(L)> Function H5Dclose(id As Long) As Integer
    End Function

    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Acreate2(loc As Long, name As String, typeId As Long, spaceId As Long, acpl As Long, aapl As Long) As Long
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Aopen(obj As Long, name As String, aapl As Long) As Long
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Aopen_by_name(loc As Long, objName As String, attrName As String, aapl As Long, lapl As Long) As Long
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Aexists(obj As Long, name As String) As Integer
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Adelete(obj As Long, name As String) As Integer
    End Function
    <DllImport(L, CharSet:=CharSet.Ansi)> Function H5Aget_name_by_idx(loc As Long, objName As String, idx As Integer, order As Integer, n As Long, name As StringBuilder, size As IntPtr, lapl As Long) As IntPtr
    End Function
    <DllImport(L)> Function H5Aget_type(id As Long) As Long
    End Function
    <DllImport(L)> Function H5Aget_space(id As Long) As Long
    End Function
    <DllImport(L)> Function H5Aread(id As Long, memType As Long, buf As IntPtr) As Integer
    End Function
    <DllImport(L)> Function H5Awrite(id As Long, memType As Long, buf As IntPtr) As Integer
    End Function
    <DllImport(L)> Function H5Aclose(id As Long) As Integer
    End Function
End Module
