' A host's part: it makes EFMCom by name as another program would, opens a project and computes
' it hidden, then runs one plan on a DSS file it is given (Compute_WATPlan).
'   EFMHost <project.efm> <plan.dss> <flow pathname> <stage pathname> <start date> <end date>
' sample/ holds a project, River.efm (its data in input.dss), and a plan's series, plan.dss.
Module Program

    Private WithEvents mEFM As EFMEditorLib.EFMCom
    Private mComplete As Boolean

    Function Main(ByVal args() As String) As Integer
        If args.Length <> 6 Then
            Console.Error.WriteLine("EFMHost <project.efm> <plan.dss> <flow pathname> <stage pathname> <start date> <end date>")
            Return 2
        End If
        Dim strProject As String = Path.GetFullPath(args(0))
        Dim strDss As String = Path.GetFullPath(args(1))

        mEFM = CType(CreateObject("EFMEditorLib.EFMCom"), EFMEditorLib.EFMCom)

        mEFM.openProject(strProject)
        mEFM.Compute(True)
        If Not WaitForCompute() Then Return 1

        ' The plan's series go into the DSS file as daily ones, which the compute then reads.
        mEFM.Compute_WATPlan(Path.GetDirectoryName(strProject), Path.GetFileName(strProject), CDate(args(4)), args(5), "Plan", strDss, strDss, args(2), args(3), True)
        If Not WaitForCompute() Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' The compute runs on a worker thread and posts its events to this thread, whose windows
    ''' EFMCom made; so the host lets them through while it waits for ComputeComplete.
    ''' </summary>
    Private Function WaitForCompute() As Boolean
        Dim datUntil As Date = Date.Now.AddMinutes(5)
        Do Until mComplete OrElse Date.Now > datUntil
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        If Not mComplete Then
            Console.Error.WriteLine("The compute did not complete.")
            Return False
        End If
        mComplete = False
        Console.WriteLine("Results: " & Path.Combine(mEFM.WorkingPath, "efmoutput.xml"))
        Return True
    End Function

    Private Sub mEFM_StatusMessage(ByVal Message As String, ByVal Flash As Boolean) Handles mEFM.StatusMessage
        Console.WriteLine("Status: " & Message)
    End Sub

    Private Sub mEFM_ComputeStatus(ByVal sngVal As Single) Handles mEFM.ComputeStatus
        Console.WriteLine("Progress: " & sngVal)
    End Sub

    Private Sub mEFM_ComputeComplete() Handles mEFM.ComputeComplete
        mComplete = True
    End Sub

End Module
