''' <summary>
''' The start-up window with the program's title and version. StartStandAlone shows it before the
''' main window runs; it closes itself a short while after the message loop starts, or sooner after
''' CloseSoon.
''' </summary>
Friend Class frmSplash
    Inherits System.Windows.Forms.Form

#Region "Variables Declaration"
    ' Milliseconds the splash stays once the message loop runs, and once CloseSoon is called.
    Private Const cShowTime As Integer = 3000
    Private Const cCloseSoonTime As Integer = 1000
#End Region

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmSplash
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmSplash
        Get
            ' A disposed splash, for example one that has been closed, is replaced by a new
            ' instance on the next read, so DefInstance never hands back a dead form.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmSplash()
                m_InitializingDefInstance = False
            End If
            ' Assigning to the property's own name sets the value the getter returns.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmSplash)
            m_vb6FormDefInstance = value
        End Set
    End Property
#End Region

#Region "Inicialization and load controls"
    Public Sub New()
        ' DefInstance sets m_InitializingDefInstance, so the instance it creates registers itself
        ' as the default here.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
        ' This must run after InitializeComponent, because the labels it fills do not exist before
        ' then.
        SetUIChanges()
    End Sub

    Public Sub SetUIChanges()
        With My.Application.Info
            lblTitle.Text = .Title
            lblVersion.Text = String.Format("Version {0}.{1}.{2}", .Version.Major, .Version.Minor, .Version.Revision)
        End With
    End Sub
#End Region

#Region "Form & Controls General Events"
    ''' <summary>
    ''' Closes the splash one second from now (or from when the message loop starts).
    ''' </summary>
    Public Sub CloseSoon()
        ' Stopping and starting again restarts the countdown, so the full second runs from this
        ' call even if the longer show time was already under way.
        tmrClose.Stop()
        tmrClose.Interval = cCloseSoonTime
        tmrClose.Start()
    End Sub

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The timer ticks only once a message loop runs, so the splash stays while the project
        ' loads before Application.Run.
        tmrClose.Interval = cShowTime
        tmrClose.Start()
    End Sub

    Private Sub tmrClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        ' The timer is stopped first so that only one tick ever closes the form.
        tmrClose.Stop()
        Me.Close()
    End Sub

    ''' <summary>
    ''' pnlFrame fills the whole form and the labels sit on top of it. A click lands on whichever
    ''' control is under the mouse, so each control is wired here.
    ''' </summary>
    Private Sub frmSplash_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click, pnlFrame.Click, lblTitle.Click, lblVersion.Click
        Me.Close()
    End Sub
#End Region

#Region "Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components owns tmrClose, so disposing it also stops and frees the timer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally lets the base form release its window even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents pnlFrame As System.Windows.Forms.Panel
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents tmrClose As System.Windows.Forms.Timer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlFrame = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.tmrClose = New System.Windows.Forms.Timer(Me.components)
        Me.pnlFrame.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFrame
        '
        Me.pnlFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFrame.Controls.Add(Me.lblTitle)
        Me.pnlFrame.Controls.Add(Me.lblVersion)
        Me.pnlFrame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFrame.Location = New System.Drawing.Point(0, 0)
        Me.pnlFrame.Name = "pnlFrame"
        Me.pnlFrame.Size = New System.Drawing.Size(400, 200)
        Me.pnlFrame.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(10, 40)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(378, 50)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(10, 100)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(378, 24)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "Version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(400, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlFrame)
        Me.Cursor = System.Windows.Forms.Cursors.AppStarting
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.pnlFrame.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
