''' <summary>
''' Picks the custom language to remove (the default language is not offered): the window of
''' frmUpdateCustomLanguage. The caller reads cboLanguages.SelectedItem.Name. Removing the language
''' in use is confirmed first.
''' </summary>
Public Class frmDeleteCustomLanguage
    Inherits frmUpdateCustomLanguage

    Private CurrentLanguage As clsLanguage = Nothing

    ''' <summary>
    ''' CurrentLanguageIn is the language in use (Nothing when the registry holds none).
    ''' </summary>
    Public Sub New(ByVal LanguagesIn As clsLanguages, ByVal CurrentLanguageIn As clsLanguage)
        MyBase.New(LanguagesIn)
        Me.Name = "frmDeleteCustomLanguage"
        CurrentLanguage = CurrentLanguageIn
    End Sub

    Private Sub frmDeleteCustomLanguage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' After frmUpdateCustomLanguage's Load has set its own title.
        Me.Text = "Remove Language"
    End Sub

    Private Sub frmDeleteCustomLanguage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> DialogResult.OK Then Exit Sub
        Dim lang As clsLanguage = CType(cboLanguages.SelectedItem, clsLanguage)
        Dim strMessage As String = String.Format("Remove the language ""{0}""?", lang.Name)
        If CurrentLanguage IsNot Nothing AndAlso CurrentLanguage.Name.ToUpper = lang.Name.ToUpper Then
            strMessage = String.Format("""{0}"" is the language in use; another language takes its place.  {1}", lang.Name, strMessage)
        End If
        If MessageBox.Show(strMessage, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            e.Cancel = True
            Me.DialogResult = DialogResult.None
        End If
    End Sub

End Class
