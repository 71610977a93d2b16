' Keeps a block of values for a contiguous, inclusive range of indices, with a byte size and
' last-access tick count so callers can rank blocks by age and memory use. Chunk2D keeps a list of
' equal-length lines, built from a 2D array by ParseColumns (one line per column) or ParseRows
' (one line per row). Chunk1D keeps one flat array. Every read refreshes the timestamp.
Imports System.Runtime.InteropServices

Public MustInherit Class Chunk(Of T)
    Public MustOverride Function GetLastAccessedDate() As Long
    Public MustOverride Function GetChunkSize() As Integer
End Class

Public Class Chunk2D(Of T As Structure)
    Inherits Chunk(Of T)

    Private _data As List(Of T())
    Private _startIdx As Integer
    Private _endIdx As Integer
    Private _lineLength As Integer
    ''' <summary>
    ''' Unmanaged byte size of T, used as the per-element byte count for BlockCopy and GetChunkSize.
    ''' </summary>
    Private _sizeOfT As Integer = Marshal.SizeOf(New T)
    Protected _dateLastAccessed As Long

    Public Sub New(chunk As List(Of T()), startIdx As Integer)
        If chunk Is Nothing Then Throw New ArgumentNullException("chunk")
        ' An empty list is rejected, so ParseRows or ParseColumns on an array with no lines throws
        ' here.
        If chunk.Count = 0 Then Throw New ArgumentException("chunk")
        _dateLastAccessed = Date.Now.Ticks
        _data = chunk
        _startIdx = startIdx
        ' The end index is inclusive: startIdx 10 with 3 lines gives 10..12.
        _endIdx = startIdx + chunk.Count - 1
        ' GetChunkSize uses the first line's length for every line.
        _lineLength = chunk(0).Length
    End Sub

    Public Function ContainsLine(idx As Integer) As Boolean
        If idx >= _startIdx AndAlso idx <= _endIdx Then Return True
        Return False
    End Function

    Public Function GetLine(idx As Integer) As T()
        If idx > _endIdx OrElse idx < _startIdx Then
            Throw New IndexOutOfRangeException()
        End If

        _dateLastAccessed = Date.Now.Ticks
        Dim line As T() = _data(idx - _startIdx)
        Dim copy(line.Count - 1) As T
        ' Returns a copy so callers cannot change the stored line; 4 Doubles copy 4 × 8 = 32
        ' bytes.
        Buffer.BlockCopy(line, 0, copy, 0, line.Count * _sizeOfT)
        Return copy
    End Function

    ''' <summary>
    ''' Returns False and leaves values unchanged when idx is out of range or GetLine throws.
    ''' </summary>
    Public Function TryGetLine(idx As Integer, ByRef values As T()) As Boolean
        If Not ContainsLine(idx) Then Return False
        Try
            values = GetLine(idx)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Overrides Function GetChunkSize() As Integer
        ' For example, 5 lines × 100 elements × 8 bytes gives 4000.
        Return _data.Count * _lineLength * _sizeOfT
    End Function

    Public Overrides Function GetLastAccessedDate() As Long
        Return _dateLastAccessed
    End Function

    ''' <summary>
    ''' Column col of values becomes line col, so a 3×2 array gives 2 lines of 3 values.
    ''' </summary>
    Public Shared Function ParseColumns(values As T(,), startIdx As Integer) As Chunk2D(Of T)
        Dim lineCnt = values.GetLength(0)
        Dim data As New List(Of T())
        For col = 0 To values.GetLength(1) - 1
            ' Placeholder slots let each parallel iteration assign its line by column index, which
            ' keeps line order matching column order.
            data.Add(Nothing)
        Next

        'Scan lines and store values in cache
        Parallel.For(0, values.GetLength(1), Sub(col)
                                                 Dim lineData(lineCnt - 1) As T
                                                 For line = 0 To lineCnt - 1
                                                     lineData(line) = values(line, col)
                                                 Next
                                                 data(col) = lineData
                                             End Sub)
        Return New Chunk2D(Of T)(data, startIdx)
    End Function

    ''' <summary>
    ''' Row r of values becomes line r, filled in sequence.
    ''' </summary>
    Public Shared Function ParseRows(values As T(,), startIdx As Integer) As Chunk2D(Of T)
        Dim elemCnt = values.GetLength(1)
        Dim data As New List(Of T())
        For line = 0 To values.GetLength(0) - 1
            Dim lineData(elemCnt - 1) As T
            For elem = 0 To elemCnt - 1
                lineData(elem) = values(line, elem)
            Next
            data.Add(lineData)
        Next
        Return New Chunk2D(Of T)(data, startIdx)
    End Function
End Class
Public Class Chunk1D(Of T As Structure)
    Inherits Chunk(Of T)
    Private _data As T()
    Public StartIndex As Integer
    Public EndIndex As Integer
    Private _sizeOfT As Integer = Marshal.SizeOf(New T)
    Private _dateLastAccessed As Long

    Public Sub New(chunk As T(), startIdx As Integer)
        If chunk Is Nothing Then Throw New ArgumentNullException("chunk")
        If chunk.Length = 0 Then Throw New ArgumentException("chunk")

        _dateLastAccessed = Date.Now.Ticks
        _data = chunk
        StartIndex = startIdx
        ' The end index is inclusive, as in Chunk2D.
        EndIndex = startIdx + chunk.Count - 1
    End Sub

    Public Overrides Function GetChunkSize() As Integer
        Return _data.Count * _sizeOfT
    End Function

    Public Overrides Function GetLastAccessedDate() As Long
        Return _dateLastAccessed
    End Function

    Public Function ContainsItem(idx As Integer) As Boolean
        If idx >= StartIndex AndAlso idx <= EndIndex Then Return True
        Return False
    End Function

    Public Function GetLine() As T()
        _dateLastAccessed = Date.Now.Ticks
        Dim copy(_data.Count - 1) As T
        Buffer.BlockCopy(_data, 0, copy, 0, _data.Count * _sizeOfT)
        Return copy
    End Function

    Public Function GetItem(idx As Integer) As T
        If idx > EndIndex OrElse idx < StartIndex Then
            Throw New IndexOutOfRangeException()
        End If

        _dateLastAccessed = Date.Now.Ticks
        ' The global index is shifted by StartIndex to get the array position.
        Return _data(idx - StartIndex)
    End Function
End Class
