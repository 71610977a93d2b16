Imports System.IO

''' <summary>
''' Orders, adds and removes the HDF5 input files of a flow-regime import or a pre-processing job.
''' It works on the caller's list: OK puts the files shown, in their order, back into that list;
''' Cancel leaves it as it was.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class frmHDF5FileManager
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
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'lblFiles
        '
        Me.lblFiles.AutoSize = True
        Me.lblFiles.Location = New System.Drawing.Point(12, 9)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(120, 13)
        Me.lblFiles.TabIndex = 0
        Me.lblFiles.Text = "Flow regimes input file(s)"
        '
        'lstFiles
        '
        Me.lstFiles.FormattingEnabled = True
        Me.lstFiles.HorizontalScrollbar = True
        Me.lstFiles.Location = New System.Drawing.Point(12, 27)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(440, 212)
        Me.lstFiles.TabIndex = 1
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(461, 27)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(80, 25)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "Add..."
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(461, 58)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(80, 25)
        Me.cmdRemove.TabIndex = 3
        Me.cmdRemove.Text = "Remove"
        '
        'cmdUp
        '
        Me.cmdUp.Location = New System.Drawing.Point(461, 99)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(80, 25)
        Me.cmdUp.TabIndex = 4
        Me.cmdUp.Text = "Up"
        '
        'cmdDown
        '
        Me.cmdDown.Location = New System.Drawing.Point(461, 130)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(80, 25)
        Me.cmdDown.TabIndex = 5
        Me.cmdDown.Text = "Down"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(389, 252)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(468, 252)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        '
        'frmHDF5FileManager
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(553, 289)
        Me.Controls.Add(Me.lblFiles)
        Me.Controls.Add(Me.lstFiles)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHDF5FileManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HDF Input Files"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFiles As System.Windows.Forms.Label
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents CommonDialog1Open As System.Windows.Forms.OpenFileDialog
#End Region

    ''' <summary>
    ''' The caller's own list object, not a copy: FormClosing clears and refills it only when the
    ''' dialog closes with OK, so Cancel leaves the caller's files untouched.
    ''' </summary>
    Private mlstFiles As List(Of String)
    ''' <summary>
    ''' Folder where the add dialog opens when the selected file's folder does not exist; each
    ''' successful add moves it to the folder of the first file picked.
    ''' </summary>
    Private mInitDir As String

    Private Sub SetUIChanges()
        lblFiles.Text = EFM_RM.GetString("00803")
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    ''' <summary>
    ''' lstFilesIn is the caller's list of full paths, changed in place on OK.
    ''' </summary>
    Public Sub New(ByVal lstFilesIn As List(Of String), ByVal strInitDir As String)
        InitializeComponent()
        ' Must follow InitializeComponent, since it overwrites the designer texts of controls that
        ' exist only after that call.
        SetUIChanges()
        mlstFiles = lstFilesIn
        mInitDir = strInitDir
        For Each strFile As String In mlstFiles
            lstFiles.Items.Add(strFile)
        Next
        ' Setting SelectedIndex raises SelectedIndexChanged, which already calls EnableButtons;
        ' the explicit call below also covers an empty list, where nothing is selected.
        If lstFiles.Items.Count > 0 Then lstFiles.SelectedIndex = 0
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Example with three files: index 0 enables Remove and Down only, index 2 enables Remove and
    ''' Up only, and no selection (-1) disables all three.
    ''' </summary>
    Private Sub EnableButtons()
        cmdRemove.Enabled = lstFiles.SelectedIndex >= 0
        cmdUp.Enabled = lstFiles.SelectedIndex > 0
        cmdDown.Enabled = lstFiles.SelectedIndex >= 0 AndAlso lstFiles.SelectedIndex < lstFiles.Items.Count - 1
    End Sub

    Private Sub lstFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFiles.SelectedIndexChanged
        EnableButtons()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        With CommonDialog1Open
            .Title = EFM_RM.GetString("00750")
            ' Browsing starts beside the selected file, else in the caller's folder.
            If lstFiles.SelectedIndex >= 0 AndAlso Directory.Exists(Path.GetDirectoryName(CStr(lstFiles.SelectedItem))) Then
                .InitialDirectory = Path.GetDirectoryName(CStr(lstFiles.SelectedItem))
            ElseIf Directory.Exists(mInitDir) Then
                .InitialDirectory = mInitDir
            End If
            .Filter = EFM_RM.GetString("00751") & " (*.hdf;*.h5)|*.hdf;*.h5"
            .CheckFileExists = True
            .Multiselect = True
            .FileName = ""
            ' Cancel returns before the list or mInitDir changes.
            If .ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
            For Each strFile As String In .FileNames
                If Not lstFiles.Items.Contains(strFile) Then lstFiles.Items.Add(strFile)
            Next
            ' FileName is the first of the picked files, so the next browse starts in its folder
            ' when no selected file's folder is found.
            mInitDir = Path.GetDirectoryName(.FileName)
        End With
        EnableButtons()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim intAt As Integer = lstFiles.SelectedIndex
        lstFiles.Items.RemoveAt(intAt)
        ' Removing the last of three items (index 2) makes Math.Min select index 1, the new last
        ' item; removing the only item leaves nothing selected.
        If lstFiles.Items.Count > 0 Then lstFiles.SelectedIndex = Math.Min(intAt, lstFiles.Items.Count - 1)
        EnableButtons()
    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click, cmdDown.Click
        Dim intAt As Integer = lstFiles.SelectedIndex
        ' Up and Down both run here, told apart by sender; EnableButtons enables each only when
        ' the target index stays inside the list.
        Dim intTo As Integer = If(sender Is cmdUp, intAt - 1, intAt + 1)
        Dim strFile As Object = lstFiles.Items(intAt)
        lstFiles.Items.RemoveAt(intAt)
        ' Insert works on the list already shortened by RemoveAt: moving B down in A, B, C gives
        ' A, C, then inserting at 2 gives A, C, B.
        lstFiles.Items.Insert(intTo, strFile)
        ' Setting the index raises SelectedIndexChanged, which refreshes the Up and Down buttons
        ' for the new position.
        lstFiles.SelectedIndex = intTo
    End Sub

    Private Sub frmHDF5FileManager_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by Cancel, Escape or the title bar leaves DialogResult other than OK, so the
        ' caller's list is not touched.
        If Me.DialogResult <> DialogResult.OK Then Exit Sub
        mlstFiles.Clear()
        For Each strFile As String In lstFiles.Items
            mlstFiles.Add(strFile)
        Next
    End Sub

End Class
