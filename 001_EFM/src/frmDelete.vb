''' <summary>
''' Picks one name to delete from cboName (filled by the caller): the window of FrmDelete_New with a
''' default instance. After the dialog, DeleteName holds the choice, or is empty when it was
''' cancelled.
''' </summary>
Friend Class frmDelete
    Inherits FrmDelete_New

#Region "Variables Declaration"
    Private mstrDeleteName As String = ""
#End Region

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmDelete
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmDelete
        Get
            ' Callers dispose it after each use, so the next use gets a fresh, empty form.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmDelete()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmDelete)
            m_vb6FormDefInstance = value
        End Set
    End Property
#End Region

#Region "Public Propeties"
    Public ReadOnly Property DeleteName() As String
        Get
            Return mstrDeleteName
        End Get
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
        Me.Name = "frmDelete"
    End Sub
#End Region

#Region "Form & Controls General Events"
    Private Sub frmDelete_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancel, Escape and the title bar's close all leave the name empty.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK AndAlso cboName.SelectedIndex >= 0 Then
            mstrDeleteName = cboName.Text
        Else
            mstrDeleteName = ""
        End If
    End Sub
#End Region

End Class
