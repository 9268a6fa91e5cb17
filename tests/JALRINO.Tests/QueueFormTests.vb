Imports JALRINO.Tests.ProgramFixture
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay

''' <summary>The queue form's jobs, opened from the main window's Queues node, against the API stand-in.</summary>
<Collection("Program")>
Public Class QueueFormTests
    Inherits ProgramTest

    <Fact>
    Public Sub InspectShowsTheQueueWithItsUsersReadOnlyAndMovesThroughTheList()
        Dim form As frmQueueData = Open(Function() MainWindow.tsbInspect, "HRQ")
        ' Fields(form) joins its values in a fixed order. For HRQ that gives: queue HRQ, name,
        ' abbreviation HRREV, then the queue-type, auto-approval and time-out boxes as False,
        ' False, True. After those come default notify "@", default approval "Y", 5 days, and
        ' "BAKER" in the and/or box.
        Assert.Equal("HRQ|HR Review Queue|HRREV|False|False|True|@|Y|5|BAKER", Fields(form))
        Assert.Equal({"ADAMS Y @ Y N", "BAKER N @ N N"}, Users(form))
        ' All three must hold in Inspect mode: the grid is read-only, the name box is not
        ' editable, and Save is off.
        Assert.True(Ui(Function() form.qgUsers.ReadOnly AndAlso Not form.txtName.Editable AndAlso Not form.tsbSave.Enabled))

        ' Next moves from HRQ to PAYQ in the peer order. Picking APPRQ in cboPeers then jumps
        ' there directly, and no prompt is answered because nothing was edited.
        Ui(Sub() ClickItem(form.tsbNext))
        Assert.Equal("PAYQ|Payroll Queue|PAY|False|False|False|D|Y|3|CLARK", Fields(form))
        Assert.Equal({"CLARK Y @ Y N"}, Users(form))
        Ui(Sub() form.cboPeers.SelectedValue = "APPRQ")
        ' APPRQ has no and/or user, so the joined fields end with a bare "|".
        Assert.Equal("APPRQ|Approvers|APPR|True|True|False|N|N|0|", Fields(form))
        Assert.Equal({"ADAMS N D N N", "DAVIS Y N Y A"}, Users(form))
        CloseForm(form)
    End Sub

    <Fact>
    Public Sub ChangeEditsFieldsAndUsersAndSavesThemWithAPut()
        ' The test makes its own queue, QCHG, so its edits and save leave HRQ, PAYQ and APPRQ
        ' unchanged for the tests that read them. AddQueue makes ADAMS the owner and BAKER not.
        AddQueue("QCHG", "ADAMS", "BAKER")
        Try
            Dim form As frmQueueData = Open(Function() MainWindow.tsbChange, "QCHG")
            Ui(Sub()
                   form.txtName.Text = "Changed Queue"
                   form.chkAutoApproval.Checked = True
                   form.txtTimeOutDays.Text = "9"
                   form.cboDefApproval.SelectedValue = "A"
               End Sub)
            ' AddUser sets only the user and owner cells. The third and fourth cells follow the
            ' form's default notify and default approval, here "A" from just above, and the last
            ' cell stays empty. That gives "CLARK Y @ A " with a trailing space.
            AddUser(form, "CLARK", "Y")
            Assert.Equal({"ADAMS Y @ Y N", "BAKER N @ N N", "CLARK Y @ A "}, Users(form))
            Ui(Sub()
                   ' Worked trace: the rows start as ADAMS, BAKER, CLARK. Moving row 2 up gives
                   ' ADAMS, CLARK, BAKER, and deleting row 0 leaves CLARK, BAKER. The saved record
                   ' must keep that order.
                   form.qgUsers.GoToRow(2)
                   ClickItem(form.tsbMoveUp)
                   form.qgUsers.GoToRow(0)
                   ClickItem(form.tsbDelete)
               End Sub)
            Assert.Equal({"CLARK Y @ A ", "BAKER N @ N N"}, Users(form))
            Save(form, "Update Successful")

            Dim saved As HrwfQueueDto = GetQueue("QCHG")
            ' Name, MiscFlag04, MiscFlag03 and Days come back as the values set above: the new
            ' name, "Y" for the checked auto-approval box, default approval "A", and 9 days.
            Assert.Equal("Changed Queue|Y|A|9", String.Join("|", saved.Name, saved.MiscFlag04, saved.MiscFlag03, CInt(saved.Days)))
            Assert.Equal({"CLARK", "BAKER"}, saved.HrwfQueueUser.Select(Function(u) u.UserId))
            ' Column 2 of the main window's results grid holds queue names, compared after Trim.
            ' The saved name must appear there without a manual refresh.
            Assert.Contains(Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray()), Function(n) n.Trim() = "Changed Queue")
            CloseForm(form)
        Finally
            ' Deleting in Finally removes QCHG even when an assertion fails. DeleteQueue also
            ' refreshes the main grid.
            DeleteQueue("QCHG")
        End Try
    End Sub

    <Fact>
    Public Sub UsersPickedInTheNewRowAreKeptWhenTheUserClicksElsewhereAndSaved()
        AddQueue("QPICK", "ADAMS")
        Try
            Dim form As frmQueueData = Open(Function() MainWindow.tsbChange, "QPICK")
            For Each user As String In {"BAKER", "CLARK"}
                ' NewRowIndex is read again on each pass, because the previous pick and save push
                ' the new row down one line.
                Dim row As Integer = Ui(Function() form.qgUsers.NewRowIndex)
                PickInCell(form.qgUsers, 0, row, user)
                PickInCell(form.qgUsers, 1, row, "Y")
                ' Saving right after the picks, while the picked row is still current, must not
                ' lose them. The second pass checks that CLARK joins the BAKER already saved.
                Save(form, "Update Successful")
            Next
            ' Stored users keep picking order after the existing ADAMS.
            Assert.Equal({"ADAMS", "BAKER", "CLARK"}, GetQueue("QPICK").HrwfQueueUser.Select(Function(u) u.UserId))
            CloseForm(form)
        Finally
            DeleteQueue("QPICK")
        End Try
    End Sub

    <Fact>
    Public Sub SaveLeavesOutAUserRowLeftBlankAboveOthers()
        AddQueue("QBLANK", "ADAMS", "BAKER")
        Try
            Dim form As frmQueueData = Open(Function() MainWindow.tsbChange, "QBLANK")
            Ui(Sub()
                   ' Row 0's user is cleared through its drop-down editor, leaving a blank row
                   ' above BAKER. The save must drop that row rather than store an empty id or
                   ' fail.
                   form.qgUsers.CurrentCell = form.qgUsers("UserID", 0)
                   form.qgUsers.BeginEdit(True)
                   CType(form.qgUsers.EditingControl, ComboBox).SelectedValue = ""
                   form.qgUsers.EndEdit()
               End Sub)
            Save(form, "Update Successful")
            Assert.Equal({"BAKER"}, GetQueue("QBLANK").HrwfQueueUser.Select(Function(u) u.UserId))
            CloseForm(form)
        Finally
            DeleteQueue("QBLANK")
        End Try
    End Sub

    <Fact>
    Public Sub UnsavedChangesArePromptedOnNavigationAndCloseAndSaveAndCloseSaves()
        AddQueue("QNAV", "ADAMS")
        Try
            Dim form As frmQueueData = Open(Function() MainWindow.tsbChange, "QNAV")
            ' A blank name makes the save that the prompt triggers fail validation.
            Ui(Sub() form.txtName.Text = "")
            ' StartUi is used here, not Ui, because the selection raises a message box that the
            ' following lines answer.
            StartUi(Sub() form.cboPeers.SelectedValue = "PAYQ")
            Assert.StartsWith("You have unsaved changes in this form.", AnswerMessageBox("Yes"))
            ' Yes tries the save, which fails validation. After OK the form must neither ask again
            ' nor move, so QNAV stays shown.
            Assert.StartsWith("Validation failed", AnswerMessageBox("OK"))
            Assert.False(Ui(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "MessageBoxForm")), "asked again")
            Assert.Equal("QNAV", Ui(Function() form.txtQueue.Text))
            Ui(Sub() form.txtName.Text = "Saved On Navigation")
            ' Previous from QNAV lands on PAYQ in the peer order. The toolbar's prompt is worded
            ' differently from the one raised by picking a peer.
            StartUi(Sub() ClickItem(form.tsbPrevious))
            Assert.Equal("You have unsaved changes on this screen. Do you want to save them?", AnswerMessageBox("Yes"))
            WaitFor(Function() Ui(Function() form.txtQueue.Text) = "PAYQ")
            Assert.Equal("Saved On Navigation", GetQueue("QNAV").Name)

            ' Next returns to QNAV. No prompt is answered because the navigation save left nothing
            ' pending.
            StartUi(Sub() ClickItem(form.tsbNext))
            WaitFor(Function() Ui(Function() form.txtQueue.Text) = "QNAV")
            Ui(Sub() form.txtNameAbbr.Text = "DROP")
            StartUi(Sub() ClickItem(form.tsbClose))
            ' No closes without saving, so NameAbbr keeps "QNAV", the abbreviation AddQueue gave
            ' it.
            Assert.Equal("You have unsaved changes in this form. Do you want to save them before closing?", AnswerMessageBox("No"))
            WaitFor(Function() OpenForm("frmQueueData") Is Nothing)
            Assert.Equal("QNAV", GetQueue("QNAV").NameAbbr)
            Assert.Equal(Program_Modes.Lookup, Ui(Function() MainWindow.ProgMode))

            form = Open(Function() MainWindow.tsbChange, "QNAV")
            Ui(Sub() form.txtNameAbbr.Text = "CLOSE")
            StartUi(Sub() ClickItem(form.tsbClose))
            ' Yes saves before closing, so "CLOSE" is stored.
            AnswerMessageBox("Yes")
            WaitFor(Function() OpenForm("frmQueueData") Is Nothing)
            Assert.Equal("CLOSE", GetQueue("QNAV").NameAbbr)

            form = Open(Function() MainWindow.tsbChange, "QNAV")
            Ui(Sub() form.txtNameAbbr.Text = "SAVED")
            ' Save and Close stores the edit without asking anything.
            StartUi(Sub() ClickItem(form.tsbSaveClose))
            WaitFor(Function() OpenForm("frmQueueData") Is Nothing)
            Assert.Equal("SAVED", GetQueue("QNAV").NameAbbr)
        Finally
            DeleteQueue("QNAV")
        End Try
    End Sub

    <Fact>
    Public Sub AddNewPostsTheQueueAndAsksFirstWhenItHasNoUsers()
        Try
            Dim form As frmQueueData = Open(Function() MainWindow.tsbAddNew, Nothing)
            Assert.Empty(Users(form))
            Ui(Sub()
                   form.txtQueue.Text = "QNEW"
                   form.txtName.Text = "New Queue"
               End Sub)
            StartUi(Sub() ClickItem(form.tsbSave))
            ' With no users the save asks first. Answering No must post nothing, so GetQueue finds
            ' no QNEW once the form stops being busy.
            Assert.Equal("There were no Users assigned to this Queue.  Would you like to continue with the Save operation?", AnswerMessageBox("No"))
            WaitFor(Function() Not Busy(form))
            Assert.Null(GetQueue("QNEW"))

            Ui(Sub()
                   form.cboDefNotify.SelectedValue = "D"
                   form.cboDefApproval.SelectedValue = "Y"
               End Sub)
            ' The new defaults D and Y flow into the added row, giving "DAVIS Y D Y ".
            AddUser(form, "DAVIS", "Y")
            Assert.Equal({"DAVIS Y D Y "}, Users(form))
            ' A new queue reports "Added record with Id: QNEW" instead of an update status.
            Save(form, "Added record with Id: QNEW")
            Dim saved As HrwfQueueDto = GetQueue("QNEW")
            Assert.Equal("New Queue", saved.Name)
            Assert.Equal({"DAVIS"}, saved.HrwfQueueUser.Select(Function(u) u.UserId))
            CloseForm(form)
        Finally
            ' Runs whether or not QNEW was ever posted.
            DeleteQueue("QNEW")
        End Try
    End Sub

    <Fact>
    Public Sub AddFromStartsFromTheSelectedQueueAndPostsTheCopy()
        Try
            Dim form As frmQueueData = Open(Function() MainWindow.tsbAddFrom, "HRQ")
            ' Add From copies every field of HRQ except the queue id, which stays blank for the
            ' new record. It also copies the user rows.
            Assert.Equal("|HR Review Queue|HRREV|False|False|True|@|Y|5|BAKER", Fields(form))
            Assert.Equal({"ADAMS Y @ Y N", "BAKER N @ N N"}, Users(form))
            Ui(Sub() form.txtQueue.Text = "QFROM")
            Save(form, "Added record with Id: QFROM")
            Dim saved As HrwfQueueDto = GetQueue("QFROM")
            ' The posted copy keeps HRQ's name, MiscFlag05 and its 5 days.
            Assert.Equal("HR Review Queue|Y|5", saved.Name & "|" & saved.MiscFlag05 & "|" & CInt(saved.Days))
            Assert.Equal({"ADAMS", "BAKER"}, saved.HrwfQueueUser.Select(Function(u) u.UserId))
            CloseForm(form)
        Finally
            DeleteQueue("QFROM")
        End Try
    End Sub

    <Fact>
    Public Sub ValidationNamesTheFirstMissingOrWrongValueAndDaysTakeDigitsOnly()
        Dim form As frmQueueData = Open(Function() MainWindow.tsbAddNew, Nothing)
        ' Fixing one field after each failure shows the order in which validation checks: queue
        ' id, name, days, then the user-row checks.
        Assert.Equal("Queue ID is Blank", SaveFails(form))
        Ui(Sub() form.txtQueue.Text = "QVAL")
        Assert.Equal("Queue Name is Blank", SaveFails(form))
        Ui(Sub() form.txtName.Text = "Validated")
        Ui(Sub() form.txtTimeOutDays.Text = "12 days")
        Assert.Equal("Time-Out Days is not a number", SaveFails(form))
        Ui(Sub() form.txtTimeOutDays.Text = "")
        ' ADAMS is added with an empty owner, the first user-row problem to be reported.
        AddUser(form, "ADAMS", "")
        Assert.Equal("Queue Owner is a required Users field.", SaveFails(form))
        ' Each pass first sets all three user cells to valid values, then blanks only the one
        ' under test, so the message must name exactly that cell.
        For Each check As String() In {({"Notification", "Notification is a required Users field."}), ({"Approval", "Approval is a required Users field."})}
            Ui(Sub()
                   form.qgUsers("QueueOwner", 0).Value = "Y"
                   form.qgUsers("Notification", 0).Value = "@"
                   form.qgUsers("Approval", 0).Value = "Y"
                   form.qgUsers(check(0), 0).Value = ""
               End Sub)
            Assert.Equal(check(1), SaveFails(form))
        Next
        Ui(Sub()
               ' An owner of "N" with approval "Y" breaks the cross-cell rule checked last.
               form.qgUsers("QueueOwner", 0).Value = "N"
               form.qgUsers("Approval", 0).Value = "Y"
           End Sub)
        Assert.Equal("Approval must be 'N' when Queue Owner is 'N'.", SaveFails(form))
        ' None of the failed saves posted QVAL.
        Assert.Null(GetQueue("QVAL"))

        Ui(Sub()
               form.txtTimeOutDays.Text = ""
               ' Each key goes through the box's protected OnKeyPress by reflection. The test
               ' treats a KeyChar cleared to Chr(0) as rejected and appends only the rest, so "1a2
               ' " must give "12".
               For Each key As Char In "1a2 "
                   Dim press As New KeyPressEventArgs(key)
                   GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.txtTimeOutDays, {press})
                   If press.KeyChar <> Chr(0) Then form.txtTimeOutDays.Text &= press.KeyChar
               Next
           End Sub)
        Assert.Equal("12", Ui(Function() form.txtTimeOutDays.Text))
        ' The fields were edited, so the close prompt is answered No.
        CloseForm(form, "No")
    End Sub

    <Fact>
    Public Sub WindowSizeAndColumnWidthsAreKeptForTheNextOpenAndPrintWritesTheForm()
        Dim form As frmQueueData = Open(Function() MainWindow.tsbInspect, "PAYQ")
        Ui(Sub()
               ' Closing must store this size and width, and the next open must show them.
               form.Size = New Drawing.Size(800, 640)
               form.qgUsers.Columns("UserID").Width = 180
           End Sub)
        CloseForm(form)

        form = Open(Function() MainWindow.tsbInspect, "PAYQ")
        Assert.Equal(New Drawing.Size(800, 640), Ui(Function() form.Size))
        Assert.Equal(180, Ui(Function() form.qgUsers.Columns("UserID").Width))
        Dim prints As String = Path.Combine(DataPath, "HRCLERK", "Prints")
        ' Prints land in DataPath\HRCLERK\Prints as frmQueueData-*.png. The folder may not exist
        ' yet, so the count before printing starts at 0 in that case.
        Dim before As Integer = If(Directory.Exists(prints), Directory.GetFiles(prints, "frmQueueData-*.png").Length, 0)
        Ui(Sub() ClickItem(form.tsmPrint))
        Assert.Equal(before + 1, Directory.GetFiles(prints, "frmQueueData-*.png").Length)
        Ui(Sub()
               ' Sets size 725×569 and width 250 before closing, so the layout kept for later
               ' opens is not the 800×640 and 180 this test set.
               form.Size = New Drawing.Size(725, 569)
               form.qgUsers.Columns("UserID").Width = 250
           End Sub)
        CloseForm(form)
    End Sub

    ''' <summary>Selects the queue (none for Add New), clicks the main window's item and gives the form it opens.</summary>
    Friend Shared Function Open(item As Func(Of ToolStripItem), id As String) As frmQueueData
        ' OpenDataForm is given the Queues node name and the type name of the form to wait for.
        Return CType(OpenDataForm("NodeQueues", item, id, "frmQueueData"), frmQueueData)
    End Function

    ''' <summary>Closes the form with its Close item, answering the unsaved-changes prompt when one is given.</summary>
    Private Shared Sub CloseForm(form As frmQueueData, Optional answer As String = Nothing)
        StartUi(Sub() ClickItem(form.tsbClose))
        ' An answer is given only when edits are pending. Without one, the form must close without
        ' asking.
        If answer IsNot Nothing Then AnswerMessageBox(answer)
        WaitFor(Function() OpenForm("frmQueueData") Is Nothing)
        ' Closing must hand the main window back to Lookup mode.
        Assert.Equal(Program_Modes.Lookup, Ui(Function() MainWindow.ProgMode))
    End Sub

    Private Shared Function Fields(form As frmQueueData) As String
        Return Ui(Function() String.Join("|", form.txtQueue.Text, form.txtName.Text, form.txtNameAbbr.Text, form.chkQueueType.Checked, form.chkAutoApproval.Checked,
                                         form.chkTimeOutOrig.Checked, form.cboDefNotify.SelectedValue, form.cboDefApproval.SelectedValue, form.txtTimeOutDays.Text,
                                         form.cboAndOrUser.SelectedValue))
    End Function

    Private Shared Function Users(form As frmQueueData) As String()
        ' Rows with a blank UserID are skipped, which drops the grid's new row. Cells are joined
        ' with spaces, so an empty last cell leaves a trailing space.
        Return Ui(Function() form.qgUsers.Rows.Cast(Of DataGridViewRow).Where(Function(r) Convert.ToString(r.Cells("UserID").Value) <> "").
                      Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)))).ToArray())
    End Function

    ''' <summary>Picks a user on the grid's new-row line, then its Queue Owner, as the user does.</summary>
    Private Shared Sub AddUser(form As frmQueueData, user As String, owner As String)
        Ui(Sub()
               ' Both cells are set on the row index read before the user pick, which is the row
               ' that user then fills.
               Dim row As Integer = form.qgUsers.NewRowIndex
               form.qgUsers.CurrentCell = form.qgUsers("UserID", row)
               form.qgUsers.BeginEdit(True)
               CType(form.qgUsers.EditingControl, ComboBox).SelectedValue = user
               form.qgUsers.EndEdit()
               form.qgUsers.CurrentCell = form.qgUsers("QueueOwner", row)
               form.qgUsers.BeginEdit(True)
               CType(form.qgUsers.EditingControl, ComboBox).SelectedValue = owner
               form.qgUsers.EndEdit()
           End Sub)
    End Sub

    ''' <summary>Saves with the form's Save item and waits for the status it gives.</summary>
    Private Shared Sub Save(form As frmQueueData, status As String)
        StartUi(Sub() ClickItem(form.tsbSave))
        ' Both conditions are needed when the same status is expected twice in a row, as in the
        ' pick test's loop. The status text alone would already match before the second save
        ' starts.
        WaitFor(Function() Not Busy(form) AndAlso Ui(Function() form.tslQueue.Text) = status)
    End Sub

    ''' <summary>Whether the form is still saving: it pumps messages meanwhile, so a test's next step waits.</summary>
    Private Shared Function Busy(form As frmQueueData) As Boolean
        ' Reads the form's private _IsBusy field by reflection.
        Return CBool(Ui(Function() GetType(frmQueueData).GetField("_IsBusy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)))
    End Function

    ''' <summary>Saves, expecting the validation box, and gives the message it names.</summary>
    Private Shared Function SaveFails(form As frmQueueData) As String
        StartUi(Sub() ClickItem(form.tsbSave))
        Dim message As String = AnswerMessageBox("OK")
        WaitFor(Function() Not Busy(form))
        Assert.StartsWith("Validation failed on one or more required fields.", message)
        ' Example: "Validation failed on one or more required fields." then CRLF then "Queue ID is
        ' Blank" yields "Queue ID is Blank".
        Return message.Split({vbCrLf}, StringSplitOptions.None)(1)
    End Function

    Friend Shared Sub AddQueue(id As String, ParamArray users As String())
        Dim added As HrwfQueueDto = Nothing
        ' The first user gets MiscFlag01 and MiscFlag03 "Y" and the others "N". That is what the
        ' grid shows as "ADAMS Y @ Y N" and "BAKER N @ N N". The Assert fails the test if the POST
        ' does not report success.
        Assert.True(New WebApiSyncCalls(Of HrwfQueueDto)().AddSingleRecord("/hrwfqueues/1", added, "", New HrwfQueueForCreationDto With {
            .QueueId = id, .Name = "Queue " & id, .NameAbbr = id, .MiscFlag01 = "N", .MiscFlag02 = "@", .MiscFlag03 = "Y", .MiscFlag04 = "N", .MiscFlag05 = "N",
            .Days = 2, .UserId = "ADAMS", .HrwfQueueUser = users.Select(Function(u, i) New HrwfQueueUserForCreationDto With {
                .UserId = u, .MiscFlag01 = If(i = 0, "Y", "N"), .MiscFlag02 = "@", .MiscFlag03 = If(i = 0, "Y", "N"), .MiscFlag04 = "N"}).ToList()}))
    End Sub

    Friend Shared Function GetQueue(id As String) As HrwfQueueDto
        ' FirstOrDefault gives Nothing for an absent id, which the Assert.Null checks rely on.
        Return ApiRecords(Of HrwfQueueDto)("/hrwfqueues/1").FirstOrDefault(Function(q) q.QueueId = id)
    End Function

    Friend Shared Sub DeleteQueue(id As String)
        Call New WebApiSyncCalls(Of HrwfQueueDto)().DeleteSingleRecord("/hrwfqueues/1/" & id, "")
        ' The refresh makes the main window's list drop the deleted queue before the next test
        ' selects from it.
        Ui(Sub() ClickItem(MainWindow.tsbGridRefresh))
    End Sub
End Class
