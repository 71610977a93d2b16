' Lets the user edit the loaded model's missing-data identifier values as a working copy, then
' writes the copy back on Apply or OK. On load, the model's identifiers are copied into mdictMDI,
' where each value is both key and value. The keys are shown comma-joined in lblMissingData. Add,
' Delete and Rename change only this copy; numbers are parsed in the user's culture but stored as
' en-US text. The Delete and Rename pickers are filled by splitting the label text back on commas.
' Every edit re-renders the label and enables Apply and OK.
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic

Friend Class frmMissingDataIdentifiers

#Region " Private Constants and Data Members "
  Private visualControls() As String = New String() {"components", "ToolTipMain", "cmdCancel", "cmdOK", "cmdApply", "cmdAdd", "cmdDelete", "cmdRename", _
                                                     "lblMissingData", "lblMValue", "fraProjectTags"}
  ''' <summary>
  ''' Fixed en-US culture used to turn parsed numbers into key text, so a value such as -99.5 is
  ''' stored as "-99.5" whatever the user's locale; en-US Double.ToString adds no group separators,
  ''' so keys made this way contain no commas and survive the label split.
  ''' </summary>
  Private getCulture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
#End Region

#Region " Properties "
  Private _mdictMDI As System.Collections.IDictionary = Nothing
  ''' <summary>
  ''' Working copy of the identifiers, created on first access so callers never get Nothing; it
  ''' reaches the model only through cmdApply_Click.
  ''' </summary>
  Private Property mdictMDI() As System.Collections.IDictionary
    Get
      If (_mdictMDI Is Nothing) Then
        _mdictMDI = New EFMEngine.SortedDictionary
      End If
      Return _mdictMDI
    End Get
    Set(ByVal Value As System.Collections.IDictionary)
      _mdictMDI = Value
    End Set
  End Property
#End Region

#Region " Private Methods "

  Private Sub SetUIChanges()
    lblMValue.Text = EFM_RM.GetString("00937") & "."
    gbDescription.Text = EFM_RM.GetString("00933")
    cmdRename.Text = EFM_RM.GetString("00936") & "..."
    cmdDelete.Text = EFM_RM.GetString("00935") & "..."
    cmdAdd.Text = EFM_RM.GetString("00934") & "..."
    Me.Text = EFM_RM.GetString("00938")
    Me.cmdApply.Text = EFM_RM.GetString("00002") 'Save
    Me.cmdCancel.Text = EFM_RM.GetString("00001") 'Cancel
    Me.cmdOK.Text = EFM_RM.GetString("00000") 'OK
  End Sub
  ''' <summary>
  ''' Copies each value of the source dictionary into the working copy as both key and value, so
  ''' entries are later found and removed by the value text itself; the source's keys are not kept.
  ''' </summary>
  Private Sub SetDictMDI(ByVal dict As System.Collections.IDictionary)
    If (dict.Values.Count > 0) Then
      Dim i As Integer
      For Each objKey As Object In dict.Keys
        Dim objValue As Object = dict(objKey)
        mdictMDI.Add(objValue, objValue)
        i = i + 1
      Next
    End If
  End Sub
  ''' <summary>
  ''' Replaces the target's contents with the working copy, storing each value as both key and
  ''' value. The target is cleared only when the working copy has entries, so the empty case is
  ''' handled by cmdApply_Click itself.
  ''' </summary>
  Private Sub SetDict(ByVal dict As System.Collections.IDictionary)
    If (mdictMDI.Values.Count > 0) Then
      dict.Clear()
      Dim i As Integer
      For Each objKey As Object In mdictMDI.Keys
        Dim objValue As Object = mdictMDI(objKey)
        dict.Add(objValue, objValue)
        i = i + 1
      Next
    End If
  End Sub
#End Region

