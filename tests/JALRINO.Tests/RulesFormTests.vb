Imports System.Reflection
Imports JALRINO.Tests.ProgramFixture
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

''' <summary>The rules form's jobs, opened from the main window against the HR workflow API stand-in.</summary>
<Collection("Program")>
Public Class RulesFormTests
    Inherits ProgramTest

    <Fact>
    Public Sub InspectShowsTheRuleItsLinesAndMasksReadOnlyAndMovesThroughTheList()
        Dim f As frmRulesData = Open(MainWindow.tsbInspect, "R100")
        Ui(Sub()
               ' The header's id, name and abbreviation, followed by the selected values of the
               ' three evaluation drop-downs.
               Assert.Equal({"R100", "Salary over limit", "SALLIM", "T", "C", "S"}, {f.txtId.Text, f.txtName.Text, f.txtNameAbbr.Text, CStr(f.cboEvalAs.SelectedValue), CStr(f.cboEvalAcctFields.SelectedValue), CStr(f.cboMultiAcct.SelectedValue)})
               ' Lines gives seq no, function type, variable, operator, low and high. An empty
               ' high value leaves a trailing comma.
               Assert.Equal({"1,001001,SALARY,GT,50000,"}, Lines(f))
               ' Only the first of the ten mask boxes is filled. It shows with separators as
               ' "01-????-1100-???".
               Assert.Equal({"01-????-1100-???", "", "", "", "", "", "", "", "", ""}, Masks(f))
               Assert.True(f.qgRules.ReadOnly AndAlso Not f.cboAccount1.Editable AndAlso Not f.tsbSave.Enabled)
           End Sub)

        Ui(Sub() ClickItem(f.tsbNext))
        Ui(Sub()
               ' R200 has two lines, the second an IB line with low 20000 and high 40000, and no
               ' masks at all.
               Assert.Equal({"R200", "Classified position", "X", "A"}, {f.txtId.Text, f.txtName.Text, CStr(f.cboEvalAs.SelectedValue), CStr(f.cboMultiAcct.SelectedValue)})
               Assert.Equal({"1,001001,POSTYPE,EQ,C,", "2,001001,SALARY,IB,20000,40000"}, Lines(f))
               Assert.All(Masks(f), Sub(m) Assert.Equal("", m))
               ' Index 0 of the peer list is R100, so picking it reloads R100's lines.
               f.cboPeers.SelectedIndex = 0
               Assert.Equal("R100", f.txtId.Text)
               Assert.Equal({"1,001001,SALARY,GT,50000,"}, Lines(f))
           End Sub)
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub VariableColumnListsHrrqAndAccountVariablesFiltersByTypeAndFillsTheChosenOnesType()
        Dim f As frmRulesData = Open(MainWindow.tsbAddNew)
        Ui(Sub()
               ' Nine variables are listed unfiltered. The filter "001003" leaves only EXTRAHRS,
               ' and " " brings all nine back.
               Assert.Equal({"SALARY", "POSTYPE", "REPLREASON", "EXTRAHRS", "DOCTYPE", "FUND", "RESOURCE", "OBJECT", "SITE"}, VariableChoices(f))
               Filter(f, "001003")
               Assert.Equal({"EXTRAHRS"}, VariableChoices(f))
               Filter(f, " ")
               Assert.Equal(9, VariableChoices(f).Length)
           End Sub)
        ' Choosing EXTRAHRS fills the line's function type "001003". The seq no and values stay
        ' empty.
        ChooseVariable(f, "EXTRAHRS")
        Ui(Sub() Assert.Equal({",001003,EXTRAHRS,EQ,,"}, Lines(f)))
        ' The new line is an unsaved change, so closing asks, and No discards it.
        Assert.Equal("You have unsaved changes on this screen. Do you want to save them before closing?", CloseForm(f, "No"))
    End Sub

    <Fact>
    Public Sub ChangeEditsHeaderLinesAndMasksPutsThemAndAsksBeforeLeavingUnsaved()
        CreateRule("RT7C", "SALARY/GT/1", "POSTYPE/EQ/C", "FUND/EQ/01", "OBJECT/EQ/1100")
        Dim f As frmRulesData = Open(MainWindow.tsbChange, "RT7C")
        Ui(Sub()
               f.txtName.Text = "Changed name"
               ' ValidateChildren commits the name edit before the grid is worked on.
               f.ValidateChildren()
               ' Worked trace: the lines start as SALARY, POSTYPE, FUND, OBJECT. Deleting row 1
               ' gives SALARY, FUND, OBJECT, moving row 2 up gives SALARY, OBJECT, FUND, and
               ' moving row 0 down gives OBJECT, SALARY, FUND. AddLine then appends POSTYPE, which
               ' is the 1 to 4 order asserted below.
               f.qgRules.CurrentCell = f.qgRules(2, 1)
               ClickItem(f.tsbDelete)
               f.qgRules.CurrentCell = f.qgRules(2, 2)
               ClickItem(f.tsbMoveUp)
               f.qgRules.CurrentCell = f.qgRules(2, 0)
               ClickItem(f.tsbMoveDown)
           End Sub)
        AddLine(f, "POSTYPE/EQ/P")
        Ui(Sub()
               ' Typing "0x2" into the second mask must store "02" followed by '?' to 13
               ' characters. The 'x' does not reach the stored mask.
               Type(f.cboAccount2, "0x2")
               ClickItem(f.tsbSave)
               ' The save ends within the click here, so its status is read in the same Ui call.
               Assert.Equal("Update Successful", Status(f))
           End Sub)
        Dim saved As HrwfRuleDto = Rule("RT7C")
        Assert.Equal("Changed name", saved.Name)
        Assert.Equal({"1OBJECT", "2SALARY", "3FUND", "4POSTYPE"}, saved.HrwfRuleDet.Select(Function(d) d.SeqNo & d.Variable))
        Assert.Equal({"01???????????", "02???????????"}, saved.HrwfRuleAcct.Select(Function(a) a.Acctclass))
        ' The main window's results column 2 must show the new name after the save.
        Assert.Contains("Changed name", Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray()))

        Ui(Sub()
               f.txtNameAbbr.Text = "UNSAVED"
               f.ValidateChildren()
           End Sub)
        StartUi(Sub() ClickItem(f.tsbNext))
        ' Cancel keeps RT7C shown with its edit pending. Closing with No then leaves the stored
        ' abbreviation at "CHG", the value CreateRule gave it.
        Assert.Equal("You have unsaved changes on this screen. Do you want to save them?", AnswerMessageBox("Cancel"))
        Ui(Sub() Assert.Equal("RT7C", f.txtId.Text))
        CloseForm(f, "No")
        Assert.Equal("CHG", Rule("RT7C").NameAbbr)
    End Sub

    <Fact>
    Public Sub ANameTypedAndSavedAtOnceReachesTheApi()
        CreateRule("RT7S", "SALARY/GT/1")
        Dim f As frmRulesData = Open(MainWindow.tsbChange, "RT7S")
        Ui(Sub()
               ' Unlike the other tests, there is no ValidateChildren before the save. The typed
               ' name must still reach the API.
               f.txtName.Focus()
               f.txtName.Text = "Typed and saved"
               ClickItem(f.tsbSave)
               Assert.Equal("Update Successful", Status(f))
           End Sub)
        Assert.Equal("Typed and saved", Rule("RT7S").Name)
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub AddNewPostsTheRuleWithItsLinesAndMasks()
        Dim f As frmRulesData = Open(MainWindow.tsbAddNew)
        Ui(Sub()
               f.txtId.Text = "RT7N"
               f.txtName.Text = "New rule"
               f.cboEvalAs.SelectedValue = "T"
               f.ValidateChildren()
           End Sub)
        AddLine(f, "DOCTYPE/EQ/MEMO")
        Ui(Sub()
               ' ClipText sets the mask without its separators.
               f.cboAccount1.ClipText = "03??????????1"
               ClickItem(f.tsbSave)
               Assert.Equal("Added record with Id: RT7N", Status(f))
           End Sub)
        Dim saved As HrwfRuleDto = Rule("RT7N")
        Assert.Equal({"New rule", "T"}, {saved.Name, saved.MiscFlag01})
        Assert.Equal({"1DOCTYPEEQMEMO"}, saved.HrwfRuleDet.Select(Function(d) d.SeqNo & d.Variable & d.Operator & d.LoValue))
        Assert.Equal({"03??????????1"}, saved.HrwfRuleAcct.Select(Function(a) a.Acctclass))
        CloseForm(f)
    End Sub

    <Fact>
    Public Sub AddFromStartsFromTheSelectedRuleAndSaveAndClosePostsIt()
        Dim f As frmRulesData = Open(MainWindow.tsbAddFrom, "R100")
        Ui(Sub()
               Assert.Equal({"", "Salary over limit", "T"}, {f.txtId.Text, f.txtName.Text, CStr(f.cboEvalAs.SelectedValue)})
               Assert.Equal({"1,001001,SALARY,GT,50000,"}, Lines(f))
               ' Add From copies R100's id-less header, its line and its first mask.
               Assert.Equal("01-????-1100-???", f.cboAccount1.Text)
               f.txtId.Text = "RT7F"
               ClickItem(f.tsbSaveClose)
           End Sub)
        ' Save and Close disposes the form, so the test waits for it to be gone before reading the
        ' API.
        Gone(f)
        Dim saved As HrwfRuleDto = Rule("RT7F")
        ' The copy keeps R100's "S" in MiscFlag03, matching the "S" its form showed.
        Assert.Equal({"Salary over limit", "S"}, {saved.Name, saved.MiscFlag03})
        Assert.Equal({"1SALARYGT50000"}, saved.HrwfRuleDet.Select(Function(d) d.SeqNo & d.Variable & d.Operator & d.LoValue))
        Assert.Equal({"01????1100???"}, saved.HrwfRuleAcct.Select(Function(a) a.Acctclass))
    End Sub

    <Fact>
    Public Sub LineValidationStopsTheSaveWithItsMessage()
        Dim f As frmRulesData = Open(MainWindow.tsbAddNew)
        Ui(Sub()
               ClickItem(f.tsbSave)
               ' A missing id shows in the status strip, not in a message box, so the form then
               ' closes without a prompt.
               Assert.Equal("Id is required", Status(f))
           End Sub)
        CloseForm(f)

        ' Stored rules whose lines break one rule each, saved again through Change.
        Dim cases As String()() = {
            ({"Different function type variable found on Line # 2", "SALARY/GT/1", "REPLREASON/EQ/A", "POSTYPE/EQ/C"}),
            ({"Both LoValue and HiValue are required on line 1", "SALARY/IB/1"}),
            ({"Both LoValue and HiValue must be numeric on line 1", "SALARY/IB/1/X"}),
            ({"HiValue must be numerically greater or equal to LoValue on line 1", "SALARY/IB/10/9"}),
            ({"HiValue must be lexically greater or equal to LoValue on line 1", "POSTYPE/IB/B/A"}),
            ({"LoValue is required on line 2", "SALARY/GT/1", "POSTYPE/EQ/"}),
            ({"HiValue can't be specified for this operator type (EQ) on line 1", "POSTYPE/EQ/A/B"}),
            ({"LoValue must be numeric on line 1", "SALARY/GT/X"})}
        For i As Integer = 0 To cases.Length - 1
            ' Rules RT7V0 to RT7V7 are created, one per case, with the message skipped so only the
            ' lines are stored.
            CreateRule("RT7V" & i, cases(i).Skip(1).ToArray())
        Next
        f = Open(MainWindow.tsbChange, "RT7V0")
        ' Each pass saves the shown rule, reads its status, then clicks Next, which must land on
        ' the next case's rule. Nothing is edited, so Next raises no prompt.
        For Each c As String() In cases
            Ui(Sub()
                   ClickItem(f.tsbSave)
                   Assert.Equal(c(0), Status(f))
                   ClickItem(f.tsbNext)
               End Sub)
        Next
        CloseForm(f)
        ' The failed saves stored nothing, so RT7V0 keeps CreateRule's name.
        Assert.Equal("To change", Rule("RT7V0").Name)
    End Sub

    <Fact>
    Public Sub AccountMasksAreLaidOutByTheDistrictsAccountFields()
        Try
            TELTANORClass.UserDiNo = "3"
            Dim f As frmRulesData = Open(MainWindow.tsbAddNew)
            Ui(Sub()
                   Dim box As TELTANORAccountClass = f.cboAccount4
                   ' With UserDiNo "3", the fourth mask box has three fields of 2, 3 and 4
                   ' characters.
                   Assert.Equal({2, 3, 4}, Enumerable.Range(0, box.FldCount).Select(Function(i) box.FldLen(i)))
                   Assert.Equal("", box.Text)
                   ' Typing "1a2?x" drops the 'a'. "12" fills the first field, "?x" starts the
                   ' second, and every unfilled place shows as '?'. Text carries "." separators
                   ' and ClipText does not.
                   Type(box, "1a2?x")
                   Assert.Equal("12.?x?.????", box.Text)
                   Assert.Equal("12?x?????", box.ClipText)
                   box.ClipText = "01ABC1234"
                   Assert.Equal("01.ABC.1234", box.Text)
                   Assert.Equal("01ABC1234", box.ClipText)
               End Sub)
            CloseForm(f)
        Finally
            ' Sets UserDiNo back to "1" and clicks the Rules node again, even after a failed
            ' assertion.
            TELTANORClass.UserDiNo = "1"
            ClickNode("NodeRules")
        End Try
    End Sub

    ''' <summary>Opens the form from the main window with the rule selected, as the user does.</summary>
    Friend Shared Function Open(item As ToolStripItem, Optional id As String = Nothing) As frmRulesData
        Threading.Thread.Sleep(500) ' lets the main window finish painting: Mono's grid can fail to paint one being reloaded
        WaitFor(Function() Ui(Function() MainWindow.Enabled AndAlso MainWindow.treeMain.Enabled))
        ClickNode("NodeRules")
        If id IsNot Nothing Then
            ' Finds the results row whose column 1, trimmed, equals the id.
            Dim row As Integer = Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value).Trim() = id).Index)
            ' Another row is selected first (row 1 when the target is row 0), so selecting the
            ' target always changes the selection.
            SelectRow(If(row = 0, 1, 0))
            SelectRow(row)
        End If
        ' The toolbar item may be enabled only after the selection is handled, so the test waits
        ' for it before clicking.
        WaitFor(Function() Ui(Function() item.Enabled), 5)
        Ui(Sub() ClickItem(item))
        Dim f As frmRulesData = Nothing
        WaitFor(Function()
                    f = CType(OpenForm("frmRulesData"), frmRulesData)
                    Return f IsNot Nothing
                End Function)
        Return f
    End Function

    ''' <summary>Closes the form, answering its unsaved-changes question when given, and gives the question.</summary>
    Private Shared Function CloseForm(f As frmRulesData, Optional answer As String = Nothing) As String
        StartUi(Sub() ClickItem(f.tsbClose))
        ' Returns the question only when an answer is given; otherwise the function's result stays
        ' Nothing.
        If answer IsNot Nothing Then CloseForm = AnswerMessageBox(answer)
        Gone(f)
    End Function

    ''' <summary>Waits for the form to be gone and the main window back in Lookup, and for the X server to drop its windows.</summary>
    Friend Shared Sub Gone(f As frmRulesData)
        WaitFor(Function() Ui(Function() f.IsDisposed AndAlso MainWindow.ProgMode = modMain.Program_Modes.Lookup))
        Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>The grid's condition lines (those with a variable): seq no, function type, variable, operator, low, high.</summary>
    Private Shared Function Lines(f As frmRulesData) As String()
        ' Lines has no Ui wrapper, so callers run it inside Ui. Rows without a variable in column
        ' 2, including the new row, are skipped.
        Return f.qgRules.Rows.Cast(Of DataGridViewRow).Where(Function(r) Convert.ToString(r.Cells(2).Value) <> "").
            Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value)))).ToArray()
    End Function

    Private Shared Function Masks(f As frmRulesData) As String()
        ' The ten boxes are found by name, cboAccount1 to cboAccount10, on the tpAccounts page. An
        ' unset mask reads as an empty string.
        Return Enumerable.Range(1, 10).Select(Function(i) f.tpAccounts.Controls("cboAccount" & i).Text).ToArray()
    End Function

    Private Shared Function Status(f As Form) As String
        Return CType(f.Controls("ssTELTANORStatus"), StatusStrip).Items("tslMessage").Text
    End Function

    Private Shared Function VariableChoices(f As frmRulesData) As String()
        ' Each item's VarName is read by reflection, whatever the item type bound to the variable
        ' column.
        Return CType(CType(f.colVariable.DataSource, BindingSource).DataSource, IEnumerable).Cast(Of Object).
            Select(Function(v) CStr(v.GetType().GetProperty("VarName").GetValue(v))).ToArray()
    End Function

    Private Shared Sub Commit(box As ComboBox)
        ' WinForms raises SelectionChangeCommitted only for user picks, not when SelectedIndex or
        ' SelectedValue is set in code. The protected method is invoked so the form's handler
        ' runs.
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
    End Sub

    Private Shared Sub Filter(f As frmRulesData, functionType As String)
        f.cmbFunctionTypeFilter.SelectedValue = functionType
        Commit(f.cmbFunctionTypeFilter)
    End Sub

    ''' <summary>Starts a line in the grid's new row and picks its variable in the drop-down, as the user does.</summary>
    Private Shared Sub ChooseVariable(f As frmRulesData, name As String)
        ' Moving to the variable cell of the last row is expected to leave a bound, not-new row
        ' with a blank variable. The first such row is where the variable is set.
        Ui(Sub() f.qgRules.CurrentCell = f.qgRules(2, f.qgRules.Rows.Count - 1))
        Dim row As Integer = Ui(Function() f.qgRules.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells(2).Value) = "" AndAlso r.DataBoundItem IsNot Nothing AndAlso Not r.IsNewRow).Index)
        SetCell(f, 2, row, name)
    End Sub

    Private Shared Sub Type(box As Control, keys As String)
        For Each k As Char In keys
            ' Only OnKeyPress is raised, so the box's own key-press handling decides which
            ' characters it keeps.
            GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(k)})
        Next
    End Sub

    ''' <summary>Adds a line "VARIABLE/OP/LO[/HI]" in the grid's new row.</summary>
    Private Shared Sub AddLine(f As frmRulesData, line As String)
        ' Appending "///" makes parts 1 to 3 exist for short lines. "DOCTYPE/EQ/MEMO" splits into
        ' DOCTYPE, EQ, MEMO, "", "", "", so column 3 gets EQ, column 4 MEMO, and column 5 "".
        Dim parts As String() = (line & "///").Split("/"c)
        ChooseVariable(f, parts(0))
        ' The last row with that variable is the one just added, even if the same variable appears
        ' above it.
        Dim row As Integer = Ui(Function() f.qgRules.Rows.Cast(Of DataGridViewRow).Last(Function(r) Convert.ToString(r.Cells(2).Value) = parts(0)).Index)
        For col As Integer = 3 To 5
            SetCell(f, col, row, parts(col - 2))
        Next
    End Sub

    ''' <summary>Types a value into a cell, or picks it in a drop-down cell.</summary>
    Private Shared Sub SetCell(f As frmRulesData, col As Integer, row As Integer, value As String)
        Ui(Sub()
               f.qgRules.CurrentCell = f.qgRules(col, row)
               f.qgRules.BeginEdit(True)
               Dim box As ComboBox = TryCast(f.qgRules.EditingControl, ComboBox)
               If box Is Nothing Then
                   f.qgRules.EditingControl.Text = value
               Else
                   ' FindStringExact gives -1 for a value not in the list, which clears the
                   ' selection.
                   box.SelectedIndex = box.FindStringExact(value)
                   Commit(box)
               End If
               ' EndEdit commits the typed or picked value to the row before the next cell is set.
               f.qgRules.EndEdit()
           End Sub)
    End Sub

    ''' <summary>Adds a rule through the API: lines as "VARIABLE/OP/LO[/HI]", one account mask.</summary>
    Friend Shared Sub CreateRule(id As String, ParamArray lines As String())
        Dim created As HrwfRuleDto = Nothing
        ' Appending "/" makes p(3) exist when no high value is given. "SALARY/GT/1" gives SALARY,
        ' GT, 1, "", and "POSTYPE/EQ/" gives an empty low value too. Lines are numbered from 1,
        ' and each rule gets the one mask "01???????????".
        Assert.True(New WebApiSyncCalls(Of HrwfRuleDto)().AddSingleRecord("/hrwfrules/1", created, "", New HrwfRuleForCreationDto With {
            .RuleId = id, .Name = "To change", .NameAbbr = "CHG", .MiscFlag01 = "T", .MiscFlag02 = "C", .MiscFlag03 = "S",
            .HrwfRuleDet = lines.Select(Function(l) (l & "/").Split("/"c)).Select(Function(p, i) New HrwfRuleDetForCreationDto With {.SeqNo = i + 1, .Variable = p(0), .Operator = p(1), .LoValue = p(2), .HiValue = p(3)}).ToList(),
            .HrwfRuleAcct = New List(Of HrwfRuleAcctForCreationDto) From {New HrwfRuleAcctForCreationDto With {.SeqNo = 1, .Acctclass = "01???????????"}}}))
    End Sub

    Friend Shared Function Rule(id As String) As HrwfRuleDto
        ' Gives Nothing for an absent id.
        Return ApiRecords(Of HrwfRuleDto)("/hrwfrules/1").FirstOrDefault(Function(r) r.RuleId = id)
    End Function
End Class
