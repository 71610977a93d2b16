''' <summary>
''' One language of the user interface: its KEY=VALUE text file, the demonstration project and quick
''' start guide that go with it, its culture name, and whether it is registered for the program
''' (associated), the built-in default, or the one in use (selected).
''' </summary>
Public Class clsLanguage
    Public Property Name As String = ""
    Public Property LanguageFile As String = ""
    Public Property DemonstrationProject As String = ""
    Public Property QuickStartGuideFile As String = ""
    Public Property LanguageCulture As String = ""
    Public Property IsAssociated As Boolean
    Public Property IsDefault As Boolean
    Public Property IsSelected As Boolean

    Public Function Clone() As clsLanguage
        Return CType(MemberwiseClone(), clsLanguage)
    End Function

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("Language")
        elt.SetAttribute("name", Name)
        elt.SetAttribute("file", LanguageFile)
        elt.SetAttribute("demonstrationProject", DemonstrationProject)
        elt.SetAttribute("quickStartGuide", QuickStartGuideFile)
        elt.SetAttribute("culture", LanguageCulture)
        elt.SetAttribute("associated", XmlConvert.ToString(IsAssociated))
        elt.SetAttribute("default", XmlConvert.ToString(IsDefault))
        elt.SetAttribute("selected", XmlConvert.ToString(IsSelected))
        Return elt
    End Function

    Public Shared Function FromXml(elt As XmlElement) As clsLanguage
        Return New clsLanguage With {
            .Name = elt.GetAttribute("name"),
            .LanguageFile = elt.GetAttribute("file"),
            .DemonstrationProject = elt.GetAttribute("demonstrationProject"),
            .QuickStartGuideFile = elt.GetAttribute("quickStartGuide"),
            .LanguageCulture = elt.GetAttribute("culture"),
            .IsAssociated = XmlConvert.ToBoolean(elt.GetAttribute("associated")),
            .IsDefault = XmlConvert.ToBoolean(elt.GetAttribute("default")),
            .IsSelected = XmlConvert.ToBoolean(elt.GetAttribute("selected"))}
    End Function
End Class
