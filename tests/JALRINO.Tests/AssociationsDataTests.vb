Imports System.Reflection
Imports JALRINO.Tests.ProgramFixture
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay

''' <summary>The associations form's jobs, opened from the main window against the API stand-in.</summary>
<Collection("Program")>
Public Class AssociationsDataTests
    Inherits ProgramTest

    <Fact>
    Public Sub InspectShowsTheAssociationReadOnlyAndFollowsNavigationAndThePeerList()
        Dim form As frmAssociationsData = Open(MainWindow.tsbInspect, "EXTRA", "USER", "CLARK")
        Assert.Equal({"EXTRA", "USER", "CLARK", "N", "N", " ", " "}, Shown(form))
        Assert.Equal("EXTRA   -USER    -CLARK   ", Ui(Function() form.cboPeers.Text))
        Assert.True(Ui(Function() form.cmbSuperUser.Visible AndAlso Not form.cmbSuperUser.Enabled AndAlso Not form.tsbSave.Enabled))

        ' Previous moves the form to the neighbouring record, EXTRA/RULE/R100, and the super user
        ' combo is hidden for that record.
        Ui(Sub() ClickItem(form.tsbPrevious))
        Assert.Equal({"EXTRA", "RULE", "R100"}, Shown(form).Take(3))
        Assert.False(Ui(Function() form.cmbSuperUser.Visible))
        ' Choosing the peer whose id is HRQ loads that association into the form, and the main
        ' grid's current row follows it (column 3 holds the id).
        Ui(Sub() form.cboPeers.SelectedIndex = form.cboPeers.Items.Cast(Of HrwfAssociationDto).ToList().FindIndex(Function(a) a.AssociationId = "HRQ"))
        Assert.Equal({"REPL", "QUEUE", "HRQ"}, Shown(form).Take(3))
        Assert.Equal("HRQ", Ui(Function() CStr(MainWindow.qgResults.CurrentRow.Cells(3).Value)))
        ' Nothing was changed, so closing is expected to ask no question.
        CloseForm(form, Nothing)
    End Sub

    <Fact>
    Public Sub ChangeSavesTheFlagsAndCloseAsksFirst()
        ' Seeds ADAMS straight through the API with MiscFlag05 "X" and Rfu "R", so the test can
        ' show that fields the form does not display survive an update. Finally deletes it again,
        ' because the tests in the "Program" collection share the same records.
        Api.AddSingleRecord("/hrwfassociations/1/REPL/USER", Nothing, "", New HrwfAssociationForCreationDto With {.AssociationId = "ADAMS", .MiscFlag01 = " ", .MiscFlag02 = " ", .MiscFlag03 = " ", .MiscFlag04 = " ", .MiscFlag05 = "X", .Rfu = "R"})
        Try
            Dim form As frmAssociationsData = Open(MainWindow.tsbChange, "REPL", "USER", "ADAMS")
            ' Only the delete authority is changed before saving.
            Pick(form.cmbDeleteAuthority, "Y")
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Update Successful", Status(form))
            ' GLOBAL takes the user's own flag: ADAMS is a super user who may display the change log and change.
            Assert.Equal({"Y", "Y", "Y", "Y"}, Flags(Stored("REPL/USER/ADAMS")))
            ' The flags the form does not show keep their stored values.
            Assert.Equal({"X", "R"}, {Stored("REPL/USER/ADAMS").MiscFlag05, Stored("REPL/USER/ADAMS").Rfu})
            ' The main window's row is refreshed by the save and holds HRCLERK in column 17.
            Assert.Equal("HRCLERK", Ui(Function() CStr(MainWindow.qgResults.CurrentRow.Cells(17).Value)))

            ' This unsaved change makes Close ask first. StartUi clicks without waiting, since the
            ' message box blocks the UI call until it is answered. "Cancel" must leave the form
            ' open.
            Pick(form.cmbSuperUser, "N")
            StartUi(Sub() ClickItem(form.tsbClose))
            AnswerMessageBox("Cancel")
            Assert.True(Ui(Function() form.Visible))
            ' Answering "Yes" saves on close, which the stored MiscFlag01 (the super user flag)
            ' then shows.
            CloseForm(form, "Yes")
            Assert.Equal("N", Stored("REPL/USER/ADAMS").MiscFlag01)
        Finally
            Api.DeleteSingleRecord("/hrwfassociations/1/REPL/USER/ADAMS", "")
        End Try
    End Sub

    <Fact>
    Public Sub AddNewSavesTheChosenAssociationWithTheUsersOwnFlagsForGlobal()
        Try
            ' Add New starts with an empty type and id even though CLARK's row is selected. The
            ' state captured next is what Clear must restore.
            Dim form As frmAssociationsData = Open(MainWindow.tsbAddNew, "EXTRA", "USER", "CLARK")
            Assert.Equal({"", ""}, Ui(Function() {form.cboTypes.Text, form.cboId.Text}))
            Dim fresh As String() = Shown(form)
            Pick(form.cboFunctions, "REPL")
            Pick(form.cboTypes, "USER")
            Pick(form.cboId, "DAVIS")
            Pick(form.cmbSuperUser, "N")
            Ui(Sub() ClickItem(form.tsbClear))
            Assert.Equal(fresh, Shown(form))
            Pick(form.cboFunctions, "REPL")
            Pick(form.cboTypes, "USER")
            Pick(form.cboId, "DAVIS")
            Pick(form.cmbSuperUser, "Y")
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Added record with Id: DAVIS", Status(form))
            ' Choosing super user "Y" alone stores display change log and change authority as "Y"
            ' but delete authority as "N".
            Assert.Equal({"Y", "Y", "Y", "N"}, Flags(Stored("REPL/USER/DAVIS")))
            ' Compares function/type/id, taken from grid columns 1 to 3, to show that the new
            ' record reached the main window.
            Assert.Contains("REPL/USER/DAVIS", Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & "/" & r.Cells(2).Value & "/" & r.Cells(3).Value).ToArray()))
            CloseForm(form, Nothing)
        Finally
            Api.DeleteSingleRecord("/hrwfassociations/1/REPL/USER/DAVIS", "")
        End Try
    End Sub

    <Fact>
    Public Sub AddFromKeepsFunctionAndTypeAndTheIdListFollowsTheType()
        Try
            ' Add From copies the selected row's function and type but leaves the id empty. The id
            ' list is for GROUP, so it offers PAYROLL, and switching to NODE replaces it.
            Dim form As frmAssociationsData = Open(MainWindow.tsbAddFrom, "REQNEW", "GROUP", "HRSTAFF")
            Assert.Equal({"REQNEW", "GROUP", ""}, Shown(form).Take(3))
            Assert.Contains("PAYROLL", Ids(form))
            Pick(form.cboTypes, "NODE")
            Assert.Contains("NHRREV", Ids(form))
            Assert.DoesNotContain("PAYROLL", Ids(form))
            Pick(form.cboId, "NHRREV")
            Ui(Sub() ClickItem(form.tsbSave))
            ' REQNEW/NODE/NHRREV already exists, so the save is refused with this message and
            ' nothing is added. Only RTPAY needs deleting afterwards.
            Assert.Equal("A record for REQNEW/NODE/NHRREV already exists", Status(form))
            Pick(form.cboTypes, "ROUTE")
            Pick(form.cboId, "RTPAY")
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Added record with Id: RTPAY", Status(form))
            CloseForm(form, Nothing)
        Finally
            Api.DeleteSingleRecord("/hrwfassociations/1/REQNEW/ROUTE/RTPAY", "")
        End Try
    End Sub

    <Fact>
    Public Sub AddRefusesAMissingFunctionTypeOrId()
        ' The row count is kept to prove that none of the refused saves adds a row.
        Dim form As frmAssociationsData = Open(MainWindow.tsbAddNew, "EXTRA", "USER", "CLARK")
        Dim records As Integer = Ui(Function() MainWindow.qgResults.Rows.Count)
        ' The function combo already has a value here, so the first refusal names the type. The
        ' function check is reached only after the test clears that combo by hand.
        Ui(Sub() ClickItem(form.tsbSave))
        Assert.Equal("Association Type is required", Status(form))
        Pick(form.cboTypes, "QUEUE")
        Ui(Sub() ClickItem(form.tsbSave))
        Assert.Equal("Id is required", Status(form))
        Pick(form.cboId, "HRQ")
        Ui(Sub() form.cboFunctions.SelectedIndex = -1)
        Ui(Sub() ClickItem(form.tsbSave))
        Assert.Equal("Function is required", Status(form))
        Assert.Equal(records, Ui(Function() MainWindow.qgResults.Rows.Count))
        CloseForm(form, Nothing)
    End Sub

    <Fact>
    Public Sub PrintSavesAnImageOfTheForm()
        Dim form As frmAssociationsData = Open(MainWindow.tsbInspect, "EXTRA", "RULE", "R100")
        Dim prints As String = Path.Combine(DataPath, "HRCLERK", "Prints")
        Ui(Sub() ClickItem(form.tsbPrintForm))
        ' The image is written under the signed-in user's Prints folder, named after the form with
        ' a "-" suffix. Assert.Single needs exactly one such file there.
        Assert.Single(Directory.GetFiles(prints, "frmHrwfAssociationsData-*.png"))
        CloseForm(form, Nothing)
    End Sub

    ''' <summary>
    ''' Seeds, reads and deletes records directly, bypassing the form, against the base URL that
    ''' GlobalAPICalls keeps.
    ''' </summary>
    Private Shared ReadOnly Api As New WebApiSyncCalls(Of HrwfAssociationDto)

    ''' <summary>Selects the association in the main window, clicks the item and gives the form it opens.</summary>
    Private Shared Function Open(item As ToolStripItem, functionId As String, type As String, id As String) As frmAssociationsData
        Settle()
        ClickNode("NodeAssociations")
        ' Finds the row whose columns 1 to 3 match function, type and id. First throws if the
        ' association is not listed.
        SelectRow(Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = functionId AndAlso CStr(r.Cells(2).Value) = type AndAlso CStr(r.Cells(3).Value) = id).Index))
        ' The toolbar item enables only after the selection is handled, so clicking at once could
        ' find it disabled.
        WaitFor(Function() Ui(Function() item.Enabled))
        Ui(Sub() ClickItem(item))
        ' The form is found by the name "frmHrwfAssociationsData", which differs from its class
        ' frmAssociationsData.
        Return CType(OpenForm("frmHrwfAssociationsData"), frmAssociationsData)
    End Function

    ''' <summary>Closes the form, answering its question if one is given, and checks the main window is back in Lookup.</summary>
    Private Shared Sub CloseForm(form As frmAssociationsData, answer As String)
        ' With no answer expected, the click runs to completion. Otherwise it is started without
        ' waiting so the message box can be answered.
        If answer Is Nothing Then
            Ui(Sub() ClickItem(form.tsbClose))
        Else
            StartUi(Sub() ClickItem(form.tsbClose))
            AnswerMessageBox(answer)
        End If
        WaitFor(Function() Not Ui(Function() form.Visible))
        ' After any close, the main window must be back in Lookup mode with its tree enabled.
        Assert.True(Ui(Function() MainWindow.ProgMode = JALRINO.modMain.Program_Modes.Lookup AndAlso MainWindow.treeMain.Enabled))
    End Sub

    ''' <summary>Chooses a value in a combo as the user does.</summary>
    Private Shared Sub Pick(combo As ComboBox, value As String)
        Ui(Sub()
               ' Setting SelectedValue in code does not raise SelectionChangeCommitted, which
               ' WinForms raises only for user choices. The protected raiser is invoked through
               ' reflection so the form's user-choice handlers run too.
               combo.SelectedValue = value
               GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
           End Sub)
    End Sub

    ''' <summary>Function, type and id, then the four flags, as the form shows them.</summary>
    Private Shared Function Shown(form As frmAssociationsData) As String()
        Return Ui(Function() {form.cboFunctions.SelectedValue, form.cboTypes.SelectedValue, form.cboId.SelectedValue, form.cmbSuperUser.SelectedValue,
                              form.cmbDisplayChangeLog.SelectedValue, form.cmbChangeAuthority.SelectedValue, form.cmbDeleteAuthority.SelectedValue}.Select(Function(v) CStr(v)).ToArray())
    End Function

    Private Shared Function Ids(form As frmAssociationsData) As String()
        ' The id combo is bound to rows whose "Value" column holds the ids.
        Return Ui(Function() form.cboId.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("Value"))).ToArray())
    End Function

    Private Shared Function Status(form As Form) As String
        ' The message is read from the tslMessage label of the form's ssTELTANORStatus strip,
        ' looked up by name.
        Return Ui(Function() CType(form.Controls("ssTELTANORStatus"), StatusStrip).Items("tslMessage").Text)
    End Function

    Private Shared Function Stored(key As String) As HrwfAssociationDto
        ' Fetches the whole list from the API and matches "function/type/id". Single throws if
        ' none or more than one record matches.
        Return ApiRecords(Of HrwfAssociationDto)("/hrwfassociations/1").Single(Function(a) a.FunctionId & "/" & a.AssociationType & "/" & a.AssociationId = key)
    End Function

    Private Shared Function Flags(record As HrwfAssociationDto) As String()
        ' The first four misc flags, in the form's order; MiscFlag01 is the super user flag.
        Return {record.MiscFlag01, record.MiscFlag02, record.MiscFlag03, record.MiscFlag04}
    End Function
End Class
