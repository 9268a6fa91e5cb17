Imports JALRINO.Tests.ProgramFixture
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.TELTANORNetBase

''' <summary>The start-up, from EntryPoint.main to the main window, and the rules it rests on.</summary>
<Collection("Program")>
Public Class StartupTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartsToTheMainWindowWithTheUsersYearOfDistricts()
        ' The tree is flattened to one "parent: child, child" string per top node, so the whole
        ' two-level menu is checked in a single comparison.
        Dim tree As String() = Ui(Function() MainWindow.treeMain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & ": " & String.Join(", ", n.Nodes.Cast(Of TreeNode).Select(Function(c) c.Text))).ToArray())
        Assert.Equal({"HR Work Flow Master Files: Users, Queues, Rules, Nodes, Routes, Groups, Associations", "Task Master Files: Task Definitions, Task Lists"}, tree)
        Assert.Equal("Yr: 2025 Dist: 1 Site: 1", Ui(Function() MainWindow.tslInfo.Text))

        ' The loaded districts are expected in the order 1, 2, 3, and every one of them must carry
        ' the same year number.
        Assert.Equal({"1", "2", "3"}, EntryPoint._DistrictDictionary.Values.Cast(Of DISTRICT).Select(Function(d) d.No).ToArray())
        Assert.All(EntryPoint._DistrictDictionary.Values.Cast(Of DISTRICT), Sub(d) Assert.Equal("25", d.YrNo))
        ' ReturnGLDSYSDistrictMF takes a district number and then a year number. District 3 must
        ' give account field names with matching lengths: FUND 2, FUNCTION 3 and OBJECT 4.
        ' District 9 is not loaded, so it gives Nothing.
        Dim layout As DISTRICT = EntryPoint.ReturnGLDSYSDistrictMF("3", "25")
        Assert.Equal({"FUND", "FUNCTION", "OBJECT"}, layout.AcFieldId)
        Assert.Equal({2, 3, 4}, layout.AcFieldLen)
        Assert.Null(EntryPoint.ReturnGLDSYSDistrictMF("9", "25"))
        ' The rights are the server's reply to the sign-on's record "YYYNYYNNNY": all but nodes, super user.
        Assert.False(EntryPoint._UserSecurity.Nodes)
        ' Routes and SuperUser are asserted together, so a failure here does not show which of the
        ' two was false.
        Assert.True(EntryPoint._UserSecurity.Routes AndAlso EntryPoint._UserSecurity.SuperUser)
    End Sub

    <Fact>
    Public Sub ChangeDistrictSecurityAllowsTheActiveDistrictAndTheFlaggedOnes()
        ' The sign-on's CHGDIS0 is "NNY": district 3 flagged, district 1 allowed as the active one.
        Dim chgdi As String = EntryPoint._SecuritySettings("CHGDI")
        ' The setting is 99 characters long. Its first three places read Y, N, Y, which matches
        ' the answers for districts 1 to 3 below.
        Assert.Equal(99, chgdi.Length)
        Assert.StartsWith("YNY ", chgdi)
        Assert.True(IsDistrictAllowed("1"))
        Assert.False(IsDistrictAllowed("2"))
        Assert.True(IsDistrictAllowed("3"))
        ' "0", "100" and the non-number "x" are all refused, so only numbers from 1 up within the
        ' setting's length can pass.
        Assert.False(IsDistrictAllowed("0"))
        Assert.False(IsDistrictAllowed("100"))
        Assert.False(IsDistrictAllowed("x"))
    End Sub

    <Fact>
    Public Sub YesNoFlagsReadOnlyTheirYesSpellings()
        ' Yes spellings count in any letter case. A leading space, an empty string, Nothing and
        ' "1" all read as False.
        Assert.All({"Y", "yes", "t", "TRUE"}, Sub(v) Assert.True(HPYesNoToBoolean(v)))
        Assert.All({"N", " Y", "", Nothing, "1"}, Sub(v) Assert.False(HPYesNoToBoolean(v)))
    End Sub

    <Fact>
    Public Sub SecurityReplyGrantsItsFlagsAndDistrictChangeForD()
        ' A fresh HRWFSecurity gets a scripted reply through the shared callback: GetSecurityParms
        ' is called, then status 01, 02 and 03 replies are pushed in turn. The Finally block
        ' clears gbooChangeDist and sets the callback back to no caching, so other tests in the
        ' collection start from the defaults.
        Dim security As New HRWFSecurity
        Try
            Ui(Sub()
                   security.GetSecurityParms(EntryPoint._MySocketProxy)
                   Reply(EntryPoint._SocketCallBack, "01", "HDR")
                   Reply(EntryPoint._SocketCallBack, "02", "YNYNNY   D")
                   Reply(EntryPoint._SocketCallBack, "03", "")
               End Sub)
            Assert.True(security.Users)
            Assert.False(security.Groups)
            Assert.True(security.Queues)
            Assert.True(security.Routes)
            Assert.True(security.SuperUser)
            Assert.False(security.NoPerms)
            Assert.True(gbooChangeDist)
        Finally
            gbooChangeDist = False
            EntryPoint._SocketCallBack.Caching = MySocketCallBack.CACHING_MODE.NO_CACHING
        End Try
    End Sub

    <Fact>
    Public Sub SocketCallBackCachesRecordsOrPassesCommandsOn()
        ' In CACHE_RECORDS mode the 01 reply becomes RecordHeader and each 02 reply is added to
        ' Records in arrival order. Of the five replies sent, exactly two are expected to raise
        ' NotifyReceiveComplete.
        Dim caching As New MySocketCallBack(MySocketCallBack.CACHING_MODE.CACHE_RECORDS)
        Dim completed As Integer = 0
        AddHandler caching.NotifyReceiveComplete, Sub(s As Object, ByRef mh As TELTANORSocketProxy.MessageHeaderNET, info As String, st As TELTANORSocketProxy.ServerRequestStatus) completed += 1
        Ui(Sub()
               Reply(caching, "01", "HDR")
               Reply(caching, "02", "one")
               Reply(caching, "02", "two")
               Reply(caching, "03", "")
               Reply(caching, "04", "")
           End Sub)
        Assert.Equal("HDR", caching.RecordHeader)
        Assert.Equal({"one", "two"}, caching.Records)
        Assert.Equal(2, completed)

        ' A callback made without a mode does not cache, so a 02 reply is raised unchanged through
        ' NotifyProcessCommand and Have_Records stays False.
        Dim passing As New MySocketCallBack
        Dim passed As New List(Of String)
        AddHandler passing.NotifyProcessCommand, Sub(s As Object, ByRef mh As TELTANORSocketProxy.MessageHeaderNET, info As String, st As TELTANORSocketProxy.ServerRequestStatus) passed.Add(info)
        Reply(passing, "02", "raw")
        Assert.Equal({"raw"}, passed)
        Assert.False(passing.Have_Records)
    End Sub

    ''' <summary>
    ''' A header with command "15" and the given status goes straight into SCK_CB_ProcessCommand
    ''' with a Complete status and a Nothing sender, so each call reaches the callback as a socket
    ''' reply would.
    ''' </summary>
    Private Shared Sub Reply(callBack As MySocketCallBack, status As String, info As String)
        Dim header As New TELTANORSocketProxy.MessageHeaderNET With {.strCmd = "15", .strStatus = status}
        callBack.SCK_CB_ProcessCommand(Nothing, header, info, TELTANORSocketProxy.ServerRequestStatus.Complete)
    End Sub
End Class
