Partial Class frmUserData
    Inherits System.Windows.Forms.Form

    Friend WithEvents stStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents tslTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslDate As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslInfo As System.Windows.Forms.ToolStripStatusLabel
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
    Friend WithEvents tmrStatus As System.Windows.Forms.Timer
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
    Friend WithEvents tmrRotate As System.Windows.Forms.Timer
    Friend WithEvents ssMessage As System.Windows.Forms.StatusStrip
    Friend WithEvents tslUser As System.Windows.Forms.ToolStripStatusLabel

    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblAbsenceEndDate As System.Windows.Forms.Label
    Friend WithEvents lblNotify As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtNotifyAddress As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents grpCanMaintain As System.Windows.Forms.GroupBox
    Friend WithEvents chkMaintRoutes As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkMaintRules As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkMaintNodes As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkMaintQueues As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkMaintUsers As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkMaintGroups As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents _GroupBindingSource As BindingSource
    Friend WithEvents _QueueBindingSource As BindingSource
    Friend WithEvents BindingSourceNull As BindingSource
    Friend WithEvents SplitContainer1 As SplitContainer
End Class
