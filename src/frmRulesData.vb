' Holds the designer-side part of a rules-data form: a Dispose override that releases the
' component container, the WithEvents control fields, and the private state that the form's other
' partial part works with. Controls include a rules grid with its column objects, ten account
' pickers, a function-type filter combo, evaluation combos and a grid toolstrip. Mode, dirty flag,
' binding sources, filtered list and last selected index belong to each instance. The variable
' list and the operator list are Shared, so every open instance of the form reads the same two
' lists.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.FormPrinting
Imports TELTANORSystem.GUI.ReportPrinting
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Statistics
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.General
Imports TELTANORNetRestClients.Repositories
Imports TELTANORNetRestClients.DTO.HRSPay.Hrrq
Imports TELTANORSystem.Security

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRulesData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if releasing the component container throws.
        Try
            ' The container is released only on an explicit dispose (disposing True), not on the
            ' finalizer path. The Nothing check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call comes last, so the form's own controls and handle are released after
            ' the component list.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpDetails As GroupBox
    ''' <summary>
    ''' Declared WithEvents so handlers in the other partial part can attach with Handles clauses.
    ''' Its column objects are declared below.
    ''' </summary>
    Friend WithEvents qgRules As TELTANORSystem.GUI.Controls.TELTANORGridNET
    Friend WithEvents tbMain As TabControl
    Friend WithEvents tpRules As TabPage
    Friend WithEvents tpAccounts As TabPage
    ''' <summary>
    ''' Ten account pickers, numbered 10 down to 1, all of the same control type.
    ''' </summary>
    Friend WithEvents cboAccount10 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount9 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount8 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount7 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount6 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount5 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount4 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount3 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount2 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents cboAccount1 As TELTANORSystem.GUI.Controls.TELTANORAccountClass
    Friend WithEvents grpFilterVariables As GroupBox
    Friend WithEvents cmbFunctionTypeFilter As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents tsGrid As ToolStrip
    ''' <summary>
    ''' The three grid toolstrip buttons are WithEvents fields, so any Click handler for them lives
    ''' in the other partial part.
    ''' </summary>
    Friend WithEvents tsbMoveUp As ToolStripButton
    Friend WithEvents tsbMoveDown As ToolStripButton
    Friend WithEvents tsbDelete As ToolStripButton
    Friend WithEvents cboEvalAcctFields As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblEvalAcctFields As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboMultiAcct As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboEvalAs As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblMultiAcct As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblEvalAs As TELTANORSystem.GUI.Controls.TELTANORLabel
    ''' <summary>
    ''' Sequence number, function type and the low and high values are plain text columns. Variable
    ''' and operator are combo columns, so their cell values must match the items the combos are
    ''' given.
    ''' </summary>
    Friend WithEvents colSeqNo As DataGridViewTextBoxColumn
    Friend WithEvents colFunctionType As DataGridViewTextBoxColumn
    Friend WithEvents colVariable As DataGridViewComboBoxColumn
    Friend WithEvents colOperator As DataGridViewComboBoxColumn
    Friend WithEvents colLoValue As DataGridViewTextBoxColumn
    Friend WithEvents colHiValue As DataGridViewTextBoxColumn

#Region " Constants and Private Variables "
    ''' <summary>
    '''     Form Display mode (View, New, Edit, Print, Delete)
    ''' </summary>
    ''' <remarks></remarks>
    Private __mode As DATA_FORM_MODE

    ''' <summary>
    '''     Form level Status Strip manager.
    ''' </summary>
    ''' <remarks></remarks>
    Private __ssManager As TELTANORStatusStripManager

    ''' <summary>
    '''     BindingSource component for the form which is used for form database bindings.
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents __bindingSource As BindingSource

    ''' <summary>
    '''     BindingSource component which holds a datatable for update. Only implemented if the form's dataset has a single
    '''     table.
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents __updateBindingSource As BindingSource

    Private __isDirty As Boolean

    ''' <summary>
    ''' Shared, so one list serves all form instances, and loading it in one instance changes what
    ''' the others see. The filtered list below is per instance.
    ''' </summary>
    Private Shared __variablesList As List(Of HrrqVariableDto)
    Private _filteredVariableList As List(Of HrrqVariableDto)

    ' Rule Details Tab 
    Private _dvVariables As DataView
    ' Global variables related to the grid
    Private __lastSelectedIdx As Integer
    ' Account dropdowns option
    ' Operator dropdowns option
    Private Shared ReadOnly __operatorList As New List(Of GenericDropdownItem) From
            {
                    New GenericDropdownItem With {.ValueMember = "EQ", .DisplayMember = "EQ"},
                    New GenericDropdownItem With {.ValueMember = "GE", .DisplayMember = "GE"},
                    New GenericDropdownItem With {.ValueMember = "GT", .DisplayMember = "GT"},
                    New GenericDropdownItem With {.ValueMember = "IB", .DisplayMember = "IB"},
                    New GenericDropdownItem With {.ValueMember = "LE", .DisplayMember = "LE"},
                    New GenericDropdownItem With {.ValueMember = "LT", .DisplayMember = "LT"},
                    New GenericDropdownItem With {.ValueMember = "NE", .DisplayMember = "NE"},
                    New GenericDropdownItem With {.ValueMember = "SE", .DisplayMember = "SE"},
                    New GenericDropdownItem With {.ValueMember = "SN", .DisplayMember = "SN"}
                }

#End Region

End Class
