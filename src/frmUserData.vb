''' <summary>
''' HrwfUser Form
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmUserData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose always runs, even if disposing the
        ' component container throws an exception.
        Try
            ' Components are released only on an explicit Dispose call, when disposing is True,
            ' and not during finalization; the Nothing check covers a form that never had a
            ' container assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents so procedures can handle their events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents qgGroups As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents qgQueues As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents cboNotifyMethod As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboUser As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents chkDeleteReq As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkChangeReq As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkSuperUser As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkAbsentNotify As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkAbsent As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents ToolStripSeparatorClearBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparatorClearMenu As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboPeers As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblPeers As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents chkChgLog As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents qdatAbsenceEndDate As TELTANORSystem.GUI.Controls.TELTANORDateTimePicker
    Friend WithEvents chkMaintAssociations As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents tsGrid As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbMoveUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMoveDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsGrid2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbMoveUp2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMoveDown2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete2 As System.Windows.Forms.ToolStripButton

#Region "Properties"
    ''' <summary>
    ''' Although it sits in the Properties region, this is a Private String field, so nothing
    ''' outside the form can reach it directly.
    ''' </summary>
    Private _oldUserValue As String

#End Region

#Region "Declarations"

    ''' <summary>
    ''' Its type is TELTANORSystem's DATA_FORM_MODE enumeration, so it only takes that enumeration's
    ''' values.
    ''' </summary>
    Private _MyMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    ''' <summary>
    ''' Until they are assigned, this String field is Nothing and the Integer field below it is 0,
    ''' as .NET defaults give them.
    ''' </summary>
    Private _LastGrid As String
    Private _LastGridRow As Integer
    Private _AddedUserIndex As Integer
    ''' <summary>
    ''' Like every Boolean field, this starts as False until code sets it.
    ''' </summary>
    Private _ChangingPeer As Boolean
    ''' <summary>
    ''' Holds a Windows Forms Binding and stays Nothing until one is assigned.
    ''' </summary>
    Private qggroupbind As Binding

#End Region
End Class
