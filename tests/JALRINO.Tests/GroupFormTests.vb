Imports JALRINO.Tests.ProgramFixture
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay

''' <summary>The group form's jobs, opened from the main window as LaunchDataForm opens it, against the API stand-in.</summary>
<Collection("Program")>
Public Class GroupFormTests
    Inherits ProgramTest

    ''' <summary>
    ''' The padded user ids of GINSPECT test that such users still show. The tour moves through the
    ''' combo, Last, and Previous, and checks both grids at each stop.
    ''' </summary>
    <Fact>
    Public Sub InspectShowsTheGroupReadOnlyAndMovesThroughTheList()
        AddGroup("GINSPECT", {"CLARK   ", "DAVIS   "}, {})
        Dim f As frmGroupData = Open(Function() MainWindow.tsbInspect, "HRSTAFF")
        ' Reads the id, name, abbreviation, default queue and status mode in one UI call.
        Assert.Equal({"HRSTAFF", "HR Staff", "HR", "HRQ", "Inspect"}, Ui(Function() {f.txtGroup.Text, f.txtName.Text, f.txtNameAbbr.Text, CStr(f.cboDeftQueue.SelectedValue), f.ssMessage.Items("tslMode").Text}))
        Assert.False(Ui(Function() f.chkDisableGlobalBeg.Checked OrElse f.chkDisableGlobalEnd.Checked))
        Assert.Equal({"User ID", "Primary Flag", "Queue ID", "Implied Queue Flag", "Change Authority", "Delete Authority"}, Ui(Function() f.qgUserGroup.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray()))
        ' Each user row reads "id - name" for the user, then the primary flag, "queue - name", the
        ' implied-queue flag, and the change and delete authorities.
        Assert.Equal({"ADAMS    - Ann Adams|True|HRQ      - HR Review Queue|False|True|False", "BAKER    - Bob Baker|True|HRQ      - HR Review Queue|False|True|False"}, Shown(f.qgUserGroup))
        Assert.Equal({"RTHR     - HR Review Route|REQNEW   - Request New Position", "RTHR     - HR Review Route|REPL     - Replacement"}, Shown(f.qgGrpRoutes))
        Assert.False(Ui(Function() f.tsbSave.Enabled OrElse f.txtName.Editable OrElse f.qgUserGroup.Editable OrElse f.tsGrid.Enabled))

        ' The Groups combo picks a group; users whose ids come padded still show.
        Ui(Sub() f.cboPeers.SelectedValue = "GINSPECT")
        Assert.Equal("GINSPECT", Ui(Function() f.txtGroup.Text))
        ' The padded ids show in the same "id - name" form as unpadded ones. With no queue set,
        ' the queue cell is empty.
        Assert.Equal({"CLARK    - Cora Clark|False||False|False|False", "DAVIS    - Dan Davis|False||False|False|False"}, Shown(f.qgUserGroup))
        Assert.Empty(Shown(f.qgGrpRoutes))
        Ui(Sub() ClickItem(f.tsmLast))
        Assert.Equal({"PAYROLL", "Payroll Staff", "PAYQ"}, Ui(Function() {f.txtGroup.Text, f.txtName.Text, CStr(f.cboDeftQueue.SelectedValue)}))
        ' PAYROLL, the last group, has Disable Global End ticked.
        Assert.True(Ui(Function() f.chkDisableGlobalEnd.Checked))
        Assert.Equal(3, Shown(f.qgUserGroup).Length)
        ' Previous from PAYROLL lands on HRSTAFF.
        Ui(Sub() ClickItem(f.tsbPrevious))
        Assert.Equal({"HRSTAFF", "HR Staff"}, Ui(Function() {f.txtGroup.Text, f.txtName.Text}))
        Assert.Equal(2, Shown(f.qgGrpRoutes).Length)
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub CombosListTheApiRecordsAndPrintSavesTheForm()
        Dim f As frmGroupData = Open(Function() MainWindow.tsbInspect, "HRSTAFF")
        ' Listed reads each combo column's list through its DefaultView; a list starts with a
        ' blank entry.
        Assert.Equal({"", "ADAMS    - Ann Adams", "BAKER    - Bob Baker", "CLARK    - Cora Clark", "DAVIS    - Dan Davis"}, Listed(f.qgUserGroup.Columns("UserID")))
        Assert.Contains("PAYQ     - Payroll Queue", Listed(f.qgUserGroup.Columns("QueueID1")))
        Assert.Equal({"", "RTHR     - HR Review Route", "RTPAY    - Payroll Route"}, Listed(f.qgGrpRoutes.Columns("RouteID")))
        Assert.Contains("DOCDEL   - Document Delivery", Listed(f.qgGrpRoutes.Columns("FunctionID")))
        ' The default-queue list offers $GROUP as well as the queues.
        Assert.Contains("$GROUP", Ui(Function() CType(f.cboDeftQueue.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Description"))).ToArray()))

        Ui(Sub() ClickItem(f.tsbPrintForm))
        ' Exactly one image of this form may be in the user's Prints folder after the print.
        Assert.Single(Directory.GetFiles(Path.Combine(DataPath, "HRCLERK", "Prints"), "frmGroupData-*.png"))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub ChangeSavesTheFieldsAndBothGridsThroughTheApi()
        AddGroup("GCHANGE", {"ADAMS", "BAKER", "CLARK"}, {"RTHR|REQNEW"})
        Dim f As frmGroupData = Open(Function() MainWindow.tsbChange, "GCHANGE")
        Assert.Equal("Change", Ui(Function() f.ssMessage.Items("tslMode").Text))
        ' Users start as ADAMS, BAKER, CLARK. Moving row 2 up gives ADAMS, CLARK, BAKER. Deleting
        ' row 0 gives CLARK, BAKER, and moving row 0 down gives BAKER, CLARK; DAVIS is then picked
        ' into the new row.
        Ui(Sub()
               f.txtName.Text = "Changed group"
               f.chkDisableGlobalEnd.Checked = True
               f.cboDeftQueue.SelectedValue = "PAYQ"
               f.qgUserGroup.CurrentCell = f.qgUserGroup(0, 2)
               ClickItem(f.tsbMoveUp)
               f.qgUserGroup.CurrentCell = f.qgUserGroup(0, 0)
               ClickItem(f.tsbDelete)
               ClickItem(f.tsbMoveDown)
           End Sub)
        Pick(f.qgUserGroup, 0, "DAVIS")
        ' Routes start as RTHR|REQNEW. RTPAY goes into the new row 1 with EXTRA as its function,
        ' and moving row 1 up gives RTPAY EXTRA first.
        Pick(f.qgGrpRoutes, 0, "RTPAY")
        Pick(f.qgGrpRoutes, 1, "EXTRA", 1)
        Ui(Sub()
               f.qgGrpRoutes.CurrentCell = f.qgGrpRoutes(0, 1)
               ClickItem(f.tsbMoveUp2)
           End Sub)
        Ui(Sub() ClickItem(f.tsbSave))
        Assert.Equal("Update Successful", Ui(Function() f.tslGroup.Text))

        Dim saved As HrwfGroupDto = Group("GCHANGE")
        ' Disable Global End comes back from the API as MiscFlag02.
        Assert.Equal({"Changed group", "PAYQ", "True"}, {saved.Name, saved.QueueId, saved.MiscFlag02.ToString()})
        ' The save numbers users from 1 in grid order: BAKER 1, CLARK 2, DAVIS 3.
        Assert.Equal({"BAKER 1", "CLARK 2", "DAVIS 3"}, saved.HrwfUserGroup.Select(Function(u) u.UserId & " " & u.SeqNo))
        Assert.Equal({"RTPAY EXTRA 1", "RTHR REQNEW 2"}, saved.HrwfFuncRoute.Select(Function(r) r.RouteId & " " & r.FunctionId & " " & r.SeqNo))
        ' The main window's results show the new name in column 2, and the form stays on GCHANGE.
        Assert.Contains("Changed group", Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray()))
        Assert.Equal("GCHANGE", Ui(Function() f.txtGroup.Text))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub ClicksOnTheNewRowsDropDownOpenItsListAndTheUserPickedIsSaved()
        AddGroup("GCLICK", {"ADAMS", "BAKER"}, {})
        Dim f As frmGroupData = Open(Function() MainWindow.tsbChange, "GCLICK")
        ' Recomputed on every call: a point 8 pixels inside the right edge of the new row's first
        ' cell, at mid-height, where the drop-down arrow is.
        Dim arrow As Func(Of Point) = Function()
                                          Dim cell As Rectangle = f.qgUserGroup.GetCellDisplayRectangle(0, f.qgUserGroup.NewRowIndex, False)
                                          Return New Point(cell.Right - 8, cell.Top + cell.Height \ 2)
                                      End Function
        Dim dropped As Func(Of Boolean) = Function() Ui(Function() TypeOf f.qgUserGroup.EditingControl Is ComboBox AndAlso CType(f.qgUserGroup.EditingControl, ComboBox).DroppedDown)
        MouseClick(f.qgUserGroup, arrow)
        ' The list is expected open only after the second click.
        MouseClick(f.qgUserGroup, arrow)
        WaitFor(dropped)
        ' Closed with Escape and edited again with F2, the row's list opens on a click on its arrow, in the editor the click takes the focus to.
        Xdo("key", "Escape")
        WaitFor(Function() Not dropped())
        Xdo("key", "F2")
        Dim editor As Control = Nothing
        ' Waits for the grid to create its editor and keeps that editor, so the next click targets
        ' it.
        WaitFor(Function()
                    editor = Ui(Function() f.qgUserGroup.EditingControl)
                    Return editor IsNot Nothing
                End Function)
        MouseClick(editor, Function() New Point(editor.Width - 8, editor.Height \ 2))
        WaitFor(dropped)
        ' Closes the list before PickInCell sets the value in the row being edited.
        Ui(Sub() CType(editor, ComboBox).DroppedDown = False)
        PickInCell(f.qgUserGroup, 0, Ui(Function() f.qgUserGroup.CurrentCell.RowIndex), "CLARK")
        Settle()
        Ui(Sub() ClickItem(f.tsbSave))
        ' The user picked by clicks is saved after the existing two.
        Assert.Equal({"ADAMS", "BAKER", "CLARK"}, Group("GCLICK").HrwfUserGroup.Select(Function(u) u.UserId))
        CloseForm(f)
    End Sub

    ''' <summary>
    ''' Cancel on Next keeps the record and its edit. Yes on a combo pick with a blank name fails
    ''' validation and stays on GASK. Yes on the menu's Next saves and moves. No on Close discards
    ''' the edit on the next record.
    ''' </summary>
    <Fact>
    Public Sub ChangesAreAskedForOnMovingAndClosing()
        AddGroup("GASK", {"ADAMS"}, {})
        Dim f As frmGroupData = Open(Function() MainWindow.tsbChange, "GASK")
        Ui(Sub() f.txtName.Text = "Not kept")
        StartUi(Sub() ClickItem(f.tsbNext))
        Assert.Equal("You have unsaved changes in this form. Do you want to save them before moving to another record?", AnswerMessageBox("Cancel"))
        Assert.Equal({"GASK", "Not kept"}, Ui(Function() {f.txtGroup.Text, f.txtName.Text}))
        Ui(Sub() f.txtName.Text = "")
        StartUi(Sub() f.cboPeers.SelectedValue = "HRSTAFF")
        AnswerMessageBox("Yes")
        ' The validation box is answered OK; its text ends with the failed rule.
        Assert.EndsWith("Group Name is Blank", AnswerMessageBox("OK"))
        Assert.Equal("GASK", Ui(Function() f.txtGroup.Text))
        Ui(Sub() f.txtName.Text = "Not kept")

        StartUi(Sub() ClickItem(f.tsmNext))
        AnswerMessageBox("Yes")
        ' The Yes saved GASK before the form moved on.
        WaitFor(Function() Ui(Function() f.txtGroup.Text) <> "GASK")
        Assert.Equal("Not kept", Group("GASK").Name)

        Dim nextId As String = Ui(Function() f.txtGroup.Text)
        Ui(Sub() f.txtName.Text = "Not saved")
        StartUi(Sub() ClickItem(f.tsbClose))
        Assert.Contains("unsaved changes", AnswerMessageBox("No"))
        WaitFor(Function() OpenForm("frmGroupData") Is Nothing)
        Assert.NotEqual("Not saved", Group(nextId).Name)
        ' No discarded the edit on the record the form moved to, and the form closed back into
        ' Lookup mode.
        Assert.Equal(Program_Modes.Lookup, MainWindow.ProgMode)
    End Sub

    <Fact>
    Public Sub SaveAndCloseSavesAndClosesTheForm()
        AddGroup("GSAVECLOSE", {"ADAMS"}, {})
        Dim f As frmGroupData = Open(Function() MainWindow.tsbChange, "GSAVECLOSE")
        Ui(Sub() f.txtNameAbbr.Text = "SC")
        ' The menu's Save and Close saves the abbreviation and closes without asking.
        Ui(Sub() ClickItem(f.tsmSaveClose))
        WaitFor(Function() OpenForm("frmGroupData") Is Nothing)
        Assert.Equal("SC", Group("GSAVECLOSE").NameAbbr)
        Assert.Equal(Program_Modes.Lookup, MainWindow.ProgMode)
    End Sub

    <Fact>
    Public Sub AddNewPostsTheGroup()
        Dim f As frmGroupData = Open(Function() MainWindow.tsbAddNew)
        Assert.Equal({"Add", "", ""}, Ui(Function() {f.ssMessage.Items("tslMode").Text, f.txtGroup.Text, f.txtName.Text}))
        Ui(Sub()
               f.txtGroup.Text = "GADDNEW"
               f.txtName.Text = "Added group"
               f.cboDeftQueue.SelectedValue = "$GROUP"
           End Sub)
        Pick(f.qgUserGroup, 0, "BAKER")
        Pick(f.qgGrpRoutes, 0, "RTHR")
        ' Picks DOCDEL as row 0's function after RTHR was put into the new row.
        Pick(f.qgGrpRoutes, 1, "DOCDEL", 0)
        Ui(Sub() ClickItem(f.tsbSave))
        Assert.Equal("Added record with Id: GADDNEW", Ui(Function() f.tslGroup.Text))

        Dim added As HrwfGroupDto = Group("GADDNEW")
        Assert.Equal({"Added group", "$GROUP"}, {added.Name, added.QueueId})
        Assert.Equal({"BAKER 1"}, added.HrwfUserGroup.Select(Function(u) u.UserId & " " & u.SeqNo))
        Assert.Equal({"RTHR DOCDEL 1"}, added.HrwfFuncRoute.Select(Function(r) r.RouteId & " " & r.FunctionId & " " & r.SeqNo))
        ' The main window's results show the new id in column 1.
        Assert.Contains("GADDNEW", Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub AddFromStartsFromTheSelectedGroupInItsOrder()
        ' Eleven users, U01 to U11. In text order, sequence 10 and 11 would sort between 1 and 2,
        ' so the copy's matching order shows the sequences are handled as numbers.
        Dim users As String() = Enumerable.Range(1, 11).Select(Function(i) "U" & i.ToString("00")).ToArray()
        AddGroup("GFROM", users, {"RTPAY|EXTRA"})
        Dim f As frmGroupData = Open(Function() MainWindow.tsbAddFrom, "GFROM")
        ' Add From starts with a blank id and the source group's name, queue, users and routes.
        Assert.Equal({"Add", "", "Group GFROM"}, Ui(Function() {f.ssMessage.Items("tslMode").Text, f.txtGroup.Text, f.txtName.Text}))
        Ui(Sub() f.txtGroup.Text = "GFROMCOPY")
        Ui(Sub() ClickItem(f.tsbSave))
        Assert.Equal("Added record with Id: GFROMCOPY", Ui(Function() f.tslGroup.Text))

        Dim copy As HrwfGroupDto = Group("GFROMCOPY")
        Assert.Equal({"Group GFROM", "HRQ"}, {copy.Name, copy.QueueId})
        Assert.Equal(users, copy.HrwfUserGroup.Select(Function(u) u.UserId))
        Assert.Equal({"RTPAY EXTRA 1"}, copy.HrwfFuncRoute.Select(Function(r) r.RouteId & " " & r.FunctionId & " " & r.SeqNo))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub ValidationStopsTheSaveWithItsMessage()
        Dim f As frmGroupData = Open(Function() MainWindow.tsbAddNew)
        ' Each step fixes the previous refusal, so the next save fails on the next rule: blank id,
        ' then blank name, then no users.
        Dim steps As New List(Of KeyValuePair(Of Action, String)) From {
            New KeyValuePair(Of Action, String)(Sub() Return, "Group ID is Blank"),
            New KeyValuePair(Of Action, String)(Sub() f.txtGroup.Text = "GINVALID", "Group Name is Blank"),
            New KeyValuePair(Of Action, String)(Sub() f.txtName.Text = "Invalid group", "At least one entry is required for Users.")}
        For Each [step] In steps
            Ui([step].Key)
            StartUi(Sub() ClickItem(f.tsbSave))
            Assert.Equal("Validation failed on one or more required fields." & vbCrLf & [step].Value, AnswerMessageBox("OK"))
        Next
        Pick(f.qgUserGroup, 0, "ADAMS")
        Pick(f.qgGrpRoutes, 0, "RTHR")
        StartUi(Sub() ClickItem(f.tsbSave))
        ' A route picked without a function is refused.
        Assert.Equal("Validation failed on one or more required fields." & vbCrLf & "If Route ID is selected, Function ID is required", AnswerMessageBox("OK"))
        Assert.Null(Group("GINVALID"))
        StartUi(Sub() ClickItem(f.tsbClose))
        AnswerMessageBox("No")
        WaitFor(Function() OpenForm("frmGroupData") Is Nothing)
    End Sub

    <Fact>
    Public Sub AFormThatCannotLoadSaysSoAndGivesTheMainWindowBack()
        ClickNode("NodeGroups")
        SelectRecord("HRSTAFF")
        ' With the client pointed at another address, opening the form fails with a message, and
        ' the main window comes back in Lookup mode with no form open.
        TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl("http://127.0.0.1:9", "TESTER")
        Try
            StartUi(Sub() ClickItem(MainWindow.tsbChange))
            Assert.StartsWith("Unable to open the group form.", AnswerMessageBox("OK"))
        Finally
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl(ApiUrl, "HRCLERK")
        End Try
        Assert.True(Ui(Function() MainWindow.treeMain.Enabled AndAlso MainWindow.ProgMode = Program_Modes.Lookup))
        Assert.Null(OpenForm("frmGroupData"))

        ' A record the form can show only in part opens with the reason in the status.
        AddGroup("GNOUSER", {Nothing}, {})
        Try
            Dim f As frmGroupData = Open(Function() MainWindow.tsbInspect, "GNOUSER")
            Assert.Contains("Object reference", Ui(Function() f.tslGroup.Text))
            CloseForm(f)
        Finally
            ' The group with no user id is deleted whatever the outcome.
            Call New WebApiSyncCalls(Of HrwfGroupDto)().DeleteSingleRecord("/hrwfgroups/1/GNOUSER", "")
        End Try
    End Sub

    ''' <summary>Selects the Groups node (and a group) and opens the form with a main window item.</summary>
    Friend Shared Function Open(item As Func(Of ToolStripItem), Optional groupId As String = Nothing) As frmGroupData
        ClickNode("NodeGroups")
        ' Without an id, as for Add New, the current selection is left alone.
        If groupId IsNot Nothing Then SelectRecord(groupId)
        Ui(Sub() ClickItem(item()))
        ' Lets the form finish opening before it is looked up.
        Settle()
        Return CType(OpenForm("frmGroupData"), frmGroupData)
    End Function

    Private Shared Sub CloseForm(f As frmGroupData)
        Ui(Sub() ClickItem(f.tsbClose))
        WaitFor(Function() OpenForm("frmGroupData") Is Nothing)
        Assert.Equal(Program_Modes.Lookup, MainWindow.ProgMode)
    End Sub

    ''' <summary>The grid's rows as the user sees them, cells joined with "|".</summary>
    Private Shared Function Shown(grid As DataGridView) As String()
        ' The new row is skipped. FormattedValue gives what the cell shows, such as "id - name"
        ' for combo cells, rather than the stored id.
        Return Ui(Function() grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.FormattedValue)))).ToArray())
    End Function

    Private Shared Function Listed(column As DataGridViewColumn) As String()
        Return Ui(Function() CType(CType(column, DataGridViewComboBoxColumn).DataSource, DataTable).DefaultView.Cast(Of DataRowView).Select(Function(r) CStr(r("Description"))).ToArray())
    End Function

    ''' <summary>Picks a value from a combo cell's list as the user does, in the given row or the new row.</summary>
    Private Shared Sub Pick(grid As DataGridView, column As Integer, value As String, Optional row As Integer = -1)
        Ui(Sub()
               ' Focuses the grid before a cell is made current and edited. A row below 0 means
               ' the new row.
               grid.Focus()
               grid.CurrentCell = grid(column, If(row < 0, grid.NewRowIndex, row))
               grid.BeginEdit(True)
               CType(grid.EditingControl, ComboBox).SelectedValue = value
               grid.EndEdit()
           End Sub)
    End Sub

    Friend Shared Sub AddGroup(id As String, users As String(), routes As String())
        ' Each group made here is named "Group " plus its id, with abbreviation G and queue HRQ.
        Dim group As New HrwfGroupDto With {.GroupId = id, .Name = "Group " & id, .NameAbbr = "G", .QueueId = "HRQ"}
        ' User sequences come from position, as text starting at "1"; route sequences come from
        ' position as numbers. A route is given as "route|function".
        group.HrwfUserGroup.AddRange(users.Select(Function(u, i) New HrwfUserGroupDto With {.UserId = u, .SeqNo = (i + 1).ToString()}))
        group.HrwfFuncRoute.AddRange(routes.Select(Function(r, i) New HrwfFuncRouteDto With {.RouteId = r.Split("|"c)(0), .FunctionId = r.Split("|"c)(1), .SeqNo = i + 1}))
        Dim added As HrwfGroupDto = Nothing
        Assert.True(New WebApiSyncCalls(Of HrwfGroupDto)().AddSingleRecord("/hrwfgroups/1", added, "", group))
    End Sub

    Friend Shared Function Group(id As String) As HrwfGroupDto
        ' Gives Nothing when the id is absent, which the Null checks rely on.
        Return ApiRecords(Of HrwfGroupDto)("/hrwfgroups/1").FirstOrDefault(Function(g) g.GroupId = id)
    End Function
End Class
