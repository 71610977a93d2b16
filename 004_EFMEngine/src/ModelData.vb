''' <summary>
''' The project: its properties and settings, the flow regimes (1-based), the relationships in run
''' order (1-based), groups, project tags, geo data, combo relationships, custom style-sheet menus
''' and custom languages. ReadFrom and WriteTo keep it in an .efm file (XML, root EFMProject);
''' paths inside the project folder are written relative to it and read back as full paths.
''' </summary>
Public Class ModelData

    Private Const RootName As String = "EFMProject"

    Private ReadOnly mRecords As New List(Of EFMEngine.QZData)
    Private ReadOnly mCriteria As New List(Of EFMEngine.Criterion)
    Private mNextProjectTagID As Integer = 1

    Public Property Title As String = ""
    Public Property Author As String = ""
    Public Property Description As String = ""
    Public Property Location As String = ""
    ''' <summary>Where the compute writes its results.</summary>
    Public Property WorkingFolder As String = ""
    Public Property UseSI As Boolean
    ''' <summary>The Handle Missing Data option.</summary>
    Public Property CheckMissing As Boolean = True
    ''' <summary>0 Weibull, 1 Normal, 2 Gumbel, 3 Beard, 4 Median (a=0.3), 5 Median exact.</summary>
    Public Property PlottingPositionMethodFF As Integer
    ''' <summary>0 Weibull, 1 California, 2 Discrete.</summary>
    Public Property PlottingPositionMethodFD As Integer
    Public Property ArraysFormat As EFMEngine.QZData.enuArraysFormat = EFMEngine.QZData.enuArraysFormat.eETabDat
    ''' <summary>The user's missing-value codes, each stored as key and value.</summary>
    Public Property MissingDataIdentifiers As IDictionary = New SortedDictionary
    ''' <summary>Labels of the confidence indexes: &lt;ConfTrackDesc&gt;&lt;item index description/&gt;...</summary>
    Public Property ConfTrackDesc As XmlElement
    ''' <summary>Groups of flow regimes (values Group, members of kind flowregimes).</summary>
    Public Property FlowRegimeGroups As New OrderedDictionary
    ''' <summary>Groups of relationships (values Group, members of kind relationships).</summary>
    Public Property RelationshipGroups As New OrderedDictionary
    ''' <summary>Values ProjectTag.</summary>
    Public Property ProjectTags As New OrderedDictionary
    Public Property GeoEFMData As New GeoEFM
    ''' <summary>Combo relationships (ProjComboRel) keyed by their name, in order.</summary>
    Public ReadOnly Property ComboRelationships As New OrderedDictionary
    Public Property MenuCustom As New EFMEngine.MenuCustom
    Public Property LanguagesCustom As New clsLanguages

    Public Sub New()
        ConfTrackDesc = NewElement("ConfTrackDesc")
        For Each letter As String In {"A", "B", "C", "D", "E"}
            Dim item As XmlElement = AppendNew(ConfTrackDesc, "item")
            item.SetAttribute("index", letter)
            item.SetAttribute("description", "")
        Next
    End Sub

