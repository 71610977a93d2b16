''' <summary>
''' Small helpers for reading and writing the project file.
''' </summary>
Friend Module ProjectXml

    Friend Function Num(ByVal value As Double) As String
        Return value.ToString("R", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A number attribute written by Num; an absent attribute reads as 0.</summary>
    Friend Function ReadNum(ByVal elt As XmlElement, ByVal name As String) As Double
        If Not elt.HasAttribute(name) Then Return 0
        Return Double.Parse(elt.GetAttribute(name), Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The named child element; a project file lacking it is not one this program wrote.</summary>
    Friend Function Child(ByVal elt As XmlElement, ByVal name As String) As XmlElement
        Dim found = TryCast(elt.SelectSingleNode(name), XmlElement)
        If found Is Nothing Then Throw New InvalidDataException($"<{elt.Name}> has no <{name}> element.")
        Return found
    End Function

    Friend Function FirstElement(ByVal elt As XmlElement) As XmlElement
        For Each node As XmlNode In elt.ChildNodes
            If TypeOf node Is XmlElement Then Return CType(node, XmlElement)
        Next
        Throw New InvalidDataException($"<{elt.Name}> is empty.")
    End Function

    ''' <summary>The child elements of elt, in order.</summary>
    Friend Function Elements(ByVal elt As XmlElement) As List(Of XmlElement)
        Return elt.ChildNodes.OfType(Of XmlElement)().ToList()
    End Function

    ''' <summary>A copy of the element in a document of its own.</summary>
    Friend Function CopyOf(ByVal elt As XmlElement) As XmlElement
        Dim doc As New XmlDocument
        Return CType(doc.AppendChild(doc.ImportNode(elt, True)), XmlElement)
    End Function

    ''' <summary>A new element of that name, appended to parent.</summary>
    Friend Function AppendNew(ByVal parent As XmlElement, ByVal name As String) As XmlElement
        Return CType(parent.AppendChild(parent.OwnerDocument.CreateElement(name)), XmlElement)
    End Function

    Friend Function NewElement(ByVal name As String) As XmlElement
        Dim doc As New XmlDocument
        Return CType(doc.AppendChild(doc.CreateElement(name)), XmlElement)
    End Function
End Module
