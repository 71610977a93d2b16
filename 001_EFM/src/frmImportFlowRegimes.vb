Imports System.IO

''' <summary>
''' Imports flow regimes from another project (.efm) into the loaded model. The other project's
''' regimes are listed on the left and the model's on the right; regimes moved right are marked "+"
''' and, on OK, added to the model with every setting. A regime whose name the model already uses
''' comes in under a numbered name. Must be shown with the main window as owner.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class frmImportFlowRegimes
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
        Me.lblProject = New System.Windows.Forms.Label()
        Me.txtProject = New System.Windows.Forms.TextBox()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.lstSource = New System.Windows.Forms.ListBox()
        Me.lblTarget = New System.Windows.Forms.Label()
        Me.lstTarget = New System.Windows.Forms.ListBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'lblProject
        '
        Me.lblProject.AutoSize = True
        Me.lblProject.Location = New System.Drawing.Point(12, 15)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New System.Drawing.Size(43, 13)
        Me.lblProject.TabIndex = 0
        Me.lblProject.Text = "Project:"
        '
        'txtProject
        '
        Me.txtProject.Location = New System.Drawing.Point(70, 12)
        Me.txtProject.Name = "txtProject"
        Me.txtProject.ReadOnly = True
        Me.txtProject.Size = New System.Drawing.Size(400, 20)
        Me.txtProject.TabIndex = 1
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(476, 10)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(28, 23)
        Me.cmdBrowse.TabIndex = 2
        Me.cmdBrowse.Text = "..."
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Location = New System.Drawing.Point(12, 44)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(150, 13)
        Me.lblSource.TabIndex = 3
        Me.lblSource.Text = "Flow regimes of the project"
        '
        'lstSource
        '
        Me.lstSource.FormattingEnabled = True
        Me.lstSource.Location = New System.Drawing.Point(12, 60)
        Me.lstSource.Name = "lstSource"
        Me.lstSource.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSource.Size = New System.Drawing.Size(210, 238)
        Me.lstSource.TabIndex = 4
        '
        'lblTarget
        '
        Me.lblTarget.AutoSize = True
        Me.lblTarget.Location = New System.Drawing.Point(294, 44)
        Me.lblTarget.Name = "lblTarget"
        Me.lblTarget.Size = New System.Drawing.Size(150, 13)
        Me.lblTarget.TabIndex = 7
        Me.lblTarget.Text = "Flow regimes of this model"
        '
        'lstTarget
        '
        Me.lstTarget.FormattingEnabled = True
        Me.lstTarget.Location = New System.Drawing.Point(294, 60)
        Me.lstTarget.Name = "lstTarget"
        Me.lstTarget.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstTarget.Size = New System.Drawing.Size(210, 238)
        Me.lstTarget.TabIndex = 8
        '
        'cmdAdd
        '
        Me.cmdAdd.Enabled = False
        Me.cmdAdd.Location = New System.Drawing.Point(234, 140)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(48, 25)
        Me.cmdAdd.TabIndex = 5
        Me.cmdAdd.Text = ">"
        '
        'cmdRemove
        '
        Me.cmdRemove.Enabled = False
        Me.cmdRemove.Location = New System.Drawing.Point(234, 171)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(48, 25)
        Me.cmdRemove.TabIndex = 6
        Me.cmdRemove.Text = "<"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(352, 312)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(431, 312)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        '
        'frmImportFlowRegimes
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(516, 349)
        Me.Controls.Add(Me.lblProject)
        Me.Controls.Add(Me.txtProject)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.lstSource)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.lblTarget)
        Me.Controls.Add(Me.lstTarget)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportFlowRegimes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Flow Regimes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProject As System.Windows.Forms.Label
    Friend WithEvents txtProject As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents lstSource As System.Windows.Forms.ListBox
    Friend WithEvents lblTarget As System.Windows.Forms.Label
    Friend WithEvents lstTarget As System.Windows.Forms.ListBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents CommonDialog1Open As System.Windows.Forms.OpenFileDialog
#End Region

    ''' <summary>
    ''' Starts as the folder given to New and follows each project read without error; the browse
    ''' dialog opens there only while that folder exists.
    ''' </summary>
    Private mInitDir As String
    ''' <summary>
    ''' Taken from Owner on Load, so the form must be shown with the main window as owner;
    ''' ImportItems and ShowInMainWindow reach the loaded model through it.
    ''' </summary>
    Protected mfrmParent As frmMain
    ''' <summary>The project the regimes come from.</summary>
    Protected mSourceModel As ModelData = Nothing

    ''' <summary>The folder of the last project chosen, or the folder given at the start.</summary>
    Public ReadOnly Property InitDir As String
        Get
            Return mInitDir
        End Get
    End Property

    ''' <summary>
    ''' Only the OK and Cancel captions come from the resource strings; the other texts keep what
    ''' the designer or a derived constructor sets.
    ''' </summary>
    Private Sub SetUIChanges()
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    Public Sub New(ByVal strInitDir As String)
        InitializeComponent()
        ' Runs after InitializeComponent because the buttons it captions must already exist.
        SetUIChanges()
        mInitDir = strInitDir
    End Sub

#Region "What the lists hold"
    ' The lists hold EFMListItem here and EFMListItemRelationship in frmImportRelationship, which
    ' overrides these four. Both have Index, IsFromSource and IsDuplicate, reached late bound below.
    Protected Overridable Function ItemCount(ByVal objModel As ModelData) As Integer
        ' Entries are numbered from 1 to this count, which is how the Load and LoadSourceProject
        ' loops walk them.
        Return objModel.TimeSeriesRecordFileCount
    End Function

    Protected Overridable Function ModelName(ByVal objModel As ModelData, ByVal i As Integer) As String
        Return objModel.TimeSeriesIdentifier(i)
    End Function

    ''' <summary>
    ''' lngIndex is the entry's 1-based position in the model it was read from; blnFromSource marks
    ''' entries that came from the other project and are imported on OK.
    ''' </summary>
    Protected Overridable Function NewItem(ByVal strName As String, ByVal lngIndex As Long, ByVal blnFromSource As Boolean) As Object
        Return New EFMListItem(strName, lngIndex, blnFromSource)
    End Function

    Protected Overridable Function ItemName(ByVal item As Object) As String
        Return CType(item, EFMListItem).TimeSeriesIdentifier
    End Function
#End Region

    Private Sub frmImportFlowRegimes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The cast and the next line need an Owner of type frmMain.
        mfrmParent = CType(Owner, frmMain)
        Dim objModel As ModelData = mfrmParent.mobjEFM.LoadedModelData
        ' The model's own entries are listed with blnFromSource False, so they can never be taken
        ' back and are skipped by ImportItems.
        For i As Integer = 1 To ItemCount(objModel)
            lstTarget.Items.Add(NewItem(ModelName(objModel, i), i, False))
        Next
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        With CommonDialog1Open
            If Directory.Exists(mInitDir) Then .InitialDirectory = mInitDir
            .Filter = "EFM projects (*.efm)|*.efm"
            .CheckFileExists = True
            .FileName = ""
            ' Cancelling the dialog leaves the current project and both lists as they were.
            If .ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
            LoadSourceProject(.FileName)
        End With
    End Sub

    ''' <summary>
    ''' Reads the project and lists its entries; those already moved right from an earlier project
    ''' are dropped.
    ''' </summary>
    Private Sub LoadSourceProject(ByVal strFile As String)
        Dim objModel As New ModelData
        ' A project that cannot be read shows its message and changes nothing: the earlier source
        ' model, folder and lists stay.
        Try
            objModel.ReadFrom(strFile)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' Replaced only after a successful read; entries already moved right hold indexes into the
        ' earlier project, which is why they are dropped below.
        mSourceModel = objModel
        mInitDir = Path.GetDirectoryName(strFile)
        txtProject.Text = strFile
        ' Walks backwards so RemoveAt does not shift the entries still to be checked.
        For i As Integer = lstTarget.Items.Count - 1 To 0 Step -1
            If lstTarget.Items(i).IsFromSource Then lstTarget.Items.RemoveAt(i)
        Next
        lstSource.Items.Clear()
        For i As Integer = 1 To ItemCount(mSourceModel)
            lstSource.Items.Add(NewItem(ModelName(mSourceModel, i), i, True))
        Next
        ' After reloading, nothing is selected and no imported entry is on the right, so Add,
        ' Remove and OK all switch off.
        EnableButtons()
    End Sub

    ''' <summary>
    ''' A name not yet on the right: the name itself, else the name with " (2)", " (3)" ...
    ''' </summary>
    Private Function UniqueName(ByVal strName As String) As String
        ' Example: with "Low flow" and "low flow (2)" on the right, "Low flow" and "Low flow (2)"
        ' are taken, so "Low flow (3)" is returned.
        Dim strTry As String = strName
        Dim n As Integer = 1
        While NameIsListed(strTry)
            n += 1
            strTry = String.Format("{0} ({1})", strName, n)
        End While
        Return strTry
    End Function

    Private Function NameIsListed(ByVal strName As String) As Boolean
        For Each item As Object In lstTarget.Items
            If String.Equals(ItemName(item), strName, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ' The selection is copied first because removing items from lstSource changes
        ' SelectedItems during the loop.
        For Each item As Object In lstSource.SelectedItems.Cast(Of Object).ToList
            ' The project's index is kept so ImportItems finds the regime's settings and Remove
            ' can put it back in place.
            Dim itemNew As Object = NewItem(UniqueName(ItemName(item)), item.Index, True)
            ' True only when UniqueName had to add a number.
            itemNew.IsDuplicate = ItemName(itemNew) <> ItemName(item)
            lstTarget.Items.Add(itemNew)
            lstSource.Items.Remove(item)
        Next
        EnableButtons()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        For Each item As Object In lstTarget.SelectedItems.Cast(Of Object).ToList
            lstTarget.Items.Remove(item)
            ' Back to its place in the project's order, under its own name.
            Dim itemBack As Object = NewItem(ModelName(mSourceModel, CInt(item.Index)), item.Index, True)
            Dim intAt As Integer = 0
            ' lstSource stays in ascending project order; example: with indexes 1, 4, 7 on the
            ' left, returning 5 stops at position 2, giving 1, 4, 5, 7.
            While intAt < lstSource.Items.Count AndAlso lstSource.Items(intAt).Index < item.Index
                intAt += 1
            End While
            lstSource.Items.Insert(intAt, itemBack)
        Next
        EnableButtons()
    End Sub

    Private Sub EnableButtons()
        cmdAdd.Enabled = lstSource.SelectedItems.Count > 0
        ' Only imported entries can be taken back; the model's own stay.
        cmdRemove.Enabled = lstTarget.SelectedItems.Count > 0 AndAlso lstTarget.SelectedItems.Cast(Of Object).All(Function(item) item.IsFromSource)
        ' OK is offered only while at least one imported entry waits on the right.
        cmdOK.Enabled = lstTarget.Items.Cast(Of Object).Any(Function(item) item.IsFromSource)
    End Sub

    ''' <summary>
    ''' One handler serves both lists, since a selection on either side changes which buttons apply.
    ''' </summary>
    Private Sub lstSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSource.SelectedIndexChanged, lstTarget.SelectedIndexChanged
        EnableButtons()
    End Sub

    Private Sub lstSource_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSource.DoubleClick
        If cmdAdd.Enabled Then cmdAdd_Click(cmdAdd, e)
    End Sub

    ''' <summary>
    ''' Adds each imported regime at the end of the model under its listed name, with the settings of
    ''' the project's regime (file, records, dates, HDF5 import, active); never as the reference.
    ''' </summary>
    Protected Overridable Sub ImportItems()
        Dim objModel As ModelData = mfrmParent.mobjEFM.LoadedModelData
        Dim doc As New XmlDocument
        For Each item As EFMListItem In lstTarget.Items
            If Not item.IsFromSource Then Continue For
            ' The new record is added at the end of the model, and intNew is used as its index.
            Dim intNew As Integer = objModel.AddTimeSeriesRecord(item.TimeSeriesIdentifier)
            Dim qzNew As QZData = objModel.QZData(intNew)
            ' The model's own ID is kept aside because copying the project's specs overwrites it,
            ' then put back.
            Dim intID As Integer = qzNew.TSID
            qzNew.ReadSpecsFrom(mSourceModel.QZData(CInt(item.Index)).WriteSpecsTo(doc))
            qzNew.TSID = intID
            ' Set after the copy so the listed, possibly numbered, name wins over the project's.
            qzNew.TSIdentifier = item.TimeSeriesIdentifier
            ' An imported regime never takes over as the model's reference.
            qzNew.IsReference = False
        Next
    End Sub

    ''' <summary>The grid shows what reached the model, also after a failure part way.</summary>
    Protected Overridable Sub ShowInMainWindow()
        mfrmParent.TSGridUpdate(False)
    End Sub

    Private Sub frmImportFlowRegimes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only OK imports; Cancel or the window's close box leaves the model as it was.
        If Me.DialogResult <> DialogResult.OK Then Exit Sub
        ' A failure stops the loop part way; regimes added before it stay in the model, and the
        ' main window is still updated below.
        Try
            ImportItems()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ShowInMainWindow()
    End Sub

End Class
