''' <summary>
''' Picks the custom language to remove (the default language is not offered). The caller reads
''' cboLanguages.SelectedItem.Name. Removing the language in use is confirmed first.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class frmDeleteCustomLanguage
    Inherits System.Windows.Forms.Form

#Region "Designer"
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label()
        Me.cboLanguages = New System.Windows.Forms.ComboBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'cboLanguages
        '
        Me.cboLanguages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLanguages.FormattingEnabled = True
        Me.cboLanguages.Location = New System.Drawing.Point(72, 12)
        Me.cboLanguages.Name = "cboLanguages"
        Me.cboLanguages.Size = New System.Drawing.Size(244, 21)
        Me.cboLanguages.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(164, 45)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(243, 45)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'frmDeleteCustomLanguage
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(328, 82)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.cboLanguages)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDeleteCustomLanguage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Remove Language"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents cboLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
#End Region

    Private Languages As clsLanguages = Nothing
    Private CurrentLanguage As clsLanguage = Nothing

    Private Sub SetUIChanges()
        lblName.Text = String.Format("{0}:", EFM_RM.GetString("01279"))
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    ''' <summary>
    ''' CurrentLanguageIn is the language in use (Nothing when the registry holds none).
    ''' </summary>
    Public Sub New(ByVal LanguagesIn As clsLanguages, ByVal CurrentLanguageIn As clsLanguage)
        InitializeComponent()
        SetUIChanges()
        Languages = LanguagesIn
        CurrentLanguage = CurrentLanguageIn
        FillComboLanguage()
    End Sub

    Private Sub FillComboLanguage()
        Dim strDefault As String = GetDefaultLanguage.Name.ToUpper
        Dim ltmpLanguages As New List(Of clsLanguage)
        For Each oLangInfo As clsLanguage In Languages.Languages.Values
            If oLangInfo.Name.Trim.ToUpper = strDefault Then Continue For
            ltmpLanguages.Add(oLangInfo.Clone())
        Next
        cboLanguages.DisplayMember = "Name"
        cboLanguages.ValueMember = "LanguageCulture"
        cboLanguages.DataSource = ltmpLanguages.ToArray
        ' With no custom language the dialog can only be cancelled.
        cmdOK.Enabled = cboLanguages.Items.Count > 0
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
