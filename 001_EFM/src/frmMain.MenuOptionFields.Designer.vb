Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdLookupTable As System.Windows.Forms.Button
    Friend WithEvents optLookupTable As System.Windows.Forms.RadioButton
    Friend WithEvents ckHandleOutOfRange0Or100 As System.Windows.Forms.CheckBox
    Friend WithEvents DefaultStandardEcovalueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultBasicEcoValueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultBasicEcoValueInvertedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchAddOnForManyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchRecalculateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditFlowRegimeOpenDSSCatalog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppyOutputSelectionsToolStrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetOutputSelectionsToolStrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuParseOutputToolStrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchAddHDF5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtLoadTest As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PreProcessHDF5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditFlowRegimeDuplicate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditFlowRegimeImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRelationshipImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditLanguages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents customEndStripLanguageMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditLanguagesAddCustom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditLanguagesRemoveCustom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditLanguagesUpdateCustom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditLanguagesEditCustom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ckSummations As System.Windows.Forms.CheckBox
    Friend WithEvents cbSummations As System.Windows.Forms.ComboBox
    Friend WithEvents gbCompoundFlowRegimes As System.Windows.Forms.GroupBox
    Friend WithEvents DefaultBasicSummationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultBasicSummationInvertedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents optSustainedHigh As System.Windows.Forms.RadioButton
    Private WithEvents optSustainedLow As System.Windows.Forms.RadioButton
    Private WithEvents optAvgLow As System.Windows.Forms.RadioButton
    Private WithEvents optAvgHigh As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkFlowDurationOption As System.Windows.Forms.CheckBox
    Friend WithEvents lblFlowDurationOption1 As System.Windows.Forms.Label
    Friend WithEvents tblForCompoundFlowRegimes As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkApplyPairedDataset As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputTotalsForWholeFlowRegime As System.Windows.Forms.CheckBox
    Friend WithEvents lblReportParts As System.Windows.Forms.Label
    Friend WithEvents optReportPartsYes As System.Windows.Forms.RadioButton
    Friend WithEvents optReportPartsNo As System.Windows.Forms.RadioButton
    Friend WithEvents cmdPairedDatasetTables As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemFileRefreshResults As System.Windows.Forms.ToolStripMenuItem

End Class
