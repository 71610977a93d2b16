''' <summary>
''' What other programs and the main window drive the editor by (EFMCom implements it).
''' </summary>
Public Interface IEFM
    Property SourcePathname() As String
    ReadOnly Property GetProjectName() As String
    Property LoadedModelData() As ModelData
    Property WorkingPath() As String
    Property CurrentCriterion() As Criterion
    Property CurrentCriterionTags() As GeoQueryTags
    Property CurrentCombo() As ProjComboRel
    ReadOnly Property EFMVersion() As String
    Sub SetModelData(ByVal objModelData As ModelData, ByVal SourcePathnameIn As String)
    ''' <summary>
    ''' strPathName is passed ByRef, so an implementation may write a changed path back into the
    ''' caller's variable; a literal argument is passed through a temporary copy instead.
    ''' </summary>
    Sub openProject(ByRef strPathName As String)
    Sub createProject(ByRef strPathName As String)
    Sub SaveProject()
    ''' <summary>
    ''' Every argument here is ByRef, so values the caller passes as variables may come back
    ''' altered; both flags default to False when left out.
    ''' </summary>
    Sub Compute_WATPlan_Historical(ByRef EFMProjectFolder As String, ByRef EFMProjectFile As String, Optional ByRef blnDisplayOutput As Boolean = False, Optional ByRef blnHideCompute As Boolean = False)
    ''' <summary>
    ''' The last five ByRef strings and the optional flag may likewise be written back to the
    ''' caller's variables.
    ''' </summary>
    Sub Compute_WATPlan(ByVal EFMProjectFolder As String, ByVal EFMProjectFile As String,
                        ByVal StartDateTime As Date, ByVal EndDateTime As String,
                        ByRef strFlowRegimeName As String, ByRef InputDSS_Txt_File As String,
                        ByRef OutputDSSFile As String, ByRef DssPathNameFlow As String,
                        ByRef DssPathNameStageRating As String, Optional ByRef blnHideCompute As Boolean = False)
    Sub Compute(Optional ByRef blnHideCompute As Boolean = False)
    Sub cancelCompute()
    Sub displayApplication()
    Sub editAlternative()
    Sub closeApplication()
End Interface
