''' <summary>
''' A non-generic dictionary that keeps its keys in order: a key that can be compared with the
''' keys of its own type already held goes in sorted place among them, any other key goes last.
''' Keys may be any object (criteria and datasets are keyed by reference, values by value).
''' </summary>
Public Class SortedDictionary
    Implements IDictionary

    ''' <summary>
    ''' Keeps keys in position order and still gives lookup by key; the sorted order comes only from
    ''' where Add inserts each key, so replacing the value of an existing key never moves it.
    ''' </summary>
    Private ReadOnly mItems As New OrderedDictionary

    Private Function InsertIndex(ByVal key As Object) As Integer
        ' A key that is not IComparable skips the scan and goes last.
        Dim comparable = TryCast(key, IComparable)
        If comparable IsNot Nothing Then
            Dim i As Integer = 0
            For Each existing As Object In mItems.Keys
                ' Only keys of exactly the same runtime type are compared, which avoids CompareTo
                ' throwing on a mixed pair such as Integer against String; other keys are stepped
                ' over. Example: with keys 2, "a", 5 held, adding 3 passes 2, skips "a", and stops
                ' at 5 (index 2), giving 2, "a", 3, 5.
                If existing.GetType() Is key.GetType() AndAlso comparable.CompareTo(existing) < 0 Then Return i
                i += 1
            Next
        End If
        Return mItems.Count
    End Function

    Public Sub Add(ByVal key As Object, ByVal value As Object) Implements IDictionary.Add
        ' Duplicates are rejected before any position is worked out.
        If mItems.Contains(key) Then Throw New ArgumentException("An item with the same key has already been added.")
        mItems.Insert(InsertIndex(key), key, value)
    End Sub

    Default Public Property Item(ByVal key As Object) As Object Implements IDictionary.Item
        Get
            ' A missing key gives Nothing rather than an exception.
            Return mItems(key)
        End Get
        Set(ByVal value As Object)
            If mItems.Contains(key) Then
                ' An existing key keeps its place, and only the value changes.
                mItems(key) = value
            Else
                ' A new key goes through Add so it lands in sorted place.
                Add(key, value)
            End If
        End Set
    End Property

    Public Function Contains(ByVal key As Object) As Boolean Implements IDictionary.Contains
        Return mItems.Contains(key)
    End Function

    Public Sub Remove(ByVal key As Object) Implements IDictionary.Remove
        mItems.Remove(key)
    End Sub

    Public Sub Clear() Implements IDictionary.Clear
        mItems.Clear()
    End Sub

    Public ReadOnly Property Keys As ICollection Implements IDictionary.Keys
        Get
            Return mItems.Keys
        End Get
    End Property

    Public ReadOnly Property Values As ICollection Implements IDictionary.Values
        Get
            Return mItems.Values
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements ICollection.Count
        Get
            Return mItems.Count
        End Get
    End Property

    Public ReadOnly Property IsReadOnly As Boolean Implements IDictionary.IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsFixedSize As Boolean Implements IDictionary.IsFixedSize
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
        Get
            Return CType(mItems, ICollection).SyncRoot
        End Get
    End Property

    Public ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
        mItems.CopyTo(array, index)
    End Sub

    Public Function GetEnumerator() As IDictionaryEnumerator Implements IDictionary.GetEnumerator
        Return mItems.GetEnumerator()
    End Function

    ''' <summary>
    ''' The non-generic enumerator yields the same DictionaryEntry items, in the same order.
    ''' </summary>
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mItems.GetEnumerator()
    End Function
End Class
