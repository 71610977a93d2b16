''' <summary>
''' This class is used to create a 1 to 1 dictionary for stringing. It allows you to create one instance of a string in memory that can be accessed multiple
''' times without creating a whole bunch of new instances in memory.
''' </summary>
Public Class SingleString
    ''' <summary>
    ''' Maps each string to the first equal instance added, so repeated values share one object. A
    ''' null key throws.
    ''' </summary>
    Dim _dictionary As Dictionary(Of String, String) = New Dictionary(Of String, String)
    Public Function GetFirstInstance(s As String) As String


        Dim tokey = s
        ' On a hit, TryGetValue replaces s with the stored instance.
        If _dictionary.TryGetValue(tokey, s) Then
            Return s
        Else
            _dictionary.Add(tokey, tokey)
            Return tokey
        End If
    End Function
End Class
