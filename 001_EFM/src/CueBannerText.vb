''' <summary>
''' A grey hint in an empty text box (a cue banner): a label inside the box, shown while the box
''' is empty and has no focus.
''' </summary>
Friend NotInheritable Class CueBannerText

    Private Sub New()
    End Sub

    Public Shared Sub SetCueText(ByVal box As TextBox, ByVal text As String)
        Dim cue As Label = box.Controls.OfType(Of Label)().FirstOrDefault()
        If cue Is Nothing Then
            cue = New Label With {.AutoSize = False, .Dock = DockStyle.Fill, .ForeColor = SystemColors.GrayText, .Cursor = Cursors.IBeam}
            AddHandler box.TextChanged, Sub() ShowCue(box, cue)
            AddHandler box.GotFocus, Sub() ShowCue(box, cue)
            AddHandler box.LostFocus, Sub() ShowCue(box, cue)
            AddHandler box.EnabledChanged, Sub() ShowCue(box, cue)
            AddHandler cue.Click, Sub() box.Focus()
            box.Controls.Add(cue)
        End If
        cue.Text = text
        ShowCue(box, cue)
    End Sub

    Private Shared Sub ShowCue(ByVal box As TextBox, ByVal cue As Label)
        cue.BackColor = box.BackColor
        cue.Visible = box.TextLength = 0 AndAlso Not box.Focused
    End Sub

End Class
