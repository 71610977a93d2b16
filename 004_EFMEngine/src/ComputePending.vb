' The compute members the windows call, declared so that they compile: reading the data, the
' evaluation and the run. The compute issue replaces this whole file with the real parts.

Partial Public Class EFMCompute
    Private Sub Run()
        Throw New NotImplementedException("The compute run is not written yet.")
    End Sub
End Class

Partial Public Class QZData
    Public Property EcoValue As Single = -901
    Public Property IsRangeLookup As Boolean

    Public ReadOnly Property XMLDump As XmlElement
        Get
            Throw New NotImplementedException("The array dump is not written yet.")
        End Get
    End Property

    Public Sub Populate(ByVal workingFolder As String, ByVal outputDSSFile As String, ByVal notUsed As Object)
        Throw New NotImplementedException("Reading a flow regime is not written yet.")
    End Sub

    Public Sub ComputeRatingCurve(ByVal notUsed As Object, ByVal outputDSSFile As String, ByVal store As Boolean)
        Throw New NotImplementedException("The rating curve is not written yet.")
    End Sub

    Public Function NewOutputTSElt(ByVal isReference As Boolean) As XmlElement
        Throw New NotImplementedException("The dataset element is not written yet.")
    End Function

    Public Sub SetPlotPostionOptions(ByVal methodFF As Integer, ByVal methodFD As Integer)
        Throw New NotImplementedException("Plotting positions are not written yet.")
    End Sub

    Public Sub SetPPGenConst()
        Throw New NotImplementedException("Plotting positions are not written yet.")
    End Sub

    Public Sub StartArrayDump(ByVal isNetworkDrive As Boolean, ByVal workingFolder As String, ByVal criterionName As String, ByVal backgroundImageFileName As String, ByVal xslFilename As String)
        Throw New NotImplementedException("The array dump is not written yet.")
    End Sub

    Public Sub CloseArrayDump(ByVal workingFolder As String, ByVal analysisCode As String, ByVal format As enuArraysFormat, ByVal outputDSSFile As String, ByVal notUsed As Object)
        Throw New NotImplementedException("The array dump is not written yet.")
    End Sub

    Public Sub PostArrayDump(ByVal workingFolder As String, ByVal criterionName As String)
        Throw New NotImplementedException("The array dump is not written yet.")
    End Sub
End Class

Partial Public Class Criterion
    Public ReadOnly Property OutputShellXML As XmlElement
        Get
            Throw New NotImplementedException("The result element is not written yet.")
        End Get
    End Property

    Public ReadOnly Property GetSummaryDataDump As XmlElement
        Get
            Throw New NotImplementedException("The data summary is not written yet.")
        End Get
    End Property

    Public Function Evaluate(ByVal source As QZData, ByVal notUsed As String) As List(Of QZ)
        Throw New NotImplementedException("The evaluation is not written yet.")
    End Function

    Public Function GetEcoValue(ByVal value As Single, ByVal source As QZData, ByVal isFrequency As Boolean) As Double
        Throw New NotImplementedException("The eco value is not written yet.")
    End Function

    Public Function ComputeEcoHealthIndexFromEcovalue(ByVal ecoValue As Single, ByVal referenceEcoValue As Single, ByRef percentDelta As Single) As enuEcoHealthDelta
        Throw New NotImplementedException("The hypothesis is not written yet.")
    End Function

    Public Function EcoHealthResult(ByVal value As Single, ByVal referenceValue As Single, ByVal source As QZData, ByRef percentDelta As Single, ByVal isFrequency As Boolean) As enuEcoHealthDelta
        Throw New NotImplementedException("The hypothesis is not written yet.")
    End Function

    Public Sub ComputeTSEcoValue(ByVal arrayDump As XmlElement, ByVal referenceDump As XmlElement, ByVal source As QZData, ByVal model As ModelData, ByVal notUsed As Object)
        Throw New NotImplementedException("The eco value series is not written yet.")
    End Sub
End Class
