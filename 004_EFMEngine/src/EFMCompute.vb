''' <summary>
''' Runs the compute of a project without a window and reports by events, which are raised on
''' the thread that called Init_Now. Close is raised at the end of every run; YoImDone only after
''' a run that wrote its results. The run itself lives in the other parts of this class.
''' </summary>
Partial Public Class EFMCompute
    Implements IDisposable

    Public Event StatusMessage(ByVal Message As String, ByVal Flash As Boolean)
    ''' <summary>Percent done, 0 to 100.</summary>
    Public Event ComputeStatus(ByVal sngPercent As Single)
    Public Event LatelyDoing(ByVal Message As String)
    ''' <summary>Evaluation progress: intCount of relationships × regimes.</summary>
    Public Event Progress(ByVal intCount As Integer, ByVal MaxCount As Integer)
    ''' <summary>Reading progress: intCount of regimes.</summary>
    Public Event Progress_Populate(ByVal intCount As Integer, ByVal MaxCount As Integer)
    Public Event YoImDone()
    Public Event Close()

    ' State of the current run, kept by the run and read through the properties below.
    Private mblnCancelRequested As Boolean
    Private mblnAllOK As Boolean
    Private mstrErrorMessage As String = ""
    Private mstrOutputXmlFilename As String = ""
    Private mstrSummaryDataXmlFilename As String = ""
    Private mstrPerformanceLogFileName As String = ""

    Public Property ModelData As ModelData
    Public Property ProjectName As String = ""
    ''' <summary>DSS file that receives the inputs and rating curves; "" for none.</summary>
    Public Property OutputDSSFile As String = ""
    Public Property BackgroundImageFileName As String = ""
    Public Property WriteInputToDSS As Boolean
    Public Property WriteRatingCurvesToDSS As Boolean
    Public Property WriteRatingsToArraysHDF As Boolean
    Public Property EnablePerformanceLogging As Boolean
    ''' <summary>How many regimes are read or evaluated at a time.</summary>
    Public Property MaxQZJobSize As Integer

    ''' <summary>True once a run has written its results.</summary>
    Public ReadOnly Property AllOK As Boolean
        Get
            Return mblnAllOK
        End Get
    End Property

    ''' <summary>Why the last run stopped: the error text and the step, "" if it did not fail.</summary>
    Public ReadOnly Property ErrorMessage As String
        Get
            Return mstrErrorMessage
        End Get
    End Property

    Public ReadOnly Property LastOutputXMLFilename As String
        Get
            Return mstrOutputXmlFilename
        End Get
    End Property

    Public ReadOnly Property LastSummaryDataXMLFilename As String
        Get
            Return mstrSummaryDataXmlFilename
        End Get
    End Property

    Public ReadOnly Property PerformanceLogFileName As String
        Get
            Return mstrPerformanceLogFileName
        End Get
    End Property

    ''' <summary>Starts a run of ModelData.</summary>
    Public Sub Init_Now()
        mblnCancelRequested = False
        mblnAllOK = False
        mstrErrorMessage = ""
        Run()
    End Sub

    ''' <summary>Asks the run to stop at its next step; it then raises Close without YoImDone.</summary>
    Public Sub Cancel()
        mblnCancelRequested = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DisposeRun()
        ModelData = Nothing
    End Sub

    ''' <summary>Releases what the run holds (written with the run).</summary>
    Partial Private Sub DisposeRun()
    End Sub
End Class
