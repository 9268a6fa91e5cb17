' Fills the inquiry grid, qgResults, with one category of workflow records chosen from a tree
' node, or empties the grid when the root is chosen. TreeNodeSelect maps the choice string to a
' typed WebApiSyncCalls client and makes one blocking GetListOfRecords call. It binds the returned
' list through the shared __searchGridBindingSource, reports the outcome with DisplayStatus, moves
' to a row and then labels or hides columns by position. The root choice goes to NoSelection
' instead, which clears the grid and the selection and disables the print, refresh, output, add,
' inspect, change and delete commands. State shared with the rest of the form includes
' _SelectedTreeNode, _SelectionID, booUpdateRefresh and _HeldRefreshRow.
Imports System.Threading
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements ITerminator

    '-------------------------------------------------------------------------------'
    'Global Functions for populationg Inquiry window                               '
    '-------------------------------------------------------------------------------'
    Private Sub TreeNodeSelect(choice As String)
        ' There is one client variable per category. Each is created fresh inside its own Case and
        ' used for a single call, so none is reused from one selection to the next.
        Dim userApi As WebApiSyncCalls(Of HrwfUserDto)
        Dim queueApi As WebApiSyncCalls(Of HrwfQueueDto)
        Dim ruleApi As WebApiSyncCalls(Of HrwfRuleDto)
        Dim nodeApi As WebApiSyncCalls(Of HrwfNodeDto)
        Dim routeApi As WebApiSyncCalls(Of HrwfRouteDto)
        Dim groupApi As WebApiSyncCalls(Of HrwfGroupDto)
        Dim functionApi As WebApiSyncCalls(Of HrwfFunctionDto)
        Dim associationApi As WebApiSyncCalls(Of HrwfAssociationDto)
        ' i serves only as the counter for the node-category loop that hides trailing columns.
        Dim i As Integer

        ' The form stays disabled for the whole fetch and grid setup, so no second category can be
        ' chosen while the synchronous web call blocks. A failure while creating the cancellation
        ' source is ignored and the load goes on anyway.
        Try
            Enabled = False
            cncs = New CancellationTokenSource
            cnc = cncs.Token

        Catch ex As Exception
        End Try

        ' The root node has no list of its own. It takes an early exit, so it must re-enable the
        ' form itself, because the Refresh and Enabled = True at the end of the method are
        ' skipped.
        If (choice = "NodeRoot") Then
            _SelectedTreeNode = "NodeRoot"
            NoSelection()
            Enabled = True
            Exit Sub

        Else
            ' Any earlier row selection belongs to the previous category, so its ID is cleared
            ' before the new list loads. The choice is stored even when no Case below matches it,
            ' and such a string leaves the grid untouched apart from the final Refresh.
            _SelectionID = ""
            _SelectedTreeNode = choice
            ' Matching is by exact string, so a node name spelled differently from these Case
            ' labels falls through every branch.
            Select Case choice
                Case "NodeUsers"
                    ' Detaching the grid first drops the previous category's rows and columns,
                    ' whose record type differs, before the blocking call starts.
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    ' The message starts empty, so if the call returns False without filling it,
                    ' the status line is set to an empty string.
                    Dim message As String = ""
                    Dim list As List(Of HrwfUserDto) = Nothing
                    userApi = New WebApiSyncCalls(Of HrwfUserDto)()
                    ' The call returns success as a Boolean and hands back the list and any error
                    ' text through its last two arguments. With a UserDiNo of 7 the path is
                    ' "/hrwfusers/7", so only records under that value are requested.
                    Dim found As Boolean = userApi.GetListOfRecords(String.Format("/hrwfusers/{0}", TELTANORClass.UserDiNo), list, message)
                    ' The list is bound through the shared binding source whether or not the call
                    ' succeeded. After a failure the grid is therefore bound to whatever list came
                    ' back, possibly Nothing.
                    __searchGridBindingSource.DataSource = list
                    qgResults.DataSource = __searchGridBindingSource
                    ' Three outcomes reach the status line. A failed call shows the returned
                    ' message, success with an empty list shows "No records found.", and success
                    ' with, say, 12 items shows "12 record(s) found.".
                    If found Then
                        If (list.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", list.Count))
                        End If
                    Else
                        DisplayStatus(message)
                    End If

                    ' When booUpdateRefresh is set, the grid returns to the row held in
                    ' _HeldRefreshRow and the flag is cleared, so only this one reload restores
                    ' that row. Otherwise the first row is selected. If GoToRow throws, the catch
                    ' skips the clearing and the flag is still set for the next load.
                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch ex As Exception
                    End Try

                    ' Columns are addressed by position, so these labels depend on the order in
                    ' which the grid creates columns from HrwfUserDto's properties. Adding or
                    ' reordering properties shifts every label after the change. Indices 0 to 38
                    ' are touched. If the grid has fewer columns, the first missing index throws,
                    ' the catch ends the block, and earlier columns keep the labels already set.
                    Try
                        With qgResults
                            .Columns(0).HeaderText = "Di No"
                            .Columns(1).HeaderText = "User ID"
                            .Columns(2).HeaderText = "Name"
                            ' Hiding a column leaves it bound and in place and only turns off its
                            ' display, so the positions of later columns do not change.
                            .Columns(3).Visible = False
                            .Columns(4).HeaderText = "Notify"
                            .Columns(5).Visible = False
                            .Columns(6).HeaderText = "Absent"
                            .Columns(7).HeaderText = "Abs Notify"
                            .Columns(8).Visible = False
                            .Columns(9).HeaderText = "Disp Change"
                            .Columns(10).HeaderText = "Change Auth"
                            .Columns(11).HeaderText = "Delete Auth"
                            .Columns(12).Visible = False
                            .Columns(13).Visible = False
                            .Columns(14).Visible = False
                            .Columns(15).Visible = False
                            .Columns(16).Visible = False
                            .Columns(17).Visible = False
                            .Columns(18).Visible = False
                            .Columns(19).Visible = False
                            .Columns(20).Visible = False
                            .Columns(21).Visible = False
                            .Columns(22).Visible = False
                            .Columns(23).HeaderText = "Email"
                            .Columns(24).HeaderText = "Abs End Date"
                            .Columns(25).HeaderText = "Users"
                            .Columns(26).HeaderText = "Groups"
                            .Columns(27).HeaderText = "Queues"
                            .Columns(28).HeaderText = "Nodes"
                            .Columns(29).HeaderText = "Rules"
                            .Columns(30).HeaderText = "Routes"
                            .Columns(31).HeaderText = "Functions"
                            .Columns(32).HeaderText = "Associations"
                            .Columns(33).Visible = False
                            .Columns(34).HeaderText = "Super User"
                            .Columns(35).Visible = False
                            .Columns(36).HeaderText = "Audit Date"
                            .Columns(37).HeaderText = "Audit Time"
                            .Columns(38).HeaderText = "Audit ID"

                        End With

                    Catch ex As Exception
                    End Try

                ' Queues follow the same fetch, bind, status and row steps as users, against
                ' "/hrwfqueues/" with HrwfQueueDto.
                Case "NodeQueues"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim errorMessage As String = ""
                    Dim queues As List(Of HrwfQueueDto) = Nothing
                    queueApi = New WebApiSyncCalls(Of HrwfQueueDto)()
                    Dim found As Boolean = queueApi.GetListOfRecords(String.Format("/hrwfqueues/{0}", TELTANORClass.UserDiNo), queues, errorMessage)
                    ' As with users, the list is bound even when the call failed.
                    __searchGridBindingSource.DataSource = queues
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (queues.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", queues.Count))
                        End If
                    Else
                        DisplayStatus(errorMessage)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch ex As Exception
                    End Try

                    ' Twenty positions are set here, with 9 to 13 and 16 hidden. The labels follow
                    ' HrwfQueueDto's column order, just as the user labels follow HrwfUserDto's.
                    Try
                        With qgResults
                            .Columns(0).HeaderText = "Di No"
                            .Columns(1).HeaderText = "Queue ID"
                            .Columns(2).HeaderText = "Name"
                            .Columns(3).HeaderText = "Abbr"
                            .Columns(4).HeaderText = "Queue Type"
                            .Columns(5).HeaderText = "Default Notify"
                            .Columns(6).HeaderText = "Default Approval"
                            .Columns(7).HeaderText = "Auto Appproval"
                            .Columns(8).HeaderText = "Time Out Notify"
                            .Columns(9).Visible = False
                            .Columns(10).Visible = False
                            .Columns(11).Visible = False
                            .Columns(12).Visible = False
                            .Columns(13).Visible = False
                            .Columns(14).HeaderText = "Time Out Days"
                            .Columns(15).HeaderText = "Time Out User"
                            .Columns(16).Visible = False
                            .Columns(17).HeaderText = "Audit Date"
                            .Columns(18).HeaderText = "Audit Time"
                            .Columns(19).HeaderText = "Audit ID"

                        End With

                    Catch ex As Exception
                    End Try

                ' Rules use the same steps, with the path built on "/hrwfrules/" and the same
                ' UserDiNo.
                Case "NodeRules"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim errorMessage As String = ""
                    Dim rules As List(Of HrwfRuleDto) = Nothing
                    ruleApi = New WebApiSyncCalls(Of HrwfRuleDto)()
                    Dim found As Boolean = ruleApi.GetListOfRecords(String.Format("/hrwfrules/{0}", TELTANORClass.UserDiNo), rules, errorMessage)
                    __searchGridBindingSource.DataSource = rules
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (rules.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", rules.Count))
                        End If
                    Else
                        DisplayStatus(errorMessage)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch ex As Exception
                    End Try

                    ' Positions 0 to 17 are touched and 7 to 14 are hidden, which leaves the
                    ' identifying and evaluation fields up front and the audit fields at the end.
                    Try
                        With qgResults
                            .Columns(0).HeaderText = "Di No"
                            .Columns(1).HeaderText = "Rule ID"
                            .Columns(2).HeaderText = "Name"
                            .Columns(3).HeaderText = "Abbr"
                            .Columns(4).HeaderText = "Evaluate"
                            .Columns(5).HeaderText = "Evaluate Acct"
                            .Columns(6).HeaderText = "Evaluate Fields"
                            .Columns(7).Visible = False
                            .Columns(8).Visible = False
                            .Columns(9).Visible = False
                            .Columns(10).Visible = False
                            .Columns(11).Visible = False
                            .Columns(12).Visible = False
                            .Columns(13).Visible = False
                            .Columns(14).Visible = False
                            .Columns(15).HeaderText = "Audit Date"
                            .Columns(16).HeaderText = "Audit Time"
                            .Columns(17).HeaderText = "Audit ID"

                        End With

                    Catch ex As Exception
                    End Try

                ' Nodes use the same steps against "/hrwfnodes/".
                Case "NodeNodes"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim errorMessage As String = ""
                    Dim nodes As List(Of HrwfNodeDto) = Nothing
                    nodeApi = New WebApiSyncCalls(Of HrwfNodeDto)()
                    Dim found As Boolean = nodeApi.GetListOfRecords(String.Format("/hrwfnodes/{0}", TELTANORClass.UserDiNo), nodes, errorMessage)
                    __searchGridBindingSource.DataSource = nodes
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (nodes.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", nodes.Count))
                        End If
                    Else
                        DisplayStatus(errorMessage)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch ex As Exception

                    End Try

                    Try
                        With qgResults
                            .Columns(0).HeaderText = "Di No"
                            .Columns(1).HeaderText = "Node ID"
                            ' Position 2 is not set here, so it keeps whatever header and
                            ' visibility the grid gave it when binding.
                            .Columns(3).HeaderText = "Abbr"
                            .Columns(4).HeaderText = "Queue ID"
                            .Columns(5).HeaderText = "Rule ID"
                            .Columns(6).HeaderText = "Inactive"
                            .Columns(7).HeaderText = "Ignore"
                            .Columns(8).HeaderText = "Referral"
                            ' Instead of listing trailing positions, everything from 9 to the last
                            ' column is hidden, so this case adapts to any column count. With 15
                            ' columns, positions 9 to 14 (six columns) are hidden. With 9 or fewer
                            ' columns the loop body never runs.
                            For i = 9 To .ColumnCount - 1
                                .Columns(i).Visible = False
                            Next

                        End With
                    Catch ex As Exception
                    End Try

                ' Routes use the same steps against "/hrwfroutes/". Only positions 0 to 8 are
                ' touched below, with position 5 hidden.
                Case "NodeRoutes"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim errorMessage As String = ""
                    Dim routes As List(Of HrwfRouteDto) = Nothing
                    routeApi = New WebApiSyncCalls(Of HrwfRouteDto)()
                    Dim found As Boolean = routeApi.GetListOfRecords(String.Format("/hrwfroutes/{0}", TELTANORClass.UserDiNo), routes, errorMessage)
                    __searchGridBindingSource.DataSource = routes
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (routes.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", routes.Count))
                        End If
                    Else
                        DisplayStatus(errorMessage)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch ex As Exception

                    End Try

                    Try
                        With qgResults
                            .Columns(0).HeaderText = "Di No"
                            .Columns(1).HeaderText = "Route ID"
                            .Columns(2).HeaderText = "Name"
                            .Columns(3).HeaderText = "Abbr"
                            .Columns(4).HeaderText = "Group"
                            .Columns(5).Visible = False
                            .Columns(6).HeaderText = "Audit Date"
                            .Columns(7).HeaderText = "Audit Time"
                            .Columns(8).HeaderText = "Audit ID"

                        End With

                    Catch ex As Exception

                    End Try

                ' Groups use the same steps against "/hrwfgroups/". Positions 0 to 18 are touched
                ' below, with 7 to 15 hidden.
                Case "NodeGroups"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim errorMessage As String = ""
                    Dim groups As List(Of HrwfGroupDto) = Nothing
                    groupApi = New WebApiSyncCalls(Of HrwfGroupDto)()
                    Dim found As Boolean = groupApi.GetListOfRecords(String.Format("/hrwfgroups/{0}", TELTANORClass.UserDiNo), groups, errorMessage)
                    __searchGridBindingSource.DataSource = groups
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (groups.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", groups.Count))
                        End If
                    Else
                        DisplayStatus(errorMessage)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch ex As Exception
                    End Try

                    Try
                        With qgResults
                            .Columns(0).HeaderText = "Di No"
                            .Columns(1).HeaderText = "Group ID"
                            .Columns(2).HeaderText = "Name"
                            .Columns(3).HeaderText = "Abbr"
                            .Columns(4).HeaderText = "Default Queue"
                            .Columns(5).HeaderText = "Disable Global Beg"
                            .Columns(6).HeaderText = "Disable Global End"
                            .Columns(7).Visible = False
                            .Columns(8).Visible = False
                            .Columns(9).Visible = False
                            .Columns(10).Visible = False
                            .Columns(11).Visible = False
                            .Columns(12).Visible = False
                            .Columns(13).Visible = False
                            .Columns(14).Visible = False
                            .Columns(15).Visible = False
                            .Columns(16).HeaderText = "Audit Date"
                            .Columns(17).HeaderText = "Audit Time"
                            .Columns(18).HeaderText = "Audit ID"

                        End With

                    Catch ex As Exception
                    End Try

                ' Functions use the same fetch, bind, status and row steps, but no column headers
                ' are set afterwards, so the grid shows the columns exactly as binding produced
                ' them.
                Case "NodeFunctions"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim errorMessage As String = ""
                    Dim functions As List(Of HrwfFunctionDto) = Nothing
                    functionApi = New WebApiSyncCalls(Of HrwfFunctionDto)()
                    ' This path is built from GlobalAPICalls.GetLogonDistrict() rather than
                    ' TELTANORClass.UserDiNo. For example, a returned value of 3 gives
                    ' "/hrwffunctions/3".
                    Dim found As Boolean = functionApi.GetListOfRecords(String.Format("/hrwffunctions/{0}", GlobalAPICalls.GetLogonDistrict()), functions, errorMessage)
                    __searchGridBindingSource.DataSource = functions
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (functions.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", functions.Count))
                        End If
                    Else
                        DisplayStatus(errorMessage)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch ex As Exception

                    End Try

                ' Only this category guards the web call itself. An exception leaves found False
                ' and associations Nothing, and the exception's message is shown in the
                ' status.
                Case "NodeAssociations"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim errorMessage As String = ""
                    Dim associations As List(Of HrwfAssociationDto) = Nothing
                    associationApi = New WebApiSyncCalls(Of HrwfAssociationDto)()
                    Dim found As Boolean = False
                    Try
                        found = associationApi.GetListOfRecords(String.Format("/hrwfassociations/{0}", TELTANORClass.UserDiNo), associations, errorMessage)

                    Catch ex As Exception
                        errorMessage = ex.Message

                    End Try
                    ' After a caught exception associations is still Nothing, so the binding
                    ' source is given Nothing as its data source.
                    __searchGridBindingSource.DataSource = associations
                    qgResults.DataSource = __searchGridBindingSource
                    ' found stays False after an exception, so the status branch below shows the
                    ' exception text saved in errorMessage.
                    If (found) Then
                        If (associations.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", associations.Count))
                        End If
                    Else
                        DisplayStatus(errorMessage)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch ex As Exception

                    End Try

                    ' Positions 0 to 17 are touched, with 4 to 14 hidden, which leaves the
                    ' function ID, association type and association ID beside the audit fields.
                    Try
                        With qgResults
                            .Columns(0).HeaderText = "Di No"
                            .Columns(1).HeaderText = "Function ID"
                            .Columns(2).HeaderText = "Association Type"
                            .Columns(3).HeaderText = "Association ID"
                            .Columns(4).Visible = False
                            .Columns(5).Visible = False
                            .Columns(6).Visible = False
                            .Columns(7).Visible = False
                            .Columns(8).Visible = False
                            .Columns(9).Visible = False
                            .Columns(10).Visible = False
                            .Columns(11).Visible = False
                            .Columns(12).Visible = False
                            .Columns(13).Visible = False
                            .Columns(14).Visible = False
                            .Columns(15).HeaderText = "Audit Date"
                            .Columns(16).HeaderText = "Audit Time"
                            .Columns(17).HeaderText = "Audit ID"

                        End With

                    Catch ex As Exception

                    End Try

            End Select

        End If

        ' Every non-root choice reaches these lines, including a string that no Case matches. The
        ' grid is repainted and the form re-enabled only after binding, status and column setup
        ' have finished.
        qgResults.Refresh()
        Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the inquiry window to its empty state, with no data, no selected record and every
    ''' record command turned off.
    ''' </summary>
    Private Sub NoSelection()
        ' The data source is removed before ClearGrid, so the grid no longer holds the previous
        ' list's rows when it is cleared.
        qgResults.DataSource = Nothing
        Try
            ' A failure inside ClearGrid is swallowed so that the selection ID and command states
            ' below are still reset.
            qgResults.ClearGrid()

        Catch ex As Exception

        End Try

        ' Clearing the ID here matches the non-root path, so no stale record ID survives a change
        ' to the root node.
        _SelectionID = ""
        ' Each command has both a tsb and a tsm control. Both controls of every pair are disabled,
        ' so neither route can act on a grid with no records.
        tsbPrint.Enabled = False
        tsmPrint.Enabled = False
        tsbGridRefresh.Enabled = False
        tsmGridRefresh.Enabled = False
        tsbGridOutput.Enabled = False
        tsmGridOutput.Enabled = False
        tsbAddFrom.Enabled = False
        tsbAddNew.Enabled = False
        tsmAddFrom.Enabled = False
        tsmAddNew.Enabled = False
        tsbInspect.Enabled = False
        tsmInspect.Enabled = False
        tsbChange.Enabled = False
        tsmChange.Enabled = False
        tsbDelete.Enabled = False
        tsmDelete.Enabled = False
    End Sub


End Class
