Partial Class frmMainExpert
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmnuDynVars_Add As ToolStripMenuItem
    Friend WithEvents cmnuDynVars_Delete As ToolStripMenuItem

    Friend WithEvents cmnuLogEntries As ContextMenuStrip
    Friend WithEvents cmnLogEntries_Title As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents cmnuLogEntries_New As ToolStripMenuItem
    Friend WithEvents cmnuLogEntries_Edit As ToolStripMenuItem
    Friend WithEvents cmnuLogEntries_Delete As ToolStripMenuItem
    Friend WithEvents cmnuKnowledges As ContextMenuStrip
    Friend WithEvents cmnuKnowledges_Title As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents cmnuKnowledges_New As ToolStripMenuItem
    Friend WithEvents cmnuKnowledges_Edit As ToolStripMenuItem

    Friend WithEvents mnuFile_Print As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents cmnu_Open As ToolStripMenuItem
    Friend WithEvents cmnu_RunJob As ToolStripMenuItem
    Friend WithEvents cmnu_OpenResultsFolder As ToolStripMenuItem
    Friend WithEvents cmnu_pag As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents cmnu_NewFolder As ToolStripMenuItem
    Friend WithEvents cmnu_NewJob As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents cmnu_Delete As ToolStripMenuItem
    Friend WithEvents cmnu_Copy As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnu_AddToBatchJob As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions_Run As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions_Load As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_BatchJobOptions_Remove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnu_GoToBatchJobFolder As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tsMain As ToolStrip
    Friend WithEvents tsbAddParts As ToolStripButton
    Friend WithEvents tsbEditPart As ToolStripButton
    Friend WithEvents tsbEditGeometry As ToolStripButton
    Friend WithEvents tsbAddAssembly As ToolStripButton
    Friend WithEvents tsbDeleteJobPart As ToolStripButton
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tsbCAD As ToolStripButton
    Friend WithEvents tsbTouchAndCut As ToolStripButton
    Friend WithEvents tsbMaterials As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsbOpenResultsFolder As ToolStripButton
    Friend WithEvents tsbRunJob As ToolStripButton
    Friend WithEvents tsbNewKnowledge2 As ToolStripButton
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents tstxtJobName As ToolStripTextBox
    Friend WithEvents cmnuKnowledgesSec As ContextMenuStrip
    Friend WithEvents cmnuKnowledgesSec_Title As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents cmnuKnowledgesSec_Edit As ToolStripMenuItem
    Friend WithEvents cmnu_pag_2007 As ToolStripMenuItem
    Friend WithEvents tsbDeleteJob As ToolStripButton
End Class
