Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMissingDataIdentifiers
  Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
  Private Shared m_vb6FormDefInstance As frmMissingDataIdentifiers
  Private Shared m_InitializingDefInstance As Boolean
  Public Shared Property DefInstance() As frmMissingDataIdentifiers
    Get
      If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
        m_InitializingDefInstance = True
        m_vb6FormDefInstance = New frmMissingDataIdentifiers()
        m_InitializingDefInstance = False
      End If
      DefInstance = m_vb6FormDefInstance
    End Get
    Set(ByVal Value As frmMissingDataIdentifiers)
      m_vb6FormDefInstance = Value
    End Set
  End Property

  'This call is required by the Windows Form Designer.
  Private components As IContainer
  Public ToolTipMain As ToolTip
  Public WithEvents cmdCancel As Button
  Public WithEvents cmdOK As Button
  Public WithEvents cmdApply As Button
  Public WithEvents cmdAdd As Button
  Public WithEvents cmdDelete As Button
  Public WithEvents cmdRename As Button
  Public WithEvents lblMissingData As Label
  Public WithEvents lblMValue As Label
  Public WithEvents gbDescription As GroupBox
  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  <DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.ToolTipMain = New System.Windows.Forms.ToolTip(components)
    Me.cmdCancel = New System.Windows.Forms.Button
    Me.cmdOK = New System.Windows.Forms.Button
    Me.cmdApply = New System.Windows.Forms.Button
    Me.gbDescription = New System.Windows.Forms.GroupBox
    Me.cmdAdd = New System.Windows.Forms.Button
    Me.cmdDelete = New System.Windows.Forms.Button
    Me.cmdRename = New System.Windows.Forms.Button
    Me.lblMissingData = New System.Windows.Forms.Label
    Me.lblMValue = New System.Windows.Forms.Label
    Me.gbDescription.SuspendLayout()
    Me.SuspendLayout()
    '
    'ToolTipMain
    '
    '
    'cmdCancel
    '
    Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
    Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdCancel.Location = New System.Drawing.Point(408, 176)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdCancel.Size = New System.Drawing.Size(86, 23)
    Me.cmdCancel.TabIndex = 8
    Me.cmdCancel.Text = "Cancel"
    Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.cmdCancel.UseVisualStyleBackColor = False
    '
    'cmdOK
    '
    Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
    Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdOK.Location = New System.Drawing.Point(232, 176)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdOK.Size = New System.Drawing.Size(86, 23)
    Me.cmdOK.TabIndex = 7
    Me.cmdOK.Text = "OK"
    Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.cmdOK.UseVisualStyleBackColor = False
    '
    'cmdApply
    '
    Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
    Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdApply.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdApply.Location = New System.Drawing.Point(320, 176)
    Me.cmdApply.Name = "cmdApply"
    Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdApply.Size = New System.Drawing.Size(86, 23)
    Me.cmdApply.TabIndex = 6
    Me.cmdApply.Text = "Apply"
    Me.cmdApply.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.cmdApply.UseVisualStyleBackColor = False
    '
    'gbDescription
    '
    Me.gbDescription.BackColor = System.Drawing.SystemColors.Control
    Me.gbDescription.Controls.Add(Me.cmdAdd)
    Me.gbDescription.Controls.Add(Me.cmdDelete)
    Me.gbDescription.Controls.Add(Me.cmdRename)
    Me.gbDescription.Controls.Add(Me.lblMissingData)
    Me.gbDescription.Controls.Add(Me.lblMValue)
    Me.gbDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.gbDescription.ForeColor = System.Drawing.SystemColors.ControlText
    Me.gbDescription.Location = New System.Drawing.Point(5, 12)
    Me.gbDescription.Name = "gbDescription"
    Me.gbDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.gbDescription.Size = New System.Drawing.Size(495, 150)
    Me.gbDescription.TabIndex = 0
    Me.gbDescription.TabStop = False
    Me.gbDescription.Text = "Missing data identifiers"
    '
    'cmdAdd
    '
    Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
    Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdAdd.Location = New System.Drawing.Point(381, 60)
    Me.cmdAdd.Name = "cmdAdd"
    Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdAdd.Size = New System.Drawing.Size(107, 23)
    Me.cmdAdd.TabIndex = 3
    Me.cmdAdd.Text = "Add Identifier..."
    Me.cmdAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.cmdAdd.UseVisualStyleBackColor = False
    '
    'cmdDelete
    '
    Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
    Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdDelete.Location = New System.Drawing.Point(381, 115)
    Me.cmdDelete.Name = "cmdDelete"
    Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdDelete.Size = New System.Drawing.Size(107, 23)
    Me.cmdDelete.TabIndex = 2
    Me.cmdDelete.Text = "Delete Identifier..."
    Me.cmdDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.cmdDelete.UseVisualStyleBackColor = False
    '
    'cmdRename
    '
    Me.cmdRename.BackColor = System.Drawing.SystemColors.Control
    Me.cmdRename.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmdRename.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdRename.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdRename.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmdRename.Location = New System.Drawing.Point(381, 88)
    Me.cmdRename.Name = "cmdRename"
    Me.cmdRename.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmdRename.Size = New System.Drawing.Size(107, 23)
    Me.cmdRename.TabIndex = 1
    Me.cmdRename.Text = "Change Identifier..."
    Me.cmdRename.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.cmdRename.UseVisualStyleBackColor = False
    '
    'lblMissingData
    '
    Me.lblMissingData.BackColor = System.Drawing.SystemColors.Window
    Me.lblMissingData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblMissingData.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblMissingData.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.lblMissingData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMissingData.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lblMissingData.Location = New System.Drawing.Point(10, 64)
    Me.lblMissingData.Name = "lblMissingData"
    Me.lblMissingData.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblMissingData.Size = New System.Drawing.Size(363, 73)
    Me.lblMissingData.TabIndex = 5
    Me.lblMissingData.Text = "-901, -902, -999"
    '
    'lblMValue
    '
    Me.lblMValue.BackColor = System.Drawing.SystemColors.Control
    Me.lblMValue.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblMValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMValue.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblMValue.Location = New System.Drawing.Point(13, 19)
    Me.lblMValue.Name = "lblMValue"
    Me.lblMValue.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblMValue.Size = New System.Drawing.Size(427, 33)
    Me.lblMValue.TabIndex = 4
    Me.lblMValue.Text = "Identifiers are numeric values that will be treated as missing data during GARNEMEX-EFM" & _
        " computations. Blank values and text are automatically treated as missing data."
    '
    'frmMissingDataIdentifiers
    '
    Me.AcceptButton = Me.cmdOK
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.CancelButton = Me.cmdCancel
    Me.ClientSize = New System.Drawing.Size(506, 211)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.cmdOK)
    Me.Controls.Add(Me.cmdApply)
    Me.Controls.Add(Me.gbDescription)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = Global.EFM.My.Resources.Resources.efm
    Me.Location = New System.Drawing.Point(10, 16)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmMissingDataIdentifiers"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Manage Missing Data Identifiers"
    Me.gbDescription.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Public Sub ReLoadForm(ByVal addEvents As Boolean)
    If addEvents Then
      AddHandler Me.Load, AddressOf frmMissingDataIdentifiers_Load
      AddHandler Me.Closed, AddressOf frmMissingDataIdentifiers_Closed
    End If
  End Sub
  Public Sub New()
    MyBase.New()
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
    'This call is required by the Windows Form Designer.
    InitializeComponent()
    ReLoadForm(False)
  End Sub
#End Region
End Class
