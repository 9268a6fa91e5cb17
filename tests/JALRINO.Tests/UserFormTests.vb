Imports JALRINO.Tests.ProgramFixture
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay

''' <summary>The user form's jobs, opened from the main window's Users node, against the API stand-in.</summary>
<Collection("Program")>
Public Class UserFormTests
    Inherits ProgramTest

    ''' <summary>
    ''' The first user is opened in Inspect mode. The test checks its fields, flags and both grids,
    ''' then that the form is read-only. It then moves with the toolbar, the menu and the peer
    ''' combo; each move must select the same user in the main grid.
    ''' </summary>
    <Fact>
    Public Sub InspectShowsTheUserReadOnlyAndNavigationMovesTheMainGrid()
        Dim form As frmUserData = Open("ADAMS", MainWindow.tsbInspect)
        Try
            Assert.Equal("Inspect", Mode(form))
            Assert.Equal({"ADAMS", "E", "ann.adams@lakeside.example"}, Ui(Function() {CStr(form.cboUser.SelectedValue), CStr(form.cboNotifyMethod.SelectedValue), form.txtNotifyAddress.Text}))
            ' The eight check boxes are compared as one array, so a wrong flag shows up as a
            ' position in that array.
            Assert.Equal({False, False, True, True, True, False, True, True}, Ui(Function() {form.chkAbsent.Checked, form.chkAbsentNotify.Checked, form.chkSuperUser.Checked, form.chkChgLog.Checked,
                                                                                              form.chkChangeReq.Checked, form.chkDeleteReq.Checked, form.chkMaintUsers.Checked, form.chkMaintAssociations.Checked}))
            Assert.Equal({"HRSTAFF|True|HRQ|False|True|False"}, Rows(form.qgGroups))
            Assert.Equal({"HRQ|Y|@|Y|N", "APPRQ|N|D|N|N"}, Rows(form.qgQueues))
            ' Read-only is shown by the read-only grids, a disabled Save, a disabled user combo,
            ' and chkAbsent no longer toggling on click.
            Assert.True(Ui(Function() form.qgGroups.ReadOnly AndAlso form.qgQueues.ReadOnly AndAlso Not form.tsbSave.Enabled AndAlso Not form.cboUser.Enabled AndAlso Not form.chkAbsent.AutoCheck))

            ' Moving reloads both grids for the new user, which is why the group and queue rows
            ' below differ from the first user's.
            Ui(Sub() ClickItem(form.tsbNext))
            Assert.Equal({"BAKER", "BAKER"}, {Ui(Function() CStr(form.cboUser.SelectedValue)), MainRowId()})
            Assert.Equal({"HRSTAFF|True|HRQ|False|True|True", "PAYROLL|False|PAYQ|False|True|True"}, Rows(form.qgGroups))
            Assert.Equal({"HRQ|N|@|N|N"}, Rows(form.qgQueues))
            ' Last is expected to land on the fourth base user, because the tests' own users are
            ' deleted again after each test.
            Ui(Sub() ClickItem(form.tsmLast))
            Assert.Equal("DAVIS", MainRowId())
            ' Setting cboPeers directly jumps to any user and still moves the main grid to match.
            Ui(Sub() form.cboPeers.SelectedValue = "CLARK")
            Assert.Equal({"CLARK", "CLARK"}, {Ui(Function() CStr(form.cboUser.SelectedValue)), MainRowId()})
            Assert.Equal({"PAYQ|Y|@|Y|N"}, Rows(form.qgQueues))
            Ui(Sub() ClickItem(form.tsbFirst))
            Assert.Equal("ADAMS", MainRowId())
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub ChangeSavesFieldsAndGridRowsThroughTheApi()
        ' A user of the test's own is edited and saved, then deleted in Finally, so the base users
        ' stay as the other tests expect them.
        CreateUser("FOSTER")
        Dim form As frmUserData = Open("FOSTER", MainWindow.tsbChange)
        Try
            Assert.Equal("Change", Mode(form))
            ' Each Enter focuses a control before changing it, so the earlier change is committed
            ' when the focus moves to the next control.
            Ui(Sub()
                   Enter(form.txtNotifyAddress, Sub() form.txtNotifyAddress.Text = "fay.foster@lakeside.example")
                   Enter(form.cboNotifyMethod, Sub() form.cboNotifyMethod.SelectedValue = "W")
                   Enter(form.chkAbsent, Sub() form.chkAbsent.Checked = True)
                   ' The second group row is moved up to first place. The first queue row (HRQ) is
                   ' moved down to second place, and tsbDelete2 removes it there, leaving PAYQ
                   ' then APPRQ.
                   form.qgGroups.CurrentCell = form.qgGroups(0, 1)
                   ClickItem(form.tsbMoveUp)
                   form.qgQueues.CurrentCell = form.qgQueues(0, 0)
                   ClickItem(form.tsbMoveDown2)
                   ClickItem(form.tsbDelete2)
               End Sub)
            ' This blanks the queue id of the first remaining queue row, PAYQ. The expected group
            ' rows show the swapped order with every flag past the first False.
            Pick(form.qgQueues, 0, "", 0)
            Assert.Equal({"PAYROLL|False|PAYQ|False|False|False", "HRSTAFF|True|HRQ|False|False|False"}, Rows(form.qgGroups))
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Update Successful", Ui(Function() form.tslUser.Text))
            ' The grids were reloaded with the saved user; a row added now goes with the next save.
            AddRow(form.qgQueues, "PAYQ", "N", "D", "N", "N")
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Update Successful", Ui(Function() form.tslUser.Text))

            ' The queue row left blank was not sent.
            Dim saved As HrwfUserDto = ApiUser("FOSTER")
            Assert.Equal({"W", "fay.foster@lakeside.example", "True"}, {saved.MiscFlag02, saved.Email, saved.MiscFlag04.ToString()})
            ' SeqNo follows the grid order at save: the moved-up PAYROLL row gets 1 and HRSTAFF
            ' gets 2, although the user was created the other way round.
            Assert.Equal({"PAYROLL 1 PAYQ False", "HRSTAFF 2 HRQ True"}, saved.HrwfUserGroup.Select(Function(g) g.GroupId & " " & g.SeqNo & " " & g.QueueId & " " & g.MiscFlag01).ToArray())
            ' The re-added PAYQ row is saved after APPRQ, with the codes picked for it.
            Assert.Equal({"APPRQ Y N Y A", "PAYQ N D N N"}, saved.HrwfQueueUser.Select(Function(q) String.Join(" ", q.QueueId, q.MiscFlag01, q.MiscFlag02, q.MiscFlag03, q.MiscFlag04)).ToArray())
            ' The selected main-grid row must show the saved notify method, so a save also updates
            ' the main window's row.
            Assert.Equal("W", Ui(Function() CStr(MainWindow.qgResults.Rows(MainWindow.qgResults.RowIndex).Cells("MiscFlag02").Value)))
        Finally
            CloseForm(form)
            DeleteUser("FOSTER")
        End Try
    End Sub

    <Fact>
    Public Sub ARowAddedAfterNavigationIsKeptAndSaved()
        ' Two test users are created and the main grid is refreshed so both are listed. The form
        ' opens on the first and moves to the second, and a group row entered there must be saved
        ' to the second user.
        CreateUser("EVANS")
        CreateUser("FOSTER")
        Ui(Sub() ClickItem(MainWindow.tsbGridRefresh))
        Dim form As frmUserData = Open("EVANS", MainWindow.tsbChange)
        Try
            Ui(Sub() ClickItem(form.tsmNext))
            Assert.Equal("FOSTER", Ui(Function() CStr(form.cboPeers.SelectedValue)))
            ' NewRowIndex is the grid's empty row for new entries. The group goes in column 0 and
            ' the queue in column 2.
            Dim row As Integer = Ui(Function() form.qgGroups.NewRowIndex)
            PickInCell(form.qgGroups, 0, row, "HRSTAFF")
            PickInCell(form.qgGroups, 2, row, "APPRQ")
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Update Successful", Ui(Function() form.tslUser.Text))
            ' The new group row is appended after the two groups the user was created with.
            Assert.Equal({"HRSTAFF HRQ", "PAYROLL PAYQ", "HRSTAFF APPRQ"}, ApiUser("FOSTER").HrwfUserGroup.Select(Function(g) g.GroupId & " " & g.QueueId).ToArray())
        Finally
            CloseForm(form)
            DeleteUser("EVANS")
            DeleteUser("FOSTER")
        End Try
    End Sub

    <Fact>
    Public Sub MovingWithUnsavedChangesAsksToSave()
        ' Each move with unsaved edits asks first. Cancel stays put. Yes with invalid data stays
        ' and keeps the edits. Yes with valid data saves and then moves. No drops the edits and
        ' moves.
        CreateUser("FOSTER")
        Dim form As frmUserData = Open("FOSTER", MainWindow.tsbChange)
        Try
            Ui(Sub() Enter(form.txtNotifyAddress, Sub() form.txtNotifyAddress.Text = "first@x.example"))
            ' The click runs through StartUi and its message box is then answered with
            ' AnswerMessageBox, which returns the box's text. The toolbar's move prompt says "on
            ' this screen", while the peer combo's says "in this form".
            StartUi(Sub() ClickItem(form.tsbPrevious))
            Assert.Equal("You have unsaved changes on this screen. Do you want to save them?", AnswerMessageBox("Cancel"))
            Assert.Equal({"FOSTER", "first@x.example"}, Ui(Function() {CStr(form.cboPeers.SelectedValue), form.txtNotifyAddress.Text}))
            ' Yes with edits that fail validation stays on the user, edits kept.
            Ui(Sub() Enter(form.cboNotifyMethod, Sub() form.cboNotifyMethod.Text = ""))
            StartUi(Sub() form.cboPeers.SelectedValue = "DAVIS")
            Assert.StartsWith("You have unsaved changes in this form.", AnswerMessageBox("Yes"))
            Assert.StartsWith("Validation failed", AnswerMessageBox("OK"))
            Assert.Equal({"FOSTER", "first@x.example"}, Ui(Function() {CStr(form.cboPeers.SelectedValue), form.txtNotifyAddress.Text}))
            Ui(Sub() Enter(form.cboNotifyMethod, Sub() form.cboNotifyMethod.SelectedValue = "E"))

            ' Previous from the created user must land on the fourth base user, the row before it
            ' in the main grid.
            StartUi(Sub() ClickItem(form.tsbPrevious))
            AnswerMessageBox("Yes")
            WaitFor(Function() MainRowId() = "DAVIS")
            ' Answering Yes saved the new address before moving.
            Assert.Equal("first@x.example", ApiUser("FOSTER").Email)
            Assert.Equal("dan.davis@lakeside.example", Ui(Function() form.txtNotifyAddress.Text))

            Ui(Sub() Enter(form.txtNotifyAddress, Sub() form.txtNotifyAddress.Text = "dropped@x.example"))
            StartUi(Sub() ClickItem(form.tsmNext))
            ' No drops the edit and moves on. The other user keeps its address, and the created
            ' user still shows the one saved by the earlier Yes.
            AnswerMessageBox("No")
            WaitFor(Function() MainRowId() = "FOSTER")
            Assert.Equal("dan.davis@lakeside.example", ApiUser("DAVIS").Email)
            Assert.Equal("first@x.example", Ui(Function() form.txtNotifyAddress.Text))
        Finally
            CloseForm(form)
            DeleteUser("FOSTER")
        End Try
    End Sub

    <Fact>
    Public Sub SaveAndCloseSavesAndCloseAsksFirst()
        CreateUser("FOSTER")
        Dim form As frmUserData = Open("FOSTER", MainWindow.tsbChange)
        Try
            ' Save-and-close must both save and close, and leave the main window back in Lookup
            ' mode.
            Ui(Sub() Enter(form.txtNotifyAddress, Sub() form.txtNotifyAddress.Text = "kept@x.example"))
            Ui(Sub() ClickItem(form.tsbSaveClose))
            WaitFor(Function() Not Ui(Function() form.Visible))
            Assert.Equal("kept@x.example", ApiUser("FOSTER").Email)
            Assert.Equal(Program_Modes.Lookup, Ui(Function() MainWindow.ProgMode))

            form = Open("FOSTER", MainWindow.tsbChange)
            Ui(Sub() Enter(form.txtNotifyAddress, Sub() form.txtNotifyAddress.Text = "dropped@x.example"))
            ' Close with unsaved edits asks first: Cancel keeps the form open, and No closes it
            ' without saving, so the address saved earlier stays.
            StartUi(Sub() ClickItem(form.tsmClose))
            Assert.StartsWith("You have unsaved changes in this form.", AnswerMessageBox("Cancel"))
            Assert.True(Ui(Function() form.Visible))
            StartUi(Sub() ClickItem(form.tsbClose))
            AnswerMessageBox("No")
            WaitFor(Function() Not Ui(Function() form.Visible))
            Assert.Equal("kept@x.example", ApiUser("FOSTER").Email)
        Finally
            CloseForm(form)
            DeleteUser("FOSTER")
        End Try
    End Sub

    <Fact>
    Public Sub AddNewStartsEmptyAndPostsTheNewUser()
        ' Add New clears the fields and both grids. The user combo still lists all six users,
        ' including ones with no workflow record yet.
        Dim form As frmUserData = Open("ADAMS", MainWindow.tsbAddNew)
        Try
            Assert.Equal("Add", Mode(form))
            Assert.Equal({"Ann Adams - ADAMS", "Bob Baker - BAKER", "Cora Clark - CLARK", "Dan Davis - DAVIS", "Eve Evans - EVANS", "Fay Foster - FOSTER"},
                         Ui(Function() form.cboUser.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("Description"))).ToArray()))
            Assert.Equal({"", ""}, Ui(Function() {form.cboUser.Text, form.txtNotifyAddress.Text}))
            Assert.Empty(Rows(form.qgGroups))
            Assert.Empty(Rows(form.qgQueues))
            Ui(Sub()
                   Enter(form.cboUser, Sub() form.cboUser.SelectedValue = "EVANS")
                   Enter(form.cboNotifyMethod, Sub() form.cboNotifyMethod.SelectedValue = "N")
                   Enter(form.chkMaintRules, Sub() form.chkMaintRules.Checked = True)
               End Sub)
            ' Nothing skips the second cell of the group row, and the group is saved with
            ' MiscFlag01 False.
            AddRow(form.qgGroups, "PAYROLL", Nothing, "PAYQ")
            AddRow(form.qgQueues, "PAYQ", "Y", "@", "Y", "N")
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Added record with Id: EVANS", Ui(Function() form.tslUser.Text))

            Dim saved As HrwfUserDto = ApiUser("EVANS")
            ' Name comes from the picked entry's description, the part before the id, and
            ' SecurityFlag05 True comes from chkMaintRules.
            Assert.Equal({"Eve Evans", "N", "True"}, {saved.Name, saved.MiscFlag02, saved.SecurityFlag05.ToString()})
            Assert.Equal({"PAYROLL 1 PAYQ False"}, saved.HrwfUserGroup.Select(Function(g) g.GroupId & " " & g.SeqNo & " " & g.QueueId & " " & g.MiscFlag01).ToArray())
            Assert.Equal({"PAYQ"}, saved.HrwfQueueUser.Select(Function(q) q.QueueId).ToArray())
            ' Column 1 of the main grid holds the user id. It is trimmed because the grid value
            ' can carry padding.
            Assert.Contains("EVANS", Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value).Trim()).ToArray()))
        Finally
            CloseForm(form)
            DeleteUser("EVANS")
        End Try
    End Sub

    <Fact>
    Public Sub AddFromStartsFromTheSelectedUser()
        ' Add From copies the selected user's groups, queues and notify fields into a form with an
        ' empty user id.
        Dim form As frmUserData = Open("BAKER", MainWindow.tsbAddFrom)
        Try
            Assert.Equal("Add", Mode(form))
            Assert.Equal({"HRSTAFF|True|HRQ|False|True|True", "PAYROLL|False|PAYQ|False|True|True"}, Rows(form.qgGroups))
            Assert.Equal({"HRQ|N|@|N|N"}, Rows(form.qgQueues))
            Assert.Equal({"", "E", "bob.baker@lakeside.example"}, Ui(Function() {form.cboUser.Text, CStr(form.cboNotifyMethod.SelectedValue), form.txtNotifyAddress.Text}))
            ' The new user takes over the second group only: the first is left blank.
            Ui(Sub() Enter(form.cboUser, Sub() form.cboUser.SelectedValue = "FOSTER"))
            ' Blanking the first group's id keeps that row out of the post. The kept row keeps
            ' SeqNo 2 and is not renumbered to 1.
            Pick(form.qgGroups, 0, "", 0)
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Added record with Id: FOSTER", Ui(Function() form.tslUser.Text))

            Dim saved As HrwfUserDto = ApiUser("FOSTER")
            ' MiscFlag09 True and SecurityFlag10 False are carried over from the source user's
            ' check boxes.
            Assert.Equal({"Fay Foster", "E", "bob.baker@lakeside.example", "True", "False"}, {saved.Name, saved.MiscFlag02, saved.Email, saved.MiscFlag09.ToString(), saved.SecurityFlag10.ToString()})
            Assert.Equal({"PAYROLL 2 PAYQ False"}, saved.HrwfUserGroup.Select(Function(g) g.GroupId & " " & g.SeqNo & " " & g.QueueId & " " & g.MiscFlag01).ToArray())
            Assert.Equal({"HRQ N @ N N"}, saved.HrwfQueueUser.Select(Function(q) String.Join(" ", q.QueueId, q.MiscFlag01, q.MiscFlag02, q.MiscFlag03, q.MiscFlag04)).ToArray())
        Finally
            CloseForm(form)
            DeleteUser("FOSTER")
        End Try
    End Sub

    <Fact>
    Public Sub SaveStopsOnTheFirstMissingRequiredField()
        Dim form As frmUserData = Open("ADAMS", MainWindow.tsbAddNew)
        Try
            ' Every failed save shows a fixed first line and then its reason. The helper answers
            ' OK and returns the second line, so the order of the asserts below follows the order
            ' in which validation checks the fields.
            Dim failure As Func(Of String) = Function()
                                                  StartUi(Sub() ClickItem(form.tsbSave))
                                                  Dim message As String = AnswerMessageBox("OK")
                                                  Assert.StartsWith("Validation failed on one or more required fields." & vbNewLine, message)
                                                  Return message.Split({vbNewLine}, StringSplitOptions.None)(1)
                                              End Function
            Assert.Equal("Invalid User ID selected", failure())
            Ui(Sub() Enter(form.cboUser, Sub() form.cboUser.SelectedValue = "EVANS"))
            ' After a valid pick, text holding just a space gives "User ID is Blank" rather than
            ' the invalid-id message.
            Ui(Sub() form.cboUser.Text = " ")
            Assert.Equal("User ID is Blank", failure())
            Ui(Sub() Enter(form.cboUser, Sub() form.cboUser.SelectedValue = "FOSTER"))
            Assert.Equal("Notify Method is Blank", failure())
            Ui(Sub() Enter(form.cboNotifyMethod, Sub() form.cboNotifyMethod.SelectedValue = "E"))
            ' AddRow with only the queue leaves the three code cells empty. Each Pick below fills
            ' one code, so the next empty one becomes the reported field.
            AddRow(form.qgQueues, "HRQ")
            Assert.Equal("Queue Owner is a required Queues field.", failure())
            Pick(form.qgQueues, 1, "Y", 0)
            Assert.Equal("Notification is a required Queues field.", failure())
            Pick(form.qgQueues, 2, "@", 0)
            Assert.Equal("Approval is a required Queues field.", failure())
            ' None of the failed saves reached the API.
            Assert.Null(ApiUser("FOSTER"))
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub PrintSavesTheFormsImage()
        Dim form As frmUserData = Open("CLARK", MainWindow.tsbInspect)
        Try
            ' Each print adds one frmUserData-*.png file under the HRCLERK Prints folder, so the
            ' toolbar and the menu give one file each.
            Dim prints As String = Path.Combine(DataPath, "HRCLERK", "Prints")
            Ui(Sub() ClickItem(form.tsbPrintForm))
            Assert.Single(Directory.GetFiles(prints, "frmUserData-*.png"))
            Ui(Sub() ClickItem(form.tsmPrint))
            Assert.Equal(2, Directory.GetFiles(prints, "frmUserData-*.png").Length)
        Finally
            CloseForm(form)
        End Try
    End Sub

    ' ---- helpers ----

    ''' <summary>Selects the user in the main window, clicks the item and gives the form it opens.</summary>
    Friend Shared Function Open(userId As String, item As ToolStripItem) As frmUserData
        ClickNode("NodeUsers")
        ' The current cell is cleared first, so SelectRecord starts with no row selected.
        Ui(Sub() MainWindow.qgResults.CurrentCell = Nothing)
        SelectRecord(userId)
        Ui(Sub() ClickItem(item))
        Dim form As frmUserData = Nothing
        ' The form appears some time after the click, so it is polled for by name until found.
        WaitFor(Function()
                    form = CType(OpenForm("frmUserData"), frmUserData)
                    Return form IsNot Nothing
                End Function)
        Settle()
        Return form
    End Function

    Private Shared Function Mode(form As frmUserData) As String
        ' The mode is read from the status strip's tslMode item.
        Return Ui(Function() form.ssMessage.Items("tslMode").Text)
    End Function

    ''' <summary>The grid's rows, new row left out, each as its cell values joined by "|".</summary>
    Private Shared Function Rows(grid As DataGridView) As String()
        ' Convert.ToString turns Nothing and DBNull into "", so an empty cell shows as nothing
        ' between two bars.
        Return Ui(Function() grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
                      Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)))).ToArray())
    End Function

    ''' <summary>Edits a field as the user does: it gets the focus, then the change (its binding takes it when the focus leaves).</summary>
    Friend Shared Sub Enter(field As Control, change As Action)
        field.Focus()
        change()
    End Sub

    ''' <summary>Fills the grid's row for new records, picking each value given from its combo cell (Nothing leaves a cell untouched).</summary>
    Private Shared Sub AddRow(grid As DataGridView, ParamArray values() As String)
        ' The row index is read once before any pick, so every value lands in the same row even
        ' after the first pick turns the new row into a real one.
        Dim row As Integer = Ui(Function() grid.NewRowIndex)
        For c As Integer = 0 To values.Length - 1
            If values(c) IsNot Nothing Then Pick(grid, c, values(c), row)
        Next
    End Sub

    ''' <summary>Picks a value from a combo cell's list as the user does.</summary>
    Private Shared Sub Pick(grid As DataGridView, column As Integer, value As String, row As Integer)
        ' BeginEdit(True) opens the cell's editor, a ComboBox for these columns. Setting its
        ' SelectedValue and then ending the edit commits the value as a user's choice would; ""
        ' blanks the cell.
        Ui(Sub()
               grid.Focus()
               grid.CurrentCell = grid(column, row)
               grid.BeginEdit(True)
               CType(grid.EditingControl, ComboBox).SelectedValue = value
               grid.EndEdit()
           End Sub)
    End Sub

    Private Shared Function MainRowId() As String
        ' A RowIndex below zero means no row is selected, which gives "".
        Return Ui(Function() If(MainWindow.qgResults.RowIndex < 0, "", CStr(MainWindow.qgResults.Rows(MainWindow.qgResults.RowIndex).Cells(1).Value).Trim()))
    End Function

    Friend Shared Function ApiUser(id As String) As HrwfUserDto
        ' All users are read from the district-1 path and the id is matched exactly. An absent
        ' user gives Nothing.
        Return ApiRecords(Of HrwfUserDto)("/hrwfusers/1").FirstOrDefault(Function(u) u.UserId = id)
    End Function

    ''' <summary>Adds a user of the tests' own: in groups HRSTAFF and PAYROLL, queues HRQ, PAYQ and APPRQ.</summary>
    Friend Shared Sub CreateUser(id As String)
        Dim added As HrwfUserDto = Nothing
        ' The created user has notify method E, an address that no asserted value uses, MiscFlag07
        ' True, and SeqNo given as text.
        Dim user As New HrwfUserForCreationDto With {.UserId = id, .Name = id, .MiscFlag02 = "E", .Email = "old@x.example", .MiscFlag07 = True}
        user.HrwfUserGroup.Add(New HrwfUserGroupForCreationDto With {.GroupId = "HRSTAFF", .QueueId = "HRQ", .SeqNo = "1", .MiscFlag01 = True})
        user.HrwfUserGroup.Add(New HrwfUserGroupForCreationDto With {.GroupId = "PAYROLL", .QueueId = "PAYQ", .SeqNo = "2"})
        user.HrwfQueueUser.Add(New HrwfQueueUserUForCreationDto With {.QueueId = "HRQ", .MiscFlag01 = "Y", .MiscFlag02 = "@", .MiscFlag03 = "Y", .MiscFlag04 = "N"})
        user.HrwfQueueUser.Add(New HrwfQueueUserUForCreationDto With {.QueueId = "PAYQ", .MiscFlag01 = "N", .MiscFlag02 = "D", .MiscFlag03 = "N", .MiscFlag04 = "N"})
        user.HrwfQueueUser.Add(New HrwfQueueUserUForCreationDto With {.QueueId = "APPRQ", .MiscFlag01 = "Y", .MiscFlag02 = "N", .MiscFlag03 = "Y", .MiscFlag04 = "A"})
        ' The assert stops a test whose setup could not add the user. The added record itself is
        ' not used.
        Assert.True(New WebApiSyncCalls(Of HrwfUserDto)().AddSingleRecord("/hrwfusers/1", added, "", user))
    End Sub

    Friend Shared Sub DeleteUser(id As String)
        ' The delete is sent only when the user exists, so cleanup still works after a failed
        ' create or a test that removed it. The Users node is clicked again afterwards.
        If ApiUser(id) IsNot Nothing Then Call New WebApiSyncCalls(Of HrwfUserDto)().DeleteSingleRecord("/hrwfusers/1/" & id, "")
        ClickNode("NodeUsers")
    End Sub

    ''' <summary>Closes the form if it is still open, dropping its changes, and checks the main window is back in Lookup.</summary>
    Private Shared Sub CloseForm(form As frmUserData)
        ' Closing may or may not prompt, so the wait ends on either the form hiding or a message
        ' box. A prompt is answered No so edits are dropped.
        If Ui(Function() form.Visible) Then
            StartUi(Sub() ClickItem(form.tsbClose))
            WaitFor(Function() Not Ui(Function() form.Visible) OrElse MessageBoxOpen())
            If MessageBoxOpen() Then AnswerMessageBox("No")
            WaitFor(Function() Not Ui(Function() form.Visible))
        End If
        Assert.Equal(Program_Modes.Lookup, Ui(Function() MainWindow.ProgMode))
    End Sub

    Private Shared Function MessageBoxOpen() As Boolean
        ' Message boxes are found by the type name MessageBoxForm among the visible open forms.
        Return Ui(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible))
    End Function
End Class
