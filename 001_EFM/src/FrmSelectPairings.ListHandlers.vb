''' <summary>
''' Moves pairings between the unselected list (lstTags) and the selected list (lstSelectedTags),
''' both filled by the caller before SetupForm; the caller reads lstSelectedTags after OK or Apply.
''' WasCancelled tells that the window was left without OK.
''' </summary>
Partial Public Class FrmSelectPairings

    Public Sub New()
        InitializeComponent()
        SetUIChanges()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click, lstTags.DoubleClick
        MoveItems(lstTags, lstSelectedTags, False)
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemove.Click, lstSelectedTags.DoubleClick
        MoveItems(lstSelectedTags, lstTags, False)
    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        MoveItems(lstTags, lstSelectedTags, True)
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        MoveItems(lstSelectedTags, lstTags, True)
    End Sub

    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Applied = True
        cmdApply.Enabled = False
    End Sub

    Private Sub FrmSelectPairings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        WasCancelled = (Me.DialogResult <> System.Windows.Forms.DialogResult.OK)
    End Sub

    ''' <summary>Both lists are drawn by the form: each item as its text.</summary>
    Private Sub lstTags_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstTags.DrawItem, lstSelectedTags.DrawItem
        e.DrawBackground()
        If e.Index >= 0 Then
            Dim lst As System.Windows.Forms.ListBox = CType(sender, System.Windows.Forms.ListBox)
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics, lst.GetItemText(lst.Items(e.Index)), e.Font, e.Bounds, e.ForeColor, System.Windows.Forms.TextFormatFlags.Left Or System.Windows.Forms.TextFormatFlags.VerticalCenter)
        End If
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>Moves the selected (or all) items of lstFrom to the end of lstTo.</summary>
    Private Sub MoveItems(ByVal lstFrom As System.Windows.Forms.ListBox, ByVal lstTo As System.Windows.Forms.ListBox, ByVal blnAll As Boolean)
        Dim items As List(Of Object) = If(blnAll, lstFrom.Items.Cast(Of Object), lstFrom.SelectedItems.Cast(Of Object)).ToList()
        If items.Count = 0 Then Exit Sub
        For Each item As Object In items
            lstFrom.Items.Remove(item)
            lstTo.Items.Add(item)
        Next
        cmdOK.Enabled = True
        cmdApply.Enabled = True
    End Sub
End Class
