Partial Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Shared Property DefInstance() As frmMain
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMain
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
    End Property


	Public WithEvents mnuFileNew As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileDiv6 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuFileReport As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileResults As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileDataSummary As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileDiv4 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuFileOpenArray As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileDiv0 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuFilePrintPreview As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileMRUSep As System.Windows.Forms.ToolStripSeparator
	Private WithEvents _mnuFileMRU_1 As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents _mnuFileMRU_2 As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents _mnuFileMRU_3 As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents _mnuFileMRU_4 As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents _mnuFileMRU_5 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuRecentProjects As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileDiv3 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditFlowRegimeAdd As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditFlowRegimeRename As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditFlowRegimeReorder As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditFlowRegimeDelete As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditDiv1a As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuEditDeselect As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditFlowRegimes As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditRelationshipAdd As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditRelationshipRename As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditRelationshipReorder As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditRelationshipDuplicate As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditRelationshipDelete As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditDvi1c As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuEditRelationshipClearAll As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditRelationships As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditComboAdd As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditComboRename As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditComboReorder As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditComboDelete As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditComboDiv2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuEditComboConnectedLayerAdd As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditComboConnectedLayerDelete As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditComboConnectedLayer As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditCombo As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEditDiv5a As System.Windows.Forms.ToolStripSeparator
#End Region
End Class
