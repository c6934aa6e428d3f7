Imports NUnit.Framework
Imports DotNetNuke.Entities.Users
Imports DotNetNuke.Security.Roles

<TestFixture>
Public Class DatabaseTests
    <SetUp>
    Public Sub SetUp()
        PortalSetup.EnsurePortal()
    End Sub

    <Test>
    Public Sub ServersAreAddedReadUpdatedAndDeletedWithTheirPasswordEncrypted()
        Dim ssrs As New SSRSController()
        For Each old As SSRSInfo In ssrs.GetServers(7)
            ssrs.DeleteServer(old.ServerId)
        Next
        ssrs.UpdateServer(New SSRSInfo With {.PortalId = 7, .ServerURL = "http://one/ReportServer", .ServerVersion = "RS2008", .UserName = "u1", .Password = Crypto.Encrypt("p1", RSCommon.AppServerPasswordKey), .Domain = ""})
        ssrs.UpdateServer(New SSRSInfo With {.PortalId = 7, .ServerURL = "http://two/ReportServer", .ServerVersion = "RS2016", .UserName = "u2", .Password = Crypto.Encrypt("p2", RSCommon.AppServerPasswordKey), .Domain = "D"})
        Dim servers As ArrayList = ssrs.GetServers(7)
        Assert.AreEqual(2, servers.Count)
        Dim first As SSRSInfo = CType(servers(0), SSRSInfo)
        Assert.AreEqual("http://one/ReportServer", first.ServerURL)
        Assert.AreEqual("p1", first.Password)

        first.ServerURL = "http://uno/ReportServer"
        first.Password = Crypto.Encrypt(first.Password, RSCommon.AppServerPasswordKey)
        ssrs.UpdateServer(first)
        ssrs.DeleteServer(CType(servers(1), SSRSInfo).ServerId)
        servers = ssrs.GetServers(7)
        Assert.AreEqual(1, servers.Count)
        Assert.AreEqual("http://uno/ReportServer", CType(servers(0), SSRSInfo).ServerURL)
        Assert.AreEqual("p1", CType(servers(0), SSRSInfo).Password)
        ssrs.DeleteServer(first.ServerId)
    End Sub

    <Test>
    Public Sub ReportPermissionsForTwoRolesAreSavedCountedPerFolderAndJoinedToUsers()
        Dim ssrs As New SSRSController()
        ssrs.DeleteFolderPermissions(70, "/Sales")
        Dim user As New UserInfo With {.UserID = 70, .Username = "viewer"}
        Call New RoleController().AddUserRole(user, New RoleInfo With {.RoleID = 71, .RoleName = "Sales"})
        For Each roleId As Integer In {71, 72}
            ssrs.InsertReportPermissions(New SSRSReportPermission With {.PortalId = 0, .RoleId = roleId, .ServerId = 70, .Folder = "/Sales", .ItemPath = "/Sales/Orders", .EnumType = "Report"})
        Next

        Dim saved As ArrayList = ssrs.GetReportPermissions(70, "/Sales/Orders", "Report")
        CollectionAssert.AreEquivalent({71, 72}, saved.Cast(Of SSRSReportPermission)().Select(Function(p) p.RoleId))
        Assert.AreEqual(0, ssrs.GetReportPermissions(70, "/Sales/Orders", "Folder").Count)
        Dim folder As SSRSFolderPermission = ssrs.GetFolderPermissions(70, "/Sales").Cast(Of SSRSFolderPermission)().Single()
        Assert.AreEqual(2, folder.PermissionCount)
        Dim users = ssrs.GetUserItemPermissions(70).Cast(Of SSRSUserItemPermission)()
        Assert.IsTrue(users.Any(Function(p) p.UserId = 70 AndAlso p.ItemPath = "/Sales/Orders"))

        ssrs.DeleteReportPermissions(70, "/Sales/Orders", "Report")
        Assert.AreEqual(0, ssrs.GetFolderPermissions(70, "/Sales").Count)
    End Sub
End Class
