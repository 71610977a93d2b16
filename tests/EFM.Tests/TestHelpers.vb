Imports System.Threading
Imports System.Windows.Forms
Imports EFMEngine

' What the test classes share: the shipped language, a temp folder, DSS input, the controls, menu
' entries and dialogs of a window, and the wait for a run.
Module TestHelpers
    ' The language file the program ships, as its default language.
    Public Function DefaultLanguage() As clsLanguage
        Return New clsLanguage With {.Name = "English (GARNEMEX)", .LanguageCulture = "en-US", .IsAssociated = True, .IsDefault = True,
            .LanguageFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EFMLanguage_GARNEMEX.txt")}
    End Function

    ' A new folder of its own in the temp folder.
    Public Function NewTempFolder(strPrefix As String) As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), strPrefix & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ' Adds a daily series to a DSS file.
    Public Sub WriteDss(strFile As String, strPath As String, datStart As Date, sngValues() As Single, Optional strUnits As String = "CFS", Optional strType As String = "PER-AVG")
        Dim intStatus As Integer
        Using dss As New HecDssFile
            dss.ZOPEN(strFile)
            dss.ZSRTS(strPath, datStart, sngValues, strUnits, strType, 0, intStatus)
        End Using
    End Sub

    Public Function AllControls(ctl As Control) As IEnumerable(Of Control)
        Return ctl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Public Function Find(Of T As Control)(ctl As Control, strName As String) As T
        Return CType(ctl.Controls.Find(strName, True)(0), T)
    End Function

    ' The button of that caption, its access key left out; Nothing if there is none.
    Public Function ButtonCaptioned(ctl As Control, strText As String) As Button
        Return AllControls(ctl).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = strText)
    End Function

    ' A file dialog: the file name typed in its name box, then Open or Save.
    Public Sub ChooseFile(frm As Form, strFile As String)
        AllControls(frm).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
        Dim cmd As Button = If(ButtonCaptioned(frm, "Save"), ButtonCaptioned(frm, "Open"))
        cmd.PerformClick()
    End Sub

    ' The menu entry of that name at any depth, or Nothing. Mono's Items.Find looks below an entry
    ' only when the entry itself has the name.
    Public Function MenuEntry(frm As Form, strName As String) As ToolStripItem
        Return MenuItems(frm.MainMenuStrip.Items).FirstOrDefault(Function(item) item.Name = strName)
    End Function

    ' The entries and, below each, its own.
    Public Function MenuItems(items As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        Return items.Cast(Of ToolStripItem).SelectMany(Function(item) {item}.Concat(If(TypeOf item Is ToolStripMenuItem, MenuItems(CType(item, ToolStripMenuItem).DropDownItems), {})))
    End Function

    ' Clicks; while the click runs, a timer hands each window of this thread that opens, but the
    ' owner, to fill.
    Public Sub ClickWithDialogs(owner As Form, click As Action, fill As Action(Of Form))
        Dim setDone As New HashSet(Of Form)
        Using tmr As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         If frm IsNot owner AndAlso frm.Visible AndAlso Not frm.InvokeRequired AndAlso setDone.Add(frm) Then fill(frm)
                                     Next
                                 End Sub
            tmr.Start()
            click()
        End Using
    End Sub

    ' Lets the thread's windows through until the condition holds or the time is up; says whether
    ' it holds.
    Public Function WaitFor(condition As Func(Of Boolean), Optional intSeconds As Integer = 120) As Boolean
        Dim datGiveUp As Date = Date.Now.AddSeconds(intSeconds)
        Do Until condition() OrElse Date.Now > datGiveUp
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    ' Starts the run as FrmCancellerNew starts it and waits for its Close. The run posts its events
    ' to the thread's window context where it has one, so the wait lets them through.
    Public Function RunCompute(objCompute As EFMCompute) As EFMCompute
        Dim blnClosed As Boolean = False
        AddHandler objCompute.Close, Sub() blnClosed = True
        objCompute.Init_Now()
        Assert.True(WaitFor(Function() blnClosed))
        Return objCompute
    End Function
End Module
