Imports System.IO
Public Class frmAddCustomStyleSheet
    ''' <summary>
    ''' Upper-cased display texts of the existing custom menu items, so Validate can reject a
    ''' duplicate name whatever its case.
    ''' </summary>
    Private NameList As New List(Of String)
    Private mProgramDir As String
    ''' <summary>
    ''' Starts as the project directory and is replaced by the folder of each file picked in the
    ''' browse dialog; LastDir exposes it to the caller after the dialog closes.
    ''' </summary>
    Private mLastDir As String
    ReadOnly Property LastDir() As String
        Get
            Return mLastDir
        End Get
    End Property

    Public Sub SetUIChanges()
        Me.Text = EFM_RM.GetString("00386")
        lblName.Text = EFM_RM.GetString("00387")
        lblFilename.Text = EFM_RM.GetString("00388")
        cmdCancel.Text = EFM_RM.GetString("00001")
        cmdOK.Text = EFM_RM.GetString("00000")
    End Sub

    ''' <summary>
    ''' Collects names from the parent's drop-down items, but only from ToolStripMenuItem entries
    ''' whose Name starts with "CUSTOM" when both sides are upper-cased; separators and other item
    ''' types are skipped.
    ''' </summary>
    Public Sub New(ByRef toolStripParent As ToolStripMenuItem, strProgramDir As String, strProjectDir As String)

        ' This call is required by the designer.
        InitializeComponent()
        SetUIChanges()
        mProgramDir = strProgramDir
        mLastDir = strProjectDir
        ' Add any initialization after the InitializeComponent() call.  
        For Each item In toolStripParent.DropDownItems
            If item.GetType Is GetType(ToolStripMenuItem) Then
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                'making assumption all custom toolsheets begin with "Custom" as evident in InitializeCustomSheets
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If item.Name.ToString.ToUpper.StartsWith("Custom".ToUpper, StringComparison.Ordinal) Then
                    NameList.Add(item.Text.ToUpper)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only closes the form; the checks run in FormClosing, so a failed check cancels the close and
    ''' the dialog stays open.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs the rules in order (duplicate name, blank name, a valid full path in txtFilename.Tag,
    ''' then any file chosen at all) and throws on the first one that fails, carrying that rule's
    ''' message.
    ''' </summary>
    Private Sub Validate()
        Try
            If NameList.Contains(txtName.Text.ToUpper) Then
                Throw New Exception(String.Format("{0}.", EFM_RM.GetString("00389")))
            End If
            If txtName.Text.Trim.Length = 0 Then
                Throw New Exception(String.Format("{0}.", EFM_RM.GetString("00390")))
            End If
            If txtFilename.Text.Length > 0 Then
                If Not FilenameIsOK(txtFilename.Tag) Then
                    Throw New Exception(String.Format("{0}.", EFM_RM.GetString("00391")))
                End If
            Else
                Throw New Exception(String.Format("{0}.", EFM_RM.GetString("00392")))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub frmAddCustomStyleSheet_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Any close whose DialogResult is not Cancel is validated; a thrown message cancels
            ' the close and is shown to the user.
            If Not Me.DialogResult = DialogResult.Cancel Then
                Validate()
            End If
        Catch ex As Exception
            e.Cancel = True
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub cmdbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbrowse.Click
        With CommonDialog1Open
            .Title = EFM_RM.GetString("00394")
            ' Falls back to the program directory when the remembered folder no longer exists.
            If Directory.Exists(mLastDir) Then
                .InitialDirectory = mLastDir
            Else
                .InitialDirectory = mProgramDir
            End If
            .Filter = String.Format("{0} {1}", EFM_RM.GetString("00393"), "(*.xsl)|*.xsl")
            .ShowReadOnly = False
            .CheckFileExists = True
            .CheckPathExists = True
            .CheckPathExists = True
            ' When a file was chosen before, the dialog opens with that name joined to the
            ' starting folder.
            If txtFilename.Text = "" Then
                .FileName = ""
            Else
                'new filename lets start with the old name
                .FileName = Path.Combine(.InitialDirectory, txtFilename.Text)
            End If

            If .ShowDialog = DialogResult.Cancel Then Exit Sub
            ' The text box shows only the file name, while Tag keeps the full path that Validate
            ' checks.
            txtFilename.Text = Path.GetFileName(.FileName)
            mLastDir = Path.GetDirectoryName(.FileName)
            txtFilename.Tag = .FileName
        End With

    End Sub

    Private Sub frmAddCustomStyleSheet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The captions are applied again on load, and focus starts in the name box.
        SetUIChanges()
        Me.ActiveControl = txtName
    End Sub
End Class
