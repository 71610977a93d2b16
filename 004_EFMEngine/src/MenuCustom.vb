''' <summary>
''' The style-sheet menus of a project, keyed by the name of the main window's menu they fill. A new
''' project has the built-in sheets, each menu with its first entry checked: the results
''' (ResultsToolStripMenuItem), the report (ReportToolStripMenuItem), the data summary
''' (DataSummaryToolStripMenuItem) and the arrays (ArraysToolStripMenuItem). Entries are named like
''' the main window's menu items, and their Value is the .xsl file beside the program.
''' </summary>
Public Class MenuCustom
    Public Property Menus As New Dictionary(Of String, SubMenu)

    Public Sub New()
        Dim menu As SubMenu = AddMenu("ResultsToolStripMenuItem")
        AddDefault(menu, "DefaultStandardFlowAndStageToolStripMenuItem", "Standard: flow and stage", "EFMstats.xsl")
        AddDefault(menu, "DefaultStandardFlowOnlyToolStripMenuItem", "Standard: flow only", "EFMstatsFlow.xsl")
        AddDefault(menu, "DefaultStandardStageOnlyToolStripMenuItem", "Standard: stage only", "EFMstatsStage.xsl")
        AddDefault(menu, "DefaultStandardEcovalueToolStripMenuItem", "Standard: eco value", "EFMstatsEcoValue.xsl")
        AddDefault(menu, "DefaultBasicFlowAndStageToolStripMenuItem", "Basic: flow and stage", "EFMbasic.xsl")
        AddDefault(menu, "DefaultBasicFlowOnlyToolStripMenuItem", "Basic: flow only", "EFMbasicFlow.xsl")
        AddDefault(menu, "DefaultBasicStageOnlyToolStripMenuItem", "Basic: stage only", "EFMbasicStage.xsl")
        AddDefault(menu, "DefaultBasicEcoValueToolStripMenuItem", "Basic: eco value", "EFMbasicEcoValue.xsl")
        AddDefault(menu, "DefaultBasicFlowOnlyInvertedToolStripMenuItem", "Basic: flow only, inverted", "EFMbasicFlowInverted.xsl")
        AddDefault(menu, "DefaultBasicStageOnlyInvertedToolStripMenuItem", "Basic: stage only, inverted", "EFMbasicStageInverted.xsl")
        AddDefault(menu, "DefaultBasicEcoValueInvertedToolStripMenuItem", "Basic: eco value, inverted", "EFMbasicEcoValueInverted.xsl")
        AddDefault(menu, "DefaultBasicSummationToolStripMenuItem", "Basic: summation", "EFMbasicSummation.xsl")
        AddDefault(menu, "DefaultBasicSummationInvertedToolStripMenuItem", "Basic: summation, inverted", "EFMbasicSummationInverted.xsl")
        AddDefault(AddMenu("ReportToolStripMenuItem"), "DefaultReportToolStripMenuItem", "Default report", "EFMreport.xsl")
        AddDefault(AddMenu("DataSummaryToolStripMenuItem"), "DefaultDataSummaryToolStripMenuItem", "Default data summary", "datasummary.xsl")
        AddDefault(AddMenu("ArraysToolStripMenuItem"), "DefaultArraysToolStripMenuItem", "Default arrays", "arrays.xsl")
    End Sub

    Private Function AddMenu(name As String) As SubMenu
        Dim menu As New SubMenu With {.Name = name}
        Menus.Add(name, menu)
        Return menu
    End Function

    ''' <summary>
    ''' The first entry of a menu is the checked one.
    ''' </summary>
    Private Sub AddDefault(menu As SubMenu, name As String, text As String, xslFile As String)
        menu.Items.Add(name, New MenuItem With {.Name = name, .Text = text, .Value = xslFile,
                                                .IsChecked = menu.Items.Count = 0, .Type = MenuItem.EFMMenuType.Default})
    End Sub

    Public Function ToXml(doc As XmlDocument) As XmlElement
        Dim elt As XmlElement = doc.CreateElement("MenuCustom")
        For Each menu As SubMenu In Menus.Values
            elt.AppendChild(menu.ToXml(doc))
        Next
        Return elt
    End Function

    ''' <summary>
    ''' Each menu the element holds replaces the built-in one of that name; menus it lacks keep the
    ''' built-in entries.
    ''' </summary>
    Public Shared Function FromXml(elt As XmlElement) As MenuCustom
        Dim custom As New MenuCustom
        For Each menuElt As XmlElement In elt.SelectNodes("SubMenu")
            Dim menu As SubMenu = SubMenu.FromXml(menuElt)
            custom.Menus(menu.Name) = menu
        Next
        Return custom
    End Function
End Class
