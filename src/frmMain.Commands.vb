' Runs the main form's commands. Toolbar and menu clicks pass an item's text to cmdCentral, which
' maps it to a command. The record commands set _MainMode, hold the form and then either open a
' data form or call the web API. FormHolding acts as the shared lock: it disables the form's
' direct child controls and the status timer while a command runs, and releasing it redraws the
' toolbar for the current mode. The grid's BindingSource supplies the selected record for delete,
' inspect, change and add-from. The selected tree node's name picks the DTO type, data form and
' endpoint. SetSelectedRecord moves the grid to a record by ID while the selection handler is
' suppressed.
Option Explicit On
Option Strict On
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORNetRestClients.DTO.HRSPay
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements ITerminator
    ''' <summary>
    ''' Only controls whose Enabled value equals onhold are flipped. Holding disables the enabled
    ''' ones, and releasing enables every direct child that is disabled at that moment. Only the
    ''' form's own Controls collection is walked, so nested controls follow their container.
    ''' </summary>
    Protected Friend Sub FormHolding(ByVal onhold As Boolean)
        _Holding = onhold
        For Each ctl As Control In Controls
            If ctl.Enabled = onhold Then
                Try
                    ' Any exception from setting Enabled is ignored, so one control cannot stop
                    ' the loop from reaching the rest.
                    ctl.Enabled = Not onhold
                Catch
                End Try
            End If
        Next
        ' The clock timer stops during a hold and restarts on release.
        tmrStatus.Enabled = Not onhold
        ' Only a release refreshes the toolbar and status. A mode set during the command therefore
        ' shows once the form is freed.
        If Not onhold Then SetMode_ToolBarandStatus()
    End Sub
#Region "Form Events"
    Private Sub tmrStatus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStatus.Tick
        UpdateDateTimeInfo()
    End Sub

    Private Sub qgResults_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles qgResults.ColumnWidthChanged
        ' While _IsProgWidthChange is True the new width is not saved. Only the other width
        ' changes reach SaveGridWidths.
        If _IsProgWidthChange Then Exit Sub
        SaveGridWidths()
    End Sub

    Private Sub qgResults_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.DataSourceChanged
    End Sub

    Private Sub qgResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgResults.SelectionChanged
        ' SetSelectedRecord sets _RemoteNav while it moves rows. The handler then leaves
        ' _SelectionID to that method and skips the per-row toolbar refresh.
        If _RemoteNav Then Exit Sub
        Try
            ' Column 1 holds the record ID, the same column SetSelectedRecord matches on. With no
            ' current row or an empty cell, CheckSelection below clears _SelectionID.
            _SelectionID = qgResults.CurrentRow.Cells(1).Value.ToString()
        Catch
        End Try
        ' CheckSelection and the toolbar refresh run even when reading the ID failed.
        CheckSelection()
        SetMode_ToolBarandStatus()
    End Sub


    Private Sub treeMain_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles treeMain.NodeMouseClick
        ' The node's Name, not its text, is the key. It has the same form ("NodeUsers",
        ' "NodeQueues", ...) that cmdDelete and LaunchDataForm switch on.
        TreeNodeSelect(e.Node.Name.ToString)
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Any exception from the close call is swallowed. The End in Finally then ends the
        ' application on every path.
        Try
            TELTANORClass.TELTANORCloseQCC()
        Catch ex As Exception
        Finally
            End
        End Try
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only Change mode asks before closing. Yes cancels the close so the user can go back and
        ' save, and No falls through to the normal shutdown steps.
        If _MainMode = Program_Modes.Change Then
            If MsgBox("Currently in Update mode." & vbNewLine & vbNewLine & "Click 'Yes' to return and save changes or 'No' to continue and close.", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "Save changes") = MsgBoxResult.Yes Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' The window is hidden first, so it disappears while the settings are written and the
        ' timer is stopped.
        Visible = False
        SaveSettings()
        tmrStatus.Enabled = False

    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A failure while closing the progress display is ignored, so the load always goes on
            ' to the setup steps.
            TELTANORGlobal.CloseProgress()
        Catch

        End Try
        UpdateDateTimeInfo()
        SetupIcons()
        RegisterEventDelegates()
        ' _ReadyToProcessData is set before the first toolbar refresh, the loading of form
        ' settings and the tree and grid setup.
        _ReadyToProcessData = True
        SetMode_ToolBarandStatus()
        SaveCustomSettings.LoadFormSettings(Me, 869, 576, "")
        TreeAndGridInit()
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        CoreRoutines.SetupFormCaption(Me, TELTANORGlobal.ApplicationFriendlyName, gstrActiveDiNo & " - " & TELTANORClass.UserDiName, "Contoso/OASIS")
    End Sub

    Private Sub tsMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsMain.ItemClicked
        ' The item's Text is the command. It must match a Case label in cmdCentral exactly,
        ' including any shortcut suffix.
        cmdCentral(CStr(e.ClickedItem.Text))
    End Sub

    Private Sub qgResults_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles qgResults.DataError
        ' Handling DataError stops the grid from showing its default error dialog when a cell
        ' value cannot be shown or parsed.
        e.Cancel = True
    End Sub

#End Region

#Region "Main Menu"
    Private Sub mnuShowStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowStatus.Click
        TELTANORGlobal.ShowStatus()
    End Sub

    Private Sub MenuItemClicked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAddNew.Click, tsmAddFrom.Click, tsmInspect.Click, tsmClear.Click, tsmDelete.Click,
    tsmChange.Click, tsmGridOutput.Click, tsmPrint.Click, AboutToolStripMenuItem.Click, tsmGridRefresh.Click, tsmGlobalRoutes.Click, tsmChangeDist.Click, tsmImport.Click

        ' A ToolStripMenuItem's ToString returns its Text. Menu items therefore reach the same
        ' cmdCentral labels as toolbar buttons.
        cmdCentral(CStr(sender.ToString))
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub
    Public Sub PrintForm() Implements ITerminator.PrintForm
        TELTANORFormPrinter.PrintForm(CType(Me, Form), True, True)
    End Sub

    Private Sub mnuClearSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearSettings.Click
        ' The checked state is copied into booClearSettingsOnExit, the flag that is read when the
        ' program exits.
        If mnuClearSettings.Checked Then
            booClearSettingsOnExit = True
        Else
            booClearSettingsOnExit = False
        End If
    End Sub
#End Region

#Region "Central Commands"
    Private Sub cmdGridOutput()
        Try
            ' Any exception from the grid output is swallowed, and the form is not held for this
            ' command.
            qgResults.OutputGrid()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each command accepts both its plain label and the label with a shortcut suffix, because
    ''' items can show either text. A string that matches no Case does nothing.
    ''' </summary>
    Private Sub cmdCentral(ByVal strCommand As String)
        Select Case strCommand
            Case "Add New", "Add New [Ctrl+F6]"
                ' Add New preloads from the selection when one is valid. For example, with a user
                ' row selected, "Add New" runs cmdAddFrom, while "Add New (No Preload)" always
                ' starts a blank record.
                If _ValidSelection = True Then
                    cmdAddFrom()
                Else
                    cmdAddNew()
                End If
            Case "Add New (No Preload)", "Add New (No Preload) [Shift+F6]"
                cmdAddNew()
            Case "Change", "Change [Ctrl+F9]"
                cmdChange()
            Case "Inspect", "Inspect [Ctrl+F5]"
                cmdInspect()
            Case "Delete", "Delete [Ctrl+F8]"
                cmdDelete()
            Case "Grid Output [Shift+F11]", "Grid Output"
                cmdGridOutput()
            Case "Print Screen", "Print Screen [F11]"
                cmdPrintScreen()
            Case "About"
                EntryPoint.ShowAbout()
            Case "Refresh Grid", "Refresh Grid [F5]"
                ' Only this path sets booUpdateRefresh, which makes cmdRefreshGrid keep the
                ' current row index in _HeldRefreshRow before reloading.
                booUpdateRefresh = True
                cmdRefreshGrid()
            Case "Global Routes"
                cmdGlobalRoutes()
            Case "Change District"
                cmdChangeDistrict()
        End Select
    End Sub

    Friend Sub cmdRefreshGrid()
        ' DoEvents handles pending window messages, such as repaints after a menu closes, before
        ' the reload starts.
        System.Windows.Forms.Application.DoEvents()
        If booUpdateRefresh Then _HeldRefreshRow = qgResults.RowIndex
        ' Selecting the current node again reloads the grid from its data source.
        TreeNodeSelect(_SelectedTreeNode)
    End Sub

    Private Sub cmdAddNew()
        ' The mode must be set before LaunchDataForm, because DataFormSource reads _MainMode to
        ' choose between sharing the grid's source and building a new record.
        _MainMode = Program_Modes.AddNew
        SetMode_ToolBarandStatus()
        LaunchDataForm()
    End Sub

    Private Sub cmdAddFrom()
        _MainMode = Program_Modes.AddFrom
        SetMode_ToolBarandStatus()
        LaunchDataForm()
    End Sub

    Private Sub cmdInspect()
        _MainMode = Program_Modes.Inspect
        SetMode_ToolBarandStatus()
        LaunchDataForm()
    End Sub

    ''' <summary>
    ''' Each branch casts the BindingSource's current item to that node's DTO type. A data source
    ''' that is not a BindingSource, or an item of another type, throws in the cast and lands in
    ''' that branch's Catch, which shows the error and releases the form.
    ''' </summary>
    Private Sub cmdDelete()
        Dim strResponse As String
        ' The row index is saved before any branch reloads the grid, which would change RowIndex.
        _HeldDelRow = qgResults.RowIndex
        ' The form stays held during the synchronous web call and is released on every path out.
        FormHolding(True)
        ' Every branch below follows the same steps: take the current item, confirm, call the web
        ' API, reload on success, and release the hold on each exit.
        Select Case _SelectedTreeNode
            Case "NodeUsers"
                Try
                    Dim recSelected As TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto
                    Dim bindingSource As BindingSource

                    bindingSource = CType(qgResults.DataSource, BindingSource)
                    recSelected = CType(bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto)

                    ' With no current item there is nothing to delete, so the hold is released
                    ' without a prompt.
                    If recSelected Is Nothing Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    ' No leaves the record untouched and frees the form. The prompt shows the
                    ' trimmed key so the user can check which record is meant.
                    If MsgBox("Do you really wish to delete " & recSelected.UserId.ToString.Trim & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    DisplayStatus("Deleting...")
                    strResponse = ""
                    ' The URL is the endpoint path, then the logon district, then the record's
                    ' key. strResponse starts empty and is the text shown when the call returns
                    ' False.
                    Dim result = New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto)() _
                                    .DeleteSingleRecord(String.Format("/hrwfusers/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), recSelected.UserId), strResponse)
                    ' DoEvents lets the form repaint after the blocking web call before the grid
                    ' is rebuilt.
                    System.Windows.Forms.Application.DoEvents()
                    If result Then
                        ' The grid is unbound before the node is selected again, so the reload
                        ' binds a new list instead of the one that still holds the deleted record.
                        qgResults.DataSource = Nothing
                        TreeNodeSelect(_SelectedTreeNode)
                        DisplayStatus("Record deleted.")
                    Else
                        MessageBox.Show(strResponse)
                        ' On failure the server's message goes to a message box, and the status is
                        ' cleared instead of left at "Deleting...".
                        DisplayStatus("")
                    End If
                    FormHolding(False)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    FormHolding(False)
                End Try
            Case "NodeQueues"
                Try
                    Dim recSelected As TELTANORNetRestClients.DTO.HRSPay.HrwfQueueDto
                    Dim bindingSource As BindingSource

                    bindingSource = CType(qgResults.DataSource, BindingSource)
                    recSelected = CType(bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfQueueDto)

                    If recSelected Is Nothing Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    If MsgBox("Do you really wish to delete " & recSelected.QueueId.ToString.Trim & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    DisplayStatus("Deleting...")
                    strResponse = ""
                    Dim result = New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfQueueDto)() _
                                    .DeleteSingleRecord(String.Format("/hrwfqueues/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), recSelected.QueueId), strResponse)
                    System.Windows.Forms.Application.DoEvents()
                    If result Then
                        qgResults.DataSource = Nothing
                        TreeNodeSelect(_SelectedTreeNode)
                        DisplayStatus("Record deleted.")
                    Else
                        MessageBox.Show(strResponse)
                        DisplayStatus("")
                    End If
                    FormHolding(False)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    FormHolding(False)
                End Try
            Case "NodeRules"
                Try
                    Dim recSelected As TELTANORNetRestClients.DTO.HRSPay.HrwfRuleDto
                    Dim bindingSource As BindingSource

                    bindingSource = CType(qgResults.DataSource, BindingSource)
                    recSelected = CType(bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfRuleDto)

                    If recSelected Is Nothing Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    If MsgBox("Do you really wish to delete " & recSelected.RuleId.ToString.Trim & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    DisplayStatus("Deleting...")
                    strResponse = ""
                    Dim result = New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfQueueDto)() _
                                    .DeleteSingleRecord(String.Format("/hrwfrules/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), recSelected.RuleId), strResponse)
                    System.Windows.Forms.Application.DoEvents()
                    If result Then
                        qgResults.DataSource = Nothing
                        TreeNodeSelect(_SelectedTreeNode)
                        DisplayStatus("Record deleted.")
                    Else
                        MessageBox.Show(strResponse)
                        DisplayStatus("")
                    End If
                    FormHolding(False)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    FormHolding(False)
                End Try

            Case "NodeNodes"
                Try
                    Dim recSelected As TELTANORNetRestClients.DTO.HRSPay.HrwfNodeDto
                    Dim bindingSource As BindingSource

                    bindingSource = CType(qgResults.DataSource, BindingSource)
                    recSelected = CType(bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfNodeDto)

                    If recSelected Is Nothing Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    If MsgBox("Do you really wish to delete " & recSelected.NodeId.ToString.Trim & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    DisplayStatus("Deleting...")
                    strResponse = ""
                    Dim result = New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfNodeDto)() _
                                    .DeleteSingleRecord(String.Format("/hrwfnodes/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), recSelected.NodeId), strResponse)
                    System.Windows.Forms.Application.DoEvents()
                    If result Then
                        qgResults.DataSource = Nothing
                        TreeNodeSelect(_SelectedTreeNode)
                        DisplayStatus("Record deleted.")
                    Else
                        MessageBox.Show(strResponse)
                        DisplayStatus("")
                    End If
                    FormHolding(False)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    FormHolding(False)
                End Try

            Case "NodeGroups"
                Try
                    Dim recSelected As TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto
                    Dim bindingSource As BindingSource

                    bindingSource = CType(qgResults.DataSource, BindingSource)
                    recSelected = CType(bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto)

                    If recSelected Is Nothing Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    If MsgBox("Do you really wish to delete " & recSelected.GroupId.ToString.Trim & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    DisplayStatus("Deleting...")
                    strResponse = ""
                    Dim result = New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto)() _
                                    .DeleteSingleRecord(String.Format("/hrwfgroups/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), recSelected.GroupId), strResponse)
                    System.Windows.Forms.Application.DoEvents()
                    If result Then
                        qgResults.DataSource = Nothing
                        TreeNodeSelect(_SelectedTreeNode)
                        DisplayStatus("Record deleted.")
                    Else
                        MessageBox.Show(strResponse)
                        DisplayStatus("")
                    End If
                    FormHolding(False)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    FormHolding(False)
                End Try
            Case "NodeRoutes"
                Try
                    Dim recSelected As TELTANORNetRestClients.DTO.HRSPay.HrwfRouteDto
                    Dim bindingSource As BindingSource

                    bindingSource = CType(qgResults.DataSource, BindingSource)
                    recSelected = CType(bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfRouteDto)

                    If recSelected Is Nothing Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    If MsgBox("Do you really wish to delete " & recSelected.RouteId.ToString.Trim & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    DisplayStatus("Deleting...")
                    strResponse = ""
                    Dim result = New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfRouteDto)() _
                                    .DeleteSingleRecord(String.Format("/hrwfroutes/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), recSelected.RouteId), strResponse)
                    System.Windows.Forms.Application.DoEvents()
                    If result Then
                        qgResults.DataSource = Nothing
                        TreeNodeSelect(_SelectedTreeNode)
                        DisplayStatus("Record deleted.")
                    Else
                        MessageBox.Show(strResponse)
                        DisplayStatus("")
                    End If
                    FormHolding(False)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    FormHolding(False)
                End Try
            Case "NodeFunctions"
                Try
                    Dim recSelected As TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto
                    Dim bindingSource As BindingSource

                    bindingSource = CType(qgResults.DataSource, BindingSource)
                    recSelected = CType(bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto)

                    If recSelected Is Nothing Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    If MsgBox("Do you really wish to delete " & recSelected.FunctionId.ToString.Trim & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    DisplayStatus("Deleting...")
                    strResponse = ""
                    Dim result = New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto)() _
                                    .DeleteSingleRecord(String.Format("/hrwffunctions/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), recSelected.FunctionId), strResponse)
                    System.Windows.Forms.Application.DoEvents()
                    If result Then
                        qgResults.DataSource = Nothing
                        TreeNodeSelect(_SelectedTreeNode)
                        DisplayStatus("Record deleted.")
                    Else
                        MessageBox.Show(strResponse)
                        DisplayStatus("")
                    End If
                    FormHolding(False)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    FormHolding(False)
                End Try
            Case "NodeAssociations"
                Try
                    Dim recSelected As TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto
                    Dim bindingSource As BindingSource

                    bindingSource = CType(qgResults.DataSource, BindingSource)
                    recSelected = CType(bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto)

                    If recSelected Is Nothing Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    If MsgBox("Do you really wish to delete " & recSelected.AssociationId.ToString.Trim & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.No Then
                        FormHolding(False)
                        Exit Sub
                    End If

                    DisplayStatus("Deleting...")
                    strResponse = ""
                    Dim result = New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto)() _
                                    .DeleteSingleRecord(String.Format("/hrwfassociations/{0}/{1}/{2}/{3}", GlobalAPICalls.GetLogonDistrict(), recSelected.FunctionId, recSelected.AssociationType, recSelected.AssociationId), strResponse)
                    System.Windows.Forms.Application.DoEvents()
                    If result Then
                        qgResults.DataSource = Nothing
                        TreeNodeSelect(_SelectedTreeNode)
                        DisplayStatus("Record deleted.")
                    Else
                        MessageBox.Show(strResponse)
                        DisplayStatus("")
                    End If
                    FormHolding(False)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    FormHolding(False)
                End Try
            Case Else
                ' For a node without delete support, only the hold is released.
                FormHolding(False)
        End Select
    End Sub

    Private Sub cmdPrintScreen()
        PrintForm()
        ' The status message is set after PrintForm returns. Refresh then repaints the form so the
        ' message shows at once.
        StatusBarSetMSG(tslStatus, "Screen print has been routed to local printer")
        Me.Refresh()
    End Sub

    Private Sub cmdChange()
        _MainMode = Program_Modes.Change
        SetMode_ToolBarandStatus()
        LaunchDataForm()
    End Sub


    ''' <summary>
    ''' Opens the selected node's data form in the mode just set. Inspect and Change share the
    ''' grid's BindingSource; AddNew gets a new creation record, AddFrom one copied from the
    ''' selected record with its key left blank. A node with no data form goes back to Lookup.
    ''' </summary>
    Private Sub LaunchDataForm()
        ' On the paths that open a data form, the hold taken here is not released in this method.
        FormHolding(True)
        Dim gridSource As BindingSource = TryCast(qgResults.DataSource, BindingSource)
        ' AddNew needs no selection. Any other mode with no BindingSource, or with no current
        ' item, goes to DataFormClosed without opening a form.
        If _MainMode <> Program_Modes.AddNew AndAlso (gridSource Is Nothing OrElse gridSource.Current Is Nothing) Then
            DataFormClosed(_SelectedTreeNode, False)
            Exit Sub
        End If
        Select Case _SelectedTreeNode
            Case "NodeUsers"
                ' Users, groups, queues and routes get a new form object each time. Rules,
                ' functions and associations are shown through the form's default instance.
                Call New frmUserData().ShowForm(DataFormSource(gridSource, New HrwfUserForCreationDto, "UserId"))
            Case "NodeGroups"
                Call New frmGroupData().ShowForm(DataFormSource(gridSource, New HrwfGroupForCreationDto, "GroupId"))
            Case "NodeQueues"
                Call New frmQueueData().ShowForm(DataFormSource(gridSource, New HrwfQueueForCreationDto, "QueueId"))
            Case "NodeRules"
                frmRulesData.ShowForm(DataFormSource(gridSource, New HrwfRuleForCreationDto, "RuleId"))
            Case "NodeRoutes"
                Call New frmRouteData().ShowForm(DataFormSource(gridSource, New HrwfRouteForCreationDto, "RouteId"))
            Case "NodeFunctions"
                frmFunctionData.ShowForm(DataFormSource(gridSource, New HrwfFunctionForCreationDto, "FunctionId"))
            Case "NodeAssociations"
                ' For AddFrom, associations are copied into an HrwfAssociationDto, not a creation
                ' DTO. The selected record's FunctionId and AssociationType are also passed
                ' separately, because they are part of the compound key.
                If _MainMode = Program_Modes.AddFrom Then
                    Dim selected As HrwfAssociationDto = CType(gridSource.Current, HrwfAssociationDto)
                    frmAssociationsData.ShowForm(DataFormSource(gridSource, New HrwfAssociationDto, "AssociationId"), selected.FunctionId, selected.AssociationType)
                Else
                    frmAssociationsData.ShowForm(DataFormSource(gridSource, New HrwfAssociationForCreationDto, "AssociationId"))
                End If
            Case Else
                DataFormClosed(_SelectedTreeNode, False)
        End Select
    End Sub

    Private Function DataFormSource(gridSource As BindingSource, newRecord As Object, keyProperty As String) As BindingSource
        ' Inspect and Change hand the form the grid's own BindingSource, so the form works on the
        ' same record object the grid shows.
        If _MainMode = Program_Modes.Inspect OrElse _MainMode = Program_Modes.Change Then Return gridSource
        If _MainMode = Program_Modes.AddFrom Then
            ' AddFrom copies the selected record into the new record by matching property names;
            ' AddNew skips this and keeps the blank record.
            CopyRecord(gridSource.Current, newRecord)
            ' The key property found by name is set to an empty string, so the copy cannot reuse
            ' the source's key. For example, copying a queue keeps every field but sets QueueId to
            ' "". The property must exist and accept a String, or this line throws.
            newRecord.GetType().GetProperty(keyProperty).SetValue(newRecord, "")
        End If
        ' AddNew and AddFrom get a new BindingSource around their single record, so edits do not
        ' touch the grid's list.
        Return New BindingSource With {.DataSource = newRecord}
    End Function

    ''' <summary>Copies the properties that both records name, child lists element by element.</summary>
    Private Shared Sub CopyRecord(source As Object, target As Object)
        ' The walk goes over the target's properties and looks each one up on the source by name.
        ' Names the source lacks are skipped, so the two types can differ.
        For Each prop As Reflection.PropertyInfo In target.GetType().GetProperties()
            Dim from As Reflection.PropertyInfo = source.GetType().GetProperty(prop.Name)
            If from Is Nothing Then Continue For
            ' A property is treated as a child list only when the target already holds an IList in
            ' it. If the target's list is Nothing, the whole source value is assigned like any
            ' other property.
            Dim targetList As IList = TryCast(prop.GetValue(target), IList)
            If targetList Is Nothing Then
                ' Plain values are assigned directly, so a reference-type property ends up
                ' pointing to the same object as the source.
                prop.SetValue(target, from.GetValue(source))
            ElseIf from.GetValue(source) IsNot Nothing Then
                For Each item As Object In CType(from.GetValue(source), IEnumerable)
                    ' The element type is the property type's first generic argument, so list
                    ' properties must be generic, such as List(Of T). Each element is built with
                    ' T's parameterless constructor and filled by a recursive copy.
                    Dim copy As Object = Activator.CreateInstance(prop.PropertyType.GetGenericArguments()(0))
                    CopyRecord(item, copy)
                    ' Copies are appended, so any items the target list already held stay in
                    ' front.
                    targetList.Add(copy)
                Next
            End If
        Next
    End Sub
    Private Sub cmdChangeDistrict()
        FormHolding(True)
        ' A form that is closed and disposed is replaced with a new one. Otherwise the same
        ' instance is shown again.
        If _ChangeDistForm.IsDisposed Then
            _ChangeDistForm = New frmChangeDist
        End If
        Try
            ' Any exception from showing the form is swallowed.
            _ChangeDistForm.ShowForm(Nothing)
        Catch
        End Try
    End Sub
    Private Sub cmdGlobalRoutes()
        FormHolding(True)
        ' The handler is attached before the form is shown, so SettingsUpdated is subscribed when
        ' DoneUpdatingSettings is raised.
        AddHandler EntryPoint._XDSCallBack.DoneUpdatingSettings, AddressOf SettingsUpdated
        ' As with the district form, a disposed instance is replaced and a live one is reused.
        If _GlobalRouteForm.IsDisposed Then
            _GlobalRouteForm = New frmGlobalRoute
        End If
        Try
            _GlobalRouteForm.ShowForm(Nothing)
        Catch
        End Try
    End Sub
#End Region

    Friend Sub SetSelectedRecord(ByVal RecordID As String)
        Dim recnum As Integer
        _RemoteNav = True
        ' The rows are scanned for the first one whose column 1 text equals RecordID. If none
        ' matches, recnum stays 0 and the first row is selected.
        For intcount As Integer = 0 To qgResults.RowCount - 1
            If qgResults.Rows(intcount).Cells(1).Value.ToString = RecordID Then
                recnum = intcount
                Exit For
            End If
        Next
        Try
            ' A failure moving to the row is ignored, and the current row stays where it was.
            qgResults.GoToRow(recnum)
        Catch
        End Try
        Try
            ' Only a non-empty ID from the row the grid lands on replaces _SelectionID. An empty
            ' or unreadable cell keeps the previous value.
            If qgResults.CurrentRow.Cells(1).Value.ToString <> "" Then _SelectionID = qgResults.CurrentRow.Cells(1).Value.ToString
        Catch
        End Try
        ' The flag is cleared last, so selection events raised during the move are all ignored by
        ' qgResults_SelectionChanged.
        _RemoteNav = False
    End Sub

End Class
