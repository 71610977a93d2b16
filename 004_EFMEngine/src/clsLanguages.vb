''' <summary>
''' A set of languages keyed by name; the callers key by the upper-cased name.
''' </summary>
Public Class clsLanguages
    Public Property Languages As New Dictionary(Of String, clsLanguage)

    ''' <summary>
    ''' Each entry is written as the language's own element with an added key attribute, so FromXml
    ''' can restore the dictionary key even where it differs from the name.
    ''' </summary>
    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("Languages")
        For Each entry As KeyValuePair(Of String, clsLanguage) In Languages
            Dim langElt As XmlElement = entry.Value.ToXml(doc)
            langElt.SetAttribute("key", entry.Key)
            elt.AppendChild(langElt)
        Next
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As clsLanguages
        Dim languageSet As New clsLanguages
        ' Only direct Language children are read; a key repeated in the XML makes Dictionary.Add
        ' throw, which ends the whole load.
        For Each langElt As XmlElement In elt.SelectNodes("Language")
            languageSet.Languages.Add(langElt.GetAttribute("key"), clsLanguage.FromXml(langElt))
        Next
        Return languageSet
    End Function
End Class
