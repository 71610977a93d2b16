' Shows a cancellable progress form for one EFMCompute run, passing callers' settings to it
' through write-only properties and handing its results back through read-only ones. The caller
' sets OutputDSSFile, ProjectName and ModelData, then shows the form with a frmMain owner. The run
' starts from the Shown handler. Engine events move the progress bar and status label, and the
' engine's progress, status and completion events are raised again to the form's own listeners.
' When the engine raises Close, the form is only hidden, so AllOK, ErrorMessage and the output
' file names can still be read.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Public Class FrmCancellerNew

    Public Event StatusMessage(Message As String, Flash As Boolean)
    Public Event ComputeStatus(sngPercent As Single)
    Public Event YoImDone()

    Private mfrmParent As frmMain

    ''' <summary>
    ''' Engine options are read from My.Settings once, when the form instance is built, so later
    ''' settings changes only reach a new form.
    ''' </summary>
    Private WithEvents efmcomputer As New EFMCompute With {.WriteInputToDSS = My.Settings.WriteInputToArrays, .MaxQZJobSize = My.Settings.FlowRegimeLimit, .EnablePerformanceLogging = My.Settings.EnablePerformanceLogging, .WriteRatingCurvesToDSS = My.Settings.WriteRatingsToArrays, .WriteRatingsToArraysHDF = My.Settings.WriteRatingsToArraysHDF}

    ''--changes to buttons and labels on this cancel form
    Public Sub SetUIChanges()
        Me.lblDescription.Text = modMain.EFM_RM.GetString("00574")      '' "Performing statistical analysis"

        Me.cmdCancel.Text = modMain.EFM_RM.GetString("00001")           '' "Cancel"
    End Sub

    Public Sub New()

        ''--This is necessary for a .NET Windows Form
        Me.InitializeComponent()

        ''--changes to buttons and labels on this cancel form
        Call SetUIChanges()
        Me.Icon = frmMain.DefInstance.Icon

    End Sub

    Public Sub Init_Now()
        ' The background image name is given to the engine before its Init_Now call.
        efmcomputer.BackgroundImageFileName = frmMain.DefInstance.BackgroundImageFilename("efm_arrays_background", "")
        Call efmcomputer.Init_Now()
    End Sub

    Public WriteOnly Property OutputDSSFile() As String
        Set(Value As String)
            efmcomputer.OutputDSSFile = Value
        End Set
    End Property

    Public WriteOnly Property ProjectName() As String
        Set(Value As String)
            efmcomputer.ProjectName = Value
        End Set
    End Property

    Public ReadOnly Property AllOK() As Boolean
        Get
            Return efmcomputer.AllOK
        End Get
    End Property

    Public WriteOnly Property ModelData() As EFMEngine.ModelData
        Set(Value As EFMEngine.ModelData)
            efmcomputer.ModelData = Value
        End Set
    End Property

    Public ReadOnly Property PerformanceLogName() As String
        Get
            PerformanceLogName = efmcomputer.PerformanceLogFileName
        End Get
    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return efmcomputer.ErrorMessage
        End Get
    End Property

    Public ReadOnly Property LastOutputXMLFilename() As String
        Get
            Return efmcomputer.LastOutputXMLFilename
        End Get
    End Property

    Public ReadOnly Property LastSummaryDataXMLFilename() As String
        Get
            Return efmcomputer.LastSummaryDataXMLFilename
        End Get
    End Property

    ''' <summary>
    ''' The form is hidden rather than closed, so it is not disposed and the engine's result
    ''' properties stay readable.
    ''' </summary>
    Private Sub efmcomputer_Close() Handles efmcomputer.Close
        Me.Hide()
    End Sub

    Private Sub efmcomputer_ComputeStatus(sngPercent As Single) Handles efmcomputer.ComputeStatus
        RaiseEvent ComputeStatus(sngPercent)
    End Sub

    Private Sub efmcomputer_LatelyDoing(Message As String) Handles efmcomputer.LatelyDoing
        lblLatelyDoing.Text = Message
    End Sub

    Private Sub efmcomputer_Progress(intCount As Integer, MaxCount As Integer) Handles efmcomputer.Progress
        ' Maximum is set before Value, so a new count that exceeds the old maximum is not rejected
        ' by the ProgressBar.
        ProgressBar1.Maximum = MaxCount
        ProgressBar1.Value = intCount
    End Sub

    Private Sub efmcomputer_Progress_Populate(intCount As Integer, MaxCount As Integer) Handles efmcomputer.Progress_Populate
        ProgressBar1.Maximum = MaxCount
        ProgressBar1.Value = intCount
    End Sub

    ''' <summary>
    ''' The message goes to the owner form first, so a handler must not run before Load has set
    ''' mfrmParent.
    ''' </summary>
    Private Sub efmcomputer_StatusMessage(Message As String, Flash As Boolean) Handles efmcomputer.StatusMessage
        mfrmParent.SetMessage(Message, Flash)
        RaiseEvent StatusMessage(Message, Flash)
    End Sub

    Private Sub efmcomputer_YoImDone() Handles efmcomputer.YoImDone
        RaiseEvent YoImDone()
    End Sub

    ''' <summary>
    ''' The engine reference is cleared after disposal so that Cancel, which checks for Nothing,
    ''' does nothing afterwards.
    ''' </summary>
    Private Sub FrmCancellerNew_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Not IsNothing(efmcomputer) Then
            efmcomputer.Dispose()
            efmcomputer = Nothing
        End If
    End Sub

    Public Sub Cancel()
        If Not IsNothing(efmcomputer) Then
            efmcomputer.Cancel()
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        efmcomputer.Cancel()

        ' The button is disabled after one click, so the engine's Cancel is requested only once
        ' from the UI.
        Me.cmdCancel.Enabled = False
    End Sub

    Private Sub FrmCancellerNew_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Owner is read late-bound from sender, which Option Strict Off allows. The form must be
        ' shown with a frmMain owner so that later status messages have a target.
        Me.mfrmParent = CType(sender.Owner, frmMain)
        CenterForm(Me, mfrmParent)
    End Sub

    ''' <summary>The run starts once the form is on screen.</summary>
    Private Sub FrmCancellerNew_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Init_Now()
    End Sub
End Class
