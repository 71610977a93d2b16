' Dialog that offers every language except the default one in a combo box. The constructor stores
' the supplied collection and fills the combo at once, and localized captions are applied later on
' Load.
Imports EFMEngine

Public Class frmUpdateCustomLanguage
    Private Languages As clsLanguages = Nothing
    Private Sub SetUIChanges()
        Text = EFM_RM.GetString("01286")
        lblName.Text = String.Format("{0}:", EFM_RM.GetString("01279"))
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub
    Public Sub New(ByVal LanguagesIn As clsLanguages)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Languages = LanguagesIn
        FillComboLanguage()
    End Sub

    Private Sub FillComboLanguage()
        Dim strEnglish As String = GetDefaultLanguage.Name.ToUpper

        Dim ltmpLanguages As New List(Of clsLanguage)


        For Each oLangInfo As clsLanguage In Languages.Languages.Values

            ' The name is trimmed and upper-cased before comparing, so the default language is
            ' skipped regardless of case or surrounding spaces.
            If oLangInfo.Name.Trim.ToUpper = strEnglish Then
                '---------------do not include "English" (which is default language)in the list'
                Continue For
            End If
            ltmpLanguages.Add(oLangInfo.Clone())
        Next

        cboLanguages.DisplayMember = "Name"
        cboLanguages.ValueMember = "LanguageCulture"

        cboLanguages.DataSource = ltmpLanguages.ToArray
  
        ' When no other language exists, OK is disabled so nothing can be confirmed.
        If cboLanguages.Items.Count = 0 Then
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub frmUpdateCustomLanguage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetUIChanges()

    End Sub

 
End Class
