Imports System.IO
Imports System.Globalization

''' <summary>
''' Adds a custom language, or updates one, from a KEY=VALUE language file: its name, its file, its
''' culture and whether it is kept for every project (associated, in the registry) or with the
''' loaded project only. On OK, Language holds the result and IsMissingIDs tells whether the file
''' lacks ids of the default language file (the missing ids are shown to the user).
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class frmAddUpdateCustomLanguage
    Inherits System.Windows.Forms.Form

#Region "Designer"
    ''' <summary>
    ''' The Finally makes the base Dispose run even if disposing the components throws.
    ''' </summary>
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
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.txtFilename = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblCulture = New System.Windows.Forms.Label()
        Me.cboCulture = New System.Windows.Forms.ComboBox()
        Me.chkAssociated = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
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
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(90, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(300, 20)
        Me.txtName.TabIndex = 1
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(12, 44)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(55, 13)
        Me.lblFilename.TabIndex = 2
        Me.lblFilename.Text = "File name:"
        '
        'txtFilename
        '
        Me.txtFilename.Location = New System.Drawing.Point(90, 41)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.ReadOnly = True
        Me.txtFilename.Size = New System.Drawing.Size(268, 20)
        Me.txtFilename.TabIndex = 3
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(362, 39)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(28, 23)
        Me.cmdBrowse.TabIndex = 4
        Me.cmdBrowse.Text = "..."
        '
        'lblCulture
        '
        Me.lblCulture.AutoSize = True
        Me.lblCulture.Location = New System.Drawing.Point(12, 73)
        Me.lblCulture.Name = "lblCulture"
        Me.lblCulture.Size = New System.Drawing.Size(43, 13)
        Me.lblCulture.TabIndex = 5
        Me.lblCulture.Text = "Culture:"
        '
        'cboCulture
        '
        Me.cboCulture.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCulture.FormattingEnabled = True
        Me.cboCulture.Location = New System.Drawing.Point(90, 70)
        Me.cboCulture.Name = "cboCulture"
        Me.cboCulture.Size = New System.Drawing.Size(300, 21)
        Me.cboCulture.TabIndex = 6
        '
        'chkAssociated
        '
        Me.chkAssociated.AutoSize = True
        Me.chkAssociated.Checked = True
        Me.chkAssociated.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAssociated.Location = New System.Drawing.Point(90, 100)
        Me.chkAssociated.Name = "chkAssociated"
        Me.chkAssociated.Size = New System.Drawing.Size(220, 17)
        Me.chkAssociated.TabIndex = 7
        Me.chkAssociated.Text = "Use this language with every project"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(238, 130)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(317, 130)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        '
        'frmAddUpdateCustomLanguage
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(402, 167)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.txtFilename)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.lblCulture)
        Me.Controls.Add(Me.cboCulture)
        Me.Controls.Add(Me.chkAssociated)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddUpdateCustomLanguage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Language"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents lblCulture As System.Windows.Forms.Label
    Friend WithEvents cboCulture As System.Windows.Forms.ComboBox
    Friend WithEvents chkAssociated As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' One dialog is reused for every Browse, and cmdBrowse_Click sets its options again each time.
    ''' </summary>
    Friend WithEvents CommonDialog1Open As System.Windows.Forms.OpenFileDialog
#End Region

    ''' <summary>
    ''' Used only by ValidateFields to refuse a name that is already taken.
    ''' </summary>
    Private mLanguages As clsLanguages
    ''' <summary>
    ''' Gives the starting field values. On update it is also the source of the Clone returned in
    ''' Language.
    ''' </summary>
    Private mExistingLanguage As clsLanguage
    ''' <summary>
    ''' True only when blnUpdate is set and an existing language was given, so ValidateFields and
    ''' FormClosing can use mExistingLanguage whenever it is True.
    ''' </summary>
    Private mIsUpdate As Boolean
    ''' <summary>
    ''' Starts as strInitDir and is replaced by the folder of each file chosen in Browse.
    ''' </summary>
    Private mLastDir As String
    ''' <summary>
    ''' Set only on a successful OK, from the list returned by ValidateResourcesFile.
    ''' </summary>
    Private mIsMissingIDs As Boolean = False

    ''' <summary>The language made on OK; Nothing until then.</summary>
    Public Property Language As clsLanguage = Nothing

    ''' <summary>True when the language file lacks ids of the default language file.</summary>
    Public ReadOnly Property IsMissingIDs As Boolean
        Get
            Return mIsMissingIDs
        End Get
    End Property

    ''' <summary>The folder last browsed, or the folder given at the start.</summary>
    Public ReadOnly Property LastDir As String
        Get
            Return mLastDir
        End Get
    End Property

    ''' <summary>
    ''' Only an update replaces the title; otherwise the designer's "Add Language" stays. It reads
    ''' mIsUpdate, so it must run after the constructor has set that field.
    ''' </summary>
    Private Sub SetUIChanges()
        If mIsUpdate Then
            Me.Text = EFM_RM.GetString("01286")
        End If
        lblName.Text = String.Format("{0}:", EFM_RM.GetString("01279"))
        lblFilename.Text = EFM_RM.GetString("00388")
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    Public Sub New(ByVal strInitDir As String, ByVal LanguagesIn As clsLanguages)
        ' Add mode: no existing language, and blnUpdate is False.
        Me.New(strInitDir, Nothing, LanguagesIn, False)
    End Sub

    ''' <summary>
    ''' With an existing language (a clone) and blnUpdate True, the fields start from it and its
    ''' own name stays allowed.
    ''' </summary>
    Public Sub New(ByVal strInitDir As String, ByVal ExistingLanguage As clsLanguage, ByVal LanguagesIn As clsLanguages, ByVal blnUpdate As Boolean)
        InitializeComponent()
        mLastDir = strInitDir
        mLanguages = LanguagesIn
        mExistingLanguage = ExistingLanguage
        ' An existing language passed with blnUpdate False only fills the fields, and OK then
        ' makes a new clsLanguage.
        mIsUpdate = blnUpdate AndAlso ExistingLanguage IsNot Nothing
        SetUIChanges()
        ' The combo must be filled before SelectCulture, which searches its items.
        FillComboCulture()
        If mExistingLanguage IsNot Nothing Then
            txtName.Text = mExistingLanguage.Name
            txtFilename.Text = Path.GetFileName(mExistingLanguage.LanguageFile)
            ' Tag holds the full path and Text only the file name. Validation and the result both
            ' use Tag.
            txtFilename.Tag = mExistingLanguage.LanguageFile
            chkAssociated.Checked = mExistingLanguage.IsAssociated
            SelectCulture(mExistingLanguage.LanguageCulture)
        Else
            ' If the current culture is not in the list, nothing is selected and ValidateFields
            ' refuses OK until one is picked.
            SelectCulture(CultureInfo.CurrentCulture.Name)
        End If
    End Sub

    Private Sub FillComboCulture()
        For Each oCulture As CultureInfo In GetCultureList()
            ' Each item shows the native name with the culture name in brackets and keeps the
            ' culture name as its value. For example, "Deutsch (de-DE)" has the value "de-DE".
            cboCulture.Items.Add(New cValue(String.Format("{0} ({1})", oCulture.NativeName, oCulture.Name), oCulture.Name))
        Next
    End Sub

    Private Sub SelectCulture(ByVal strCultureName As String)
        For i As Integer = 0 To cboCulture.Items.Count - 1
            ' The match ignores case. When nothing matches, the selection is left as it was.
            If String.Equals(CType(cboCulture.Items(i), cValue).Value, strCultureName, StringComparison.OrdinalIgnoreCase) Then
                cboCulture.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    Private Sub frmAddUpdateCustomLanguage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A language that is not associated is kept with the loaded project, so without a project
        ' it can only be associated.
        Dim frmOwner As frmMain = TryCast(Owner, frmMain)
        ' Applies only when the owner is a frmMain. With any other owner, or none, the checkbox
        ' keeps its value and stays enabled.
        If frmOwner IsNot Nothing AndAlso (frmOwner.mobjEFM Is Nothing OrElse frmOwner.mobjEFM.LoadedModelData Is Nothing) Then
            chkAssociated.Checked = True
            chkAssociated.Enabled = False
        End If
        Me.ActiveControl = txtName
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        With CommonDialog1Open
            ' Falls back to the program folder when the last folder is empty or no longer exists.
            If Directory.Exists(mLastDir) Then
                .InitialDirectory = mLastDir
            Else
                .InitialDirectory = Application.StartupPath
            End If
            .Filter = "Language files (*.txt)|*.txt|All files (*.*)|*.*"
            .CheckFileExists = True
            .CheckPathExists = True
            ' Cleared so that no earlier file name is offered in the dialog.
            .FileName = ""
            ' Cancel leaves the file and mLastDir unchanged.
            If .ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
            txtFilename.Text = Path.GetFileName(.FileName)
            txtFilename.Tag = .FileName
            ' The next Browse, and the LastDir property, start from this folder.
            mLastDir = Path.GetDirectoryName(.FileName)
        End With
    End Sub

    ''' <summary>
    ''' Throws with the message to show when a field is not acceptable.
    ''' </summary>
    Private Sub ValidateFields()
        Dim strName As String = txtName.Text.Trim
        If strName.Length = 0 Then
            Throw New Exception("Enter a name for the language.")
        End If
        ' Names are keys in upper case; the language being updated may keep its own name.
        Dim blnOwnName As Boolean = mIsUpdate AndAlso strName.ToUpper = mExistingLanguage.Name.ToUpper
        ' Taken names are refused whatever their case. For example, "french" clashes with the key
        ' "FRENCH", and the default language's name is refused too.
        If Not blnOwnName AndAlso (mLanguages.Languages.ContainsKey(strName.ToUpper) OrElse strName.ToUpper = GetDefaultLanguage.Name.ToUpper) Then
            Throw New Exception("A language with this name already exists.")
        End If
        ' Tag is Nothing in add mode until a file has been browsed.
        If IsNothing(txtFilename.Tag) OrElse CStr(txtFilename.Tag).Length = 0 Then
            Throw New Exception("Select a language file.")
        End If
        If Not File.Exists(CStr(txtFilename.Tag)) Then
            ' A file can be removed after it was chosen, so its existence is checked again here.
            Throw New Exception(String.Format("{0}: {1}", EFM_RM.GetString("00546"), txtFilename.Tag))
        End If
        If cboCulture.SelectedIndex < 0 Then
            Throw New Exception("Select a culture for the language.")
        End If
    End Sub

    Private Sub frmAddUpdateCustomLanguage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel and the title-bar close skip validation, and Language stays Nothing.
        If Me.DialogResult <> DialogResult.OK Then Exit Sub
        Dim lstMissing As List(Of String)
        Try
            ValidateFields()
            ' Throws for a file that cannot be used, in the same way ValidateFields does for a
            ' field.
            lstMissing = ValidateResourcesFile(CStr(txtFilename.Tag))
        Catch ex As Exception
            ' Cancelling the close keeps the dialog open with the user's entries, so the message
            ' can be acted on.
            e.Cancel = True
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' The language is kept even when ids are missing; the caller then does not switch to it.
        mIsMissingIDs = lstMissing.Count > 0
        ' The missing ids are shown before Language is set. The dialog still closes with OK.
        If mIsMissingIDs Then
            Using dlg As New dlgWarningWithList(lstMissing)
                dlg.ShowDialog(Me)
            End Using
        End If

        If mIsUpdate Then
            ' The result starts from the existing language's Clone on update, otherwise from a new
            ' clsLanguage. The five properties below are set either way.
            Language = mExistingLanguage.Clone
        Else
            Language = New clsLanguage
        End If
        With Language
            .Name = txtName.Text.Trim
            .LanguageFile = CStr(txtFilename.Tag)
            .LanguageCulture = CType(cboCulture.SelectedItem, cValue).Value
            .IsAssociated = chkAssociated.Checked
            ' A language made here is never the default one.
            .IsDefault = False
        End With
    End Sub

End Class
