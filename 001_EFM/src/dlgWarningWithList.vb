''' <summary>
''' Warning dialog that lists missing label IDs in a text box, with localized captions set in the
''' constructor and an OK button that closes it with an OK result.
''' </summary>
Public Class dlgWarningWithList

    Public Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("00029")
        lblLabelsMissing.Text = String.Format("{0}:", EFM_RM.GetString("01288"))
        lblPleaseUse.Text = String.Format("{0}.", EFM_RM.GetString("01289"))
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Public Sub New(ByVal ListMissingIDs As List(Of String))

        ' This call is required by the designer.
        InitializeComponent()
        SetUIChanges()

        ' Add any initialization after the InitializeComponent() call.

        If ListMissingIDs.Count > 1 Then
            Me.txtListIDs.Text = Join(ListMissingIDs.ToArray, vbNewLine)
        Else
            Me.txtListIDs.Text = ListMissingIDs.Item(0)
        End If
    End Sub

End Class
