' Collects a line of tag text in a small dialog and exposes it through TagDescription after the
' dialog closes. OK stores the text box contents and Cancel clears them; Load also clears them, so
' any close other than OK leaves an empty result. A shared default instance is built on demand,
' and Resize enforces a minimum size and anchors the controls to the bottom-right, all measured in
' twips.
#Region "Imports"
Imports System.Drawing
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
#End Region

Friend Class frmGeoQueries
    Inherits System.Windows.Forms.Form

#Region "Enumerations"
#End Region

#Region "Variables Declaration"

    Private visualControls() As String = New String() {"components", "ToolTipMain", "txtTagDescription", "Frame1", "cmdOK", "cmdCancel"}
    Private mstrTagDescription As String = ""
    ''' <summary>
    ''' True only while InitializeComponent runs, so Resize skips layout before the child controls
    ''' exist.
    ''' </summary>
    Private isInitializingComponent As Boolean
	
#End Region

#Region "Local properties"
#End Region

#Region "Public Propeties"

#End Region

#Region "Inicialization and load controls"
    ''' <summary>
    ''' Attaches the form handlers only when addEvents is True; the constructor passes False and
    ''' relies on the Handles clauses.
    ''' </summary>
    Public Sub ReLoadForm(ByVal addEvents As Boolean)

        If addEvents Then
            'Form Events
            AddHandler Me.Load, New System.EventHandler(AddressOf Me.frmGeoQueries_Load)
            AddHandler Me.Resize, New System.EventHandler(AddressOf Me.frmGeoQueries_Resize)
            AddHandler Me.Closed, New System.EventHandler(AddressOf Me.frmGeoQueries_Closed)

        End If

    End Sub

    Public Sub New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' Any failure reading the entry point is swallowed, and the form then simply does
                ' not become the default instance.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        isInitializingComponent = True
        InitializeComponent()
        isInitializingComponent = False
        ReLoadForm(False)
        SetUIChanges()
    End Sub

#End Region

#Region "Form & Controls General Events"

    Private Shared m_vb6FormDefInstance As frmGeoQueries
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmGeoQueries
        Get
            ' A disposed default is replaced, so a closed and disposed dialog yields a fresh form
            ' on the next access.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' Set around construction so the constructor stores the new form as the default
                ' instance.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmGeoQueries()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmGeoQueries)
            m_vb6FormDefInstance = value
        End Set
    End Property

    Public Sub SetUIChanges()
        ' --- Set Titles   
        Me.Text = EFM_RM.GetString("01333")
        Me.gbdDescription.Text = EFM_RM.GetString("01332")

        ' --- Set Button Text
        Me.cmdCancel.Text = EFM_RM.GetString("00001")
        Me.cmdOK.Text = EFM_RM.GetString("00000")

    End Sub

    ''' <summary>
    ''' Empty unless the user closed the dialog with OK.
    ''' </summary>
    Public ReadOnly Property TagDescription() As String
        Get
            TagDescription = mstrTagDescription
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        mstrTagDescription = txtTagDescription.Text
		Me.Close()
	End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        mstrTagDescription = ""
		Me.Close()
	End Sub
	
	Private Sub frmGeoQueries_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.DefInstance.Icon
        ' Cleared on each load so a reused instance does not return an earlier result.
        mstrTagDescription = ""
	End Sub
	
	Private Sub frmGeoQueries_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If isInitializingComponent Then
            Exit Sub
        End If
        ' The form is held at no less than 7000 by 4400 twips before its children are placed.
        If VB6.PixelsToTwipsX(Me.Width) < 7000 Then Me.Width = VB6.TwipsToPixelsX(7000)
        If VB6.PixelsToTwipsY(Me.Height) < 4400 Then Me.Height = VB6.TwipsToPixelsY(4400)

        ' Buttons keep fixed offsets from the right and bottom edges: at a width of 9000 twips OK
        ' sits at 6365 and Cancel 1215 twips further right, at 7580.
        Me.cmdOK.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 2635)
        Me.cmdCancel.Left = Me.cmdOK.Left + VB6.TwipsToPixelsX(1215)
        Me.cmdOK.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - 1065)
        Me.cmdCancel.Top = Me.cmdOK.Top

        ' The group box fills the form minus margins, and the text box fills the group box minus
        ' its inner border.
        Me.gbdDescription.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - 1490)
        Me.gbdDescription.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 475)

        Me.txtTagDescription.Width = Me.gbdDescription.Width - VB6.TwipsToPixelsX(390)
        Me.txtTagDescription.Height = Me.gbdDescription.Height - VB6.TwipsToPixelsY(435)
	End Sub
	
	Private Sub frmGeoQueries_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
	End Sub
#End Region
	
End Class