#Region "Flow regimes"

    ''' <summary>The flow regimes themselves.</summary>
    Public ReadOnly Property TimeSeriesRecords As List(Of EFMEngine.QZData)
        Get
            Return mRecords
        End Get
    End Property

    Public ReadOnly Property TimeSeriesRecordFileCount As Integer
        Get
            Return mRecords.Count
        End Get
    End Property

    ''' <summary>Flow regime i (1-based). Asking for the one past the last adds an empty regime,
    ''' which is how a regime list emptied by TimeSeriesRecords.Clear is filled again.</summary>
    Public Function QZData(ByVal i As Integer) As EFMEngine.QZData
        If i = mRecords.Count + 1 Then mRecords.Add(New EFMEngine.QZData With {.TSID = NextTSID()})
        Return mRecords(i - 1)
    End Function

    Public Function get_QZData(ByVal i As Integer) As EFMEngine.QZData
        Return QZData(i)
    End Function

    Public Function TimeSeriesRecordFile(ByVal i As Integer) As String
        Return mRecords(i - 1).TimeSeriesRecordFile
    End Function

    Public Sub set_TimeSeriesRecordFile(ByVal i As Integer, ByVal path As String)
        mRecords(i - 1).TimeSeriesRecordFile = path
    End Sub

    Public Function TimeSeriesIdentifier(ByVal i As Integer) As String
        Return mRecords(i - 1).TSIdentifier
    End Function

    Public Function TimeSeriesID(ByVal i As Integer) As Integer
        Return mRecords(i - 1).TSID
    End Function

    Public Function TimeSeriesRecordActive(ByVal i As Integer) As Boolean
        Return mRecords(i - 1).Active
    End Function

    ''' <summary>Position of the reference regime, 0 when there is none. Setting it makes that
    ''' regime the only reference (0 clears it).</summary>
    Public Property ReferenceTimeSeriesRecord As Integer
        Get
            Return mRecords.FindIndex(Function(q) q.IsReference) + 1
        End Get
        Set(ByVal value As Integer)
            For i As Integer = 1 To mRecords.Count
                mRecords(i - 1).IsReference = (i = value)
            Next
        End Set
    End Property

    ''' <summary>Name of the regime with this ID, "" if none.</summary>
    Public Function GetTSName(ByVal id As Integer) As String
        Dim found = mRecords.Find(Function(q) q.TSID = id)
        Return If(found Is Nothing, "", found.TSIdentifier)
    End Function

    ''' <summary>ID of the regime with this name (any case), 0 if none.</summary>
    Public Function GetTSID(ByVal name As String) As Integer
        Dim found = mRecords.Find(Function(q) String.Equals(q.TSIdentifier, name, StringComparison.OrdinalIgnoreCase))
        Return If(found Is Nothing, 0, found.TSID)
    End Function

    ''' <summary>Adds an empty active regime at the end and returns its position.</summary>
    Public Function AddTimeSeriesRecord(ByVal name As String) As Integer
        CheckNewName(name, GetTSID(name) <> 0)
        mRecords.Add(New EFMEngine.QZData With {.TSID = NextTSID(), .TSIdentifier = name})
        Return mRecords.Count
    End Function

    ''' <summary>Removes regime i, its membership of every group and the pairings that name it.</summary>
    Public Sub RemoveTimeSeriesRecord(ByVal i As Integer)
        Dim id As Integer = mRecords(i - 1).TSID
        mRecords.RemoveAt(i - 1)
        RemoveGroupMember(FlowRegimeGroups, BaseEnums.GroupKind.FlowRegimes, id)
        RemovePairings($"FlowRegime[@id='{id}'] | FlowRegime/Pairing[@flowregime='{id}']")
    End Sub

    Public Sub RenameTimeSeriesRecord(ByVal i As Integer, ByVal newName As String)
        Dim other As Integer = GetTSID(newName)
        CheckNewName(newName, other <> 0 AndAlso other <> mRecords(i - 1).TSID)
        mRecords(i - 1).TSIdentifier = newName
    End Sub

    ''' <summary>Moves regime fromIndex to position toIndex (both 1-based).</summary>
    Public Sub MoveTimeSeriesRecord(ByVal fromIndex As Integer, ByVal toIndex As Integer)
        Dim record = mRecords(fromIndex - 1)
        mRecords.RemoveAt(fromIndex - 1)
        mRecords.Insert(toIndex - 1, record)
    End Sub

    ''' <summary>Copies regime i under a new name and ID to the end (not as reference, in no
    ''' group) and returns its position.</summary>
    Public Function DuplicateTimeSeriesRecord(ByVal i As Integer, ByVal newName As String) As Integer
        CheckNewName(newName, GetTSID(newName) <> 0)
        Dim copy As New EFMEngine.QZData
        copy.ReadSpecsFrom(mRecords(i - 1).WriteSpecsTo(New XmlDocument))
        copy.TSID = NextTSID()
        copy.TSIdentifier = newName
        copy.IsReference = False
        mRecords.Add(copy)
        Return mRecords.Count
    End Function

    Private Function NextTSID() As Integer
        Return If(mRecords.Count = 0, 0, mRecords.Max(Function(q) q.TSID)) + 1
    End Function
#End Region

