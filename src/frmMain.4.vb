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
        Dim webApiSyncCalls As WebApiSyncCalls(Of HrwfUserDto)
        Dim webApiSyncCalls1 As WebApiSyncCalls(Of HrwfQueueDto)
        Dim webApiSyncCalls2 As WebApiSyncCalls(Of HrwfRuleDto)
        Dim webApiSyncCalls3 As WebApiSyncCalls(Of HrwfNodeDto)
        Dim webApiSyncCalls4 As WebApiSyncCalls(Of HrwfRouteDto)
        Dim webApiSyncCalls5 As WebApiSyncCalls(Of HrwfGroupDto)
        Dim webApiSyncCalls6 As WebApiSyncCalls(Of HrwfFunctionDto)
        Dim webApiSyncCalls7 As WebApiSyncCalls(Of HrwfAssociationDto)
        Dim startError As Exception
        Dim ex As Exception
        Dim ex12 As Exception
        Dim ex13 As Exception
        Dim ex14 As Exception
        Dim ex15 As Exception
        Dim ex16 As Exception
        Dim ex17 As Exception
        Dim i As Integer
        Dim e18 As Exception
        Dim ex110 As Exception
        Dim ex111 As Exception

        ' The form stays disabled for the whole fetch and grid setup, so no second category can be
        ' chosen while the synchronous web call blocks. A failure while creating the cancellation
        ' source is kept in startError and the load goes on anyway.
        Try
            Enabled = False
            cncs = New CancellationTokenSource
            cnc = cncs.Token

        Catch exception1 As Exception
            startError = exception1
        End Try

        ' The root node has no records of its own. It clears the grid and turns off the record
        ' actions instead. Enabled must be restored here because Exit Sub skips the restore at the
        ' end of the method.
        If (choice = "NodeRoot") Then
            _SelectedTreeNode = "NodeRoot"
            NoSelection()
            Enabled = True
            Exit Sub

        Else
            ' Any record chosen under the previous category is forgotten, so actions cannot act on
            ' an ID from another category. A choice matching no Case still updates both fields but
            ' leaves the grid as it was.
            _SelectionID = ""
            _SelectedTreeNode = choice
            Select Case choice
                Case "NodeUsers"
                    ' The previous category's rows are unbound before the new list arrives.
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim message As String = ""
                    Dim list As List(Of HrwfUserDto) = Nothing
                    webApiSyncCalls = New WebApiSyncCalls(Of HrwfUserDto)()
                    ' This is a synchronous call on the UI thread. The path is the category
                    ' segment plus the user's UserDiNo, e.g. "/hrwfusers/" and 12 give
                    ' "/hrwfusers/12". The list is bound even when the call fails. In that case
                    ' the returned message is shown and Count is not read.
                    Dim found As Boolean = webApiSyncCalls.GetListOfRecords(String.Format("/hrwfusers/{0}", TELTANORClass.UserDiNo), list, message)
                    __searchGridBindingSource.DataSource = list
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (list.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", list.Count))
                        End If
                    Else
                        DisplayStatus(message)
                    End If

                    ' After a refresh the grid goes back to the row held before it; otherwise it
                    ' starts at row 0. Any exception from GoToRow, such as on an empty grid, is
                    ' swallowed so column labelling still runs.
                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            ' The flag is cleared after one use, so only the refresh that set it
                            ' restores the old position. Every later selection starts at row 0.
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch exception9 As Exception
                        ex = exception9
                    End Try

                    ' Columns are addressed by position, so these indexes follow the property
                    ' order of HrwfUserDto as bound. Adding, removing or reordering DTO properties
                    ' shifts every label below. An index past the last column throws and is
                    ' swallowed. Columns handled before it keep their settings, and the rest keep
                    ' default headers and stay visible. With no list bound there are no columns,
                    ' and nothing is labelled.
                    Try
                        With qgResults
                            .Columns(0).HeaderText = "Di No"
                            .Columns(1).HeaderText = "User ID"
                            .Columns(2).HeaderText = "Name"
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

                    Catch exception10 As Exception
                        ex12 = exception10
                    End Try

                ' Queues follow the same sequence as users: clear, fetch, bind, status, row
                ' position, then labels by position.
                Case "NodeQueues"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim errorMessage As String = ""
                    Dim listOfRecords As List(Of HrwfQueueDto) = Nothing
                    webApiSyncCalls1 = New WebApiSyncCalls(Of HrwfQueueDto)()
                    Dim found As Boolean = webApiSyncCalls1.GetListOfRecords(String.Format("/hrwfqueues/{0}", TELTANORClass.UserDiNo), listOfRecords, errorMessage)
                    __searchGridBindingSource.DataSource = listOfRecords
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (listOfRecords.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", listOfRecords.Count))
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

                    Catch exception11 As Exception
                        ex13 = exception11
                    End Try

                    ' These indexes follow the HrwfQueueDto property order. Index 19 is the last
                    ' one labelled.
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

                    Catch exception12 As Exception
                        ex14 = exception12
                    End Try

                ' Rules are fetched from "/hrwfrules/" with the same UserDiNo suffix.
                Case "NodeRules"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim str3 As String = ""
                    Dim listOfRecords1 As List(Of HrwfRuleDto) = Nothing
                    webApiSyncCalls2 = New WebApiSyncCalls(Of HrwfRuleDto)()
                    Dim found As Boolean = webApiSyncCalls2.GetListOfRecords(String.Format("/hrwfrules/{0}", TELTANORClass.UserDiNo), listOfRecords1, str3)
                    __searchGridBindingSource.DataSource = listOfRecords1
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (listOfRecords1.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", listOfRecords1.Count))
                        End If
                    Else
                        DisplayStatus(str3)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch exception13 As Exception
                        ex15 = exception13
                    End Try

                    ' These indexes follow the HrwfRuleDto property order. Columns 7 to 14 are
                    ' hidden, and the three audit columns close the list.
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

                    Catch exception14 As Exception
                        ex16 = exception14
                    End Try

                ' Nodes use the same fetch and status sequence as the other categories.
                Case "NodeNodes"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim str4 As String = ""
                    Dim listOfRecords2 As List(Of HrwfNodeDto) = Nothing
                    webApiSyncCalls3 = New WebApiSyncCalls(Of HrwfNodeDto)()
                    Dim found As Boolean = webApiSyncCalls3.GetListOfRecords(String.Format("/hrwfnodes/{0}", TELTANORClass.UserDiNo), listOfRecords2, str4)
                    __searchGridBindingSource.DataSource = listOfRecords2
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (listOfRecords2.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", listOfRecords2.Count))
                        End If
                    Else
                        DisplayStatus(str4)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch exception15 As Exception
                        ex17 = exception15

                    End Try

                    ' Column 2 is not touched, so it keeps the header that binding gives it.
                    Try
                        With qgResults
                            .Columns(0).HeaderText = "Di No"
                            .Columns(1).HeaderText = "Node ID"
                            .Columns(3).HeaderText = "Abbr"
                            .Columns(4).HeaderText = "Queue ID"
                            .Columns(5).HeaderText = "Rule ID"
                            .Columns(6).HeaderText = "Inactive"
                            .Columns(7).HeaderText = "Ignore"
                            .Columns(8).HeaderText = "Referral"
                            ' This is the only category that hides by range. Every column from 9
                            ' to the end is hidden, so any property later added to HrwfNodeDto
                            ' stays hidden too. With fewer than 10 columns the loop does not run.
                            For i = 9 To .ColumnCount - 1
                                .Columns(i).Visible = False
                            Next

                        End With
                    Catch exception16 As Exception
                        e18 = exception16
                    End Try

                ' Routes use the same fetch and status sequence as the other categories.
                Case "NodeRoutes"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim str5 As String = ""
                    Dim listOfRecords3 As List(Of HrwfRouteDto) = Nothing
                    webApiSyncCalls4 = New WebApiSyncCalls(Of HrwfRouteDto)()
                    Dim found As Boolean = webApiSyncCalls4.GetListOfRecords(String.Format("/hrwfroutes/{0}", TELTANORClass.UserDiNo), listOfRecords3, str5)
                    __searchGridBindingSource.DataSource = listOfRecords3
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (listOfRecords3.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", listOfRecords3.Count))
                        End If
                    Else
                        DisplayStatus(str5)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch exception17 As Exception
                        ex110 = exception17

                    End Try

                    ' These indexes follow the HrwfRouteDto property order. Only column 5 is
                    ' hidden.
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

                    Catch exception18 As Exception
                        ex111 = exception18

                    End Try

                ' Groups use the same fetch and status sequence as the other categories.
                Case "NodeGroups"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim str6 As String = ""
                    Dim listOfRecords4 As List(Of HrwfGroupDto) = Nothing
                    webApiSyncCalls5 = New WebApiSyncCalls(Of HrwfGroupDto)()
                    Dim found As Boolean = webApiSyncCalls5.GetListOfRecords(String.Format("/hrwfgroups/{0}", TELTANORClass.UserDiNo), listOfRecords4, str6)
                    __searchGridBindingSource.DataSource = listOfRecords4
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (listOfRecords4.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", listOfRecords4.Count))
                        End If
                    Else
                        DisplayStatus(str6)
                    End If

                    ' ex12 is shared with the users branch. Only one Case runs per call, so
                    ' reusing it changes nothing.
                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch exception19 As Exception
                        ex12 = exception19
                    End Try

                    ' These indexes follow the HrwfGroupDto property order. Columns 7 to 15 are
                    ' hidden.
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

                    Catch exception20 As Exception
                        ex13 = exception20
                    End Try

                ' This is the only category keyed by the logon district from GlobalAPICalls rather
                ' than UserDiNo.
                Case "NodeFunctions"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim str7 As String = ""
                    Dim listOfRecords5 As List(Of HrwfFunctionDto) = Nothing
                    webApiSyncCalls6 = New WebApiSyncCalls(Of HrwfFunctionDto)()
                    Dim found As Boolean = webApiSyncCalls6.GetListOfRecords(String.Format("/hrwffunctions/{0}", GlobalAPICalls.GetLogonDistrict()), listOfRecords5, str7)
                    __searchGridBindingSource.DataSource = listOfRecords5
                    qgResults.DataSource = __searchGridBindingSource
                    If found Then
                        If (listOfRecords5.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", listOfRecords5.Count))
                        End If
                    Else
                        DisplayStatus(str7)
                    End If

                    ' No column setup follows for functions. The grid shows every bound column
                    ' under the header binding gives it.
                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch exception21 As Exception
                        ex14 = exception21

                    End Try

                ' Only this category guards the web call itself. An exception leaves flag False
                ' and listOfRecords6 Nothing, and the exception's message is shown in the
                ' status.
                Case "NodeAssociations"
                    qgResults.DataSource = Nothing
                    DisplayStatus("Searching...")
                    Dim str8 As String = ""
                    Dim listOfRecords6 As List(Of HrwfAssociationDto) = Nothing
                    webApiSyncCalls7 = New WebApiSyncCalls(Of HrwfAssociationDto)()
                    Dim flag As Boolean = False
                    Try
                        flag = webApiSyncCalls7.GetListOfRecords(String.Format("/hrwfassociations/{0}", TELTANORClass.UserDiNo), listOfRecords6, str8)

                    Catch exception22 As Exception
                        Dim exception1 As Exception = exception22
                        str8 = exception22.Message

                    End Try
                    ' When the call failed, Nothing is bound here, which leaves the grid without
                    ' rows.
                    __searchGridBindingSource.DataSource = listOfRecords6
                    qgResults.DataSource = __searchGridBindingSource
                    If (flag) Then
                        If (listOfRecords6.Count <= 0) Then
                            DisplayStatus("No records found.")
                        Else
                            DisplayStatus(String.Format("{0} record(s) found.", listOfRecords6.Count))
                        End If
                    Else
                        DisplayStatus(str8)
                    End If

                    Try
                        If (booUpdateRefresh) Then
                            qgResults.GoToRow(_HeldRefreshRow)
                            booUpdateRefresh = False

                        Else
                            qgResults.GoToRow(0)
                        End If

                    Catch exception23 As Exception
                        Dim exception4 As Exception = exception23

                    End Try

                    ' These indexes follow the HrwfAssociationDto property order. Columns 4 to 14
                    ' are hidden.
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

                    Catch exception24 As Exception
                        Dim exception5 As Exception = exception24

                    End Try

            End Select

        End If

        ' The grid is repainted after headers and visibility have changed, and input is then
        ' allowed again. A category whose status step throws outside its Try blocks never reaches
        ' this point, and the form stays disabled.
        qgResults.Refresh()
        Enabled = True
    End Sub

    ''' <summary>
    ''' Puts the screen into its no-category state. The grid is emptied and every record action is
    ''' turned off, since there is no row for them to act on.
    ''' </summary>
    Private Sub NoSelection()
        qgResults.DataSource = Nothing
        ' An exception from ClearGrid is ignored, so the action buttons and menu items are still
        ' disabled.
        Try
            qgResults.ClearGrid()

        Catch exception1 As Exception

        End Try

        _SelectionID = ""
        ' Each toolbar button is paired with its menu item, and both must be switched together so
        ' the menu and toolbar never disagree.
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
