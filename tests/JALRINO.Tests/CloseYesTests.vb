Imports JALRINO.Tests.ProgramFixture

''' <summary>Closing a data form with unsaved changes and answering Yes, in the users, groups, rules and global route forms.</summary>
<Collection("Program")>
Public Class CloseYesTests
    Inherits ProgramTest
    Private Const UnsavedQuestion As String = "You have unsaved changes"

    ''' <summary>
    ''' Each form gets one edit, is closed with Yes, and its API record is read back to prove the
    ''' edit was saved. The Finally restores the global routes and deletes the user it made. The
    ''' group and the rule stay.
    ''' </summary>
    <Fact>
    Public Sub YesSavesClosesAndGivesTheMainWindowBack()
        UserFormTests.CreateUser("EVANS")
        GroupFormTests.AddGroup("GCLOSEYES", {"ADAMS"}, {})
        RulesFormTests.CreateRule("RTCLOSE", "SALARY/GT/1")
        Try
            Dim user As frmUserData = UserFormTests.Open("EVANS", MainWindow.tsbChange)
            ' The Absent box comes back from the API as the user record's MiscFlag04.
            Ui(Sub() UserFormTests.Enter(user.chkAbsent, Sub() user.chkAbsent.Checked = True))
            CloseWithYes(user, user.tsbClose)
            Assert.True(UserFormTests.ApiUser("EVANS").MiscFlag04)

            Dim group As frmGroupData = GroupFormTests.Open(Function() MainWindow.tsbChange, "GCLOSEYES")
            Ui(Sub() group.txtName.Text = "Closed with Yes")
            CloseWithYes(group, group.tsbClose)
            Assert.Equal("Closed with Yes", GroupFormTests.Group("GCLOSEYES").Name)

            Dim rule As frmRulesData = RulesFormTests.Open(MainWindow.tsbChange, "RTCLOSE")
            Ui(Sub()
                   rule.txtName.Text = "Closed with Yes"
                   ' Runs child-control validation straight after the edit, as leaving the field
                   ' would, before Close is clicked.
                   rule.ValidateChildren()
               End Sub)
            CloseWithYes(rule, rule.tsbClose)
            Assert.Equal("Closed with Yes", RulesFormTests.Rule("RTCLOSE").Name)

            Dim routes As frmGlobalRoute = GlobalRouteTests.OpenGlobalRoutes()
            Ui(Sub() ClickItem(routes.tsbChange))
            ' Deleting the only beginning route leaves one end route, which the save sends with
            ' sequence 1.
            GlobalRouteTests.ClickOnRow(routes.qgBegRoutes, 0, routes.tsbDelete)
            CloseWithYes(routes, routes.tsbClose)
            Assert.Equal({"$GLOBAL$END 1 RTPAY"}, GlobalRouteTests.ApiRoutes("$GLOBAL"))
        Finally
            GlobalRouteTests.SetApiRoutes("$GLOBAL", "$GLOBAL$BEG RTHR", "$GLOBAL$END RTPAY")
            UserFormTests.DeleteUser("EVANS")
        End Try
    End Sub

    <Fact>
    Public Sub AFailedSaveKeepsTheFormWithItsEditsAndTheNextCloseAsksAgain()
        Dim routes As frmGlobalRoute = GlobalRouteTests.OpenGlobalRoutes()
        Try
            Ui(Sub() ClickItem(routes.tsbChange))
            GlobalRouteTests.ClickOnRow(routes.qgBegRoutes, 0, routes.tsbDelete)
            ' With the client pointed at another address, Save and Close fails, so the form must
            ' stay open with its row still deleted.
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl("http://127.0.0.1:9", "TESTER")
            Ui(Sub() ClickItem(routes.tsbSaveClose))
            StartUi(Sub() ClickItem(routes.tsbClose))
            Assert.StartsWith(UnsavedQuestion, AnswerMessageBox("Yes"))
            Assert.Same(routes, OpenForm("frmGlobalRoute"))
            Assert.Empty(GlobalRouteTests.Routes(routes.qgBegRoutes))
        Finally
            ' The address and user are put back before the second close, so that close can save.
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl(ApiUrl, "HRCLERK")
        End Try
        Try
            CloseWithYes(routes, routes.tsbClose)
            Assert.Equal({"$GLOBAL$END 1 RTPAY"}, GlobalRouteTests.ApiRoutes("$GLOBAL"))
        Finally
            GlobalRouteTests.SetApiRoutes("$GLOBAL", "$GLOBAL$BEG RTHR", "$GLOBAL$END RTPAY")
        End Try
    End Sub

    ''' <summary>Clicks the form's Close, answers its unsaved-changes question Yes, and waits for the form to go and the main window to be usable again.</summary>
    Private Shared Sub CloseWithYes(form As Form, close As ToolStripItem)
        ' The click is started without waiting, because it stays inside the modal question until
        ' AnswerMessageBox answers it.
        StartUi(Sub() ClickItem(close))
        Assert.StartsWith(UnsavedQuestion, AnswerMessageBox("Yes"))
        ' All four must hold: the form is hidden, the main window and its tree are enabled again,
        ' and the program is back in Lookup mode.
        Assert.True(Ui(Function() Not form.Visible AndAlso MainWindow.Enabled AndAlso MainWindow.treeMain.Enabled AndAlso MainWindow.ProgMode = modMain.Program_Modes.Lookup))
    End Sub
End Class
