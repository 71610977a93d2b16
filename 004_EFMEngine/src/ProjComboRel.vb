''' <summary>
''' A combo relationship (the Combo Relationships tab): a primary layer and the connected layers,
''' each with the action that joins it. Layers are relationship names as the tab's lists show them.
''' </summary>
Public Class ProjComboRel
    Public Class ConnectedLayer
        Public Property Layer As String = ""
        Public Property Action As String = ""
    End Class

    Public Property Name As String = ""
    Public Property PrimaryLayer As String = ""
    Public Property ConnectedLayers As New List(Of ConnectedLayer)

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("ComboRelationship")
        elt.SetAttribute("name", Name)
        elt.SetAttribute("primaryLayer", PrimaryLayer)
        For Each connected As ConnectedLayer In ConnectedLayers
            Dim layerElt As XmlElement = doc.CreateElement("ConnectedLayer")
            layerElt.SetAttribute("layer", connected.Layer)
            layerElt.SetAttribute("action", connected.Action)
            elt.AppendChild(layerElt)
        Next
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As ProjComboRel
        Dim combo As New ProjComboRel With {.Name = elt.GetAttribute("name"), .PrimaryLayer = elt.GetAttribute("primaryLayer")}
        For Each layerElt As XmlElement In elt.SelectNodes("ConnectedLayer")
            combo.ConnectedLayers.Add(New ConnectedLayer With {.Layer = layerElt.GetAttribute("layer"), .Action = layerElt.GetAttribute("action")})
        Next
        Return combo
    End Function
End Class