#Region "Relationships"

    Public ReadOnly Property CriterionCount As Integer
        Get
            Return mCriteria.Count
        End Get
    End Property

    ''' <summary>Relationship i (1-based, run order).</summary>
    Public Function CriterionByIndex(ByVal i As Integer) As EFMEngine.Criterion
        Return mCriteria(i - 1)
    End Function

    ''' <summary>The relationship with this name (any case), Nothing if none.</summary>
    Public Function Criterion(ByVal name As String) As EFMEngine.Criterion
        Return mCriteria.Find(Function(c) String.Equals(c.CriterionName, name, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>The relationship names in run order (entry values are the names).</summary>
    Public ReadOnly Property CriterionNames As OrderedDictionary
        Get
            Dim names As New OrderedDictionary
            For i As Integer = 1 To mCriteria.Count
                names.Add(i, mCriteria(i - 1).CriterionName)
            Next
            Return names
        End Get
    End Property

    ''' <summary>Name of the relationship with this ID, "" if none.</summary>
    Public Function GetCriterionName(ByVal id As Integer) As String
        Dim found = mCriteria.Find(Function(c) c.ID = id)
        Return If(found Is Nothing, "", found.CriterionName)
    End Function

    ''' <summary>ID of the relationship with this name (any case), 0 if none.</summary>
    Public Function GetCriterionID(ByVal name As String) As Integer
        Dim found = Criterion(name)
        Return If(found Is Nothing, 0, found.ID)
    End Function

    ''' <summary>Adds an active relationship with default settings at the end and returns its
    ''' position.</summary>
    Public Function AddCriterion(ByVal name As String) As Integer
        CheckNewName(name, Criterion(name) IsNot Nothing)
        mCriteria.Add(New EFMEngine.Criterion With {.ID = NextCriterionID(), .CriterionName = name})
        Return mCriteria.Count
    End Function

    ''' <summary>Removes relationship i, its group memberships and the pairings that name it; a
    ''' relationship whose water year came from it no longer has one.</summary>
    Public Sub RemoveCriterion(ByVal i As Integer)
        Dim priors = PriorCriteria()
        Dim removed = mCriteria(i - 1)
        mCriteria.RemoveAt(i - 1)
        RestorePriorCriteria(priors)
        RemoveGroupMember(RelationshipGroups, BaseEnums.GroupKind.Relationships, removed.ID)
        RemovePairings($"FlowRegime/Pairing[@relationship='{removed.ID}']")
    End Sub

    Public Sub RenameCriterion(ByVal i As Integer, ByVal newName As String)
        Dim other = Criterion(newName)
        CheckNewName(newName, other IsNot Nothing AndAlso other IsNot mCriteria(i - 1))
        mCriteria(i - 1).CriterionName = newName
    End Sub

    ''' <summary>Moves relationship fromIndex to position toIndex (both 1-based); references to a
    ''' prior relationship follow it.</summary>
    Public Sub MoveCriterion(ByVal fromIndex As Integer, ByVal toIndex As Integer)
        Dim priors = PriorCriteria()
        Dim moved = mCriteria(fromIndex - 1)
        mCriteria.RemoveAt(fromIndex - 1)
        mCriteria.Insert(toIndex - 1, moved)
        RestorePriorCriteria(priors)
    End Sub

    ''' <summary>Copies relationship i with every setting under a new name and ID to the end and
    ''' returns its position.</summary>
    Public Function DuplicateCriterion(ByVal i As Integer, ByVal newName As String) As Integer
        CheckNewName(newName, Criterion(newName) IsNot Nothing)
        Dim copy As New EFMEngine.Criterion
        copy.ReadSpecsFrom(mCriteria(i - 1).WriteSpecsTo(New XmlDocument))
        copy.ID = NextCriterionID()
        copy.CriterionName = newName
        mCriteria.Add(copy)
        Return mCriteria.Count
    End Function

    Private Function NextCriterionID() As Integer
        Return If(mCriteria.Count = 0, 0, mCriteria.Max(Function(c) c.ID)) + 1
    End Function

    ''' <summary>Each relationship with the relationship its water year comes from.</summary>
    Private Function PriorCriteria() As Dictionary(Of EFMEngine.Criterion, EFMEngine.Criterion)
        Dim priors As New Dictionary(Of EFMEngine.Criterion, EFMEngine.Criterion)
        For Each c In mCriteria
            Dim n As Integer = c.TimeSeriesSpec.PriorCriterionNumber
            If n > 0 AndAlso n <= mCriteria.Count Then priors.Add(c, mCriteria(n - 1))
        Next
        Return priors
    End Function

    ''' <summary>Drops the nodes of every relationship's summation settings (its pairings) that the
    ''' XPath selects.</summary>
    Private Sub RemovePairings(ByVal xpath As String)
        For Each c In mCriteria.Where(Function(q) q.EcoValueSummation IsNot Nothing)
            For Each node As XmlNode In c.EcoValueSummation.SelectNodes(xpath).Cast(Of XmlNode).ToList
                node.ParentNode.RemoveChild(node)
            Next
        Next
    End Sub

    Private Sub RestorePriorCriteria(ByVal priors As Dictionary(Of EFMEngine.Criterion, EFMEngine.Criterion))
        For Each pair In priors
            pair.Key.TimeSeriesSpec.PriorCriterionNumber = mCriteria.IndexOf(pair.Value) + 1
        Next
    End Sub
#End Region

#Region "Combo relationships"

    Public Function ComboRelationshipName(ByVal i As Integer) As String
        Return CType(ComboRelationships(i - 1), ProjComboRel).Name
    End Function

    ''' <summary>Adds an empty combo relationship at the end and returns it.</summary>
    Public Function AddComboRelationship(ByVal name As String) As ProjComboRel
        CheckNewName(name, ComboIndex(name) > 0)
        Dim combo As New ProjComboRel With {.Name = name}
        ComboRelationships.Add(name, combo)
        Return combo
    End Function

    Public Sub RemoveComboRelationship(ByVal i As Integer)
        ComboRelationships.RemoveAt(i - 1)
    End Sub

    Public Sub RenameComboRelationship(ByVal i As Integer, ByVal newName As String)
        Dim other As Integer = ComboIndex(newName)
        CheckNewName(newName, other > 0 AndAlso other <> i)
        Dim combo = CType(ComboRelationships(i - 1), ProjComboRel)
        ComboRelationships.RemoveAt(i - 1)
        combo.Name = newName
        ComboRelationships.Insert(i - 1, newName, combo)
    End Sub

    Public Sub MoveComboRelationship(ByVal fromIndex As Integer, ByVal toIndex As Integer)
        Dim combo = CType(ComboRelationships(fromIndex - 1), ProjComboRel)
        ComboRelationships.RemoveAt(fromIndex - 1)
        ComboRelationships.Insert(toIndex - 1, combo.Name, combo)
    End Sub

    Private Function ComboIndex(ByVal name As String) As Integer
        For i As Integer = 1 To ComboRelationships.Count
            If String.Equals(ComboRelationshipName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return 0
    End Function
#End Region

#Region "Groups and tags"

    Public Function FlowRegimeGroupsClone() As OrderedDictionary
        Return CloneGroups(FlowRegimeGroups)
    End Function

    Public Function RelationshipGroupsClone() As OrderedDictionary
        Return CloneGroups(RelationshipGroups)
    End Function

    Public Function ProjectTagsClone() As OrderedDictionary
        Dim copy As New OrderedDictionary
        For Each entry As DictionaryEntry In ProjectTags
            copy.Add(entry.Key, CType(entry.Value, ProjectTag).Clone)
        Next
        Return copy
    End Function

    ''' <summary>The ID the next new project tag gets.</summary>
    Public Function GetNextProjectTagID() As Integer
        Return mNextProjectTagID
    End Function

    Public Sub UpdateNextProjectTagID(ByVal nextID As Integer)
        mNextProjectTagID = nextID
    End Sub

    ''' <summary>ID of the project tag with this name (any case), 0 if none.</summary>
    Public Function FindProjectTagID(ByVal name As String) As Integer
        For Each tag As ProjectTag In ProjectTags.Values
            If String.Equals(tag.Name, name, StringComparison.OrdinalIgnoreCase) Then Return tag.ID
        Next
        Return 0
    End Function

    Private Shared Function CloneGroups(ByVal groups As OrderedDictionary) As OrderedDictionary
        Dim copy As New OrderedDictionary
        For Each entry As DictionaryEntry In groups
            copy.Add(entry.Key, CType(entry.Value, Group).Clone)
        Next
        Return copy
    End Function

    ''' <summary>Takes a removed regime or relationship out of every group that lists it.</summary>
    Private Shared Sub RemoveGroupMember(ByVal groups As OrderedDictionary, ByVal kind As String, ByVal id As Integer)
        For Each g As Group In groups.Values
            Dim ids As New List(Of Integer)
            For Each entry As DictionaryEntry In g.GroupMembers(kind)
                ids.Add(CType(entry.Value, GroupMember).MemberID)
            Next
            If ids.Contains(id) Then
                g.ClearMembers(kind)
                For Each kept As Integer In ids.Where(Function(m) m <> id)
                    g.AddMember(kind, kept)
                Next
            End If
        Next
    End Sub

    Private Shared Sub CheckNewName(ByVal name As String, ByVal taken As Boolean)
        If String.IsNullOrWhiteSpace(name) Then Throw New ArgumentException("A name is needed.")
        If taken Then Throw New ArgumentException($"The name ""{name}"" is already used.")
    End Sub
#End Region

#Region "Result documents"

    ''' <summary>A new result document: the declaration, an xml-stylesheet instruction naming
    ''' xslFile, and the root element rootName, which is returned. Off a network drive a bare
    ''' style-sheet name points at the program folder; on one it stays relative, as the style
    ''' sheet is copied beside the results.</summary>
    Public Function NewResultOutputElt(ByVal rootName As String, ByVal isNetworkDrive As Boolean, ByVal xslFile As String) As XmlElement
        Return NewOutputDocument(rootName, isNetworkDrive, xslFile).DocumentElement
    End Function

    ''' <summary>As NewResultOutputElt, with the project file name on the root; returns the document.</summary>
    Public Function NewSummaryDataOutputElt(ByVal rootName As String, ByVal projectFileName As String, ByVal isNetworkDrive As Boolean, ByVal xslFile As String) As XmlDocument
        Dim doc = NewOutputDocument(rootName, isNetworkDrive, xslFile)
        doc.DocumentElement.SetAttribute("project", projectFileName)
        Return doc
    End Function

    ''' <summary>The folder of the engine's assembly, beside EFM.exe, where the style sheets are; CodeBase
    ''' names the real folder when the assembly runs from a shadow copy.</summary>
    Friend Shared ReadOnly ProgramFolder As String = Path.GetDirectoryName(New Uri(GetType(ModelData).Assembly.CodeBase).LocalPath)

    Friend Shared Function NewOutputDocument(ByVal rootName As String, ByVal isNetworkDrive As Boolean, ByVal xslFile As String) As XmlDocument
        Dim href As String = xslFile
        If Not isNetworkDrive AndAlso Not Path.IsPathRooted(xslFile) AndAlso Not xslFile.Contains(":") Then
            href = Path.Combine(ProgramFolder, xslFile)
        End If
        Dim doc As New XmlDocument
        doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
        doc.AppendChild(doc.CreateProcessingInstruction("xml-stylesheet", $"type=""text/xsl"" href=""{href}"""))
        doc.AppendChild(doc.CreateElement(rootName))
        Return doc
    End Function

    ''' <summary>Copies a style sheet of the program folder, and the sheets it imports, into the
    ''' folder when not there yet, for results on a network drive that name it relatively.</summary>
    Friend Shared Sub CopyStyleSheet(ByVal folder As String, ByVal xslFile As String)
        If Path.IsPathRooted(xslFile) Then Return
        Dim source As String = Path.Combine(ProgramFolder, xslFile)
        Dim target As String = Path.Combine(folder, xslFile)
        If Not File.Exists(source) OrElse File.Exists(target) Then Return
        File.Copy(source, target)
        Dim sheet As New XmlDocument
        sheet.Load(source)
        Dim ns As New XmlNamespaceManager(sheet.NameTable)
        ns.AddNamespace("xsl", "http://www.w3.org/1999/XSL/Transform")
        For Each ref As XmlElement In sheet.SelectNodes("/xsl:stylesheet/xsl:import | /xsl:stylesheet/xsl:include", ns)
            CopyStyleSheet(folder, ref.GetAttribute("href"))
        Next
    End Sub
#End Region

#Region "Project file"

    ''' <summary>Replaces the model with the project in the file. A file that is not a project
    ''' raises InvalidDataException and leaves the model as it was.</summary>
    Public Sub ReadFrom(ByVal path As String)
        Dim read As New ModelData
        Try
            Dim doc As New XmlDocument
            doc.Load(path)
            If doc.DocumentElement.Name <> RootName Then Throw New InvalidDataException($"The root element is <{doc.DocumentElement.Name}>, not <{RootName}>.")
            read.Load(doc.DocumentElement, IO.Path.GetDirectoryName(IO.Path.GetFullPath(path)))
        Catch ex As Exception When TypeOf ex Is XmlException OrElse TypeOf ex Is InvalidDataException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is ArgumentException
            Throw New InvalidDataException($"{path} is not an EFM project: {ex.Message}", ex)
        End Try
        TakeFrom(read)
    End Sub

    Public Sub WriteTo(ByVal path As String)
        Dim folder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
        Dim doc As New XmlDocument
        doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
        Dim root As XmlElement = CType(doc.AppendChild(doc.CreateElement(RootName)), XmlElement)
        root.SetAttribute("version", "1")

        Dim props As XmlElement = AppendNew(root, "Properties")
        props.SetAttribute("title", Title)
        props.SetAttribute("author", Author)
        props.SetAttribute("description", Description)
        props.SetAttribute("location", Location)
        props.SetAttribute("workingFolder", RelativePath(WorkingFolder, folder))
        props.SetAttribute("useSI", UseSI.ToString.ToLower)
        props.SetAttribute("checkMissing", CheckMissing.ToString.ToLower)
        props.SetAttribute("ppFF", CStr(PlottingPositionMethodFF))
        props.SetAttribute("ppFD", CStr(PlottingPositionMethodFD))
        props.SetAttribute("arraysFormat", ArraysFormat.ToString)

        Dim part As XmlElement = AppendNew(root, "MissingDataIdentifiers")
        For Each value As Object In MissingDataIdentifiers.Values
            AppendNew(part, "item").SetAttribute("value", Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
        Next
        root.AppendChild(doc.ImportNode(ConfTrackDesc, True))

        part = AppendNew(root, "TimeSeriesRecords")
        For Each record In mRecords
            Dim elt As XmlElement = record.WriteSpecsTo(doc)
            elt.SelectSingleNode("TimeSeriesRecordFile").InnerText = RelativePath(record.TimeSeriesRecordFile, folder)
            part.AppendChild(elt)
        Next
        part = AppendNew(root, "Relationships")
        For Each c In mCriteria
            part.AppendChild(c.WriteSpecsTo(doc))
        Next

        part = AppendNew(root, "FlowRegimeGroups")
        For Each g As Group In FlowRegimeGroups.Values
            part.AppendChild(g.ToXml(doc))
        Next
        part = AppendNew(root, "RelationshipGroups")
        For Each g As Group In RelationshipGroups.Values
            part.AppendChild(g.ToXml(doc))
        Next
        part = AppendNew(root, "ProjectTags")
        part.SetAttribute("nextID", CStr(mNextProjectTagID))
        For Each tag As ProjectTag In ProjectTags.Values
            part.AppendChild(tag.ToXml(doc))
        Next
        AppendNew(root, "GeoData").AppendChild(GeoEFMData.ToXml(doc))
        part = AppendNew(root, "ComboRelationships")
        For Each combo As ProjComboRel In ComboRelationships.Values
            part.AppendChild(combo.ToXml(doc))
        Next
        AppendNew(root, "StyleSheetMenus").AppendChild(MenuCustom.ToXml(doc))
        AppendNew(root, "CustomLanguages").AppendChild(LanguagesCustom.ToXml(doc))

        doc.Save(path)
    End Sub

    Private Sub Load(ByVal root As XmlElement, ByVal folder As String)
        Dim props As XmlElement = Child(root, "Properties")
        Title = props.GetAttribute("title")
        Author = props.GetAttribute("author")
        Description = props.GetAttribute("description")
        Location = props.GetAttribute("location")
        WorkingFolder = FullPath(props.GetAttribute("workingFolder"), folder)
        If WorkingFolder.Length = 0 Then WorkingFolder = folder
        UseSI = props.GetAttribute("useSI") = "true"
        CheckMissing = props.GetAttribute("checkMissing") = "true"
        PlottingPositionMethodFF = CInt(ReadNum(props, "ppFF"))
        PlottingPositionMethodFD = CInt(ReadNum(props, "ppFD"))
        ArraysFormat = CType([Enum].Parse(GetType(EFMEngine.QZData.enuArraysFormat), props.GetAttribute("arraysFormat")), EFMEngine.QZData.enuArraysFormat)

        For Each item In Elements(Child(root, "MissingDataIdentifiers"))
            MissingDataIdentifiers.Add(item.GetAttribute("value"), item.GetAttribute("value"))
        Next
        ConfTrackDesc = CopyOf(Child(root, "ConfTrackDesc"))

        For Each elt In Elements(Child(root, "TimeSeriesRecords"))
            Dim record As New EFMEngine.QZData
            record.ReadSpecsFrom(elt)
            record.TimeSeriesRecordFile = FullPath(record.TimeSeriesRecordFile, folder)
            If record.TSID <= 0 Then record.TSID = NextTSID()
            mRecords.Add(record)
        Next
        For Each elt In Elements(Child(root, "Relationships"))
            Dim c As New EFMEngine.Criterion
            c.ReadSpecsFrom(elt)
            If c.ID <= 0 Then c.ID = NextCriterionID()
            mCriteria.Add(c)
        Next

        For Each elt In Elements(Child(root, "FlowRegimeGroups"))
            FlowRegimeGroups.Add(Guid.NewGuid.ToString, Group.FromXml(elt))
        Next
        For Each elt In Elements(Child(root, "RelationshipGroups"))
            RelationshipGroups.Add(Guid.NewGuid.ToString, Group.FromXml(elt))
        Next
        Dim tags As XmlElement = Child(root, "ProjectTags")
        mNextProjectTagID = CInt(ReadNum(tags, "nextID"))
        For Each elt In Elements(tags)
            ProjectTags.Add(Guid.NewGuid.ToString, ProjectTag.FromXml(elt))
        Next
        GeoEFMData = GeoEFM.FromXml(FirstElement(Child(root, "GeoData")))
        For Each elt In Elements(Child(root, "ComboRelationships"))
            Dim combo = ProjComboRel.FromXml(elt)
            ComboRelationships.Add(combo.Name, combo)
        Next
        MenuCustom = EFMEngine.MenuCustom.FromXml(FirstElement(Child(root, "StyleSheetMenus")))
        LanguagesCustom = clsLanguages.FromXml(FirstElement(Child(root, "CustomLanguages")))
    End Sub

    ''' <summary>Takes over everything another model holds.</summary>
    Private Sub TakeFrom(ByVal other As ModelData)
        Title = other.Title
        Author = other.Author
        Description = other.Description
        Location = other.Location
        WorkingFolder = other.WorkingFolder
        UseSI = other.UseSI
        CheckMissing = other.CheckMissing
        PlottingPositionMethodFF = other.PlottingPositionMethodFF
        PlottingPositionMethodFD = other.PlottingPositionMethodFD
        ArraysFormat = other.ArraysFormat
        MissingDataIdentifiers = other.MissingDataIdentifiers
        ConfTrackDesc = other.ConfTrackDesc
        mRecords.Clear()
        mRecords.AddRange(other.mRecords)
        mCriteria.Clear()
        mCriteria.AddRange(other.mCriteria)
        FlowRegimeGroups = other.FlowRegimeGroups
        RelationshipGroups = other.RelationshipGroups
        ProjectTags = other.ProjectTags
        mNextProjectTagID = other.mNextProjectTagID
        GeoEFMData = other.GeoEFMData
        ComboRelationships.Clear()
        For Each entry As DictionaryEntry In other.ComboRelationships
            ComboRelationships.Add(entry.Key, entry.Value)
        Next
        MenuCustom = other.MenuCustom
        LanguagesCustom = other.LanguagesCustom
    End Sub

    ''' <summary>A path inside the project folder as .\rest (with this system's separator).</summary>
    Private Shared Function RelativePath(ByVal fullPath As String, ByVal folder As String) As String
        Dim prefix As String = folder.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        If fullPath.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then
            Return "." & IO.Path.DirectorySeparatorChar & fullPath.Substring(prefix.Length)
        End If
        Return fullPath
    End Function

    ''' <summary>A stored path made full: a relative one (.\data\x.dss, ./data/x.dss) is taken
    ''' from the project folder; a rooted or drive-letter path stays.</summary>
    Private Shared Function FullPath(ByVal stored As String, ByVal folder As String) As String
        If stored.Length = 0 OrElse IO.Path.IsPathRooted(stored) OrElse stored Like "[A-Za-z]:*" Then Return stored
        Dim relative As String = stored.Replace("\"c, IO.Path.DirectorySeparatorChar).Replace("/"c, IO.Path.DirectorySeparatorChar)
        Return IO.Path.GetFullPath(IO.Path.Combine(folder, relative))
    End Function
#End Region
End Class
