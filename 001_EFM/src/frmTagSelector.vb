''' <summary>
''' Moves tag names between the available list (lstTags) and the selected list (lstSelectedTags),
''' both filled by the caller. OK and Apply hand the selected names back in SelectedTags;
''' WasCancelled tells that the window was left without OK. The window of frmGroupSelector, with
''' its own texts and a default instance that starts afresh each time it is shown.
''' </summary>
Friend Class frmTagSelector
    Inherits frmGroupSelector

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmTagSelector
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmTagSelector
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmTagSelector()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmTagSelector)
            m_vb6FormDefInstance = value
        End Set
    End Property
#End Region

#Region "Inicialization and load controls"
    Public Sub New()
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
        Me.Name = "frmTagSelector"
    End Sub

    Public Overrides Sub SetUIChanges()
        MyBase.SetUIChanges()
        Me.Text = EFM_RM.GetString("00891")
        gbTagSelector.Text = EFM_RM.GetString("00889")
        gbSelectedTags.Text = EFM_RM.GetString("00890")
    End Sub
#End Region

    Private Sub frmTagSelector_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' The default instance is shown again and again, so each showing starts afresh.
        If Me.Visible Then SetupForm()
    End Sub

End Class
