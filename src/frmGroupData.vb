' Designer-generated half of the form: it overrides Dispose to release the component container and
' declares the form's controls as WithEvents fields, so handlers declared with Handles can bind to
' them, plus private state for a mode, a row number, a previous group value and a peer-change
' flag.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports QSSNETSharedModule
Imports QSSNETTableModule

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmGroupData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form's Dispose runs even if disposing the component
        ' container throws.
        Try
            ' Components are released only on explicit disposal, not from the finalizer, and only
            ' if a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cboDeftQueue As TELTANORComboBox
    Friend WithEvents chkDisableGlobalEnd As TELTANORCheckBox
    Friend WithEvents chkDisableGlobalBeg As TELTANORCheckBox
    Friend WithEvents cboPeers As TELTANORComboBox
    Friend WithEvents lblPeers As TELTANORLabel
    Friend WithEvents tsbClear As ToolStripButton
    Friend WithEvents ToolStripSeparatorClearBar As ToolStripSeparator
    Friend WithEvents ToolStripSeparatorClearMenu As ToolStripSeparator
    Friend WithEvents tsmClear As ToolStripMenuItem
    Friend WithEvents tsGrid As ToolStrip
    Friend WithEvents tsbMoveUp As ToolStripButton
    Friend WithEvents tsbMoveDown As ToolStripButton
    Friend WithEvents tsbDelete As ToolStripButton
    ''' <summary>
    ''' A second toolstrip repeats the first one's move-up, move-down and delete buttons under names
    ''' ending in 2.
    ''' </summary>
    Friend WithEvents tsGrid2 As ToolStrip
    Friend WithEvents tsbMoveUp2 As ToolStripButton
    Friend WithEvents tsbMoveDown2 As ToolStripButton
    Friend WithEvents tsbDelete2 As ToolStripButton

    Private _oldGroupValue As String
    Private _MyMode As TELTANOREnumerations.DATA_FORM_MODE
    Private _UpdateUserRow As Integer
    Private _ChangingPeer As Boolean

End Class
