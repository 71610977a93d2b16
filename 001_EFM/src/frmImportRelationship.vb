''' <summary>
''' Imports relationships from another project (.efm) into the loaded model: the window of
''' frmImportFlowRegimes, listing relationships. The other project's relationships are listed on the
''' left and the model's on the right; relationships moved right are marked "+" and, on OK, added at
''' the end of the model with every setting. A relationship whose name the model already uses comes
''' in under a numbered name. What points into the other project is matched by name: the
''' relationship giving the water year (when it comes along), the geo tags (the model's tags of the
''' same name, with their values) and the summation pairings (regimes and relationships of the
''' same name); what has no match is dropped. Must be shown with the main window as owner.
''' </summary>
Public Class frmImportRelationship
    Inherits frmImportFlowRegimes

    Public Sub New(ByVal strInitDir As String)
        MyBase.New(strInitDir)
        Me.Name = "frmImportRelationship"
        Me.Text = "Import Relationships"
        lblSource.Text = "Relationships of the project"
        lblTarget.Text = "Relationships of this model"
    End Sub

    Protected Overrides Function ItemCount(ByVal objModel As ModelData) As Integer
        Return objModel.CriterionCount
    End Function

    Protected Overrides Function ModelName(ByVal objModel As ModelData, ByVal i As Integer) As String
        Return objModel.CriterionByIndex(i).CriterionName
    End Function

    Protected Overrides Function NewItem(ByVal strName As String, ByVal lngIndex As Long, ByVal blnFromSource As Boolean) As Object
        Return New EFMListItemRelationship(strName, lngIndex, blnFromSource)
    End Function

    Protected Overrides Function ItemName(ByVal item As Object) As String
        Return CType(item, EFMListItemRelationship).RelationshipIdentifier
    End Function

    ''' <summary>
    ''' Adds each imported relationship at the end of the model under its listed name, with the
    ''' settings of the project's relationship, then matches what points into the other project.
    ''' </summary>
    Protected Overrides Sub ImportItems()
        Dim objModel As ModelData = mfrmParent.mobjEFM.LoadedModelData
        Dim doc As New XmlDocument
        ' Position in the other project -> the imported copy.
        Dim dictImported As New Dictionary(Of Integer, Criterion)
        For Each item As EFMListItemRelationship In lstTarget.Items
            If Not item.IsFromSource Then Continue For
            Dim critNew As Criterion = objModel.CriterionByIndex(objModel.AddCriterion(item.RelationshipIdentifier))
            Dim intID As Integer = critNew.ID
            critNew.ReadSpecsFrom(mSourceModel.CriterionByIndex(CInt(item.Index)).WriteSpecsTo(doc))
            critNew.ID = intID
            critNew.CriterionName = item.RelationshipIdentifier
            dictImported.Add(CInt(item.Index), critNew)
        Next

        For Each entry As KeyValuePair(Of Integer, Criterion) In dictImported
            Dim critNew As Criterion = entry.Value
            Dim critSource As Criterion = mSourceModel.CriterionByIndex(entry.Key)
            ' The water year of a relationship that did not come along is no longer given.
            With critNew.TimeSeriesSpec
                If dictImported.ContainsKey(.PriorCriterionNumber) Then
                    .PriorCriterionNumber = CriterionPosition(objModel, dictImported(.PriorCriterionNumber))
                ElseIf .PriorCriterionNumber > 0 Then
                    .PriorCriterionNumber = 0
                    .Wanted(3) = False
                End If
            End With
            ' Geo tags: the model's project tag of the same name (any case), with the tag's values
            ' under the model's spelling of it.
            Dim tags As New GeoQueryTags
            Dim nodeGeo As XmlNode = objModel.GeoEFMData.GeoEFMNode
            For i As Integer = 1 To critSource.GeoQueryTags.Count
                Dim strTag As String = critSource.GeoQueryTags(i).Name
                Dim intTagID As Integer = objModel.FindProjectTagID(strTag)
                If intTagID > 0 Then
                    Dim strModelTag As String = objModel.ProjectTags.Values.Cast(Of ProjectTag).First(Function(t) t.ID = intTagID).Name
                    tags.Add(New GeoQueryTag With {.ID = intTagID, .Name = strModelTag})
                    For Each elt As XmlElement In mSourceModel.GeoEFMData.GeoEFMNode.SelectNodes(String.Format("Tag[@relationship='{0}']", critSource.ID))
                        If elt.InnerText <> strTag Then Continue For
                        Dim eltNew As XmlElement = CType(nodeGeo.AppendChild(nodeGeo.OwnerDocument.ImportNode(elt, True)), XmlElement)
                        eltNew.SetAttribute("relationship", CStr(critNew.ID))
                        eltNew.InnerText = strModelTag
                    Next
                End If
            Next
            critNew.GeoQueryTagsUpdate(tags)
            ' Summation pairings: an empty setting stays as copied.
            If critSource.EcoValueSummation.SelectNodes("FlowRegime").Count = 0 Then Continue For
            Dim analysisSource As MultivariateAnalysis = MultivariateAnalysis.FromXml(critSource.EcoValueSummation)
            Dim analysisNew As New MultivariateAnalysis With {.NumricalMethod = analysisSource.NumricalMethod}
            For Each regime As KeyValuePair(Of Integer, Dictionary(Of Integer, Integer)) In analysisSource.Pairings.FlowRegimes
                Dim intRegime As Integer = objModel.GetTSID(mSourceModel.GetTSName(regime.Key))
                If intRegime = 0 OrElse analysisNew.Pairings.FlowRegimes.ContainsKey(intRegime) Then Continue For
                Dim dictPairs As New Dictionary(Of Integer, Integer)
                For Each pair As KeyValuePair(Of Integer, Integer) In regime.Value
                    Dim intPaired As Integer = objModel.GetTSID(mSourceModel.GetTSName(pair.Key))
                    Dim intCriterion As Integer = MatchingCriterionID(objModel, dictImported, pair.Value)
                    If intPaired > 0 AndAlso intCriterion > 0 AndAlso Not dictPairs.ContainsKey(intPaired) Then
                        dictPairs.Add(intPaired, intCriterion)
                    End If
                Next
                analysisNew.Pairings.FlowRegimes.Add(intRegime, dictPairs)
            Next
            critNew.EcoValueSummation = analysisNew.ToXml(doc)
        Next
    End Sub

    Private Shared Function CriterionPosition(ByVal objModel As ModelData, ByVal crit As Criterion) As Integer
        For i As Integer = 1 To objModel.CriterionCount
            If objModel.CriterionByIndex(i) Is crit Then Return i
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The model's ID for the other project's relationship intSourceID: its imported copy, else the
    ''' model's relationship of the same name; 0 when there is none.
    ''' </summary>
    Private Function MatchingCriterionID(ByVal objModel As ModelData, ByVal dictImported As Dictionary(Of Integer, Criterion), ByVal intSourceID As Integer) As Integer
        For i As Integer = 1 To mSourceModel.CriterionCount
            If mSourceModel.CriterionByIndex(i).ID = intSourceID Then
                If dictImported.ContainsKey(i) Then Return dictImported(i).ID
                Return objModel.GetCriterionID(mSourceModel.CriterionByIndex(i).CriterionName)
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The relationships that reached the model (at its end) are added to the main window's
    ''' relationship lists; when the model had none, the first becomes the current one.
    ''' </summary>
    Protected Overrides Sub ShowInMainWindow()
        Dim objModel As ModelData = mfrmParent.mobjEFM.LoadedModelData
        With mfrmParent
            For i As Integer = .cmbCriterionSelector.Items.Count + 1 To objModel.CriterionCount
                .cmbCriterionSelector.Items.Add(objModel.CriterionByIndex(i).CriterionName)
                .cmbPriorCrit.Items.Add(objModel.CriterionByIndex(i).CriterionName)
            Next
            If .cmbCriterionSelector.SelectedIndex < 0 AndAlso objModel.CriterionCount > 0 Then
                .cmbCriterionSelector.SelectedIndex = 0
                ' Done here when the selector's own handler did not make it current.
                If .mobjEFM.CurrentCriterion Is Nothing Then
                    .mobjEFM.CurrentCriterion = objModel.CriterionByIndex(1)
                    .SyncControls()
                End If
            End If
        End With
    End Sub

End Class
