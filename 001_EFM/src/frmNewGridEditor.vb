Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports UpgradeSupport

Friend Class frmNewGridEditor
	Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As frmNewGridEditor
    Private Shared m_InitializingDefInstance As Boolean
    Private visualControls() As String = New String() {"components", "ToolTipMain", "FlexGrid1", "OKButton", "CancelButton_Renamed", "Label1"}
    Private mTitlebarTwips As Integer
    Private eltBoundData As System.Xml.XmlElement
    Private isInitializingComponent As Boolean

    ''' <summary>
    ''' A new form is created when there is no default instance or the last one was disposed.
    ''' </summary>
    Public Shared Property DefInstance() As frmNewGridEditor
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmNewGridEditor()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmNewGridEditor)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' The Handles clauses already attach these events, so passing True would attach them again and
    ''' each handler would run twice.
    ''' </summary>
    Public Sub ReLoadForm(ByVal addEvents As Boolean)
        If addEvents Then
            AddHandler MyBase.Load, AddressOf Me.frmNewGridEditor_Load
            AddHandler MyBase.Resize, AddressOf Me.frmNewGridEditor_Resize
            AddHandler MyBase.Closed, AddressOf Me.frmNewGridEditor_Closed
        End If
    End Sub
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when the executing assembly has no entry point; the
                ' resulting exception is swallowed here.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        isInitializingComponent = True
        InitializeComponent()
        isInitializingComponent = False
        ReLoadForm(False)
    End Sub
    ''' <summary>
    ''' BoundData must be set before this runs, and Tag must hold a value that converts to Boolean.
    ''' Both layouts fill grid row 0 with headers and rows 1 onward with items.
    ''' </summary>
    Public Sub Initialize()
        Dim iItemCount, rowCounter, i As Integer
        Dim elt As Xml.XmlElement
        ' GetElementsByTagName matches "item" elements at any depth below the bound element, not
        ' only direct children.
        Dim lstItems As Xml.XmlNodeList = eltBoundData.GetElementsByTagName("item")

        'UPGRADE_WARNING: Couldn't resolve default property of object eltBoundData.nodeName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If eltBoundData.Name = "HypoCurve" Then
            'display hypothesis curve
            Me.Text = "Hypothesis Curve"
            'UPGRADE_WARNING: Couldn't resolve default property of object Me.Tag. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If System.Convert.ToString(Me.Tag) Then
                Me.Label1.Text = "Enter relationship between %X (left column) and eco-health value (right column) for use in comparisons."
            Else
                Me.Label1.Text = "Enter relationship between flow (left column) and eco-health value (right column) for use in comparisons."
            End If
            With Me.FlexGrid1
                'set dimensions of the grid
                .Rows = lstItems.Count + (100 - lstItems.Count + 1)
                .FixedCols = 1
                ' Column 0 is the fixed column, kept at zero width so only the two data columns
                ' show.
                .Column(0).Width = 0
                .Column(1).Alignment = 14
                .Column(2).Alignment = 14
                'insert column headers
                'UPGRADE_WARNING: Couldn't resolve default property of object Me.Tag. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If System.Convert.ToString(Me.Tag) Then
                    .Cell(0, 1).Text = "%X"
                Else
                    .Cell(0, 1).Text = "Flow"
                End If
                .Cell(0, 2).Text = "Value"
                .Column(1).Width = 69
                .Column(2).Width = 69
                .Cell(0, 1).Alignment = 10
                .Cell(0, 2).Alignment = 10
                'populate the grid
                For i = 1 To lstItems.Count
                    ' The node list is zero-based, while data rows start at grid row 1.
                    elt = lstItems.Item(i - 1)
                    ' flowfreq wins over flow when both exist. OK only ever writes flowfreq, so an
                    ' item read from flow is saved back as flowfreq.
                    If Not elt.HasAttribute("flowfreq") Then
                        .Cell(i, 1).Text = elt.GetAttribute("flow")
                    Else
                        .Cell(i, 1).Text = elt.GetAttribute("flowfreq")
                    End If
                    .Cell(i, 2).Text = elt.GetAttribute("value")
                Next i
            End With
            'UPGRADE_WARNING: Couldn't resolve default property of object eltBoundData.nodeName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ElseIf eltBoundData.Name = "ConfTrackDesc" Then
            'display confined stream tracking description
            Me.Text = "Index Description Labels"
            Me.Label1.Text = "Enter a brief description for each index (A through E) that you plan to use."
            With Me.FlexGrid1
                .Cell(0, 0).Text = "Index"
                .Cell(0, 1).Text = "Description"
                'set dimensions of the grid
                .Rows = 5 + 1
                ' This drops the third column the designer creates; this layout uses only the
                ' index and description columns.
                .Cols = 2
                .FixedCols = 1
                .Column(0).Width = 60
                .Column(1).Width = 90
                'populate the grid
                For rowCounter = 1 To lstItems.Count
                    elt = lstItems.Item(rowCounter - 1)
                    .Cell(rowCounter, 0).Text = elt.GetAttribute("index")
                    .Cell(rowCounter, 1).Text = elt.GetAttribute("description")
                Next rowCounter
                .Cell(0, 0).Alignment = 10
                .Cell(0, 1).Alignment = 10

                ' These letters overwrite any index attribute loaded above, so column 0 always
                ' reads A to E.
                .Cell(1, 0).Text = "A"
                .Cell(2, 0).Text = "B"
                .Cell(3, 0).Text = "C"
                .Cell(4, 0).Text = "D"
                .Cell(5, 0).Text = "E"

                'center text in ID column cells
                For i = 0 To .Rows - 1
                    ' Row heights are in pixels; the sum is kept in twips.
                    iItemCount = iItemCount + VB6.PixelsToTwipsY(.Row(i).Height)
                Next
                .Height = 0
                For i = 1 To .Rows - 1
                    .Cell(i, 0).Alignment = 10
                Next i
                ' The extra 90 twips are added to the summed row heights.
                .Height = VB6.TwipsToPixelsY(iItemCount + 90)
                ' mTitlebarTwips is 0 until the Load event has run. Setting Me.Height raises
                ' Resize, which enforces the minimum size and refits the grid to the client area.
                Me.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Top) + VB6.PixelsToTwipsY(.Height) + mTitlebarTwips)
            End With
        End If
    End Sub

    Public WriteOnly Property BoundData() As Xml.XmlElement
        Set(ByVal Value As Xml.XmlElement)
            ' The element itself is kept, and OK replaces its child nodes in place.
            eltBoundData = Value
        End Set
    End Property

    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
        Me.Close()
    End Sub

    Private Sub FlexGrid1_ColWidthChange(ByVal eventSender As System.Object, ByVal eventArgs As FlexCell.Grid.ColWidthChangeEventArgs) Handles FlexGrid1.ColWidthChange
        Me.FlexGrid1.Column(0).Width = 0
    End Sub

    Private Sub FlexGrid1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles FlexGrid1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        If IsTabPressed() Then
            With Me.FlexGrid1
                ' While Tab is down, focus moves to the next cell and leaving the grid is
                ' cancelled, so Tab walks through the cells.
                If .ActiveCell.Col < .Cols - 1 Then
                    .Cell(.ActiveCell.Row, .ActiveCell.Col + 1).SetFocus()
                    Cancel = True
                Else
                    .Cell(.ActiveCell.Row, .FixedCols + 1).SetFocus()
                    ' On the last row, focus is allowed to leave the grid.
                    If .ActiveCell.Row < .Rows - 1 Then
                        .Cell(.ActiveCell.Row + 1, 1).SetFocus()
                        Cancel = True
                    Else
                        Cancel = False
                    End If
                End If
            End With
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub frmNewGridEditor_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Outer height minus client height gives the title bar and border in twips. For example, a
        ' 30-pixel difference at 15 twips per pixel is 450 twips.
        mTitlebarTwips = VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(Me.ClientRectangle.Height)
    End Sub

    Private Sub frmNewGridEditor_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Setting ClientSize inside InitializeComponent raises Resize, so layout is skipped until
        ' the designer code has finished.
        If isInitializingComponent Then
            Exit Sub
        End If
        If VB6.PixelsToTwipsX(Me.Width) < 4500 Then
            Me.Width = VB6.TwipsToPixelsX(4500)
        End If
        If VB6.PixelsToTwipsY(Me.Height) < 4320 Then
            Me.Height = VB6.TwipsToPixelsY(4320)
        End If
        ' Both buttons sit 1500 twips in from the form's right edge.
        Me.OKButton.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 1500)
        Me.CancelButton_Renamed.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 1500)
        With Me.FlexGrid1
            ' This leaves 200 twips between the bottom of the grid and the bottom of the client
            ' area.
            .Height = Me.ClientRectangle.Height - (Me.FlexGrid1.Top + VB6.TwipsToPixelsY(200))
            ' The 2000 twips held back on the right leave room for the buttons.
            .Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - 2000)
            ' Each data column gets half of (grid width - 435 twips), in pixels. For example, a
            ' 3000-twip grid at 15 twips per pixel gives (3000 - 435) / 15 / 2 = 85.5, which
            ' CShort rounds to 86.
            .Column(1).Width = CShort((VB6.PixelsToTwipsX(.Width) - 435) / VB6.TwipsPerPixelX / 2)
            ' The index descriptions have no second data column.
            If .Cols > 2 Then .Column(2).Width = .Column(1).Width
        End With
    End Sub

    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        Dim doc As Xml.XmlDocument, elt As Xml.XmlElement
        Dim lastRow As Integer
        Dim msgReply As System.Windows.Forms.DialogResult
        Dim strMsg As String, row, col As Integer
        Dim tmpSngTest1, tmpSngTest2 As Double
        strMsg = "There are missing data in the hypothesis curve table.  Unpaired values and blank rows (and any data that follow) will be cleared when that table is closed.  Proceed with Ok?"
        ' The scan stops at the first half-filled row or the first fully blank row. Only rows 1 to
        ' lastRow are written back, and everything from that row on is dropped. Only the hypothesis
        ' curve pairs two values in a row; the five index descriptions are all kept as typed.
        lastRow = Me.FlexGrid1.Rows - 1
        For row = 1 To If(eltBoundData.Name = "HypoCurve", Me.FlexGrid1.Rows - 1, 0)
            If Len(Me.FlexGrid1.Cell(row, 1).Text) > 0 Then
                If Len(Me.FlexGrid1.Cell(row, 2).Text) = 0 Then
                    'flow filled, but value blank
                    msgReply = MessageBox.Show(strMsg, "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                    If msgReply = System.Windows.Forms.DialogResult.Cancel Then
                        ' Cancel leaves the XML untouched and keeps the dialog open.
                        Exit Sub
                    Else
                        'we already warned the user about losing data when the last row were filled but an intervening row were not
                        lastRow = row - 1
                        Exit For
                    End If
                End If
            ElseIf Len(Me.FlexGrid1.Cell(row, 2).Text) > 0 Then
                'value filled but flow blank
                If Len(Me.FlexGrid1.Cell(row, 1).Text) = 0 Then
                    msgReply = MessageBox.Show(strMsg, "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                    If msgReply = System.Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    Else
                        'we already warned the user about losing data when the last row were filled but an intervening row were not
                        lastRow = row - 1
                        Exit For
                    End If
                End If
            Else
                'current row of flow & value are blank
                'any data in subsequent rows?
                For col = row + 1 To Me.FlexGrid1.Rows - 1
                    If Len(Me.FlexGrid1.Cell(col, 1).Text) > 0 Or Len(Me.FlexGrid1.Cell(col, 2).Text) > 0 Then
                        msgReply = MessageBox.Show(strMsg, "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                        If msgReply = System.Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        Else
                            'we already warned the user about losing data when the last row were filled but an intervening row were not
                            Exit For
                        End If
                    End If
                Next col
                ' If row 1 is blank, lastRow is 0 and the bound element ends up with no items.
                lastRow = row - 1
                Exit For
            End If
        Next row
        'UPGRADE_WARNING: Couldn't resolve default property of object eltBoundData.HasChildNodes. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'clear all nodes
        Do While eltBoundData.ChildNodes.Count <> 0
            'UPGRADE_WARNING: Couldn't resolve default property of object eltBoundData.removeChild. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            eltBoundData.RemoveChild(eltBoundData.ChildNodes(0))
        Loop
        'UPGRADE_WARNING: Couldn't resolve default property of object eltBoundData.ownerDocument. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        doc = eltBoundData.OwnerDocument

        ' Every row first gets a new item appended. For the hypothesis curve, that item is removed
        ' again when either cell does not parse as a number in the current culture.
        For col = 1 To lastRow
            'UPGRADE_WARNING: Couldn't resolve default property of object eltBoundData.appendChild(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            elt = eltBoundData.AppendChild(doc.CreateElement("item"))
            'UPGRADE_WARNING: Couldn't resolve default property of object eltBoundData.nodeName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If eltBoundData.Name = "HypoCurve" Then
                'hypothesis curve
                If Double.TryParse(Me.FlexGrid1.Cell(col, 1).Text, Globalization.NumberStyles.Number, _
                           Globalization.CultureInfo.CurrentCulture.NumberFormat, tmpSngTest1) And _
                   Double.TryParse(Me.FlexGrid1.Cell(col, 2).Text, Globalization.NumberStyles.Number, _
                           Globalization.CultureInfo.CurrentCulture.NumberFormat, tmpSngTest2) Then
                    elt.SetAttribute("flowfreq", CStr(tmpSngTest1))
                    elt.SetAttribute("value", CStr(tmpSngTest2))
                Else
                    eltBoundData.RemoveChild(elt)
                End If
                'UPGRADE_WARNING: Couldn't resolve default property of object eltBoundData.nodeName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf eltBoundData.Name = "ConfTrackDesc" Then
                'confined stream index description labels
                elt.SetAttribute("index", Me.FlexGrid1.Cell(col, 0).Text)
                ' The description is stored as typed, including empty text.
                elt.SetAttribute("description", Me.FlexGrid1.Cell(col, 1).Text)
            End If
        Next col
        Me.Close()
    End Sub

    Public Function IsTabPressed() As Boolean
        Dim keyStateArray(255) As Byte
        Dim bTabKeyPressed As Boolean

        ' GetKeyboardState fills all 256 entries; bit &H80 of an entry is set while that key is
        ' down.
        SafeNative.user32.GetKeyboardState(keyStateArray(0))
        bTabKeyPressed = (keyStateArray(Keys.Tab) And &H80) = &H80
        Return bTabKeyPressed
    End Function

    Private Sub frmNewGridEditor_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Disposing the default instance means the next DefInstance read builds a fresh form, with
        ' no bound element and an empty grid.
        DefInstance.Dispose()
    End Sub
End Class
