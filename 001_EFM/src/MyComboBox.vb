''' <summary>
''' Separates single clicks from double clicks. Each click is counted while a timer set to the
''' system double-click time runs. At the tick, MouseSglClick is raised only if exactly one click
''' was counted, and then the count resets.
''' </summary>
Public Class MyComboBox
    Inherits System.Windows.Forms.ComboBox

    Event MouseSglClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Private WithEvents Tmr As New System.Windows.Forms.Timer With {.Interval = System.Windows.Forms.SystemInformation.DoubleClickTime}

    Private ClickCount As Integer = 0

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)
        Tmr.Start()
        ClickCount += 1
        ' Every click after the first, before the tick, calls OnMouseDoubleClick directly, so a
        ' third click also counts as a double click.
        If ClickCount > 1 Then OnMouseDoubleClick(e)
    End Sub

    Private Sub Tmr_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tmr.Tick
        Tmr.Stop()
        If ClickCount = 1 Then
            RaiseEvent MouseSglClick(Me, New EventArgs)
        End If
        ClickCount = 0
    End Sub
End Class
