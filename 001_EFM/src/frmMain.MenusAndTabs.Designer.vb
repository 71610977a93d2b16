Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Me.AddCustomArraysToolStripMenuItem.Name = "AddCustomArraysToolStripMenuItem"
        Me.AddCustomArraysToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.AddCustomArraysToolStripMenuItem.Text = "Add Custom Style Sheet..."
        Me.RemoveCustomArraysToolStripMenuItem.Name = "RemoveCustomArraysToolStripMenuItem"
        Me.RemoveCustomArraysToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.RemoveCustomArraysToolStripMenuItem.Text = "Remove Custom Style Sheet..."
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(cStarActive, 6)
        Me.StyleSheetEditorToolStripMenuItem.Name = "StyleSheetEditorToolStripMenuItem"
        Me.StyleSheetEditorToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.StyleSheetEditorToolStripMenuItem.Text = "Style Sheet Editor…"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(177, 6)
        Me.mnuFilePrintPreview.Name = "mnuFilePrintPreview"
        Me.mnuFilePrintPreview.Size = New System.Drawing.Size(180, 22)
        Me.mnuFilePrintPreview.Text = "Print Preview"
        Me.mnuFilePrint.Name = "mnuFilePrint"
        Me.mnuFilePrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuFilePrint.Size = New System.Drawing.Size(180, 22)
        Me.mnuFilePrint.Text = "&Print"
        Me.mnuFileMRUSep.Name = "mnuFileMRUSep"
        Me.mnuFileMRUSep.Size = New System.Drawing.Size(177, 6)
        Me.mnuRecentProjects.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuFileMRU_1, Me._mnuFileMRU_2, Me._mnuFileMRU_3, Me._mnuFileMRU_4, Me._mnuFileMRU_5})
        Me.mnuRecentProjects.Name = "mnuRecentProjects"
        Me.mnuRecentProjects.Size = New System.Drawing.Size(180, 22)
        Me.mnuRecentProjects.Text = "Recent Projects"
        Me._mnuFileMRU_1.Name = "_mnuFileMRU_1"
        Me._mnuFileMRU_1.Size = New System.Drawing.Size(180, 22)
        Me._mnuFileMRU_2.Name = "_mnuFileMRU_2"
        Me._mnuFileMRU_2.Size = New System.Drawing.Size(180, 22)
        Me._mnuFileMRU_3.Name = "_mnuFileMRU_3"
        Me._mnuFileMRU_3.Size = New System.Drawing.Size(180, 22)
        Me._mnuFileMRU_4.Name = "_mnuFileMRU_4"
        Me._mnuFileMRU_4.Size = New System.Drawing.Size(180, 22)
        Me._mnuFileMRU_5.Name = "_mnuFileMRU_5"
        Me._mnuFileMRU_5.Size = New System.Drawing.Size(180, 22)
        Me.mnuFileDiv3.Name = "mnuFileDiv3"
        Me.mnuFileDiv3.Size = New System.Drawing.Size(177, 6)
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(180, 22)
        Me.mnuExit.Text = "E&xit"
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditFlowRegimes, Me.mnuEditRelationships, Me.mnuEditCombo, Me.mnuEditDiv5a, Me.mnuEditGeoqueryTags, Me.mnuEditDiv6a, Me.mnuPP, Me.mnuEditUnitSystem, Me.mnuEditLanguages, Me.mnuDiv6b, Me.mnuArraysFormat, Me.mnuSetOutputSelectionsToolStrip, Me.mnuAppyOutputSelectionsToolStrip, Me.mnuParseOutputToolStrip, Me.ToolStripSeparator6, Me.mnuHandleMissingData, Me.mnuEditMissingDataIdentifiers, Me.mnuEditDiv7, Me.mnuEditRefresh})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        Me.mnuEditFlowRegimes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditFlowRegimeAdd, Me.mnuEditFlowRegimeRename, Me.mnuEditFlowRegimeReorder, Me.mnuEditFlowRegimeDuplicate, Me.mnuEditFlowRegimeDelete, Me.mnuEditFlowRegimeImport, Me.ToolStripSeparator5, Me.mnuEditFlowRegimeOpenDSSCatalog, Me.mnuEditDiv1a, Me.mnuEditDeselect, Me.ToolStripMenuItem1, Me.mnuEditFlowRegimeSelectAll, Me.mnuEditFlowRegimeDeselectAll, Me.ToolStripMenuItem2, Me.mnuEditFlowRegimeManageGroups, Me.ToolStripMenuItem3, Me.mnuEditFlowRegimeSelectGroup, Me.mnuEditFlowRegimeDeselectGroup, Me.ToolStripSeparator1, Me.BatchAddToolStripMenuItem, Me.BatchAddOnForManyToolStripMenuItem, Me.BatchDeleteToolStripMenuItem, Me.ToolStripSeparator7, Me.BatchAddHDF5ToolStripMenuItem, Me.PreProcessHDF5ToolStripMenuItem, Me.ToolStripSeparator2, Me.ReplacePathnamePartsToolStripMenuItem, Me.ReplaceInputFilesToolStripMenuItem, Me.ToolStripSeparator4, Me.BatchRecalculateToolStripMenuItem})
        Me.mnuEditFlowRegimes.Name = "mnuEditFlowRegimes"
        Me.mnuEditFlowRegimes.Size = New System.Drawing.Size(206, 22)
        Me.mnuEditFlowRegimes.Text = "Flow Regimes"
        Me.mnuEditFlowRegimeAdd.Name = "mnuEditFlowRegimeAdd"
        Me.mnuEditFlowRegimeAdd.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeAdd.Text = "Add..."
        Me.mnuEditFlowRegimeRename.Name = "mnuEditFlowRegimeRename"
        Me.mnuEditFlowRegimeRename.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeRename.Text = "Rename..."
        Me.mnuEditFlowRegimeReorder.Name = "mnuEditFlowRegimeReorder"
        Me.mnuEditFlowRegimeReorder.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeReorder.Text = "Reorder..."
        Me.mnuEditFlowRegimeDuplicate.Name = "mnuEditFlowRegimeDuplicate"
        Me.mnuEditFlowRegimeDuplicate.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeDuplicate.Text = "Duplicate..."
        Me.mnuEditFlowRegimeDelete.Name = "mnuEditFlowRegimeDelete"
        Me.mnuEditFlowRegimeDelete.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeDelete.Text = "Delete..."
        Me.mnuEditFlowRegimeImport.Name = "mnuEditFlowRegimeImport"
        Me.mnuEditFlowRegimeImport.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeImport.Text = "Import..."
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(223, 6)
        Me.mnuEditFlowRegimeOpenDSSCatalog.Name = "mnuEditFlowRegimeOpenDSSCatalog"
        Me.mnuEditFlowRegimeOpenDSSCatalog.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeOpenDSSCatalog.Text = "Open DSS Catalog..."
        Me.mnuEditDiv1a.Name = "mnuEditDiv1a"
        Me.mnuEditDiv1a.Size = New System.Drawing.Size(223, 6)
        Me.mnuEditDeselect.Name = "mnuEditDeselect"
        Me.mnuEditDeselect.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditDeselect.Text = "Deselect reference timeseries"
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(223, 6)
        Me.mnuEditFlowRegimeSelectAll.Name = "mnuEditFlowRegimeSelectAll"
        Me.mnuEditFlowRegimeSelectAll.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeSelectAll.Text = "Select all"
        Me.mnuEditFlowRegimeDeselectAll.Name = "mnuEditFlowRegimeDeselectAll"
        Me.mnuEditFlowRegimeDeselectAll.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeDeselectAll.Text = "Deselect all"
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(223, 6)
        Me.mnuEditFlowRegimeManageGroups.Name = "mnuEditFlowRegimeManageGroups"
        Me.mnuEditFlowRegimeManageGroups.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeManageGroups.Text = "Manage groups..."
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(223, 6)
        Me.mnuEditFlowRegimeSelectGroup.Name = "mnuEditFlowRegimeSelectGroup"
        Me.mnuEditFlowRegimeSelectGroup.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeSelectGroup.Text = "Select group..."
        Me.mnuEditFlowRegimeDeselectGroup.Name = "mnuEditFlowRegimeDeselectGroup"
        Me.mnuEditFlowRegimeDeselectGroup.Size = New System.Drawing.Size(226, 22)
        Me.mnuEditFlowRegimeDeselectGroup.Text = "Deselect group..."
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(223, 6)
        Me.BatchAddToolStripMenuItem.Name = "BatchAddToolStripMenuItem"
        Me.BatchAddToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.BatchAddToolStripMenuItem.Text = "Batch add..."
        Me.BatchAddOnForManyToolStripMenuItem.Name = "BatchAddOnForManyToolStripMenuItem"
        Me.BatchAddOnForManyToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.BatchAddOnForManyToolStripMenuItem.Text = "Batch add one for many..."
        Me.BatchDeleteToolStripMenuItem.Name = "BatchDeleteToolStripMenuItem"
        Me.BatchDeleteToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.BatchDeleteToolStripMenuItem.Text = "Batch delete..."
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(223, 6)
        Me.BatchAddHDF5ToolStripMenuItem.Name = "BatchAddHDF5ToolStripMenuItem"
        Me.BatchAddHDF5ToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.BatchAddHDF5ToolStripMenuItem.Text = "Batch add from HDF file..."
        Me.PreProcessHDF5ToolStripMenuItem.Name = "PreProcessHDF5ToolStripMenuItem"
        Me.PreProcessHDF5ToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.PreProcessHDF5ToolStripMenuItem.Text = "Preprocess from HDF file..."
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(223, 6)
        Me.ReplacePathnamePartsToolStripMenuItem.Name = "ReplacePathnamePartsToolStripMenuItem"
        Me.ReplacePathnamePartsToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ReplacePathnamePartsToolStripMenuItem.Text = "Replace parts..."
        Me.ReplaceInputFilesToolStripMenuItem.Name = "ReplaceInputFilesToolStripMenuItem"
        Me.ReplaceInputFilesToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ReplaceInputFilesToolStripMenuItem.Text = "Replace input files..."
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(223, 6)
        Me.BatchRecalculateToolStripMenuItem.Name = "BatchRecalculateToolStripMenuItem"
        Me.BatchRecalculateToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.BatchRecalculateToolStripMenuItem.Text = "Batch Recalculate..."
        Me.mnuEditRelationships.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditRelationshipAdd, Me.mnuEditRelationshipRename, Me.mnuEditRelationshipReorder, Me.mnuEditRelationshipDuplicate, Me.mnuEditRelationshipDelete, Me.mnuEditRelationshipImport, Me.mnuEditDvi1c, Me.mnuEditRelationshipClearAll, Me.ToolStripMenuItem4, Me.mnuEditRelationshipActiveList, Me.ToolStripMenuItem6, Me.mnuEditRelationshipSelectAll, Me.mnuEditRelationshipDeselectAll, Me.ToolStripMenuItem5, Me.mnuEditRelationshipManageGroups, Me.ToolStripMenuItem7, Me.mnuEditRelationshipSelectGroup, Me.mnuEditRelationshipDeselectGroup})
        Me.mnuEditRelationships.Name = "mnuEditRelationships"
        Me.mnuEditRelationships.Size = New System.Drawing.Size(206, 22)
        Me.mnuEditRelationships.Text = "Relationships"
        Me.mnuEditRelationshipAdd.Name = "mnuEditRelationshipAdd"
        Me.mnuEditRelationshipAdd.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipAdd.Text = "Add..."
        Me.mnuEditRelationshipRename.Name = "mnuEditRelationshipRename"
        Me.mnuEditRelationshipRename.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipRename.Text = "Rename..."
        Me.mnuEditRelationshipReorder.Name = "mnuEditRelationshipReorder"
        Me.mnuEditRelationshipReorder.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipReorder.Text = "Reorder..."
        Me.mnuEditRelationshipDuplicate.Name = "mnuEditRelationshipDuplicate"
        Me.mnuEditRelationshipDuplicate.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipDuplicate.Text = "Duplicate..."
        Me.mnuEditRelationshipDelete.Name = "mnuEditRelationshipDelete"
        Me.mnuEditRelationshipDelete.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipDelete.Text = "Delete..."
        Me.mnuEditRelationshipImport.Name = "mnuEditRelationshipImport"
        Me.mnuEditRelationshipImport.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipImport.Text = "Import..."
        Me.mnuEditDvi1c.Name = "mnuEditDvi1c"
        Me.mnuEditDvi1c.Size = New System.Drawing.Size(163, 6)
        Me.mnuEditRelationshipClearAll.Name = "mnuEditRelationshipClearAll"
        Me.mnuEditRelationshipClearAll.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipClearAll.Text = "Clear all fields"
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(163, 6)
        Me.mnuEditRelationshipActiveList.Name = "mnuEditRelationshipActiveList"
        Me.mnuEditRelationshipActiveList.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipActiveList.Text = "Options list..."
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(163, 6)
        Me.mnuEditRelationshipSelectAll.Name = "mnuEditRelationshipSelectAll"
        Me.mnuEditRelationshipSelectAll.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipSelectAll.Text = "Select all"
        Me.mnuEditRelationshipDeselectAll.Name = "mnuEditRelationshipDeselectAll"
        Me.mnuEditRelationshipDeselectAll.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipDeselectAll.Text = "Deselect all"
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(163, 6)
        Me.mnuEditRelationshipManageGroups.Name = "mnuEditRelationshipManageGroups"
        Me.mnuEditRelationshipManageGroups.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipManageGroups.Text = "Manage groups..."
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(163, 6)
        Me.mnuEditRelationshipSelectGroup.Name = "mnuEditRelationshipSelectGroup"
        Me.mnuEditRelationshipSelectGroup.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipSelectGroup.Text = "Select group..."
        Me.mnuEditRelationshipDeselectGroup.Name = "mnuEditRelationshipDeselectGroup"
        Me.mnuEditRelationshipDeselectGroup.Size = New System.Drawing.Size(166, 22)
        Me.mnuEditRelationshipDeselectGroup.Text = "Deselect group..."
        Me.mnuEditCombo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditComboAdd, Me.mnuEditComboRename, Me.mnuEditComboReorder, Me.mnuEditComboDelete, Me.mnuEditComboDiv2, Me.mnuEditComboConnectedLayer})
        Me.mnuEditCombo.Name = "mnuEditCombo"
        Me.mnuEditCombo.Size = New System.Drawing.Size(206, 22)
        Me.mnuEditCombo.Text = "Combo Relationships"
        Me.mnuEditComboAdd.Name = "mnuEditComboAdd"
        Me.mnuEditComboAdd.Size = New System.Drawing.Size(163, 22)
        Me.mnuEditComboAdd.Text = "Add..."
        Me.mnuEditComboRename.Name = "mnuEditComboRename"
        Me.mnuEditComboRename.Size = New System.Drawing.Size(163, 22)
        Me.mnuEditComboRename.Text = "Rename..."
        Me.mnuEditComboReorder.Name = "mnuEditComboReorder"
        Me.mnuEditComboReorder.Size = New System.Drawing.Size(163, 22)
        Me.mnuEditComboReorder.Text = "Reorder..."
        Me.mnuEditComboDelete.Name = "mnuEditComboDelete"
        Me.mnuEditComboDelete.Size = New System.Drawing.Size(163, 22)
        Me.mnuEditComboDelete.Text = "Delete..."
        Me.mnuEditComboDiv2.Name = "mnuEditComboDiv2"
        Me.mnuEditComboDiv2.Size = New System.Drawing.Size(160, 6)
        Me.mnuEditComboConnectedLayer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditComboConnectedLayerAdd, Me.mnuEditComboConnectedLayerDelete})
        Me.mnuEditComboConnectedLayer.Name = "mnuEditComboConnectedLayer"
        Me.mnuEditComboConnectedLayer.Size = New System.Drawing.Size(163, 22)
        Me.mnuEditComboConnectedLayer.Text = "Connected Layer"
        Me.mnuEditComboConnectedLayerAdd.Name = "mnuEditComboConnectedLayerAdd"
        Me.mnuEditComboConnectedLayerAdd.Size = New System.Drawing.Size(116, 22)
        Me.mnuEditComboConnectedLayerAdd.Text = "Add"
        Me.mnuEditComboConnectedLayerDelete.Name = "mnuEditComboConnectedLayerDelete"
        Me.mnuEditComboConnectedLayerDelete.Size = New System.Drawing.Size(116, 22)
        Me.mnuEditComboConnectedLayerDelete.Text = "Delete..."
        Me.mnuEditDiv5a.Name = "mnuEditDiv5a"
        Me.mnuEditDiv5a.Size = New System.Drawing.Size(203, 6)
        Me.mnuEditGeoqueryTags.Name = "mnuEditGeoqueryTags"
        Me.mnuEditGeoqueryTags.Size = New System.Drawing.Size(206, 22)
        Me.mnuEditGeoqueryTags.Text = "Manage Geo Queries..."
        Me.mnuEditDiv6a.Name = "mnuEditDiv6a"
        Me.mnuEditDiv6a.Size = New System.Drawing.Size(203, 6)
        Me.mnuPP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPPffx, Me._mnuPPfdx_0})
        Me.mnuPP.Name = "mnuPP"
        Me.mnuPP.Size = New System.Drawing.Size(206, 22)
        Me.mnuPP.Text = "Plotting Position Type"
        Me.mnuPPffx.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuPPff_0, Me._mnuPPff_1, Me._mnuPPff_2, Me._mnuPPff_3, Me._mnuPPff_4, Me._mnuPPff_5})
        Me.mnuPPffx.Name = "mnuPPffx"
        Me.mnuPPffx.Size = New System.Drawing.Size(157, 22)
        Me.mnuPPffx.Text = "Flow Frequency"
        Me._mnuPPff_0.Checked = True
        Me._mnuPPff_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnuPPff_0.Name = "_mnuPPff_0"
        Me._mnuPPff_0.Size = New System.Drawing.Size(154, 22)
        Me._mnuPPff_0.Text = "Weibull"
        Me._mnuPPff_1.Name = "_mnuPPff_1"
        Me._mnuPPff_1.Size = New System.Drawing.Size(154, 22)
        Me._mnuPPff_1.Text = "Normal"
        Me._mnuPPff_2.Name = "_mnuPPff_2"
        Me._mnuPPff_2.Size = New System.Drawing.Size(154, 22)
        Me._mnuPPff_2.Text = "Gumbel"
        Me._mnuPPff_3.Name = "_mnuPPff_3"
        Me._mnuPPff_3.Size = New System.Drawing.Size(154, 22)
        Me._mnuPPff_3.Text = "Beard"
        Me._mnuPPff_4.Name = "_mnuPPff_4"
        Me._mnuPPff_4.Size = New System.Drawing.Size(154, 22)
        Me._mnuPPff_4.Text = "Median (a=0.3)"
        Me._mnuPPff_5.Name = "_mnuPPff_5"
        Me._mnuPPff_5.Size = New System.Drawing.Size(154, 22)
        Me._mnuPPff_5.Text = "Median (Exact)"
        Me._mnuPPfdx_0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuPPfd_0, Me._mnuPPfd_1, Me._mnuPPfd_2})
        Me._mnuPPfdx_0.Name = "_mnuPPfdx_0"
        Me._mnuPPfdx_0.Size = New System.Drawing.Size(157, 22)
        Me._mnuPPfdx_0.Text = "Flow Duration"
        Me._mnuPPfd_0.Name = "_mnuPPfd_0"
        Me._mnuPPfd_0.Size = New System.Drawing.Size(125, 22)
        Me._mnuPPfd_0.Text = "Weibull"
        Me._mnuPPfd_1.Checked = True
        Me._mnuPPfd_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnuPPfd_1.Name = "_mnuPPfd_1"
        Me._mnuPPfd_1.Size = New System.Drawing.Size(125, 22)
        Me._mnuPPfd_1.Text = "California"
        Me._mnuPPfd_2.Name = "_mnuPPfd_2"
        Me._mnuPPfd_2.Size = New System.Drawing.Size(125, 22)
        Me._mnuPPfd_2.Text = "Discrete"
        Me.mnuEditUnitSystem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuUnits_0, Me._mnuUnits_1})
        Me.mnuEditUnitSystem.Name = "mnuEditUnitSystem"
        Me.mnuEditUnitSystem.Size = New System.Drawing.Size(206, 22)
        Me.mnuEditUnitSystem.Text = "&Unit System"
        Me._mnuUnits_0.Name = "_mnuUnits_0"
        Me._mnuUnits_0.Size = New System.Drawing.Size(112, 22)
        Me._mnuUnits_0.Text = "SI"
        Me._mnuUnits_1.Checked = True
        Me._mnuUnits_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnuUnits_1.Name = "_mnuUnits_1"
        Me._mnuUnits_1.Size = New System.Drawing.Size(112, 22)
        Me._mnuUnits_1.Text = "English"
        Me.mnuEditLanguages.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.customEndStripLanguageMenuItem, Me.mnuEditLanguagesAddCustom, Me.mnuEditLanguagesUpdateCustom, Me.mnuEditLanguagesRemoveCustom, Me.ToolStripSeparator8, Me.mnuEditLanguagesEditCustom})
        Me.mnuEditLanguages.Name = "mnuEditLanguages"
        Me.mnuEditLanguages.Size = New System.Drawing.Size(206, 22)
        Me.mnuEditLanguages.Text = "Languages"
        Me.customEndStripLanguageMenuItem.Name = "customEndStripLanguageMenuItem"
        Me.customEndStripLanguageMenuItem.Size = New System.Drawing.Size(181, 6)
        Me.mnuEditLanguagesAddCustom.Name = "mnuEditLanguagesAddCustom"
        Me.mnuEditLanguagesAddCustom.Size = New System.Drawing.Size(184, 22)
        Me.mnuEditLanguagesAddCustom.Text = "Add Language..."
        Me.mnuEditLanguagesUpdateCustom.Name = "mnuEditLanguagesUpdateCustom"
        Me.mnuEditLanguagesUpdateCustom.Size = New System.Drawing.Size(184, 22)
        Me.mnuEditLanguagesUpdateCustom.Text = "Update Language..."
        Me.mnuEditLanguagesRemoveCustom.Name = "mnuEditLanguagesRemoveCustom"
        Me.mnuEditLanguagesRemoveCustom.Size = New System.Drawing.Size(184, 22)
        Me.mnuEditLanguagesRemoveCustom.Text = "Remove Language..."
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(181, 6)
        Me.mnuEditLanguagesEditCustom.Name = "mnuEditLanguagesEditCustom"
        Me.mnuEditLanguagesEditCustom.Size = New System.Drawing.Size(184, 22)
        Me.mnuEditLanguagesEditCustom.Text = "Edit Language Files..."
        Me.mnuDiv6b.Name = "mnuDiv6b"
        Me.mnuDiv6b.Size = New System.Drawing.Size(203, 6)
        Me.mnuArraysFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnuArrays_0, Me._mnuArrays_1, Me._mnuArrays_2})
        Me.mnuArraysFormat.Name = "mnuArraysFormat"
        Me.mnuArraysFormat.Size = New System.Drawing.Size(206, 22)
        Me.mnuArraysFormat.Text = "Select Arrays Format"
        Me._mnuArrays_0.Checked = True
        Me._mnuArrays_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnuArrays_0.Name = "_mnuArrays_0"
        Me._mnuArrays_0.Size = New System.Drawing.Size(99, 22)
        Me._mnuArrays_0.Text = "DSS"
        Me._mnuArrays_1.Name = "_mnuArrays_1"
        Me._mnuArrays_1.Size = New System.Drawing.Size(99, 22)
        Me._mnuArrays_1.Text = "XML"
        Me._mnuArrays_2.Name = "_mnuArrays_2"
        Me._mnuArrays_2.Size = New System.Drawing.Size(99, 22)
        Me._mnuArrays_2.Text = "Both"
        Me.mnuSetOutputSelectionsToolStrip.Name = "mnuSetOutputSelectionsToolStrip"
        Me.mnuSetOutputSelectionsToolStrip.Size = New System.Drawing.Size(206, 22)
        Me.mnuSetOutputSelectionsToolStrip.Text = "Set Output Selections..."
        Me.mnuAppyOutputSelectionsToolStrip.Name = "mnuAppyOutputSelectionsToolStrip"
        Me.mnuAppyOutputSelectionsToolStrip.Size = New System.Drawing.Size(206, 22)
        Me.mnuAppyOutputSelectionsToolStrip.Text = "Apply Output Selections"
        Me.mnuParseOutputToolStrip.Name = "mnuParseOutputToolStrip"
        Me.mnuParseOutputToolStrip.Size = New System.Drawing.Size(206, 22)
        Me.mnuParseOutputToolStrip.Text = "Parse Output"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(203, 6)
        Me.mnuHandleMissingData.Name = "mnuHandleMissingData"
        Me.mnuHandleMissingData.Size = New System.Drawing.Size(206, 22)
        Me.mnuHandleMissingData.Text = "Handle Missing Data"
        Me.mnuEditMissingDataIdentifiers.Name = "mnuEditMissingDataIdentifiers"
        Me.mnuEditMissingDataIdentifiers.Size = New System.Drawing.Size(206, 22)
        Me.mnuEditMissingDataIdentifiers.Text = "Missing Data Identifiers..."
        Me.mnuEditDiv7.Name = "mnuEditDiv7"
        Me.mnuEditDiv7.Size = New System.Drawing.Size(203, 6)
        Me.mnuEditRefresh.Name = "mnuEditRefresh"
        Me.mnuEditRefresh.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuEditRefresh.Size = New System.Drawing.Size(206, 22)
        Me.mnuEditRefresh.Text = "&Recalculate"
        Me.mnuPlot.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuActivatePlotter, Me.ToolStripSeparator11, Me.mnuSpecifyHECEFMPlotterLocation, Me.ManageVersionSpecificLocationsToolStripMenuItem})
        Me.mnuPlot.Name = "mnuPlot"
        Me.mnuPlot.Size = New System.Drawing.Size(40, 20)
        Me.mnuPlot.Text = "&Plot"
        Me.mnuActivatePlotter.Name = "mnuActivatePlotter"
        Me.mnuActivatePlotter.Size = New System.Drawing.Size(258, 22)
        Me.mnuActivatePlotter.Text = "Activate GARNEMEX-EFM Plotter"
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(255, 6)
        Me.mnuSpecifyHECEFMPlotterLocation.Name = "mnuSpecifyHECEFMPlotterLocation"
        Me.mnuSpecifyHECEFMPlotterLocation.Size = New System.Drawing.Size(258, 22)
        Me.mnuSpecifyHECEFMPlotterLocation.Text = "Specify GARNEMEX-EFM Plotter Location"
        Me.ManageVersionSpecificLocationsToolStripMenuItem.Name = "ManageVersionSpecificLocationsToolStripMenuItem"
        Me.ManageVersionSpecificLocationsToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.ManageVersionSpecificLocationsToolStripMenuItem.Text = "Manage Version-Specific Locations"
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpQuickStart, Me.mnuHelpDiv1, Me.mnuHelpInstallDemo, Me.mnuHelpDiv2, Me.mnuViewTerms, Me.mnuHelpDiv3, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        Me.mnuHelpQuickStart.Name = "mnuHelpQuickStart"
        Me.mnuHelpQuickStart.Size = New System.Drawing.Size(258, 22)
        Me.mnuHelpQuickStart.Text = "&Quick Start Guide"
        Me.mnuHelpDiv1.Name = "mnuHelpDiv1"
        Me.mnuHelpDiv1.Size = New System.Drawing.Size(255, 6)
        Me.mnuHelpInstallDemo.Name = "mnuHelpInstallDemo"
        Me.mnuHelpInstallDemo.Size = New System.Drawing.Size(258, 22)
        Me.mnuHelpInstallDemo.Text = "&Install Demonstration Project..."
        Me.mnuHelpDiv2.Name = "mnuHelpDiv2"
        Me.mnuHelpDiv2.Size = New System.Drawing.Size(255, 6)
        Me.mnuViewTerms.Name = "mnuViewTerms"
        Me.mnuViewTerms.Size = New System.Drawing.Size(258, 22)
        Me.mnuViewTerms.Text = "&View Terms and Conditions for Use"
        Me.mnuHelpDiv3.Name = "mnuHelpDiv3"
        Me.mnuHelpDiv3.Size = New System.Drawing.Size(255, 6)
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(258, 22)
        Me.mnuHelpAbout.Text = "&About GARNEMEX-EFM"
        Me.tmrFlashCancel.Enabled = True
        Me.tmrFlashCancel.Interval = 800
        Me.StatusBar1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusBar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.msg, Me.refresh_Renamed})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 638)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.ShowItemToolTips = True
        Me.StatusBar1.Size = New System.Drawing.Size(730, 22)
        Me.StatusBar1.TabIndex = 37
        Me.msg.AutoSize = False
        Me.msg.BackColor = System.Drawing.SystemColors.Control
        Me.msg.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.msg.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.msg.DoubleClickEnabled = True
        Me.msg.Margin = New System.Windows.Forms.Padding(0)
        Me.msg.Name = "msg"
        Me.msg.Size = New System.Drawing.Size(615, 22)
        Me.msg.Spring = True
        Me.msg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.refresh_Renamed.AutoSize = False
        Me.refresh_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.refresh_Renamed.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.refresh_Renamed.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.refresh_Renamed.DoubleClickEnabled = True
        Me.refresh_Renamed.Margin = New System.Windows.Forms.Padding(0)
        Me.refresh_Renamed.Name = "refresh_Renamed"
        Me.refresh_Renamed.Size = New System.Drawing.Size(100, 22)
        Me.refresh_Renamed.Text = "Recalculate"
        Me.refresh_Renamed.ToolTipText = "Click to recalculate statistics and update table"
        Me.SSTab1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(170, cGridColPathDStage)
        Me.SSTab1.Location = New System.Drawing.Point(0, 22)
        Me.SSTab1.Multiline = True
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(730, 616)
        Me.SSTab1.TabIndex = 36
        Me.SSTab1.Visible = False
        Me._SSTab1_TabPage0.Controls.Add(Me.fraBoundingBox2)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 4)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(722, 590)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Properties"
        Me.fraBoundingBox2.BackColor = System.Drawing.SystemColors.Control
        Me.fraBoundingBox2.Controls.Add(Me.gbFlowRegime)
        Me.fraBoundingBox2.Controls.Add(Me.gbModelInformation)
        Me.fraBoundingBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraBoundingBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraBoundingBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBoundingBox2.Location = New System.Drawing.Point(3, 0)
        Me.fraBoundingBox2.Name = "fraBoundingBox2"
        Me.fraBoundingBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraBoundingBox2.Size = New System.Drawing.Size(723, 580)
        Me.fraBoundingBox2.TabIndex = 53
        Me.fraBoundingBox2.Text = "Frame2"
        Me.gbFlowRegime.BackColor = System.Drawing.SystemColors.Control
        Me.gbFlowRegime.Controls.Add(Me.cmdOpenDSS)
        Me.gbFlowRegime.Controls.Add(Me.fgTSGrid)
        Me.gbFlowRegime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbFlowRegime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbFlowRegime.Location = New System.Drawing.Point(4, 219)
        Me.gbFlowRegime.Name = "gbFlowRegime"
        Me.gbFlowRegime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbFlowRegime.Size = New System.Drawing.Size(658, 353)
        Me.gbFlowRegime.TabIndex = 58
        Me.gbFlowRegime.TabStop = False
        Me.gbFlowRegime.Text = "Flow regimes (paired time series of flow and stage)"
        Me.cmdOpenDSS.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenDSS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpenDSS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOpenDSS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenDSS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenDSS.Location = New System.Drawing.Point(508, 294)
        Me.cmdOpenDSS.Name = "cmdOpenDSS"
        Me.cmdOpenDSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOpenDSS.Size = New System.Drawing.Size(138, 22)
        Me.cmdOpenDSS.TabIndex = 125
        Me.cmdOpenDSS.Text = "Open DSS Catalog..."
        Me.cmdOpenDSS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOpenDSS.UseVisualStyleBackColor = False
        Me.gbModelInformation.BackColor = System.Drawing.SystemColors.Control
        Me.gbModelInformation.Controls.Add(Me._txtInfo_3)
        Me.gbModelInformation.Controls.Add(Me.txtWorkingFolder)
        Me.gbModelInformation.Controls.Add(Me.txtEFMPathname)
        Me.gbModelInformation.Controls.Add(Me.cmdBrowseWorkingFolder)
        Me.gbModelInformation.Controls.Add(Me._txtInfo_2)
        Me.gbModelInformation.Controls.Add(Me._txtInfo_0)
        Me.gbModelInformation.Controls.Add(Me._txtInfo_1)
        Me.gbModelInformation.Controls.Add(Me.lblLocation)
        Me.gbModelInformation.Controls.Add(Me.lblPropertiesFileLocation)
        Me.gbModelInformation.Controls.Add(Me.lblEFMModelPathname)
        Me.gbModelInformation.Controls.Add(Me.lblPropertiesDescription)
        Me.gbModelInformation.Controls.Add(Me.lblTitle)
        Me.gbModelInformation.Controls.Add(Me.lblAuthor)
        Me.gbModelInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbModelInformation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbModelInformation.Location = New System.Drawing.Point(4, 9)
        Me.gbModelInformation.Name = "gbModelInformation"
        Me.gbModelInformation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbModelInformation.Size = New System.Drawing.Size(658, 200)
        Me.gbModelInformation.TabIndex = 54
        Me.gbModelInformation.TabStop = False
        Me.gbModelInformation.Text = "Model information"
        Me._txtInfo_3.AcceptsReturn = True
        Me._txtInfo_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtInfo_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtInfo_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtInfo_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtInfo_3.Location = New System.Drawing.Point(128, 71)
        Me._txtInfo_3.MaxLength = 0
        Me._txtInfo_3.Name = "_txtInfo_3"
        Me._txtInfo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtInfo_3.Size = New System.Drawing.Size(313, 20)
        Me._txtInfo_3.TabIndex = 4
        Me.txtWorkingFolder.AcceptsReturn = True
        Me.txtWorkingFolder.BackColor = System.Drawing.SystemColors.Control
        Me.txtWorkingFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWorkingFolder.Enabled = False
        Me.txtWorkingFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWorkingFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWorkingFolder.Location = New System.Drawing.Point(128, 166)
        Me.txtWorkingFolder.MaxLength = 0
        Me.txtWorkingFolder.Name = "txtWorkingFolder"
        Me.txtWorkingFolder.ReadOnly = True
        Me.txtWorkingFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWorkingFolder.Size = New System.Drawing.Size(479, 20)
        Me.txtWorkingFolder.TabIndex = 121
        Me.txtWorkingFolder.Visible = False
        Me.txtEFMPathname.AcceptsReturn = True
        Me.txtEFMPathname.BackColor = System.Drawing.SystemColors.Control
        Me.txtEFMPathname.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEFMPathname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEFMPathname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEFMPathname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEFMPathname.Location = New System.Drawing.Point(128, 144)
        Me.txtEFMPathname.MaxLength = 0
        Me.txtEFMPathname.Multiline = True
        Me.txtEFMPathname.Name = "txtEFMPathname"
        Me.txtEFMPathname.ReadOnly = True
        Me.txtEFMPathname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEFMPathname.Size = New System.Drawing.Size(479, 42)
        Me.txtEFMPathname.TabIndex = 120
        Me._txtInfo_0.AcceptsReturn = True
        Me._txtInfo_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtInfo_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtInfo_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtInfo_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtInfo_0.Location = New System.Drawing.Point(128, 24)
        Me._txtInfo_0.MaxLength = 0
        Me._txtInfo_0.Name = "_txtInfo_0"
        Me._txtInfo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtInfo_0.Size = New System.Drawing.Size(313, 20)
        Me._txtInfo_0.TabIndex = 2
        Me._txtInfo_1.AcceptsReturn = True
        Me._txtInfo_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtInfo_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtInfo_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtInfo_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtInfo_1.Location = New System.Drawing.Point(128, 48)
        Me._txtInfo_1.MaxLength = 0
        Me._txtInfo_1.Name = "_txtInfo_1"
        Me._txtInfo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtInfo_1.Size = New System.Drawing.Size(313, 20)
        Me._txtInfo_1.TabIndex = 3
        Me.lblLocation.BackColor = System.Drawing.SystemColors.Control
        Me.lblLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLocation.Location = New System.Drawing.Point(16, 71)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLocation.Size = New System.Drawing.Size(89, cGridColFullPath)
        Me.lblLocation.TabIndex = 124
        Me.lblLocation.Text = "Location:"
        Me.lblPropertiesFileLocation.BackColor = System.Drawing.SystemColors.Control
        Me.lblPropertiesFileLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPropertiesFileLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropertiesFileLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPropertiesFileLocation.Location = New System.Drawing.Point(cGridColRatingCurve, 167)
        Me.lblPropertiesFileLocation.Name = "lblPropertiesFileLocation"
        Me.lblPropertiesFileLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPropertiesFileLocation.Size = New System.Drawing.Size(107, cGridColPathCStage)
        Me.lblPropertiesFileLocation.TabIndex = 123
        Me.lblPropertiesFileLocation.Text = "Working directory:"
        Me.lblPropertiesFileLocation.Visible = False
        Me.lblEFMModelPathname.BackColor = System.Drawing.SystemColors.Control
        Me.lblEFMModelPathname.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEFMModelPathname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEFMModelPathname.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEFMModelPathname.Location = New System.Drawing.Point(cGridColRatingCurve, 144)
        Me.lblEFMModelPathname.Name = "lblEFMModelPathname"
        Me.lblEFMModelPathname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEFMModelPathname.Size = New System.Drawing.Size(115, cGridColFullPath)
        Me.lblEFMModelPathname.TabIndex = 122
        Me.lblEFMModelPathname.Text = "EFM model pathname:"
        Me.lblPropertiesDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblPropertiesDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPropertiesDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropertiesDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPropertiesDescription.Location = New System.Drawing.Point(16, 93)
        Me.lblPropertiesDescription.Name = "lblPropertiesDescription"
        Me.lblPropertiesDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPropertiesDescription.Size = New System.Drawing.Size(67, 21)
        Me.lblPropertiesDescription.TabIndex = 57
        Me.lblPropertiesDescription.Text = "&Description:"
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(16, 24)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(89, cGridColFullPath)
        Me.lblTitle.TabIndex = 56
        Me.lblTitle.Text = "&Title:"
        Me.lblAuthor.BackColor = System.Drawing.SystemColors.Control
        Me.lblAuthor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAuthor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAuthor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAuthor.Location = New System.Drawing.Point(16, 48)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAuthor.Size = New System.Drawing.Size(89, cGridColFullPath)
        Me.lblAuthor.TabIndex = 55
        Me.lblAuthor.Text = "&Author:"
        Me._SSTab1_TabPage1.Controls.Add(Me.lblRelationShipName)
        Me._SSTab1_TabPage1.Controls.Add(Me.lblDescription)
        Me._SSTab1_TabPage1.Controls.Add(Me.cmbCriterionSelector)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtCriterionDescription)
        Me._SSTab1_TabPage1.Controls.Add(Me.fraBoundingBox)
        Me._SSTab1_TabPage1.Controls.Add(Me.fraOptions)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 4)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(722, 590)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Relationships"
        Me.lblRelationShipName.BackColor = System.Drawing.SystemColors.Control
        Me.lblRelationShipName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRelationShipName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelationShipName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRelationShipName.Location = New System.Drawing.Point(8, cGridColPathFStage)
        Me.lblRelationShipName.Name = "lblRelationShipName"
        Me.lblRelationShipName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRelationShipName.Size = New System.Drawing.Size(100, cGridColFullPath)
        Me.lblRelationShipName.TabIndex = 1
        Me.lblRelationShipName.Text = "&Relationship name:"
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(8, 33)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(67, 21)
        Me.lblDescription.TabIndex = 7
        Me.lblDescription.Text = "&Description:"
        Me.cmbCriterionSelector.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCriterionSelector.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCriterionSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCriterionSelector.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCriterionSelector.ForeColor = System.Drawing.SystemColors.WindowText
        Me.listBoxComboBoxHelper1.SetItemData(Me.cmbCriterionSelector, New Integer() {0})
        Me.cmbCriterionSelector.Items.AddRange(New Object() {"cmbCriterionSelector"})
        Me.cmbCriterionSelector.Location = New System.Drawing.Point(110, 9)
        Me.cmbCriterionSelector.Name = "cmbCriterionSelector"
        Me.cmbCriterionSelector.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbCriterionSelector.Size = New System.Drawing.Size(314, 21)
        Me.cmbCriterionSelector.TabIndex = 6
        Me.txtCriterionDescription.AcceptsReturn = True
        Me.txtCriterionDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCriterionDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCriterionDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCriterionDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCriterionDescription.Location = New System.Drawing.Point(110, 35)
        Me.txtCriterionDescription.MaxLength = 0
        Me.txtCriterionDescription.Multiline = True
        Me.txtCriterionDescription.Name = "txtCriterionDescription"
        Me.txtCriterionDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCriterionDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCriterionDescription.Size = New System.Drawing.Size(314, 101)
        Me.txtCriterionDescription.TabIndex = 8
        Me.fraBoundingBox.BackColor = System.Drawing.SystemColors.Control
        Me.fraBoundingBox.Controls.Add(Me.gbOtherQueries)
        Me.fraBoundingBox.Controls.Add(Me.gbGeoQueries)
        Me.fraBoundingBox.Controls.Add(Me.gbQueries_0)
        Me.fraBoundingBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraBoundingBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraBoundingBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBoundingBox.Location = New System.Drawing.Point(-3, 150)
        Me.fraBoundingBox.Name = "fraBoundingBox"
        Me.fraBoundingBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraBoundingBox.Size = New System.Drawing.Size(705, 437)
        Me.fraBoundingBox.TabIndex = 39
        Me.fraBoundingBox.Text = "Frame3"
        Me.gbOtherQueries.BackColor = System.Drawing.SystemColors.Control
        Me.gbOtherQueries.Controls.Add(Me.gbCompoundFlowRegimes)
        Me.gbOtherQueries.Controls.Add(Me.TableLayoutPanel1)
        Me.gbOtherQueries.Controls.Add(Me.TableLayoutPanel2)
        Me.gbOtherQueries.Controls.Add(Me.txtCntNumPeaksHigh)
        Me.gbOtherQueries.Controls.Add(Me.txtCntNumPeaksBtwLower)
        Me.gbOtherQueries.Controls.Add(Me.ckCntNumPeaks)
        Me.gbOtherQueries.Controls.Add(Me.lblCntNumPeaksUnits)
        Me.gbOtherQueries.Controls.Add(Me.lblCntNumOfPeaks_And)
        Me.gbOtherQueries.Controls.Add(Me.TableLayoutPanel4)
        Me.gbOtherQueries.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOtherQueries.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbOtherQueries.Location = New System.Drawing.Point(469, 0)
        Me.gbOtherQueries.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.gbOtherQueries.Name = "gbOtherQueries"
        Me.gbOtherQueries.Padding = New System.Windows.Forms.Padding(0)
        Me.gbOtherQueries.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbOtherQueries.Size = New System.Drawing.Size(217, 424)
        Me.gbOtherQueries.TabIndex = 48
        Me.gbOtherQueries.TabStop = False
        Me.gbOtherQueries.Text = "Other queries (nonstandard)"
        Me.gbCompoundFlowRegimes.Controls.Add(Me.tblForCompoundFlowRegimes)
        Me.gbCompoundFlowRegimes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbCompoundFlowRegimes.Location = New System.Drawing.Point(cGridColFullPath, 265)
        Me.gbCompoundFlowRegimes.Margin = New System.Windows.Forms.Padding(0)
        Me.gbCompoundFlowRegimes.Name = "gbCompoundFlowRegimes"
        Me.gbCompoundFlowRegimes.Padding = New System.Windows.Forms.Padding(0)
        Me.gbCompoundFlowRegimes.Size = New System.Drawing.Size(197, 78)
        Me.gbCompoundFlowRegimes.TabIndex = 177
        Me.gbCompoundFlowRegimes.TabStop = False
        Me.gbCompoundFlowRegimes.Text = "For compound flow regimes"
        Me.tblForCompoundFlowRegimes.ColumnCount = 5
        Me.tblForCompoundFlowRegimes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.tblForCompoundFlowRegimes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 74.0!))
        Me.tblForCompoundFlowRegimes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.tblForCompoundFlowRegimes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tblForCompoundFlowRegimes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.tblForCompoundFlowRegimes.Controls.Add(Me.chkApplyPairedDataset, 0, 0)
        Me.tblForCompoundFlowRegimes.Controls.Add(Me.chkOutputTotalsForWholeFlowRegime, 0, 1)
        Me.tblForCompoundFlowRegimes.Controls.Add(Me.lblReportParts, 1, 2)
        Me.tblForCompoundFlowRegimes.Controls.Add(Me.optReportPartsYes, 2, 2)
        Me.tblForCompoundFlowRegimes.Controls.Add(Me.optReportPartsNo, 4, 2)
        Me.tblForCompoundFlowRegimes.Controls.Add(Me.cmdPairedDatasetTables, 3, 0)
        Me.tblForCompoundFlowRegimes.Location = New System.Drawing.Point(5, 16)
        Me.tblForCompoundFlowRegimes.Margin = New System.Windows.Forms.Padding(0)
        Me.tblForCompoundFlowRegimes.Name = "tblForCompoundFlowRegimes"
        Me.tblForCompoundFlowRegimes.RowCount = 3
        Me.tblForCompoundFlowRegimes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 36.66667!))
        Me.tblForCompoundFlowRegimes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 28.33333!))
        Me.tblForCompoundFlowRegimes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 32.75862!))
        Me.tblForCompoundFlowRegimes.Size = New System.Drawing.Size(187, 60)
        Me.tblForCompoundFlowRegimes.TabIndex = 0
        Me.chkApplyPairedDataset.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkApplyPairedDataset.AutoSize = True
        Me.tblForCompoundFlowRegimes.SetColumnSpan(Me.chkApplyPairedDataset, 3)
        Me.chkApplyPairedDataset.Location = New System.Drawing.Point(1, 3)
        Me.chkApplyPairedDataset.Margin = New System.Windows.Forms.Padding(1, 2, 0, 0)
        Me.chkApplyPairedDataset.Name = "chkApplyPairedDataset"
        Me.chkApplyPairedDataset.Size = New System.Drawing.Size(108, cGridColFullPath)
        Me.chkApplyPairedDataset.TabIndex = 0
        Me.chkApplyPairedDataset.Text = "Apply paired data"
        Me.chkApplyPairedDataset.UseVisualStyleBackColor = True
        Me.chkOutputTotalsForWholeFlowRegime.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkOutputTotalsForWholeFlowRegime.AutoSize = True
        Me.tblForCompoundFlowRegimes.SetColumnSpan(Me.chkOutputTotalsForWholeFlowRegime, 5)
        Me.chkOutputTotalsForWholeFlowRegime.Location = New System.Drawing.Point(1, 22)
        Me.chkOutputTotalsForWholeFlowRegime.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.chkOutputTotalsForWholeFlowRegime.Name = "chkOutputTotalsForWholeFlowRegime"
        Me.chkOutputTotalsForWholeFlowRegime.Size = New System.Drawing.Size(183, cGridColFullPath)
        Me.chkOutputTotalsForWholeFlowRegime.TabIndex = 1
        Me.chkOutputTotalsForWholeFlowRegime.Text = "Output total for whole flow regime"
        Me.chkOutputTotalsForWholeFlowRegime.UseVisualStyleBackColor = True
        Me.lblReportParts.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblReportParts.AutoSize = True
        Me.lblReportParts.Location = New System.Drawing.Point(16, 42)
        Me.lblReportParts.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblReportParts.Name = "lblReportParts"
        Me.lblReportParts.Size = New System.Drawing.Size(68, cGridColPathCFlow)
        Me.lblReportParts.TabIndex = 2
        Me.lblReportParts.Text = "Report parts:"
        Me.lblReportParts.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.optReportPartsYes.AutoSize = True
        Me.tblForCompoundFlowRegimes.SetColumnSpan(Me.optReportPartsYes, 2)
        Me.optReportPartsYes.Location = New System.Drawing.Point(90, 39)
        Me.optReportPartsYes.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.optReportPartsYes.Name = "optReportPartsYes"
        Me.optReportPartsYes.Size = New System.Drawing.Size(41, cGridColFullPath)
        Me.optReportPartsYes.TabIndex = 3
        Me.optReportPartsYes.TabStop = True
        Me.optReportPartsYes.Text = "yes"
        Me.optReportPartsYes.UseVisualStyleBackColor = True
        Me.optReportPartsNo.AutoSize = True
        Me.optReportPartsNo.Checked = True
        Me.optReportPartsNo.Location = New System.Drawing.Point(138, 39)
        Me.optReportPartsNo.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.optReportPartsNo.Name = "optReportPartsNo"
        Me.optReportPartsNo.Size = New System.Drawing.Size(37, cGridColFullPath)
        Me.optReportPartsNo.TabIndex = 4
        Me.optReportPartsNo.TabStop = True
        Me.optReportPartsNo.Text = "no"
        Me.optReportPartsNo.UseVisualStyleBackColor = True
        Me.cmdPairedDatasetTables.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tblForCompoundFlowRegimes.SetColumnSpan(Me.cmdPairedDatasetTables, 2)
        Me.cmdPairedDatasetTables.Location = New System.Drawing.Point(109, 0)
        Me.cmdPairedDatasetTables.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdPairedDatasetTables.Name = "cmdPairedDatasetTables"
        Me.cmdPairedDatasetTables.Size = New System.Drawing.Size(63, 22)
        Me.cmdPairedDatasetTables.TabIndex = 5
        Me.cmdPairedDatasetTables.Text = "tables"
        Me.cmdPairedDatasetTables.UseVisualStyleBackColor = True
        Me.TableLayoutPanel1.ColumnCount = 2
    End Sub
#End Region
End Class
