Imports JALRINO.Tests.ProgramFixture
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay

''' <summary>The route form's jobs, opened from the main window's Routes node, against the API stand-in.</summary>
<Collection("Program")>
Public Class RouteFormTests
    Inherits ProgramTest

    <Fact>
    Public Sub InspectShowsTheRouteAndItsPathReadOnlyAndMovesThroughTheList()
        Dim form As frmRouteData = Open(Function() MainWindow.tsbInspect, "RTPAY")
        ' Fields gives id, name, abbreviation and group. Path gives each grid row as
        ' "node|referred code".
        Assert.Equal("RTPAY|Payroll Route|PAYRT|PAYROLL", Fields(form))
        Assert.Equal({"NPAY|", "NAPPR|"}, Path(form))
        Assert.True(Ui(Function() form.qgRoutes.ReadOnly AndAlso Not form.txtName.Editable AndAlso Not form.tsbSave.Enabled))
        ' Previous from RTPAY lands on RTHR, whose group is empty and whose second node carries
        ' "R".
        Ui(Sub() ClickItem(form.tsmPrevious))
        Assert.Equal("RTHR|HR Review Route|HRRT|", Fields(form))
        Assert.Equal({"NHRREV|", "NAPPR|R"}, Path(form))
        ' Picking RTPAY in cboPeers jumps straight back without a prompt, since Inspect made no
        ' edits.
        Ui(Sub() form.cboPeers.SelectedValue = "RTPAY")
        Assert.Equal("RTPAY|Payroll Route|PAYRT|PAYROLL", Fields(form))
        CloseForm(form)
    End Sub

    <Fact>
    Public Sub ChangeSavesEachRouteToItsOwnRecordWithItsPathAsShown()
        ' Two routes of the test's own, so the Next step below leaves one edited route for
        ' another.
        AddRoute("RTA1", "NHRREV", "NAPPR")
        AddRoute("RTA2", "NPAY")
        Try
            Dim form As frmRouteData = Open(Function() MainWindow.tsbChange, "RTA1")
            Ui(Sub() form.txtName.Text = "Route One Edited")
            Dim row As Integer = Ui(Function() form.qgRoutes.NewRowIndex)
            ' Worked trace: the rows are NHRREV, NAPPR, then the new NPAY with "O". Moving row 2
            ' up gives NHRREV, NPAY|O, NAPPR, and deleting row 0 leaves NPAY|O, NAPPR.
            PickInCell(form.qgRoutes, 0, row, "NPAY")
            PickInCell(form.qgRoutes, 1, row, "O")
            Ui(Sub()
                   form.qgRoutes.CurrentCell = form.qgRoutes(0, 2)
                   ClickItem(form.tsbMoveUp)
                   form.qgRoutes.CurrentCell = form.qgRoutes(0, 0)
                   ClickItem(form.tsbDelete)
               End Sub)
            Assert.Equal({"NPAY|O", "NAPPR|"}, Path(form))
            ' Next with unsaved edits asks first. Yes saves RTA1 and only then shows RTA2.
            StartUi(Sub() ClickItem(form.tsmNext))
            Assert.Equal(Unsaved, AnswerMessageBox("Yes"))
            WaitFor(Function() Ui(Function() form.txtRoute.Text) = "RTA2")
            Ui(Sub()
                   ' The name box gets focus before its text changes, as when the user types. The
                   ' save follows without leaving the box.
                   form.txtName.Focus()
                   form.txtName.Text = "Route Two Edited"
               End Sub)
            Save(form, "Update Successful")

            ' Described gives "name|node referred seq". Sequence numbers are renumbered 1, 2 from
            ' the grid order, and an empty referred code leaves two spaces, as in "NAPPR  2".
            Assert.Equal("Route One Edited|NPAY O 1|NAPPR  2", Described(GetRoute("RTA1")))
            Assert.Equal("Route Two Edited|NPAY  1", Described(GetRoute("RTA2")))
            CloseForm(form)
        Finally
            DeleteRoute("RTA1")
            DeleteRoute("RTA2")
        End Try
    End Sub

    <Fact>
    Public Sub PickingAnotherRouteOrClosingAsksCancelKeepsTheEditsAndYesSavesTheRouteLeft()
        AddRoute("RTA3", "NPAY")
        AddRoute("RTA4", "NPAY", "NAPPR")
        Try
            Dim form As frmRouteData = Open(Function() MainWindow.tsbChange, "RTA3")
            Ui(Sub() form.txtName.Text = "Kept On Cancel")
            ' Cancel keeps RTA3 shown with its edit pending. The save after it must change RTA3
            ' only, leaving RTA4 as AddRoute made it.
            StartUi(Sub() form.cboPeers.SelectedValue = "RTA4")
            Assert.Equal(Unsaved, AnswerMessageBox("Cancel"))
            Assert.Equal("RTA3|Kept On Cancel|RTA3|", Fields(form))
            Save(form, "Update Successful")
            Assert.Equal("Kept On Cancel|NPAY  1", Described(GetRoute("RTA3")))
            Assert.Equal("Route RTA4|NPAY  1|NAPPR  2", Described(GetRoute("RTA4")))

            Ui(Sub() form.txtName.Text = "Saved On Leaving")
            ' Yes saves RTA3 before RTA4 is shown.
            StartUi(Sub() form.cboPeers.SelectedValue = "RTA4")
            Assert.Equal(Unsaved, AnswerMessageBox("Yes"))
            WaitFor(Function() Ui(Function() form.txtRoute.Text) = "RTA4")
            Assert.Equal("Saved On Leaving|NPAY  1", Described(GetRoute("RTA3")))

            Ui(Sub()
                   ' Removing row 1 (NAPPR) of RTA4, then answering Yes on Close, must store a
                   ' path of NPAY alone.
                   form.qgRoutes.CurrentCell = form.qgRoutes(0, 1)
                   ClickItem(form.tsbDelete)
               End Sub)
            StartUi(Sub() ClickItem(form.tsbClose))
            Assert.Equal(Unsaved, AnswerMessageBox("Yes"))
            WaitFor(Function() OpenForm("frmRouteData") Is Nothing)
            Assert.Equal("Route RTA4|NPAY  1", Described(GetRoute("RTA4")))
            ' After the close, both Lookup mode and the navigation tree must be back.
            Assert.True(Ui(Function() MainWindow.ProgMode = Program_Modes.Lookup AndAlso MainWindow.treeMain.Enabled))
        Finally
            DeleteRoute("RTA3")
            DeleteRoute("RTA4")
        End Try
    End Sub

    <Fact>
    Public Sub ARowHeaderClickMakesTheRowTheOneRemoveRowRemoves()
        AddRoute("RTA5", "NHRREV", "NAPPR")
        Try
            Dim form As frmRouteData = Open(Function() MainWindow.tsbChange, "RTA5")
            ' Clicks the middle of row 1's header cell; column -1 addresses the row header. Delete
            ' must then remove that row, NAPPR, not row 0.
            MouseClick(form.qgRoutes, Function()
                                          Dim header As Rectangle = form.qgRoutes.GetCellDisplayRectangle(-1, 1, False)
                                          Return New Point(header.Left + header.Width \ 2, header.Top + header.Height \ 2)
                                      End Function)
            Ui(Sub() ClickItem(form.tsbDelete))
            Assert.Equal({"NHRREV|"}, Path(form))
            Save(form, "Update Successful")
            Assert.Equal("Route RTA5|NHRREV  1", Described(GetRoute("RTA5")))
            CloseForm(form)
        Finally
            DeleteRoute("RTA5")
        End Try
    End Sub

    <Fact>
    Public Sub AddNewPostsTheRouteWithItsPathInTheOrderShownAndAddFromStartsFromTheSelectedRoute()
        Try
            Dim form As frmRouteData = Open(Function() MainWindow.tsbAddNew, Nothing)
            ' A new form starts with all four fields blank.
            Assert.Equal("|||", Fields(form))
            Ui(Sub()
                   form.txtRoute.Text = "RTNEW1"
                   form.txtName.Text = "New Route"
               End Sub)
            ' NewRowIndex is read for each pick. NPAY and NHRREV are stored as sequences 1 and 2,
            ' in the order they were picked.
            PickInCell(form.qgRoutes, 0, Ui(Function() form.qgRoutes.NewRowIndex), "NPAY")
            PickInCell(form.qgRoutes, 0, Ui(Function() form.qgRoutes.NewRowIndex), "NHRREV")
            Save(form, "Added record with Id: RTNEW1")
            Assert.Equal("New Route|NPAY  1|NHRREV  2", Described(GetRoute("RTNEW1")))
            CloseForm(form)

            form = Open(Function() MainWindow.tsbAddFrom, "RTPAY")
            ' Add From copies RTPAY's name, abbreviation, group and path, leaving only the route
            ' id blank.
            Assert.Equal("|Payroll Route|PAYRT|PAYROLL", Fields(form))
            Ui(Sub() form.txtRoute.Text = "RTNEW2")
            Save(form, "Added record with Id: RTNEW2")
            Assert.Equal("Payroll Route|NPAY  1|NAPPR  2", Described(GetRoute("RTNEW2")))
            CloseForm(form)
        Finally
            DeleteRoute("RTNEW1")
            DeleteRoute("RTNEW2")
        End Try
    End Sub

    <Fact>
    Public Sub ValidationNamesTheFirstMissingValueAndTheFormStaysUsable()
        Try
            Dim form As frmRouteData = Open(Function() MainWindow.tsbAddNew, Nothing)
            ' Fixing one field per failure shows the order checked: route id, name, then at least
            ' one node. The same form must still save once a node is picked.
            Assert.Equal("Route ID is Blank", SaveFails(form))
            Ui(Sub() form.txtRoute.Text = "RTVAL")
            Assert.Equal("Route Name is Blank", SaveFails(form))
            Ui(Sub() form.txtName.Text = "Validated")
            Assert.Equal("At least one entry is required for Nodes.", SaveFails(form))
            PickInCell(form.qgRoutes, 0, Ui(Function() form.qgRoutes.NewRowIndex), "NAPPR")
            Save(form, "Added record with Id: RTVAL")
            CloseForm(form)
        Finally
            DeleteRoute("RTVAL")
        End Try
    End Sub

    ''' <summary>
    ''' The same wording is expected when picking a peer, clicking Next, or closing with edits
    ''' pending.
    ''' </summary>
    Private Const Unsaved As String = "You have unsaved changes in this form. Do you want to save them before moving to another record?"

    ''' <summary>Selects the route (none for Add New), clicks the main window's item and gives the form it opens.</summary>
    Private Shared Function Open(item As Func(Of ToolStripItem), id As String) As frmRouteData
        Return CType(OpenDataForm("NodeRoutes", item, id, "frmRouteData"), frmRouteData)
    End Function

    ''' <summary>Closes the form with its Close item and checks the main window is back in Lookup.</summary>
    Private Shared Sub CloseForm(form As frmRouteData)
        StartUi(Sub() ClickItem(form.tsbClose))
        WaitFor(Function() OpenForm("frmRouteData") Is Nothing)
        Assert.Equal(Program_Modes.Lookup, Ui(Function() MainWindow.ProgMode))
    End Sub

    Private Shared Function Fields(form As frmRouteData) As String
        Return Ui(Function() String.Join("|", form.txtRoute.Text, form.txtName.Text, form.txtNameAbbr.Text, form.cboGroup.SelectedValue))
    End Function

    ''' <summary>The path the grid shows: each row's node and referred code.</summary>
    Private Shared Function Path(form As frmRouteData) As String()
        Return Ui(Function() form.qgRoutes.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
                      Select(Function(r) Convert.ToString(r.Cells(0).Value) & "|" & Convert.ToString(r.Cells(1).Value)).ToArray())
    End Function

    ''' <summary>Saves with the form's Save item and waits for the status it gives and the save to end.</summary>
    Private Shared Sub Save(form As frmRouteData, status As String)
        ' The status is cleared first so an earlier identical status, such as a prior "Update
        ' Successful" on the same form, cannot satisfy the wait before this save ends.
        Ui(Sub() form.tslRoute.Text = "")
        StartUi(Sub() ClickItem(form.tsbSave))
        WaitFor(Function() Ui(Function() form.tslRoute.Text = status AndAlso Not CBool(GetType(frmRouteData).GetField("_IsBusy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form))))
    End Sub

    ''' <summary>Saves, expecting the validation box, and gives the message it names.</summary>
    Private Shared Function SaveFails(form As frmRouteData) As String
        StartUi(Sub() ClickItem(form.tsbSave))
        Dim message As String = AnswerMessageBox("OK")
        Assert.StartsWith("Validation failed on one or more required fields.", message)
        ' The box's second line names the failing field or rule.
        Return message.Split({vbCrLf}, StringSplitOptions.None)(1)
    End Function

    ''' <summary>Adds a route of the tests' own with the path given.</summary>
    Private Shared Sub AddRoute(id As String, ParamArray nodes As String())
        Dim added As HrwfRouteDto = Nothing
        ' Each node gets SeqNo i + 1 as text, so "NPAY", "NAPPR" become sequences 1 and 2. The
        ' referred code and the group are left empty.
        Assert.True(New WebApiSyncCalls(Of HrwfRouteDto)().AddSingleRecord("/hrwfroutes/1", added, "", New HrwfRouteForCreationDto With {
            .RouteId = id, .Name = "Route " & id, .NameAbbr = id, .GroupId = "", .HrwfRoutePath = nodes.Select(Function(n, i) New HrwfRoutePathForCreationDto With {
                .NodeId = n, .MiscFlag01 = "", .SeqNo = (i + 1).ToString()}).ToList()}))
    End Sub

    Private Shared Function GetRoute(id As String) As HrwfRouteDto
        ' Gives Nothing for an absent id.
        Return ApiRecords(Of HrwfRouteDto)("/hrwfroutes/1").FirstOrDefault(Function(r) r.RouteId = id)
    End Function

    ''' <summary>A route's name and path as "name|node referred seq|...".</summary>
    Private Shared Function Described(route As HrwfRouteDto) As String
        ' Example: NPAY with referred "O" and sequence 1 gives "NPAY O 1". With no referred code
        ' it gives "NPAY  1".
        Return String.Join("|", {route.Name}.Concat(route.HrwfRoutePath.Select(Function(p) p.NodeId & " " & p.MiscFlag01 & " " & p.SeqNo)))
    End Function

    Private Shared Sub DeleteRoute(id As String)
        Call New WebApiSyncCalls(Of HrwfRouteDto)().DeleteSingleRecord("/hrwfroutes/1/" & id, "")
        ' The refresh drops the deleted route from the main window's list before the next test
        ' selects there.
        Ui(Sub() ClickItem(MainWindow.tsbGridRefresh))
    End Sub
End Class
