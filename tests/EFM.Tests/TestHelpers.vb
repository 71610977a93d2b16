Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms
Imports EFM
Imports EFMEngine

' What the test classes share: the shipped language, a temp folder, DSS input, the controls, menu
' entries and dialogs of a window, and the wait for a run.
Module TestHelpers
    ' Xvfb resets when its last client leaves. GDI+ opens and closes the display as it starts, just
    ' before Windows Forms opens its own, which then may find the server resetting and fail for the
    ' whole run; a connection held from the first test on keeps the server up.
    <DllImport("libX11.so.6")>
    Private Function XOpenDisplay(display As IntPtr) As IntPtr
    End Function

    Sub New()
        For i As Integer = 1 To 50
            If XOpenDisplay(IntPtr.Zero) <> IntPtr.Zero Then Exit For
            Thread.Sleep(100)
        Next
    End Sub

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

    ' Disposes the hidden main window that a dialog or EFMCom made through frmMain.DefInstance, if
    ' one was made, so that a later class's own main window becomes the default one.
    Public Sub DisposeDefaultMainWindow()
        Dim frm As frmMain = CType(GetType(frmMain).GetField("m_vb6FormDefInstance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), frmMain)
        If frm IsNot Nothing Then frm.Dispose()
    End Sub

    ' Starts the run as FrmCancellerNew starts it, in a window's context, and waits for its Close.
    ' The run posts its events to that context, in order, so the wait lets them through; xunit's
    ' own context would hand each to the thread pool, where Close may come before YoImDone.
    Public Function RunCompute(objCompute As EFMCompute) As EFMCompute
        Dim blnClosed As Boolean = False
        AddHandler objCompute.Close, Sub() blnClosed = True
        Dim context As SynchronizationContext = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Try
            objCompute.Init_Now()
            Assert.True(WaitFor(Function() blnClosed))
        Finally
            SynchronizationContext.SetSynchronizationContext(context)
        End Try
        Return objCompute
    End Function
End Module
