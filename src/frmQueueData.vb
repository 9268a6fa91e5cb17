' Designer-side half of the queue data form, with a Dispose override that frees the component
' container. It declares the toolbar, menu, combo box, check box and label controls WithEvents,
' and private fields for the form mode, the queue records and busy, loading and change flags.
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Common
Imports TELTANORSystem.Databases
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.CommonCode
Imports TELTANORSystem.Printing.ReportWriter
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmQueueData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure base disposal still runs even if disposing the component
        ' container throws.
        Try
            ' When Dispose is called from a finalizer, disposing is False, so only the base class
            ' cleans up; other managed objects may already be finalized by then.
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
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control instance
    ''' moves those handlers to it.
    ''' </summary>
    Friend WithEvents cboAndOrUser As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboDefApproval As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboDefNotify As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents chkQueueType As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkAutoApproval As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents chkTimeOutOrig As TELTANORSystem.GUI.Controls.TELTANORCheckBox
    Friend WithEvents cboPeers As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblPeers As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparatorClearBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparatorClearMenu As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsGrid As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbMoveUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMoveDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton

	''' <summary>
	''' Until they are assigned, the Boolean flags below are False and _LastGridRow is 0.
	''' </summary>
	Private _IsBusy As Boolean
	Private _oldUserValue As String
	Private _isloading As Boolean

	Private _MyMode As TELTANOREnumerations.DATA_FORM_MODE
	Private _CurrentQueue As GLDSYS.M_REQ_QUEUE
	Private _XferRecord As GLDSYS.M_REQ_QUEUE
    Private _LastGridRow As Integer
    Private _ChangingPeer As Boolean
    Private _IsProgChange As Boolean
End Class
