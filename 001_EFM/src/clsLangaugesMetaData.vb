' Holds one language's editing state: status flags, a language object and a sorted map from label
' ID to text. Clone reproduces every field including the ID, while Copy clones and then assigns a
' fresh GUID so the duplicate has its own identity.
Imports System.Collections.Generic

Imports EFMEngine

Public Class clsLangaugesMetaData
    Implements ICloneable
    Public Property ID As String
    Public Property Changed As Boolean
    Public Property Enabled As Boolean
    Public Property IsReference As Boolean
    Public Property HasMissing As Boolean
    Public Property Language As New clsLanguage
    Public LanguageIDValue As New SortedDictionary(Of String, String)
    
    Public Sub New()
        ID = System.Guid.NewGuid.ToString()
        Changed = False
        Enabled = False
        IsReference = False
        HasMissing = False
    End Sub

    Public Function Copy() As clsLangaugesMetaData
        Dim oCopy As clsLangaugesMetaData = Clone()
        ' Replacing the ID after Clone is the only difference between Copy and Clone.
        oCopy.ID = System.Guid.NewGuid.ToString()
        Return oCopy
    End Function
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim oCopy As New clsLangaugesMetaData
        oCopy.ID = ID
        oCopy.Changed = Changed
        oCopy.Enabled = Enabled
        oCopy.IsReference = IsReference
        oCopy.HasMissing = HasMissing
        oCopy.Language = Language.Clone()
        ' Entries are added one by one into the copy's own dictionary, so later adds or removes on
        ' either map leave the other unchanged.
        For Each LabelID As String In LanguageIDValue.Keys
            oCopy.LanguageIDValue.Add(LabelID, LanguageIDValue(LabelID))
        Next
        Return oCopy
    End Function
End Class
