''' <summary>
''' One entry of a custom menu: a style sheet (Value is the .xsl file) or a language (Value is its
''' language file). Name is the key of the entry in its SubMenu; the first checked entry is the one
''' in use.
''' </summary>
Public Class MenuItem
    Public Enum EFMMenuType
        [Default]
        [Global]
    End Enum

    Public Property Name As String = ""
    Public Property Text As String = ""
    Public Property Value As String = ""
    Public Property IsChecked As Boolean
    Public Property Type As EFMMenuType

    Public Function Clone() As MenuItem
        Return CType(MemberwiseClone(), MenuItem)
    End Function

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("MenuItem")
        elt.SetAttribute("name", Name)
        elt.SetAttribute("text", Text)
        elt.SetAttribute("value", Value)
        elt.SetAttribute("checked", XmlConvert.ToString(IsChecked))
        elt.SetAttribute("type", Type.ToString)
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As MenuItem
        Return New MenuItem With {
            .Name = elt.GetAttribute("name"),
            .Text = elt.GetAttribute("text"),
            .Value = elt.GetAttribute("value"),
            .IsChecked = XmlConvert.ToBoolean(elt.GetAttribute("checked")),
            .Type = CType([Enum].Parse(GetType(EFMMenuType), elt.GetAttribute("type")), EFMMenuType)}
    End Function
End Class
