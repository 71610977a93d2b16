Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports EFM
Imports EFMEngine

' The start as modMain makes it: the shipped language file, then the main window handed a project.
Public Class StartTests
    ' Every text id the windows and EFMCom ask EFM_RM for has a line in the shipped language file.
    <Fact>
    Public Sub TheLanguageFileHoldsEveryTextTheProgramAsksFor()
        ' Loads the shipped language file so the lookups below read it.
        SetGUILanguage(DefaultLanguage())
        ' Five folders up from the test output is taken as the source root; a differently nested
        ' build makes GetFiles fail.
        Dim strRoot As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
        ' Only literal ids in EFM_RM.GetString("…") calls match; Distinct reports an id once
        ' however many files use it.
        Dim lstMissing = (From strFolder In {"001_EFM", "003_EFMEditorLib"}
                          From strFile In Directory.GetFiles(Path.Combine(strRoot, strFolder, "src"), "*.vb")
                          From m In Regex.Matches(File.ReadAllText(strFile), "EFM_RM\.GetString\(""(\d+)""\)").Cast(Of Match)()
                          Where EFM_RM.GetString(m.Groups(1).Value) Is Nothing
                          Select m.Groups(1).Value).Distinct().ToList()
        Assert.Empty(lstMissing)
    End Sub

    <Fact>
    Public Sub AProjectHandedToTheMainWindowShowsItsRegimesAndRelationships()
        SetGUILanguage(DefaultLanguage())
        Dim objModel As New ModelData
        objModel.AddTimeSeriesRecord("Natural")
        objModel.AddTimeSeriesRecord("Regulated")
        objModel.AddCriterion("Spring pulse")
        objModel.AddCriterion("Summer low flow")
        Using frm As New frmMain
            ' Makes this window the default one, so code reaching frmMain.DefInstance uses it
            ' rather than making a hidden one.
            frmMain.DefInstance = frm
            frm.SetModelData(objModel, Path.Combine(Path.GetTempPath(), "start.efm"))
            ' The name column is found by its header text in row 0, not by position; First throws
            ' if no header matches.
            Dim intNameCol As Integer = Enumerable.Range(0, frm.fgTSGrid.Cols).First(Function(c) frm.fgTSGrid.Cell(0, c).Text = EFM_RM.GetString("00016"))
            ' Data rows run 1 to Rows-1; with Rows = 3 that is rows 1 and 2, compared in order.
            Assert.Equal({"Natural", "Regulated"}, Enumerable.Range(1, frm.fgTSGrid.Rows - 1).Select(Function(r) frm.fgTSGrid.Cell(r, intNameCol).Text))
            Dim cmbSelector As ComboBox = Find(Of ComboBox)(frm, "cmbCriterionSelector")
            Assert.Equal({"Spring pulse", "Summer low flow"}, cmbSelector.Items.Cast(Of Object).Select(Function(x) x.ToString()))
        End Using
    End Sub
End Class
