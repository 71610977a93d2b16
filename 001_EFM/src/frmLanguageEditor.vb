Imports System.IO
Imports System.Text

''' <summary>
''' Edits the text of a custom language: each id of the default language file with its default text
''' beside the custom text, which can be changed and is saved back to the custom language's file.
''' Ids the custom file lacks show with a blank custom text. When the saved language is the one in
''' use, the main window takes the new texts at once.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class frmLanguageEditor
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
        Me.dgvTexts = New System.Windows.Forms.DataGridView()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDefault = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCustom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        CType(Me.dgvTexts, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.cboLanguages.Size = New System.Drawing.Size(280, 21)
        Me.cboLanguages.TabIndex = 1
        '
        'dgvTexts
        '
        Me.dgvTexts.AllowUserToAddRows = False
        Me.dgvTexts.AllowUserToDeleteRows = False
        Me.dgvTexts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTexts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTexts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colDefault, Me.colCustom})
        Me.dgvTexts.Location = New System.Drawing.Point(12, 42)
        Me.dgvTexts.Name = "dgvTexts"
        Me.dgvTexts.RowHeadersVisible = False
        Me.dgvTexts.Size = New System.Drawing.Size(660, 370)
        Me.dgvTexts.TabIndex = 2
        '
        'colID
        '
        Me.colID.HeaderText = "ID"
        Me.colID.Name = "colID"
        Me.colID.ReadOnly = True
        Me.colID.Width = 60
        '
        'colDefault
        '
        Me.colDefault.HeaderText = "Default"
        Me.colDefault.Name = "colDefault"
        Me.colDefault.ReadOnly = True
        Me.colDefault.Width = 290
        '
        'colCustom
        '
        Me.colCustom.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colCustom.HeaderText = "Custom"
        Me.colCustom.Name = "colCustom"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(441, 422)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(520, 422)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdApply
        '
        Me.cmdApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdApply.Enabled = False
        Me.cmdApply.Location = New System.Drawing.Point(599, 422)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(73, 25)
        Me.cmdApply.TabIndex = 5
        Me.cmdApply.Text = "Apply"
        '
        'frmLanguageEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(684, 459)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.cboLanguages)
        Me.Controls.Add(Me.dgvTexts)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdApply)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "frmLanguageEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Language Files"
        CType(Me.dgvTexts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents cboLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents dgvTexts As System.Windows.Forms.DataGridView
    Friend WithEvents colID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDefault As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCustom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
#End Region

    Private mLanguages As clsLanguages
    ''' <summary>The ids of the default language file in file order, with their texts.</summary>
    Private mDefaultTexts As New List(Of KeyValuePair(Of String, String))
    ''' <summary>The language whose texts the grid shows.</summary>
    Private mShownLanguage As clsLanguage = Nothing
    Private mLoading As Boolean = False

    ''' <summary>
    ''' The main window, whose captions are renewed when the language in use is saved. Form's own
    ''' ParentForm is read-only, hence Shadows.
    ''' </summary>
    Public Shadows Property ParentForm As frmMain

    Private Sub SetUIChanges()
        lblName.Text = String.Format("{0}:", EFM_RM.GetString("01279"))
        colID.HeaderText = EFM_RM.GetString("00024")
        cmdApply.Text = EFM_RM.GetString("00002")
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    ''' <summary>
    ''' Each language is saved to its own file, so the editor has no use for the caller's last
    ''' folder (strInitDir).
    ''' </summary>
    Public Sub New(ByVal strInitDir As String, ByVal LanguagesIn As clsLanguages)
        InitializeComponent()
        SetUIChanges()
        mLanguages = LanguagesIn
        For Each entry As KeyValuePair(Of String, String) In ReadLanguageFile(GetDefaultLanguage.LanguageFile)
            mDefaultTexts.Add(entry)
        Next
        FillComboLanguage()
    End Sub

    ''' <summary>
    ''' The KEY=VALUE entries of a language file read as ModLanguage reads them: lines trimmed,
    ''' lines starting with # or ; and lines without = skipped, the first = splits, the first
    ''' occurrence of a key wins. A missing file gives no entries.
    ''' </summary>
    Private Shared Function ReadLanguageFile(ByVal strFile As String) As Dictionary(Of String, String)
        Dim dictTexts As New Dictionary(Of String, String)
        If String.IsNullOrEmpty(strFile) OrElse Not File.Exists(strFile) Then Return dictTexts
        Using reader As New StreamReader(strFile)
            While reader.Peek <> -1
                Dim strLine As String = Trim(reader.ReadLine)
                If Not strLine.StartsWith("#") AndAlso Not strLine.StartsWith(";") AndAlso strLine.Contains("=") Then
                    Dim Parts() As String = Split(strLine, "=", 2)
                    If Not dictTexts.ContainsKey(Parts(0)) Then
                        dictTexts.Add(Parts(0), Parts(1))
                    End If
                End If
            End While
        End Using
        Return dictTexts
    End Function

    Private Sub FillComboLanguage()
        Dim strDefault As String = GetDefaultLanguage.Name.ToUpper
        ' The entries themselves are listed, so a language file made here is seen by the caller.
        For Each oLangInfo As clsLanguage In mLanguages.Languages.Values
            If oLangInfo.Name.Trim.ToUpper = strDefault Then Continue For
            cboLanguages.Items.Add(oLangInfo)
        Next
        cboLanguages.DisplayMember = "Name"
        If cboLanguages.Items.Count > 0 Then
            cboLanguages.SelectedIndex = 0
        Else
            dgvTexts.Enabled = False
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub FillGrid(ByVal lang As clsLanguage)
        Dim dictCustom As Dictionary(Of String, String) = ReadLanguageFile(lang.LanguageFile)
        mLoading = True
        dgvTexts.Rows.Clear()
        For Each entry As KeyValuePair(Of String, String) In mDefaultTexts
            Dim strCustom As String = ""
            If dictCustom.ContainsKey(entry.Key) Then strCustom = dictCustom(entry.Key)
            Dim intRow As Integer = dgvTexts.Rows.Add(entry.Key, entry.Value, strCustom)
            MarkRow(intRow)
        Next
        mLoading = False
        mShownLanguage = lang
        cmdApply.Enabled = False
    End Sub

    ''' <summary>A row whose custom text is blank is shown in colour: the language lacks it.</summary>
    Private Sub MarkRow(ByVal intRow As Integer)
        Dim row As DataGridViewRow = dgvTexts.Rows(intRow)
        If CStr(row.Cells(colCustom.Index).Value).Trim.Length = 0 Then
            row.DefaultCellStyle.BackColor = Color.MistyRose
        Else
            row.DefaultCellStyle.BackColor = Color.Empty
        End If
    End Sub

    ''' <summary>
    ''' Writes the shown texts to the language's file, in the order of the default file; ids with a
    ''' blank text are left out, so they stay reported as missing. Returns False when it failed.
    ''' </summary>
    Private Function SaveLanguage() As Boolean
        dgvTexts.EndEdit()
        Dim lstLines As New List(Of String)
        lstLines.Add(String.Format("# {0}", mShownLanguage.Name))
        For Each row As DataGridViewRow In dgvTexts.Rows
            Dim strCustom As String = CStr(row.Cells(colCustom.Index).Value)
            If strCustom IsNot Nothing AndAlso strCustom.Trim.Length > 0 Then
                lstLines.Add(String.Format("{0}={1}", row.Cells(colID.Index).Value, strCustom.Trim))
            End If
        Next
        Try
            File.WriteAllLines(mShownLanguage.LanguageFile, lstLines, Encoding.UTF8)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmdApply.Enabled = False

        ' The language in use is compiled again and the main window's captions renewed.
        If mShownLanguage.IsSelected AndAlso ParentForm IsNot Nothing Then
            SetGUILanguage(mShownLanguage)
            ParentForm.SetUIChanges()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Asks whether unsaved edits are saved; False when the user cancels or the save failed.
    ''' </summary>
    Private Function ConfirmSave() As Boolean
        If Not cmdApply.Enabled Then Return True
        Select Case MessageBox.Show(String.Format("Save the changes to ""{0}""?", mShownLanguage.Name), Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                Return SaveLanguage()
            Case DialogResult.No
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Sub cboLanguages_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLanguages.SelectedIndexChanged
        Dim lang As clsLanguage = CType(cboLanguages.SelectedItem, clsLanguage)
        If lang Is mShownLanguage OrElse lang Is Nothing Then Exit Sub
        If Not ConfirmSave() Then
            ' Back to the language whose edits were kept.
            cboLanguages.SelectedItem = mShownLanguage
            Exit Sub
        End If
        FillGrid(lang)
    End Sub

    Private Sub dgvTexts_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTexts.CellValueChanged
        If mLoading OrElse e.RowIndex < 0 Then Exit Sub
        MarkRow(e.RowIndex)
        cmdApply.Enabled = True
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        SaveLanguage()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If cmdApply.Enabled AndAlso Not SaveLanguage() Then Exit Sub
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmLanguageEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with the window's box or Cancel asks about unsaved edits.
        If Me.DialogResult <> DialogResult.OK AndAlso mShownLanguage IsNot Nothing AndAlso Not ConfirmSave() Then
            e.Cancel = True
        End If
    End Sub

End Class
