' Checks SSRSController's report-permission storage directly against the database, after making
' sure the portal exists. The single test saves one report's permission for two roles. It then
' reads the permission back by item, counts it per folder and joins it to a role member, and
' finally deletes it.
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
    Public Sub ReportPermissionsForTwoRolesAreSavedCountedPerFolderAndJoinedToUsers()
        Dim ssrs As New SSRSController()
        ' Clearing /Sales on server 70 first lets a rerun start with no rows, so the folder count
        ' of 2 and the final 0 still hold.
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
        ' With the item's report rows deleted, /Sales has no folder row left, so folder rows come
        ' from the item rows.
        Assert.AreEqual(0, ssrs.GetFolderPermissions(70, "/Sales").Count)
    End Sub
End Class
