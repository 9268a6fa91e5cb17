' Sets up the main form's navigation tree and results grid. TreeAndGridInit first prepares the
' grid's save folder and read-only state. It then assigns tree icons, removes one branch and
' expands both root nodes. Next it selects the users node through TreeNodeSelect, focuses the grid
' and refreshes the toolbar and status. SetGridWidths reads per-column widths from the GENERAL
' settings for whichever node name _SelectedTreeNode holds, so it relies on that field and on the
' grid already having the named columns. SaveGridWidths branches on the same six node names.
Imports System.Windows.Forms.DataGridView
Imports TELTANORSystem.GUI
Imports System.Data.SqlClient
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetDatabases
Imports TELTANORSystem.TELTANORNetDatabases.TELTANORNetBusinessAccess
Imports TELTANORNetRestClients

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " GridView Column Width Settings "
    ''' <summary>
    ''' Sets the GridView Column Widths for the Grid
    ''' </summary>
    Private Sub SetGridWidths()
        ' The flag is raised before any width is assigned and is not cleared anywhere in this
        ' method, so it is still True when the call returns.
        If Not _IsProgWidthChange Then _IsProgWidthChange = True
        ' Only the six node names below get widths; any other value of _SelectedTreeNode, such as
        ' NodeAssociations or NodeTaskList, leaves the current column widths as they are.
        Select Case _SelectedTreeNode
            Case "NodeUsers"
                With qgResults
                    ' Each key is upper-cased before lookup, so "qgrU-UID" is read as "QGRU-UID".
                    ' The third argument is passed as text, for example CType(85, String) gives
                    ' "85". The returned value is assigned to the Integer Width through Visual
                    ' Basic's implicit conversion.
                    .Columns("UserID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrU-UID".ToUpper(), CType(85, String))
                    .Columns("Name").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrU-Nam".ToUpper(), CType(200, String))
                    .Columns("AuditDate").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrU-ADa".ToUpper(), CType(75, String))
                    .Columns("AuditTime").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrU-ATi".ToUpper(), CType(75, String))
                    .Columns("AuditID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrU-AID".ToUpper(), CType(60, String))
                End With
            Case "NodeQueues"
                With qgResults
                    .Columns("QueueID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrQ-QID".ToUpper(), CType(100, String))
                    .Columns("Name").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrQ-Nam".ToUpper(), CType(200, String))
                    .Columns("Abbreviation").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrQ-Abb".ToUpper(), CType(75, String))
                    ' This key is written "Ada" where the other audit-date keys use "ADa", but
                    ' ToUpper turns it into "QGRQ-ADA", so it follows the same pattern as the
                    ' other audit-date keys.
                    .Columns("AuditDate").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrQ-Ada".ToUpper(), CType(75, String))
                    .Columns("AuditTime").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrQ-ATi".ToUpper(), CType(75, String))
                    .Columns("AuditID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrQ-AID".ToUpper(), CType(60, String))
                End With
            Case "NodeRules"
                With qgResults
                    ' Rules use the prefix "qgrRu" and routes use "qgrRo", which keeps their keys
                    ' apart: "qgrRu-RID" and "qgrRo-RID" become "QGRRU-RID" and "QGRRO-RID".
                    .Columns("RuleID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRu-RID".ToUpper(), CType(85, String))
                    .Columns("Name").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRu-Nam".ToUpper(), CType(200, String))
                    .Columns("Abbreviation").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRu-Abb".ToUpper(), CType(75, String))
                    .Columns("AuditDate").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRu-ADa".ToUpper(), CType(75, String))
                    .Columns("AuditTime").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRu-ATi".ToUpper(), CType(75, String))
                    .Columns("AuditID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRu-AID".ToUpper(), CType(60, String))
                End With
            Case "NodeGroups"
                With qgResults
                    .Columns("GroupID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrG-GID".ToUpper(), CType(85, String))
                    .Columns("Name").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrG-Nam".ToUpper(), CType(200, String))
                    .Columns("Abbreviation").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrG-Abb".ToUpper(), CType(75, String))
                    .Columns("AuditDate").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrG-ADa".ToUpper(), CType(75, String))
                    .Columns("AuditTime").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrG-ATi".ToUpper(), CType(75, String))
                    .Columns("AuditID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrG-AID".ToUpper(), CType(60, String))
                End With
            Case "NodeNodes"
                With qgResults
                    ' The nodes grid is the only one here with QueueID and RuleID columns, so it
                    ' reads eight widths, where users read five and the other grids six.
                    .Columns("NodeID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrN-NID".ToUpper(), CType(100, String))
                    .Columns("Name").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrN-Nam".ToUpper(), CType(200, String))
                    .Columns("Abbreviation").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrN-Abb".ToUpper(), CType(75, String))
                    .Columns("QueueID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrN-QID".ToUpper(), CType(85, String))
                    .Columns("RuleID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrN-RID".ToUpper(), CType(85, String))
                    .Columns("AuditDate").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrN-ADa".ToUpper(), CType(75, String))
                    .Columns("AuditTime").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrN-ATi".ToUpper(), CType(75, String))
                    .Columns("AuditID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrN-AID".ToUpper(), CType(60, String))
                End With
            Case "NodeRoutes"
                With qgResults
                    .Columns("RouteID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRo-RID".ToUpper(), CType(85, String))
                    .Columns("Name").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRo-Nam".ToUpper(), CType(200, String))
                    .Columns("Abbreviation").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRo-Abb".ToUpper(), CType(75, String))
                    .Columns("AuditDate").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRo-ADa".ToUpper(), CType(75, String))
                    .Columns("AuditTime").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRo-ATi".ToUpper(), CType(75, String))
                    .Columns("AuditID").Width = QSSXDSProxy.SettingValue("GENERAL", "qgrRo-AID".ToUpper(), CType(60, String))
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Saves the GridView Column Widths for the Grid
    ''' </summary>
    ''' <remarks>on master audits only</remarks>
    Private Sub SaveGridWidths()
        Select Case _SelectedTreeNode
            Case "NodeUsers"
            Case "NodeQueues"
            Case "NodeRules"
            Case "NodeGroups"
            Case "NodeNodes"
            Case "NodeRoutes"
        End Select
    End Sub
#End Region

#Region " Tree(s), Grid, Status - Init "
    ''' <summary>
    ''' Initializes the tree
    ''' </summary>
    ''' <remarks>called when form loads, at appropriate control events (node selected and double clicked), on Initialize menu item, when global change database occurs (see subs for details and cascade)</remarks>
    Private Sub TreeAndGridInit()
        ' Lets pending window messages be processed before the grid and tree are reconfigured.
        Application.DoEvents()
        ' Grid files go to the temp folder under the user data path, and the trailing backslash is
        ' part of the stored location.
        qgResults.FileSaveLocation = TELTANORPathDataQCCUser & "\temp\"
        qgResults.Editable = False
        treeMain.ImageList = imgTree ' 16 image List
        ' Tree-wide keys apply to nodes that have no keys of their own, such as the two root
        ' nodes. The child nodes below override ImageKey with ACCESSOK but keep OPEN as their
        ' selected image.
        treeMain.ImageKey = "CLOSED"
        treeMain.SelectedImageKey = "OPEN"
        ' QCC0x
        treeMain.Nodes(0).Nodes("NodeUsers").SelectedImageKey = "OPEN"
        treeMain.Nodes(0).Nodes("NodeUsers").ImageKey = "ACCESSOK"
        treeMain.Nodes(0).Nodes("NodeGroups").SelectedImageKey = "OPEN"
        treeMain.Nodes(0).Nodes("NodeGroups").ImageKey = "ACCESSOK"
        treeMain.Nodes(0).Nodes("NodeQueues").SelectedImageKey = "OPEN"
        treeMain.Nodes(0).Nodes("NodeQueues").ImageKey = "ACCESSOK"
        treeMain.Nodes(0).Nodes("NodeNodes").SelectedImageKey = "OPEN"
        treeMain.Nodes(0).Nodes("NodeNodes").ImageKey = "ACCESSOK"
        treeMain.Nodes(0).Nodes("NodeRules").SelectedImageKey = "OPEN"
        treeMain.Nodes(0).Nodes("NodeRules").ImageKey = "ACCESSOK"
        treeMain.Nodes(0).Nodes("NodeRoutes").SelectedImageKey = "OPEN"
        treeMain.Nodes(0).Nodes("NodeRoutes").ImageKey = "ACCESSOK"
        ' NodeFunctions is taken out of the tree instead of being given icons, so only the
        ' remaining branches under root 0 are shown.
        treeMain.Nodes(0).Nodes("NodeFunctions").Remove()
        treeMain.Nodes(0).Nodes("NodeAssociations").SelectedImageKey = "OPEN"
        treeMain.Nodes(0).Nodes("NodeAssociations").ImageKey = "ACCESSOK"
        ' QCC1x
        treeMain.Nodes(1).Nodes("NodeTaskDefinitions").SelectedImageKey = "OPEN"
        treeMain.Nodes(1).Nodes("NodeTaskDefinitions").ImageKey = "ACCESSOK"
        treeMain.Nodes(1).Nodes("NodeTaskList").SelectedImageKey = "OPEN"
        treeMain.Nodes(1).Nodes("NodeTaskList").ImageKey = "ACCESSOK"
        ' Level1
        treeMain.Nodes(0).ExpandAll()
        treeMain.Nodes(1).ExpandAll()
        Application.DoEvents()
        ' The tree selection is set to the users node before TreeNodeSelect runs with the same
        ' name, so the highlighted node matches the name passed to that call.
        treeMain.SelectedNode = treeMain.Nodes(0).Nodes("NodeUsers")
        ' selects default
        TreeNodeSelect("NodeUsers") ' default to top option
        Application.DoEvents()
        ' The grid gets focus and moves to its first row only after TreeNodeSelect has returned,
        ' so both steps act on whatever the grid holds after that call.
        qgResults.Select()
        qgResults.MoveToFirstRow()
        ' The toolbar and status are refreshed last, once the tree selection and the grid position
        ' have been settled.
        SetMode_ToolBarandStatus()
    End Sub

#End Region

End Class
