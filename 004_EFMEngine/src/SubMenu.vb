''' <summary>
''' A custom menu: its entries keyed by MenuItem.Name, in the order they were added.
''' </summary>
Public Class SubMenu
    Public Property Name As String = ""
    Public Property Items As New Dictionary(Of String, MenuItem)

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("SubMenu")
        elt.SetAttribute("name", Name)
        ' Child elements follow the enumeration order of Items.
        For Each item As MenuItem In Items.Values
            elt.AppendChild(item.ToXml(doc))
        Next
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As SubMenu
        Dim menu As New SubMenu With {.Name = elt.GetAttribute("name")}
        ' Only direct MenuItem children are read. Two items with the same Name make Add throw,
        ' which fails the whole load.
        For Each itemElt As XmlElement In elt.SelectNodes("MenuItem")
            Dim item As MenuItem = MenuItem.FromXml(itemElt)
            menu.Items.Add(item.Name, item)
        Next
        Return menu
    End Function
End Class
