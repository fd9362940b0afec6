Partial Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    Friend WithEvents BulletsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumberingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ExpRep2ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReportTitlePageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents AcceptTextButton As System.Windows.Forms.Button
    Friend WithEvents InsSampleTxButton As System.Windows.Forms.Button
    Friend WithEvents TreeContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewQuestionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents OnTheFlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsingMasterRTFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SampleTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomateSmpTxToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteQuestionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SpellCheck2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewSampleManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModulesToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TreeAutoCollapseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TerminologyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShowHideTreeNodesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifySampleTxButton As System.Windows.Forms.Button
    Friend WithEvents AllowSamplTxInTreeNodesAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
