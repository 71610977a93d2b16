Imports System.Xml
Imports EFMEngine

''' <summary>
''' The buttons and the grid of the multivariate settings: each HDF5 flow regime's pairings (other
''' flow regimes, each with the relationship whose eco value it brings) are chosen in
''' FrmSelectPairings; Apply and OK write the method and the pairings into the relationship.
''' </summary>
Partial Public Class FrmMultivariateAnalysisSettings

    ''' <summary>A flow regime paired with the relationship that gives its eco value.</summary>
    Private Class PairingItem
        Public FlowRegimeID As Integer
        Public RelationshipID As Integer
        Public Text As String

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Private Sub fgTags_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgTags.Click
        cmdSelectPairing.Enabled = fgTags.ActiveCell IsNot Nothing AndAlso fgTags.ActiveCell.Row > 0
    End Sub

    Private Sub fgTags_EnterRow(ByVal sender As Object, ByVal e As FlexCell.Grid.EnterRowEventArgs) Handles fgTags.EnterRow
        cmdSelectPairing.Enabled = e.Row > 0
    End Sub

    ''' <summary>
    ''' The pairings of the regime of the row chosen: every other flow regime with every
    ''' relationship is offered, those already paired being selected. A regime is paired once.
    ''' </summary>
    Private Sub cmdSelectPairing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectPairing.Click
        Dim intRow As Integer = fgTags.ActiveCell.Row
        If intRow < 1 Then Exit Sub
        Dim intRegimeID As Integer = CInt(fgTags.Cell(intRow, cGridCol1).Tag)
        Dim dictPairs As Dictionary(Of Integer, Integer) = Nothing
        MulivariantCurrent.Pairings.FlowRegimes.TryGetValue(intRegimeID, dictPairs)

        Using frm As New FrmSelectPairings
            For i As Integer = 1 To ModelData.TimeSeriesRecordFileCount
                Dim intPairedID As Integer = ModelData.TimeSeriesID(i)
                If intPairedID = intRegimeID Then Continue For
                For j As Integer = 1 To ModelData.CriterionCount
                    Dim item As New PairingItem With {.FlowRegimeID = intPairedID, .RelationshipID = ModelData.CriterionByIndex(j).ID,
                        .Text = String.Format("{0}-{1}", ModelData.TimeSeriesIdentifier(i), ModelData.CriterionByIndex(j).CriterionName)}
                    If dictPairs IsNot Nothing AndAlso dictPairs.ContainsKey(item.FlowRegimeID) AndAlso dictPairs(item.FlowRegimeID) = item.RelationshipID Then
                        frm.lstSelectedTags.Items.Add(item)
                    Else
                        frm.lstTags.Items.Add(item)
                    End If
                Next
            Next
            frm.SetupForm()
            frm.ShowDialog(Me)
            If frm.WasCancelled AndAlso Not frm.Applied Then Exit Sub

            ' A regime chosen twice keeps the relationship chosen last.
            dictPairs = New Dictionary(Of Integer, Integer)
            For Each item As PairingItem In frm.lstSelectedTags.Items
                dictPairs(item.FlowRegimeID) = item.RelationshipID
            Next
        End Using
        MulivariantCurrent.Pairings.FlowRegimes(intRegimeID) = dictPairs
        fgTags.Cell(intRow, cGridCol2).Text = GetPairingText(dictPairs, New Dictionary(Of Integer, Integer))
    End Sub

    ''' <summary>The method and the pairings go into the relationship.</summary>
    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        If cboNumericalMethods.SelectedItem IsNot Nothing Then MulivariantCurrent.NumricalMethod = CType(cboNumericalMethods.SelectedItem, iValue).Value
        Dim doc As New XmlDocument
        CurrentCriterion.EcoValueSummation = CType(doc.AppendChild(MulivariantCurrent.ToXml(doc)), XmlElement)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        cmdApply_Click(cmdApply, e)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
