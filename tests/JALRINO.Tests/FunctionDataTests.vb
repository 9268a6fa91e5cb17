Imports JALRINO.Tests.ProgramFixture
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay

''' <summary>
''' The functions form's jobs. Its tree node is removed at start, so the main window is made to
''' select "NodeFunctions" as a click on the node would, and then opens the form from its toolbar.
''' </summary>
<Collection("Program")>
Public Class FunctionDataTests
    Inherits ProgramTest

    ''' <summary>
    ''' Starting from REPL, Next shows REQNEW. The main window's result grid follows the form: its
    ''' current row's column 1 holds the id now shown.
    ''' </summary>
    <Fact>
    Public Sub InspectShowsTheFunctionReadOnlyAndFollowsNavigation()
        Dim form As frmFunctionData = Open(MainWindow.tsbInspect, "REPL")
        Assert.Equal({"REPL", "001002", "Replacement", "REPL"}, Shown(form))
        Assert.False(Ui(Function() form.tsbSave.Enabled OrElse form.txtName.Editable OrElse form.cmbType.Editable))
        Ui(Sub() ClickItem(form.tsbNext))
        Assert.Equal({"REQNEW", "001001", "Request New Position", "NEWPOS"}, Shown(form))
        Assert.Equal("REQNEW", Ui(Function() CStr(MainWindow.qgResults.CurrentRow.Cells(1).Value)))
        CloseForm(form)
    End Sub

    <Fact>
    Public Sub ChangeSavesTheEditedFunction()
        ' The record starts with an empty type and the name "Before". The Finally deletes it
        ' whatever the outcome.
        Api.AddSingleRecord("/hrwffunctions/1", Nothing, "", New HrwfFunctionForCreationDto With {.FunctionId = "FNCHG", .FunctionType = "", .Name = "Before", .NameAbbr = "B"})
        Try
            Dim form As frmFunctionData = Open(MainWindow.tsbChange, "FNCHG")
            Ui(Sub()
                   form.txtName.Text = "After"
                   form.cmbType.SelectedValue = "000003"
               End Sub)
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Updated record with Id: FNCHG", Status(form))
            Dim record As HrwfFunctionDto = Stored("FNCHG")
            Assert.Equal({"After", "000003"}, {record.Name, record.FunctionType})
            ' After the save, the main window's current row shows HRCLERK in column 18, the user
            ' the client is set to.
            Assert.Equal("HRCLERK", Ui(Function() CStr(MainWindow.qgResults.CurrentRow.Cells(18).Value)))
            Ui(Sub()
                   form.txtName.Text = "Edited after the save"
                   ' The edit after the save is validated so Close sees it. No then discards it,
                   ' so the store still holds "After".
                   form.ValidateChildren()
               End Sub)
            StartUi(Sub() ClickItem(form.tsbClose))
            Assert.Equal("You have unsaved changes on this screen. Do you want to save them before closing?", AnswerMessageBox("No"))
            WaitFor(Function() Ui(Function() Not form.Visible AndAlso MainWindow.ProgMode = JALRINO.modMain.Program_Modes.Lookup))
            Assert.Equal("After", Stored("FNCHG").Name)
            ' Lists the users again, as CloseForm does after a close.
            ClickNode("NodeUsers")
        Finally
            Api.DeleteSingleRecord("/hrwffunctions/1/FNCHG", "")
        End Try
    End Sub

    <Fact>
    Public Sub AddSavesTheNewFunction()
        Try
            Dim form As frmFunctionData = Open(MainWindow.tsbAddNew, "REPL")
            ' All four fields start empty even though REPL was selected. IsNullOrEmpty also covers
            ' a type combo with no value.
            Assert.True(Shown(form).All(AddressOf String.IsNullOrEmpty))
            Ui(Sub()
                   form.txtId.Text = "FNADD"
                   form.cmbType.SelectedValue = "000002"
                   form.txtName.Text = "Added"
               End Sub)
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Added record with Id: FNADD", Status(form))
            Assert.Equal({"000002", "Added"}, {Stored("FNADD").FunctionType, Stored("FNADD").Name})
            CloseForm(form)
        Finally
            Api.DeleteSingleRecord("/hrwffunctions/1/FNADD", "")
        End Try
    End Sub

    ''' <summary>
    ''' Three saves, each refused with its own status: first no id, then REQNEW, which exists, then
    ''' a new id with type 001001, which REQNEW already has, as the first test shows.
    ''' </summary>
    <Fact>
    Public Sub AddRefusesAMissingOrTakenIdAndATakenType()
        Dim form As frmFunctionData = Open(MainWindow.tsbAddNew, "REPL")
        Ui(Sub() ClickItem(form.tsbSave))
        Assert.Equal("Id is required", Status(form))
        Ui(Sub() form.txtId.Text = "REQNEW")
        Ui(Sub() ClickItem(form.tsbSave))
        Assert.Equal("Id already on file.", Status(form))
        Ui(Sub()
               form.txtId.Text = "FNVAL"
               form.cmbType.SelectedValue = "001001"
           End Sub)
        Ui(Sub() ClickItem(form.tsbSave))
        Assert.Equal("A record already exist for this type", Status(form))
        ' None of the refused saves reached the API.
        Assert.Null(Stored("FNVAL"))
        CloseForm(form)
    End Sub

    ''' <summary>
    ''' A shared client used only to create and delete the records these tests add.
    ''' </summary>
    Private Shared ReadOnly Api As New WebApiSyncCalls(Of HrwfFunctionDto)

    ''' <summary>Lists the functions in the main window, selects one, clicks the item and gives the form it opens.</summary>
    Private Shared Function Open(item As ToolStripItem, id As String) As frmFunctionData
        Settle()
        ' Selects the node by calling the main window's private TreeNodeSelect, because the tree
        ' has no node to click.
        CallPrivate(MainWindow, "TreeNodeSelect", "NodeFunctions")
        SelectRecord(id)
        ' Waits for the item because it may turn on only after the selection is processed.
        WaitFor(Function() Ui(Function() item.Enabled))
        Ui(Sub() ClickItem(item))
        ' Looks the form up by the name frmHrwfFunctionData, not by its type name.
        Return CType(OpenForm("frmHrwfFunctionData"), frmFunctionData)
    End Function

    ''' <summary>Closes the form and checks the main window is back in Lookup; lists the users again.</summary>
    Private Shared Sub CloseForm(form As frmFunctionData)
        Ui(Sub() ClickItem(form.tsbClose))
        WaitFor(Function() Not Ui(Function() form.Visible))
        Assert.True(Ui(Function() MainWindow.ProgMode = JALRINO.modMain.Program_Modes.Lookup AndAlso MainWindow.treeMain.Enabled))
        ClickNode("NodeUsers")
    End Sub

    ''' <summary>Id, type, name and abbreviation as the form shows them.</summary>
    Private Shared Function Shown(form As frmFunctionData) As String()
        Return Ui(Function() {form.txtId.Text, CStr(form.cmbType.SelectedValue), form.txtName.Text, form.txtNameAbbr.Text})
    End Function

    Private Shared Function Status(form As Form) As String
        ' Finds the status strip and its message label by control name and item name.
        Return Ui(Function() CType(form.Controls("ssTELTANORStatus"), StatusStrip).Items("tslMessage").Text)
    End Function

    Private Shared Function Stored(id As String) As HrwfFunctionDto
        ' SingleOrDefault gives Nothing when the id is absent and throws if the id appears twice.
        Return ApiRecords(Of HrwfFunctionDto)("/hrwffunctions/1").SingleOrDefault(Function(f) f.FunctionId = id)
    End Function
End Class
