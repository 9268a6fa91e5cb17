Partial Class frmGroupData
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintForm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmrRotate As System.Windows.Forms.Timer
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSaveClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNavigation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrStatus As System.Windows.Forms.Timer
    Friend WithEvents stStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents tslTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslDate As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssMessage As System.Windows.Forms.StatusStrip
    Friend WithEvents tslGroup As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    Friend WithEvents txtGroup As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtNameAbbr As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblDftQueue As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblNameAbbr As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblName As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblQueue As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents _UsersBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents _RoutesBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents qgUserGroup As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents qgGrpRoutes As TELTANORSystem.GUI.Controls.TELTANORGridNET
End Class