#Region " Event functionality "

  Private Sub frmMissingDataIdentifiers_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    Dim strLastSet As String = "" 'Which text box has the last position set.
    Me.Icon = frmMain.DefInstance.Icon
    SetUIChanges() 'Reading from strings.

    ' Cleared first so the working copy holds only the model's current identifiers; Apply and OK
    ' stay disabled until an edit is made.
    mdictMDI.Clear()
    SetDictMDI(frmMain.DefInstance.mobjEFM.LoadedModelData.MissingDataIdentifiers)
    Me.lblMissingData.Text = FormValueString(mdictMDI)
    Me.cmdApply.Enabled = False
    Me.cmdOK.Enabled = False
    UpdateButtons()
  End Sub

  Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
    Me.Close()
  End Sub

  Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
    ' Apply is enabled only while there are unsaved edits, so OK saves them first and otherwise
    ' just closes.
    If (cmdApply.Enabled = True) Then
      Call cmdApply_Click(cmdApply, New System.EventArgs)
    End If
    Me.Close()
  End Sub

  Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
    With frmMain.DefInstance

      ' The empty working copy needs its own branch because SetDict leaves the target untouched
      ' when there is nothing to copy.
      If (mdictMDI.Count > 0) Then
        SetDict(.mobjEFM.LoadedModelData.MissingDataIdentifiers)
      Else
        .mobjEFM.LoadedModelData.MissingDataIdentifiers.Clear()
      End If
    End With
    ' Once saved, Apply and OK are disabled again until the next edit.
    Me.cmdApply.Enabled = False
    Me.cmdOK.Enabled = False
    Me.cmdCancel.Focus()
  End Sub

  Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
    Dim strNewName As String = ""
    Dim strOldName As String = String.Format("{0}.", EFM_RM.GetString("00941"))
    Dim strBlank As String = String.Format("{0}", EFM_RM.GetString("00942"))
    Dim value As Double
    Dim objStringLookupReturnValue As Object

    Dim frm As FrmAddNew = New FrmAddNew
    frm.Text = EFM_RM.GetString("00939") 'Add Identifier
    frm.lblValue.Text = String.Format("{0}:", EFM_RM.GetString("00940"))
    ' A cancelled dialog leaves strNewName empty, which the first branch below treats as no
    ' change.
    If (frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
      strNewName = frm.NewName
    End If
    frm.Dispose()
    If (strNewName.Length = 0) Then
      Return
    ElseIf (Not Double.TryParse(strNewName, Globalization.NumberStyles.Number, _
                          Globalization.CultureInfo.CurrentCulture.NumberFormat, value)) Then
      ' Input is parsed with the user's current culture; text that is not a number is refused with
      ' an error message.
      Dim strMessage = String.Format("{0} {1} {2}.", strBlank, strNewName, _
                      EFM_RM.GetString("00943"))
      MessageBox.Show(strMessage, My.Application.Info.Title, _
                      MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return
    Else
      ' The parsed number is re-formatted in en-US before the lookup, so "5" and "5.0" both become
      ' key "5" and are caught as duplicates; FindValue returns an empty string when the key is
      ' absent.
      objStringLookupReturnValue = FindValue(value.ToString(getCulture), mdictMDI)
      If (objStringLookupReturnValue.Length > 0) Then
        MessageBox.Show(strOldName, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return
      Else
        mdictMDI.Add(value.ToString(getCulture), value.ToString(getCulture))
      End If
    End If
    Me.lblMissingData.Text = FormValueString(mdictMDI)
    Me.cmdApply.Enabled = True
    Me.cmdOK.Enabled = True
    Me.cmdApply.Focus()
    UpdateButtons()
  End Sub

  Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
    Dim strFieldName As String
    Dim alFieldNames As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)

    Using frm As FrmDelete_New = New FrmDelete_New
      With frm
        .Text = String.Format("{0}", EFM_RM.GetString("00944"))
        .lblName.Text = String.Format("{0}:", EFM_RM.GetString("00945"))

        ' The picker is filled from the label text rather than the dictionary; splitting "-99,
        ' -999" on commas and trimming gives "-99" and "-999", matching the keys FormValueString
        ' joined.
        alFieldNames = Me.lblMissingData.Text.Split(CChar(",")).ToList
        If (alFieldNames.Count > 0) Then
          For Each Str As String In alFieldNames
            .cboName.Items.Add(Str.Trim)
          Next Str
        End If

        ' Selecting index 0 needs at least one item; Delete is enabled only while the working copy
        ' has entries (see UpdateButtons).
        .cboName.SelectedIndex = 0
        If (.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
          ' The chosen text equals a key, so it is removed from the working copy as is.
          strFieldName = .cboName.Text
          'the better way to track user input rather than writing that out to the projectNotes field, is to save a sorted dictionary.
          mdictMDI.Remove(strFieldName)

          lblMissingData.Text = FormValueString(mdictMDI)
          Me.cmdApply.Enabled = True
          Me.cmdOK.Enabled = True
          Me.cmdApply.Focus()
          UpdateButtons()
        End If

      End With
    End Using
  End Sub

  ''' <summary>
  ''' Joins the keys with ", " in the dictionary's enumeration order. Keys are written into Values
  ''' from the end backwards and then read from the end backwards, which restores the original
  ''' order: keys "-99", "-999" fill Values as {"-999", "-99"} and the loop emits "-99, -999". An
  ''' empty dictionary gives an empty string, and every key must be a String.
  ''' </summary>
  Public Function FormValueString(ByVal dictValues As System.Collections.IDictionary) As String
    Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder()
    Dim FirstPart As Boolean = True
    Dim Values As String() = New String(dictValues.Keys.Count - 1) {}
    Dim intCount As Integer = dictValues.Keys.Count - 1
    sb = New System.Text.StringBuilder("")

    For Each o As String In dictValues.Keys
      Values(intCount) = o
      intCount = intCount - 1
    Next

    For iLoop As Integer = Values.Length - 1 To 0 Step -1
      If FirstPart Then
        sb = New System.Text.StringBuilder(Values(iLoop))
        FirstPart = False
      Else
        sb.Append(", " + Values(iLoop))
      End If
    Next
    Return sb.ToString
  End Function
  ''' <summary>
  ''' Returns the stored text for the key, or an empty string when it is absent; callers treat a
  ''' non-empty result as a duplicate.
  ''' </summary>
  Private Function FindValue(ByVal Value As String, ByVal dictValues As System.Collections.IDictionary) As String
    If (dictValues.Contains(Value)) Then
      Return CStr(dictValues(Value))
    Else
      Return ""
    End If
  End Function

  ''' <summary>
  ''' Renames an identifier by removing the old key and adding the new one in the working copy.
  ''' </summary>
  Private Sub cmdRename_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRename.Click
    Dim strNewName As String
    Dim dblOldName As Double
    Dim strOldName As String
    Dim alFieldNames As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
    Dim strBlank As String = String.Format("{0}.", EFM_RM.GetString("00947"))
    Dim strAlreadyExists As String = String.Format("{0} ", EFM_RM.GetString("00948"))
    Dim value As Double

    Using (frmRename.DefInstance)
      With frmRename.DefInstance
        .Text = EFM_RM.GetString("00946") 'Rename
        alFieldNames = Me.lblMissingData.Text.Split(CChar(",")).ToList
        If (alFieldNames.Count) > 0 Then
          For Each Str As String In alFieldNames
            .cboExisting.Items.Add(Str.Trim)
          Next Str
        End If
        .cboExisting.SelectedIndex = 0
        .txtName.Text = .cboExisting.Text
        .lblExisting.Text = String.Format("{0}:", EFM_RM.GetString("00950"))
        .lblNewName.Text = String.Format("{0}:", EFM_RM.GetString("00951"))
        .txtName.SelectionStart = 0
        .txtName.SelectionLength = Len(.cboExisting.Text)

        ' The dialog is modal, so NewName and OldName are read only after it closes; the old text
        ' is parsed in en-US because it came from the en-US keys in the picker.
        VB6.Support.ShowForm(frmRename.DefInstance, VB6.FormShowConstants.Modal, Me)
        strNewName = .NewName
        Double.TryParse(.OldName, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, getCulture, dblOldName)

      End With
    End Using

    ' An empty new name means the dialog was cancelled or left blank, so nothing changes.
    If (String.IsNullOrEmpty(strNewName)) Then
      Return

    ElseIf (Not Double.TryParse(strNewName, Globalization.NumberStyles.Number, _
        Globalization.CultureInfo.CurrentCulture.NumberFormat, value)) Then
      Dim strMessage = String.Format("{0} {1} {2}.", strAlreadyExists, strNewName, EFM_RM.GetString("00949"))
      MessageBox.Show(strMessage, My.Application.Info.Title, _
                      MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return
    Else
      ' The new value is checked as en-US key text; a value already present, including one equal
      ' to the old value, is refused with a message.
      strOldName = FindValue(value.ToString(getCulture), mdictMDI)
      If (strOldName.Length > 0) Then
        MessageBox.Show(strBlank, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return
      Else
        ' The old key is rebuilt from the parsed old value with the same en-US formatting used
        ' when keys are added, so it matches the stored key; the entry count is unchanged, so
        ' UpdateButtons is not needed.
        mdictMDI.Remove(dblOldName.ToString(getCulture))
        mdictMDI.Add(value.ToString(getCulture), value.ToString(getCulture))
        Me.lblMissingData.Text = FormValueString(mdictMDI)
        Me.cmdApply.Enabled = True
        Me.cmdOK.Enabled = True
        Me.cmdApply.Focus()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Delete and Rename both select index 0 of a picker, so they are enabled only while the working
  ''' copy has at least one entry.
  ''' </summary>
  Private Sub UpdateButtons()
    If (mdictMDI.Count = 0) Then
      'disable cmdDelete and cmdRename
      Me.cmdDelete.Enabled = False
      Me.cmdRename.Enabled = False
    Else
      Me.cmdDelete.Enabled = True
      Me.cmdRename.Enabled = True
    End If
  End Sub

  Private Sub frmMissingDataIdentifiers_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

  End Sub
#End Region

End Class
