' A dialog that shows the groups and datasets of an HDF5 file as a tree and lets the user pick one
' dataset. On load it either builds an XML description of the file through
' CrawlThrowUsingHECH5Assist or reuses an xmlDoc supplied beforehand, then walks that XML
' recursively to fill the TreeView. Group nodes carry their attribute list in Tag, and dataset
' nodes carry an HDF5Dataset whose Path is also the node's Name. Selecting a dataset leaf fills
' the property boxes, stores a clone in SelectedHDFDataSet and enables OK. Closing with OK checks
' the data type against the date flag given to the constructor, and a failed check keeps the
' dialog open. Two standalone routines also read comma-separated date and value files and run them
' through HDF5Transform.
Option Explicit On

Imports H5Assist.HDF5Writer
Imports H5Assist.HDF5Enums.HDFToolImageTypes
Imports EFMEngine

Public Class frmHDF5DatasetPicker

    ''' <summary>
    ''' When a caller sets this before the form loads, the tree is built from it and the file is not
    ''' crawled again; otherwise LoadTVHDF5 replaces it with the crawled document, so a caller can
    ''' keep it for a later dialog.
    ''' </summary>
    Public Property xmlDoc As Xml.XmlDocument = Nothing
    Private oElmntRoot As Xml.XmlElement
    Private strXMLout As String
    ''' <summary>
    ''' Chooses which data type rule the FormClosing check applies: True requires a String dataset
    ''' that reads as dates, and False rejects String datasets.
    ''' </summary>
    Private mIsHDFDate As Boolean = False

    Public Property HDF5FileIn As String = ""

    ''' <summary>
    ''' On entry its Path preselects a node. After a selection it holds a clone of the chosen
    ''' dataset, and it is Nothing while a non-dataset node is selected.
    ''' </summary>
    Public Property SelectedHDFDataSet As HDF5Dataset = Nothing

    ''' <summary>
    ''' Localized captions are looked up by resource key. The constructor calls this after
    ''' InitializeComponent because the controls must exist first.
    ''' </summary>
    Public Sub SetUIChanges()
        Me.lblDatasetName.Text = EFM_RM.GetString("00581")
        Me.lblColumns.Text = EFM_RM.GetString("00582")
        Me.lblRows.Text = EFM_RM.GetString("00583")
        Me.lblDataType.Text = EFM_RM.GetString("00584")
        Me.gbDatasetProperties.Text = EFM_RM.GetString("00585")
        Me.lblDescription.Text = EFM_RM.GetString("00586") & "."
        Me.Text = EFM_RM.GetString("00587")
        Me.cmdCancel.Text = EFM_RM.GetString("00001")
        Me.cmdOK.Text = EFM_RM.GetString("00027")

    End Sub

    Public Sub New(ByVal HDF5FilePath As String, ByVal HDF5Dset As HDF5Dataset, ByVal IsHDFDate As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetUIChanges()

        HDF5FileIn = HDF5FilePath
        SelectedHDFDataSet = HDF5Dset
        mIsHDFDate = IsHDFDate

    End Sub
    ''' <summary>
    ''' Any exception, including the two built here for an empty or missing path, is shown in a
    ''' message box and the form closes. The Finally block restores the cursor on both paths.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The tree must be built before the preselection below, because SetSelectedNode
            ' searches node Names set while the tree is built.
            If IO.File.Exists(HDF5FileIn) Then
                If IsNothing(xmlDoc) Then
                    LoadTVHDF5(HDF5FileIn)
                Else
                    LoadTreeViewFromXML(xmlDoc)
                End If

                'now select dset if passed in
                If (Not IsNothing(SelectedHDFDataSet)) Then
                    SetSelectedNode(SelectedHDFDataSet.Path)
                End If
            Else
                'File not found
                If HDF5FileIn.Trim.Length = 0 Then
                    strMsg = EFM_RM.GetString("00590") & "."
                    Throw New IO.IOException(strMsg)
                Else
                    strMsg = EFM_RM.GetString("00591") & " " & HDF5FileIn & " " & EFM_RM.GetString("00592") & "."
                    Throw New IO.IOException(strMsg)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Closing here leaves DialogResult other than OK, so the FormClosing validation does
            ' not run.
            Me.Close()
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each non-blank line must be "date,value". At least two lines are needed, because the input
    ''' time step is the absolute minutes between the first two dates. For example, hourly samples
    ''' give 60, and the target step 1440 is one day in minutes.
    ''' </summary>
    Public Sub AverageTestAverageTo(ByVal strPath As String)
        'LOAD A DATASET
        Dim srDataFile As New IO.StreamReader(strPath)
        Dim dates As New List(Of Date)
        Dim flows As New List(Of Double)
        Dim listOfDataLines() As String
        Dim listOfLineItems() As String
        Dim oHDFtrans As New HDF5Transform
        Dim outDict As SortedDictionary(Of Date, Double)
        Dim i As Integer

        listOfDataLines = srDataFile.ReadToEnd.Split(vbCrLf)
        srDataFile.Close()
        srDataFile = Nothing

        For i = 0 To listOfDataLines.GetUpperBound(0)
            If listOfDataLines(i).Trim.Length > 0 Then
                listOfLineItems = listOfDataLines(i).Split(",")
                dates.Add(Date.Parse(listOfLineItems(0)))
                flows.Add(Convert.ToDouble(listOfLineItems(1)))
            End If
        Next
        'DO THE TRANSFORMATION

        outDict = oHDFtrans.TransformFromAverageTo(dates.ToArray, flows.ToArray, _
                                                  Math.Abs(DateDiff(DateInterval.Minute, dates(0), dates(1))), _
                                                  1440, False)
        ' WRITE THEM OUT
        Dim dDate As Date
        For Each dDate In outDict.Keys
        Next

    End Sub

    ''' <summary>
    ''' Parses the same "date,value" file as AverageTestAverageTo and derives the input step the
    ''' same way from the first two dates, but calls the instantaneous transform without the extra
    ''' Boolean argument.
    ''' </summary>
    Public Sub AverageTestInstantaneousTo(ByVal strPath As String)
        'LOAD A DATASET
        Dim srDataFile As New IO.StreamReader(strPath)
        Dim dates As New List(Of Date)
        Dim flows As New List(Of Double)
        Dim listOfDataLines() As String
        Dim listOfLineItems() As String
        Dim oHDFtrans As New HDF5Transform
        Dim outDict As SortedDictionary(Of Date, Double)
        Dim i As Integer

        listOfDataLines = srDataFile.ReadToEnd.Split(vbCrLf)
        srDataFile.Close()
        srDataFile = Nothing

        For i = 0 To listOfDataLines.GetUpperBound(0)
            If listOfDataLines(i).Trim.Length > 0 Then
                listOfLineItems = listOfDataLines(i).Split(",")
                dates.Add(Date.Parse(listOfLineItems(0)))
                flows.Add(Convert.ToDouble(listOfLineItems(1)))
            End If
        Next
        'DO THE TRANSFORMATION

        outDict = oHDFtrans.TransformFromInstantaneousAverageTo(dates.ToArray, flows.ToArray, _
                                                  Math.Abs(DateDiff(DateInterval.Minute, dates(0), dates(1))), _
                                                  1440)
        ' WRITE THEM OUT
        Dim dDate As Date
        For Each dDate In outDict.Keys
        Next


    End Sub

    Private Sub LoadTVHDF5(ByVal strFileIn As String)

        ' A fresh document with an xml processing instruction replaces any earlier xmlDoc before
        ' the crawl fills it.
        xmlDoc = New Xml.XmlDocument
        Dim xmlpi As Xml.XmlProcessingInstruction
        xmlpi = xmlDoc.CreateProcessingInstruction("xml", "version='1.0'")
        xmlDoc.AppendChild(xmlpi)

        CrawlThrowUsingHECH5Assist(strFileIn, xmlDoc)

        LoadTreeViewFromXML(xmlDoc)

    End Sub

    'Fills a treeview from a XML file.
    Private Sub LoadTreeViewFromXML(ByVal xmldom As Xml.XmlDocument)

        ' Errors are only shown in a message box, not rethrown, so Form1_Load still goes on to the
        ' preselection afterwards. The root tree node takes the document element's name, and
        ' everything below it comes from AddNode.
        Try

            'clear the treeview.
            HDFView.Nodes.Clear()

            Dim inTreeNode As TreeNode
            Dim inXmlElement As Xml.XmlElement

            'add a root node to the treeview.
            HDFView.Nodes.Add(New TreeNode(xmldom.DocumentElement.Name))

            inTreeNode = New TreeNode
            inTreeNode = HDFView.Nodes(0)

            ' The recursion starts at the document element, so its children become children of the
            ' single root tree node.
            inXmlElement = xmldom.DocumentElement
            AddNode(inXmlElement, inTreeNode)

            'Expand the root node (to show the child nodes.)
            If HDFView.Nodes.Count > 0 Then HDFView.Nodes(0).Expand()

        Catch exml As Xml.XmlException
            MessageBox.Show(exml.Message)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    'Adds a treenode into a Treeview.
    Private Sub AddNode(ByRef inXmlElement As Xml.XmlElement, ByRef inTreeNode As TreeNode)
        ' Recursively mirrors the XML element's children under the given tree node, using the
        ' element names Group, Dataset and Attribute.
        Dim xNode As Xml.XmlElement
        Dim tNode As TreeNode
        Dim nodeCount As Integer = 0

        If inXmlElement.HasChildNodes Then
            Dim nodeList As Xml.XmlNodeList = inXmlElement.ChildNodes
            ' Add the node's children to the TreeView.
            Dim i As Integer = 0
            Dim j As Integer = nodeList.Count - 1
            For i = 0 To j
                ' Every child node must be an XmlElement; a text or comment child makes this cast
                ' throw, and that error is reported by LoadTreeViewFromXML.
                xNode = CType(inXmlElement.ChildNodes(i), Xml.XmlElement)
                If xNode.Name = "Group" Then
                    ' A Group with no Group or Dataset child elements gets no tree node at all, so
                    ' empty groups are hidden.
                    If xNode.SelectNodes("Group").Count > 0 OrElse xNode.SelectNodes("Dataset").Count > 0 Then
                        'Only add those nodes that contain a group or a dataset node

                        Dim gtn As New TreeNode(xNode.GetAttribute("label"), _
                                                Folder_Close, _
                                                Folder_Open)
                        Dim attributeList As New List(Of EFMEngine.HDF5Attribute)
                        Dim xNodeA As Xml.XmlElement
                        For Each xNodeA In xNode.SelectNodes("Attribute")
                            attributeList.Add(New EFMEngine.HDF5Attribute With {.Name = xNodeA.GetAttribute("name"), _
                                                                                .DataType = xNodeA.GetAttribute("data_type"), _
                                                                                .Values = xNodeA.GetAttribute("value")})
                        Next
                        ' Group tags hold a List of attributes, while dataset tags hold an
                        ' HDF5Dataset. HandleSelectionCurrent tells them apart by the image index
                        ' before casting.
                        gtn.Tag = attributeList
                        inTreeNode.Nodes.Add(gtn)
                    End If
                ElseIf xNode.Name = "Dataset" Then
                    Dim hDSet As New HDF5Dataset
                    hDSet.Path = xNode.GetAttribute("path")
                    ' GetAttribute returns an empty string for a missing attribute, and CLng then
                    ' throws, which aborts the whole tree load.
                    hDSet.Rows = CLng(xNode.GetAttribute("rows"))
                    hDSet.Cols = CLng(xNode.GetAttribute("cols"))
                    hDSet.DataType = xNode.GetAttribute("data_type")

                    Dim xNodeA As Xml.XmlElement
                    For Each xNodeA In xNode.SelectNodes("Attribute")
                        hDSet.Attributes.Add(New EFMEngine.HDF5Attribute With {.Name = xNodeA.GetAttribute("name"), _
                                                                               .DataType = xNodeA.GetAttribute("data_type"), _
                                                                               .Values = xNodeA.GetAttribute("value")})
                    Next

                    ' The same closed-dataset image is used for both the normal and the selected
                    ' state. HandleSelectionCurrent uses this image index to recognise a dataset.
                    Dim dsn As New TreeNode(xNode.GetAttribute("label"), _
                                            Dataset_Close, Dataset_Close)
                    ' FindNode relies on this Name, because TreeNodeCollection.Find matches on
                    ' Name, not Text.
                    dsn.Name = xNode.GetAttribute("path") 'for searching path
                    dsn.Tag = hDSet.Clone

                    inTreeNode.Nodes.Add(dsn)
                ElseIf xNode.Name = "Attribute" Then
                    'add nothing...it is handled by the parent node above
                Else
                    ' Any other element name becomes a plain node showing its label, with no Tag.
                    inTreeNode.Nodes.Add(New TreeNode(xNode.GetAttribute("label")))
                End If

                If xNode.Name = "Attribute" Then
                    'do nothing, attributes do not have sub-nodes, skip it
                Else
                    ' Only children that contain Group or Dataset elements are descended into. The
                    ' matching tree node is taken by position nodeCount, which rises by one for
                    ' each descent.
                    If xNode.SelectNodes("Group").Count > 0 OrElse xNode.SelectNodes("Dataset").Count > 0 Then
                        tNode = inTreeNode.Nodes(nodeCount)
                        AddNode(xNode, tNode)
                        nodeCount += 1
                    End If

                End If

            Next
        Else
            'Here you need to pull the data from the XmlElement based on the
            'type of element you are adding.  It is possible to identify this
            'way or you could use a technique where you tag each element with
            'an "Id", then it could be identified by its Id specifically.

            'Here we identify it as datasets do not have "Attribute Child nodes"
            If inXmlElement.Name = "Dataset" Then
                inTreeNode.ImageIndex = Dataset_Close
                inTreeNode.Text = inXmlElement.GetAttribute("label").Trim()
                Dim hDSet As New HDF5Dataset
                hDSet.Path = inXmlElement.GetAttribute("path")
                hDSet.Rows = CLng(inXmlElement.GetAttribute("rows"))
                hDSet.Cols = CLng(inXmlElement.GetAttribute("cols"))
                hDSet.DataType = inXmlElement.GetAttribute("data_type")

                inTreeNode.Tag = hDSet.Clone
            End If
        End If
    End Sub

    Private Sub HDFView_AfterSelect(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.TreeViewEventArgs) _
                                        Handles HDFView.AfterSelect

        HandleSelectionCurrent(False)

    End Sub

    ''' <summary>
    ''' Shared by single selection and double-click. Only a childless node with the dataset image
    ''' counts as a dataset; anything else clears the fields and disables OK.
    ''' </summary>
    Private Sub HandleSelectionCurrent(ByVal IsDoubleClick As Boolean)
        Dim tnCurSel As TreeNode = HDFView.SelectedNode

        If tnCurSel Is Nothing Then
            Exit Sub 'do nothing
        End If

        If tnCurSel.GetNodeCount(False) = 0 AndAlso tnCurSel.ImageIndex = Dataset_Close Then
            'save the state of the currently selected node
            Dim hDset As HDF5Dataset = CType(tnCurSel.Tag, HDF5Dataset)
            ' Shows only the last path segment, so "/a/b/Flow" displays "Flow". The full path goes
            ' into Tag for the tooltip and for the date read in FormClosing.
            txtPath.Text = hDset.Path.Split("/").ToList.Last
            txtPath.Tag = hDset.Path
            txtCols.Text = CStr(hDset.Cols)
            txtRows.Text = CStr(hDset.Rows)
            txtDataType.Text = hDset.DataType

            ' A clone is stored rather than the node's Tag object itself.
            SelectedHDFDataSet = CType(hDset.Clone, HDF5Dataset)

            ButtonsEnabled(True)
            If IsDoubleClick Then
                'default action to occur when the dataset is double clicked
                cmdOK.PerformClick()
            End If
        Else
            txtPath.Text = ""
            txtPath.Tag = ""
            txtCols.Text = ""
            txtRows.Text = ""
            txtDataType.Text = ""

            ' Clearing the selection together with disabling OK means OK can only be pressed while
            ' a dataset leaf is selected.
            SelectedHDFDataSet = Nothing

            ButtonsEnabled(False)
        End If

    End Sub

    ''' <summary>
    ''' Only the OK button is affected. The parameter defaults to True.
    ''' </summary>
    Private Sub ButtonsEnabled(Optional ByVal BlnVal As Boolean = True)
        cmdOK.Enabled = BlnVal
    End Sub

    Private Sub HDFView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles HDFView.DoubleClick
        HandleSelectionCurrent(True)
    End Sub

    Private Sub txtPath_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPath.MouseHover
        ' Tag is set to "" when nothing is selected, so the tooltip is only updated while a
        ' dataset path is stored.
        If Not IsNothing(txtPath.Tag) AndAlso txtPath.Tag.ToString.Length > 0 Then
            ToolTip1.SetToolTip(txtPath, txtPath.Tag.ToString)
        End If
    End Sub

    Private Function FindNode(ByVal NodePath As String) As TreeNode
        ' The search covers all levels by node Name, which is the dataset path. When more nodes
        ' match, the first one found is returned, and Nothing is returned when none match.
        Dim tnCollection() As TreeNode = HDFView.Nodes.Find(NodePath, True)

        If tnCollection.Count > 0 Then
            Return tnCollection(0)
        Else
            Return Nothing
        End If
    End Function

    Private Sub SetSelectedNode(ByVal strFindPath As String)
        Dim tnFind As TreeNode = Nothing
        ' A blank path skips the search. Setting SelectedNode raises AfterSelect, which fills the
        ' property boxes and SelectedHDFDataSet.
        If strFindPath.Trim.Length > 0 Then
            tnFind = FindNode(strFindPath)
        End If
        If Not IsNothing(tnFind) Then
            HDFView.SelectedNode = tnFind
            HDFView.SelectedNode.Expand()
        End If

    End Sub

    Private Sub frmHDF5TreeView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Validation applies only to an OK close. Cancel or a close from Form1_Load passes through
        ' unchecked.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            'verify the dataset type
            Dim sThis As New HDF5Transform
            Dim strMsg As String = ""
            Try
                'need to verify the data set properties being selected here
                'i.e., user wants a string for the date, is it a string...if not, 
                'then release the form modality but send an error back to the user
                'and back to this dialog...also
                ''make sure user cannot select an HDF5 Dataset that is a string
                If mIsHDFDate Then
                    'For Dataset-Dates, we require that it must be a string
                    If txtDataType.Text = "String" Then
                        Try
                            Dim oDateList As List(Of Date) = sThis.ReadHDF5OneDateDataset(HDF5FileIn, CStr(txtPath.Tag))
                        Catch
                            strMsg = EFM_RM.GetString("00588") & "."
                            Throw New Exception(strMsg)
                        End Try
                    Else
                        strMsg = EFM_RM.GetString("00588") & "."
                        Throw New Exception(strMsg)
                    End If
                Else
                    'we don't want strings for any other choice made here.
                    If txtDataType.Text = "String" Then
                        strMsg = EFM_RM.GetString("00589") & "."
                        Throw New Exception(strMsg)
                    End If
                End If

            Catch ex As Exception
                ' Cancelling the close keeps the modal dialog open so the user can pick another
                ' dataset after reading the message.
                e.Cancel = True 'won't let form close...modal
                MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

End Class
