''' <summary>
''' Checks that a status grid page lists every table of the fixed chain, in order, with its record
''' count and a status image, fifteen rows to a page. The test reads each count from the database
''' first, loads the page, then moves forward and back by grid postbacks, checking each page with
''' AssertRows.
''' </summary>
Public Class StatusGridTests

    ' The tables of the page's chain, in its order.
    Private Shared ReadOnly Tables As String() = {
        "BackupSettings", "DiscoveryJobs", "DiscoveryJobsACL", "DiscoveryScripts", "HandshakeRequests", "HostsACL",
        "PasswordHistory", "PasswordLists", "PasswordListsACL", "PasswordListTemplates", "Passwords", "PasswordsACL",
        "PrivilegedAccounts", "PrivilegedAccountsACL", "RemoteSessionCredentialsACL", "Scripts", "ScriptsACL",
        "SecurityAdmins", "SecurityGroupsMembership", "SelfDestruct", "SystemSettings", "UserAccounts",
        "UserAccountPolicies", "UserAccountPoliciesACL", "ValidationScripts", "ValidationScriptsACL", "WebServers"}

    <Fact>
    Public Sub ShowsEachTableWithItsRecordCountAndStatusFifteenToAPage()
        ' Counts are read before the page loads, so the tables must not change during the test.
        Dim counts As Dictionary(Of String, String) = Tables.ToDictionary(Function(table) table, Function(table) Query("SELECT COUNT(*) FROM " & table).Rows(0)(0).ToString())

        Dim first As Reply = GetPage()
        Assert.Equal(200, first.Status)
        Assert.Matches("<th>Table Name</th><th>Record Count</th><th[^>]*>Status</th>", first.Body)
        AssertRows(Tables.Take(15), counts, first)

        Dim second As Reply = PostBack(first, "RadGrid1", "Next")
        ' With 27 tables, the second page holds the remaining 12.
        AssertRows(Tables.Skip(15), counts, second)
        ' Going back must restore the first fifteen, in order.
        AssertRows(Tables.Take(15), counts, PostBack(second, "RadGrid1", "Prev"))
    End Sub

    Private Shared Sub AssertRows(expected As IEnumerable(Of String), counts As Dictionary(Of String, String), page As Reply)
        Dim shown As List(Of String()) = Rows(page)
        ' Names are compared in sequence, so a missing, extra or reordered row fails.
        Assert.Equal(expected, shown.Select(Function(row) row(0)))
        Assert.All(shown, Sub(row) Assert.Equal(counts(row(0)), row(1)))
        Assert.All(shown, Sub(row) Assert.Equal("/images/black-password-sync-tasks-16.png", row(2)))
    End Sub

End Class
