Imports JALRINO.Tests.ProgramFixture

''' <summary>Picking another record in the users, groups, queues and rules forms' record combo, with and without unsaved changes.</summary>
<Collection("Program")>
Public Class ComboNavigationTests
    Inherits ProgramTest

    ''' <summary>
    ''' Makes two records for each form, then runs AskedOnPick on each form in turn. The Finally
    ''' deletes the users and queues made here; the groups and rules stay.
    ''' </summary>
    <Fact>
    Public Sub PickingWithUnsavedChangesAsksAndYesSavesTheRecordLeftAndShowsThePick()
        UserFormTests.CreateUser("EVANS")
        UserFormTests.CreateUser("FOSTER")
        GroupFormTests.AddGroup("GNAV1", {"ADAMS"}, {})
        GroupFormTests.AddGroup("GNAV2", {"ADAMS"}, {})
        QueueFormTests.AddQueue("QNAV1", "ADAMS")
        QueueFormTests.AddQueue("QNAV2", "ADAMS")
        RulesFormTests.CreateRule("RTNAV1", "SALARY/GT/1")
        RulesFormTests.CreateRule("RTNAV2", "SALARY/GT/1")
        Try
            Dim user As frmUserData = UserFormTests.Open("EVANS", MainWindow.tsbChange)
            ' The user form's notification address is what the API returns as Email. The record
            ' shown is read from cboUser, not from the cboPeers combo that does the picking.
            AskedOnPick(user, user.tsbClose, "EVANS", "FOSTER", Sub(id) user.cboPeers.SelectedValue = id, Function() CStr(user.cboUser.SelectedValue),
                        Sub(value) UserFormTests.Enter(user.txtNotifyAddress, Sub() user.txtNotifyAddress.Text = value), Function() user.txtNotifyAddress.Text,
                        Function(id) UserFormTests.ApiUser(id).Email)

            Dim group As frmGroupData = GroupFormTests.Open(Function() MainWindow.tsbChange, "GNAV1")
            AskedOnPick(group, group.tsbClose, "GNAV1", "GNAV2", Sub(id) group.cboPeers.SelectedValue = id, Function() group.txtGroup.Text,
                        Sub(value) group.txtName.Text = value, Function() group.txtName.Text, Function(id) GroupFormTests.Group(id).Name)

            Dim queue As frmQueueData = QueueFormTests.Open(Function() MainWindow.tsbChange, "QNAV1")
            AskedOnPick(queue, queue.tsbClose, "QNAV1", "QNAV2", Sub(id) queue.cboPeers.SelectedValue = id, Function() queue.txtQueue.Text,
                        Sub(value) queue.txtName.Text = value, Function() queue.txtName.Text, Function(id) QueueFormTests.GetQueue(id).Name)

            Dim rule As frmRulesData = RulesFormTests.Open(MainWindow.tsbChange, "RTNAV1")
            ' The rules combo is set by index: focus first, as a user pick would, then the item
            ' whose text is exactly the id.
            Dim pickRule As Action(Of String) = Sub(id)
                                                    rule.cboPeers.Focus()
                                                    rule.cboPeers.SelectedIndex = rule.cboPeers.FindStringExact(id)
                                                End Sub
            AskedOnPick(rule, rule.tsbClose, "RTNAV1", "RTNAV2", pickRule, Function() rule.txtId.Text,
                        Sub(value)
                            rule.txtName.Text = value
                            rule.ValidateChildren()
                        End Sub, Function() rule.txtName.Text, Function(id) RulesFormTests.Rule(id).Name)
        Finally
            UserFormTests.DeleteUser("EVANS")
            UserFormTests.DeleteUser("FOSTER")
            QueueFormTests.DeleteQueue("QNAV1")
            QueueFormTests.DeleteQueue("QNAV2")
        End Try
    End Sub

    <Fact>
    Public Sub MovingWithoutEditsAsksNothing()
        ' For each form: pick another record, make two toolbar moves, then Close. With no edits,
        ' none of these may raise a question.
        Dim user As frmUserData = UserFormTests.Open("BAKER", MainWindow.tsbChange)
        MovesQuietly(user, user.tsbClose, Sub() user.cboPeers.SelectedValue = "CLARK", user.tsbNext, user.tsbNext)
        Dim group As frmGroupData = GroupFormTests.Open(Function() MainWindow.tsbChange, "HRSTAFF")
        MovesQuietly(group, group.tsbClose, Sub() group.cboPeers.SelectedValue = "PAYROLL", group.tsbPrevious, group.tsbNext)
        Dim queue As frmQueueData = QueueFormTests.Open(Function() MainWindow.tsbChange, "HRQ")
        MovesQuietly(queue, queue.tsbClose, Sub() queue.cboPeers.SelectedValue = "PAYQ", queue.tsbNext, queue.tsbPrevious)
        Dim rule As frmRulesData = RulesFormTests.Open(MainWindow.tsbChange, "R100")
        MovesQuietly(rule, rule.tsbClose, Sub() rule.cboPeers.SelectedIndex = rule.cboPeers.FindStringExact("R200"), rule.tsbPrevious, rule.tsbNext)
    End Sub

    ''' <summary>
    ''' With an edit on the first record, a pick of the second is cancelled, then answered No, then,
    ''' with an edit on the second, a pick of the first is answered Yes; the form then closes without asking.
    ''' </summary>
    Private Shared Sub AskedOnPick(form As Form, close As ToolStripItem, first As String, second As String, pick As Action(Of String), shown As Func(Of String),
                                   edit As Action(Of String), edited As Func(Of String), saved As Func(Of String, String))
        ' The edit goes on the first record, which the form already shows.
        Ui(Sub() edit("Not saved"))
        StartUi(Sub() pick(second))
        Assert.StartsWith("You have unsaved changes", AnswerMessageBox("Cancel"))
        ' Cancel keeps both the first record and its unsaved text on screen.
        Assert.Equal({first, "Not saved"}, Ui(Function() {shown(), edited()}))

        StartUi(Sub() pick(second))
        ' No moves on without saving: the second record shows and the first keeps its stored name.
        AnswerMessageBox("No")
        Assert.Equal(second, Ui(Function() shown()))
        Assert.NotEqual("Not saved", saved(first))

        ' Now the edit is on the second record. Yes saves it there before the form shows the first
        ' record, which keeps and shows its stored name.
        Ui(Sub() edit("Saved on pick"))
        StartUi(Sub() pick(first))
        AnswerMessageBox("Yes")
        Assert.Equal("Saved on pick", saved(second))
        Dim firstName As String = saved(first)
        Assert.NotEqual("Saved on pick", firstName)
        Assert.Equal({first, firstName}, Ui(Function() {shown(), edited()}))
        ' The Yes left nothing unsaved, so a do-nothing pick followed by Close must pass without a
        ' question.
        MovesQuietly(form, close, Sub() Return)
    End Sub

    ''' <summary>Picks another record, then clicks each navigation item, then Close: no step may ask about unsaved changes.</summary>
    Private Shared Sub MovesQuietly(form As Form, close As ToolStripItem, pick As Action, ParamArray moves As ToolStripItem())
        ' Builds the steps in order: the pick, one click for each move, then the Close click.
        For Each act As Action In {pick}.Concat(moves.Select(Function(m) New Action(Sub() ClickItem(m)))).Concat({New Action(Sub() ClickItem(close))})
            StartUi(act)
            ' Each step is started without waiting and then left to settle, so any question it
            ' raised is open by the time of the check.
            Settle()
            ' A question is detected as any open form whose type is named MessageBoxForm.
            Assert.False(Ui(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "MessageBoxForm")), "asked about unsaved changes")
        Next
        ' After the last step, Close, the form is hidden and the program is back in Lookup mode.
        Assert.True(Ui(Function() Not form.Visible AndAlso MainWindow.ProgMode = modMain.Program_Modes.Lookup))
    End Sub
End Class
