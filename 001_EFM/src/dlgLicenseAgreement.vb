''' <summary>
''' The terms and conditions for use. Main shows them through ShowFirstTime, where Accept goes on
''' and Decline (or closing the window) ends the program. Shown with ShowDialog, as from the Help
''' menu, the terms are only read and closed.
''' </summary>
Public Class dlgLicenseAgreement
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"
    ''' <summary>
    ''' Shown as it stands in the multiline txtTerms. Paragraphs are separated by vbCrLf, the line
    ''' break a Windows TextBox needs.
    ''' </summary>
    Private Const cTerms As String =
        "TERMS AND CONDITIONS FOR USE" & vbCrLf & vbCrLf &
        "Please read these terms before you use this program. Choosing Accept means that you agree to them." & vbCrLf & vbCrLf &
        "1. The program is provided ""as is"", without warranty of any kind, express or implied, including the warranties of merchantability, fitness for a particular purpose and non-infringement." & vbCrLf & vbCrLf &
        "2. In no event shall the authors or distributors be liable for any claim, damage or other liability arising from the use of the program, of the files it writes or of the results it computes." & vbCrLf & vbCrLf &
        "3. The results depend on the input data and settings you provide. You are responsible for checking them, and the results, before relying on them for any decision." & vbCrLf & vbCrLf &
        "4. You may use the program and copy it for your own work. You may not sell it, nor remove or change this notice in copies you pass on." & vbCrLf & vbCrLf &
        "5. If you do not agree to these terms, choose Decline: the program ends and must not be used."
#End Region

#Region "Inicialization and load controls"
    Public Sub New()
        InitializeComponent()
        ' The texts are literal English here, not resource strings.
        SetUIChanges()
        ' Until ShowFirstTime asks for a choice, the terms are only viewed.
        SetViewOnly(True)
    End Sub

    Public Sub SetUIChanges()
        Me.Text = "Terms and Conditions for Use"
        lblPrompt.Text = "Please read the following terms:"
        txtTerms.Text = cTerms
        cmdAccept.Text = "&Accept"
        cmdDecline.Text = "&Decline"
        cmdClose.Text = "&Close"
    End Sub

    ''' <summary>
    ''' cmdClose and cmdDecline share one location, so only one of them shows at a time. In view
    ''' mode Enter and Esc both close, because cmdClose returns Cancel. In choice mode no
    ''' AcceptButton is set, so Enter never accepts, and Esc declines.
    ''' </summary>
    Private Sub SetViewOnly(ByVal blnViewOnly As Boolean)
        cmdAccept.Visible = Not blnViewOnly
        cmdDecline.Visible = Not blnViewOnly
        cmdClose.Visible = blnViewOnly
        If blnViewOnly Then
            Me.AcceptButton = cmdClose
            Me.CancelButton = cmdClose
        Else
            Me.AcceptButton = Nothing
            Me.CancelButton = cmdDecline
        End If
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Shows the terms for a choice. Returns only when they are accepted; otherwise the program
    ''' ends here, before the main window is made.
    ''' </summary>
    Public Sub ShowFirstTime()
        ' Must run before ShowDialog so that Accept and Decline, not Close, are offered.
        SetViewOnly(False)
        ' Shows the dialog in the taskbar, since no main window exists yet at this point.
        Me.ShowInTaskbar = True
        ' Any result other than OK ends the process with exit code 0. That covers Decline, Esc and
        ' closing by the title bar, which all give Cancel.
        If Me.ShowDialog() <> DialogResult.OK Then
            ' Main has no message loop yet, so Application.Exit would not stop it.
            System.Environment.Exit(0)
        End If
    End Sub
#End Region

#Region "Form & Controls General Events"
    Private Sub dlgLicenseAgreement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' StartPosition is Manual in the designer, so the form's placement is left to CenterForm.
        CenterForm(Me)
        ' Opens the terms at the top with no text selected.
        txtTerms.SelectionStart = 0
        txtTerms.SelectionLength = 0
    End Sub
#End Region

#Region "Windows Form Designer generated code "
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
    Public WithEvents lblPrompt As System.Windows.Forms.Label
    Public WithEvents txtTerms As System.Windows.Forms.TextBox
    Public WithEvents cmdAccept As System.Windows.Forms.Button
    Public WithEvents cmdDecline As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.txtTerms = New System.Windows.Forms.TextBox()
        Me.cmdAccept = New System.Windows.Forms.Button()
        Me.cmdDecline = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(12, 9)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(476, 18)
        Me.lblPrompt.TabIndex = 0
        Me.lblPrompt.Text = "Please read the following terms:"
        '
        'txtTerms
        '
        Me.txtTerms.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTerms.BackColor = System.Drawing.SystemColors.Window
        Me.txtTerms.Location = New System.Drawing.Point(12, 30)
        Me.txtTerms.Multiline = True
        Me.txtTerms.Name = "txtTerms"
        Me.txtTerms.ReadOnly = True
        Me.txtTerms.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTerms.Size = New System.Drawing.Size(476, 290)
        Me.txtTerms.TabIndex = 1
        Me.txtTerms.TabStop = False
        '
        'cmdAccept
        '
        Me.cmdAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAccept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdAccept.Location = New System.Drawing.Point(330, 332)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(77, 23)
        Me.cmdAccept.TabIndex = 2
        Me.cmdAccept.Text = "&Accept"
        '
        'cmdDecline
        '
        Me.cmdDecline.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDecline.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdDecline.Location = New System.Drawing.Point(411, 332)
        Me.cmdDecline.Name = "cmdDecline"
        Me.cmdDecline.Size = New System.Drawing.Size(77, 23)
        Me.cmdDecline.TabIndex = 3
        Me.cmdDecline.Text = "&Decline"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(411, 332)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(77, 23)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "&Close"
        '
        'dlgLicenseAgreement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 367)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.txtTerms)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.cmdDecline)
        Me.Controls.Add(Me.cmdClose)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(360, 260)
        Me.Name = "dlgLicenseAgreement"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Terms and Conditions for Use"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
