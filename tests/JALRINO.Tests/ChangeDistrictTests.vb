Imports JALRINO.Tests.ProgramFixture
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase

''' <summary>Change District, from the main window's menu item while a super user may change district.</summary>
<Collection("Program")>
Public Class ChangeDistrictTests
    Inherits ProgramTest

    <Fact>
    Public Sub ListsTheAllowedDistrictsAndOkSwitchesWhileCancelLeavesIt()
        Try
            ' The flag alone does not show the menu item. SetMode_ToolBarandStatus must run again,
            ' and NodeUsers is loaded so the status line reports a record count.
            gbooChangeDist = True
            CallPrivate(MainWindow, "SetMode_ToolBarandStatus")
            ClickNode("NodeUsers")

            Dim form As Form = OpenChangeDistrict()
            Dim list As ListBox = CType(form.Controls("lstDistricts"), ListBox)
            ' The sign-on's CHGDIS0 "NNY" allows district 3; district 1 is the active one.
            Assert.Equal({"1", "3"}, Ui(Function() list.Items.Cast(Of DISTRICT).Select(Function(d) d.No).ToArray()))
            Assert.Equal("1", Ui(Function() CType(list.SelectedItem, DISTRICT).No))
            ' Cancel keeps district 1, and the users list reloads with its four records.
            Ui(Sub() CType(form.Controls("btnCancel"), Button).PerformClick())
            Assert.Equal("1", gstrActiveDiNo)
            WaitFor(Function() Ui(Function() MainWindow.treeMain.Enabled), 5)
            Assert.Equal("4 record(s) found.", Ui(Function() MainWindow.tslStatus.Text))

            form = OpenChangeDistrict()
            list = CType(form.Controls("lstDistricts"), ListBox)
            Ui(Sub() list.SelectedIndex = 1)
            Ui(Sub() CType(form.Controls("btnOK"), Button).PerformClick())
            ' OK switches to district 3, whose users list is empty. The info label updates later,
            ' hence the wait.
            Assert.Equal("3", gstrActiveDiNo)
            Assert.Equal("No records found.", Ui(Function() MainWindow.tslStatus.Text))
            WaitFor(Function() Ui(Function() MainWindow.tslInfo.Text).Contains("Dist: 3"))
        Finally
            ' Restores district 1 and the flag, and reloads the users list, so later tests in the
            ' "Program" collection start from the usual state.
            gstrActiveDiNo = "1"
            TELTANORClass.UserDiNo = "1"
            gbooChangeDist = False
            CallPrivate(MainWindow, "SetMode_ToolBarandStatus")
            ClickNode("NodeUsers")
        End Try
    End Sub

    Private Shared Function OpenChangeDistrict() As Form
        Assert.True(Ui(Function() MainWindow.tsmChangeDist.Available AndAlso MainWindow.tsmChangeDist.Enabled))
        Ui(Sub() ClickItem(MainWindow.tsmChangeDist))
        ' The tree stays disabled while the dialog is open.
        Assert.False(Ui(Function() MainWindow.treeMain.Enabled))
        Return OpenForm("frmChangeDist")
    End Function
End Class
