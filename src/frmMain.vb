' Designer-side part of a main form: Dispose releases the form's component container, and the
' class declares toolbar and menu controls plus private state fields.
Imports System.Net.Http
Imports System.Threading

Imports TELTANORSystem.TELTANORNetBase

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements ITerminator

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees MyBase.Dispose runs even if disposing the component container throws.
        Try
            ' Components are released only when disposing is True, meaning managed objects may
            ' still be touched.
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
    ''' WithEvents lets Handles clauses elsewhere in the class attach event handlers to these
    ''' controls.
    ''' </summary>
    Friend WithEvents tsbAddNew As ToolStripButton
    Friend WithEvents tsmAddNew As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents tsmChangeDist As ToolStripMenuItem
    Friend WithEvents ToolStripSeparatorCD As ToolStripSeparator

    Private _IsForcedTermination As Boolean
    Private _SelectedTreeNode As String
    Private _SelectionID As String
    Private _NoSelMFPerms As Boolean
    Private _RemoteNav As Boolean
    Private _HeldDelRow As Integer
    ''' <summary>
    ''' Shared, so every frmMain instance reads and writes this same row value.
    ''' </summary>
    Private Shared _HeldRefreshRow As Integer
    Private _GotSettings As Boolean
    ''' <summary>
    ''' Created once for the type and shared by all frmMain instances.
    ''' </summary>
    Private Shared __searchGridBindingSource As BindingSource = New BindingSource()
End Class
