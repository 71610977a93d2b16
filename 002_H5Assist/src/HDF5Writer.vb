Imports System.Globalization
Imports System.IO
Imports System.Xml

''' <summary>
''' Describes what an HDF5 file holds as XML, for the program's HDF5 dataset picker.
''' </summary>
Public Module HDF5Writer

    ''' <summary>
    ''' Appends to xmlDoc a root element named after the file that holds, for each group, a
    ''' &lt;Group label&gt; element and, for each dataset, a &lt;Dataset label path rows cols
    ''' data_type&gt; element, each with one &lt;Attribute name data_type value&gt; child per
    ''' attribute. Within an element the groups come before the datasets, as the picker numbers its
    ''' tree nodes. data_type is the element type: String for text, else Single, Double, Int32 or
    ''' Int64 ("" for any other). A one-dimensional dataset is one column of rows.
    ''' </summary>
    Public Sub CrawlThrowUsingHECH5Assist(ByVal fileName As String, ByVal xmlDoc As XmlDocument)
        Using reader As New H5Reader(fileName)
            Dim root As XmlElement = xmlDoc.CreateElement(XmlConvert.EncodeLocalName(Path.GetFileName(fileName)))
            xmlDoc.AppendChild(root)
            AddMembers(reader, H5Reader.Root, root)
        End Using
    End Sub

    ''' <summary>
    ''' The value of an attribute as text: a scalar as it is, a list of values joined by ", "
    ''' (numbers in the invariant culture); "" for a type the reader does not know.
    ''' </summary>
    Public Function AttributeText(ByVal reader As H5Reader, ByVal objectPath As String, ByVal name As String, ByVal type As Type) As String
        If type Is GetType(String) Then
            Return ScalarText(Of String)(reader, objectPath, name)
        ElseIf type Is GetType(String()) Then
            Return ArrayText(Of String)(reader, objectPath, name)
        ElseIf type Is GetType(Single) Then
            Return ScalarText(Of Single)(reader, objectPath, name)
        ElseIf type Is GetType(Double) Then
            Return ScalarText(Of Double)(reader, objectPath, name)
        ElseIf type Is GetType(Int32) Then
            Return ScalarText(Of Int32)(reader, objectPath, name)
        ElseIf type Is GetType(Int64) Then
            Return ScalarText(Of Int64)(reader, objectPath, name)
        ElseIf type Is GetType(Single()) Then
            Return ArrayText(Of Single)(reader, objectPath, name)
        ElseIf type Is GetType(Double()) Then
            Return ArrayText(Of Double)(reader, objectPath, name)
        ElseIf type Is GetType(Int32()) Then
            Return ArrayText(Of Int32)(reader, objectPath, name)
        ElseIf type Is GetType(Int64()) Then
            Return ArrayText(Of Int64)(reader, objectPath, name)
        End If
        Return ""
    End Function

    Private Sub AddMembers(ByVal reader As H5Reader, ByVal groupPath As String, ByVal parent As XmlElement)
        Dim doc As XmlDocument = parent.OwnerDocument
        For Each name As String In reader.GetGroupNames(groupPath)
            Dim fullPath As String = JoinPath(groupPath, name)
            Dim elt As XmlElement = doc.CreateElement("Group")
            elt.SetAttribute("label", name)
            AddAttributes(reader, fullPath, elt)
            AddMembers(reader, fullPath, elt)
            parent.AppendChild(elt)
        Next
        For Each name As String In reader.GetDatasetNames(groupPath)
            Dim fullPath As String = JoinPath(groupPath, name)
            Dim dims() As Long = reader.GetDatasetDimensions(fullPath)
            Dim elt As XmlElement = doc.CreateElement("Dataset")
            elt.SetAttribute("label", name)
            elt.SetAttribute("path", fullPath)
            elt.SetAttribute("rows", XmlConvert.ToString(If(dims.Length > 0, dims(0), 1L)))
            elt.SetAttribute("cols", XmlConvert.ToString(If(dims.Length > 1, dims(1), 1L)))
            elt.SetAttribute("data_type", TypeText(reader.GetDatasetType(fullPath)))
            AddAttributes(reader, fullPath, elt)
            parent.AppendChild(elt)
        Next
    End Sub

    Private Sub AddAttributes(ByVal reader As H5Reader, ByVal objectPath As String, ByVal parent As XmlElement)
        For Each att As KeyValuePair(Of String, Type) In reader.GetAttributeNamesAndTypes(objectPath)
            Dim elt As XmlElement = parent.OwnerDocument.CreateElement("Attribute")
            elt.SetAttribute("name", att.Key)
            elt.SetAttribute("data_type", TypeText(att.Value))
            elt.SetAttribute("value", AttributeText(reader, objectPath, att.Key, att.Value))
            parent.AppendChild(elt)
        Next
    End Sub

    Private Function ScalarText(Of T)(ByVal reader As H5Reader, ByVal objectPath As String, ByVal name As String) As String
        Dim value As T
        reader.ReadAttributeScalar(objectPath, name, value)
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

    Private Function ArrayText(Of T)(ByVal reader As H5Reader, ByVal objectPath As String, ByVal name As String) As String
        Dim values() As T = Nothing
        reader.ReadAttribute(objectPath, name, values)
        Return String.Join(", ", values.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>The element type's name, "String" for text; "" when the reader does not know it.</summary>
    Private Function TypeText(ByVal type As Type) As String
        If type Is Nothing Then Return ""
        If type.IsArray Then Return type.GetElementType.Name
        Return type.Name
    End Function

    Private Function JoinPath(ByVal groupPath As String, ByVal name As String) As String
        Return If(groupPath.EndsWith(H5Reader.PathSeparator), groupPath & name, groupPath & H5Reader.PathSeparator & name)
    End Function

End Module
