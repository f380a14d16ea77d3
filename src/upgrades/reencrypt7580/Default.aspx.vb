' Drives a re-encryption run as a chain of postbacks. The begin button generates keys and
' registers a startup script naming Table1Button, and each of the 27 table handlers rotates one
' table with an Upgrade7580 call, records its status and names the next button. Progress is kept
' as per-table status values written through UpdateTableStatus: "0" for the table about to run and
' "2" once its rotation call has returned. RadGrid1 re-reads these through QueryReEncryptionStatus
' on every Rebind, and ReturnStatusImage turns each value into an icon. Page_Load checks
' web.config on the first visit and calls QueryOldInitialisationVector on every request, while the
' last handler resets the statuses and scripts FinishProcessing.
Imports System
Imports System.IO
Imports System.Web.UI
Imports Telerik.Web.UI
Imports System.Web.Configuration
Imports System.Configuration

Partial Class upgrades_reencrypt7580_Default
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' In the ASP.NET page lifecycle Load fires before control click events, so the timeout
    ''' settings and the QueryOldInitialisationVector call here apply to every step of the chain,
    ''' not only to the first view.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

            litHead.Text = System.Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()

            Dim apps As AppSettingsSection
            Dim config As System.Configuration.Configuration
            ' OpenWebConfiguration("~") opens the configuration at the application root, and
            ' appSettings is read from that object for the protection test below.
            config = WebConfigurationManager.OpenWebConfiguration("~")
            ' TryCast gives Nothing when the section is missing or of another type, and the
            ' IsProtected test would then throw a NullReferenceException, so a readable
            ' appSettings section is a precondition of the first visit.
            apps = TryCast(config.GetSection("appSettings"), AppSettingsSection)

            ' The Secret1 text check runs before the protection check, so a web.config without
            ' that exact entry sends the user to the permissions error page even when appSettings
            ' is also encrypted.
            Check_WebConfig_Secrets_Exist()

            ' A protected section is one encrypted by a configuration protection provider.
            ' Redirect with True ends the request here, so nothing below runs for that visit.
            If apps.SectionInformation.IsProtected Then
                Response.Redirect("/help/appsettingsencrypted.aspx", True)
            End If

            ' 3600 seconds is 60 minutes, the same limit as the
            ' ExecutionTimeout value on the next lines.
            Server.ScriptTimeout = 3600
            Dim httpRuntimeSection As New HttpRuntimeSection()
            httpRuntimeSection.ExecutionTimeout = TimeSpan.FromMinutes(60)

            ' Called on the first view and again in the Else branch on every postback, so it runs
            ' ahead of GenerateNewEncryptionKeys and ahead of every KeyRotation call made later in
            ' the same request.
            Passwordstate.Upgrade7580.QueryOldInitialisationVector()
        Else
            ' ScriptTimeout applies only to the current request, so each postback sets it again;
            ' every table handler runs in its own postback and gets the same 3600-second limit.
            Server.ScriptTimeout = 3600
            Dim httpRuntimeSection As New HttpRuntimeSection()
            httpRuntimeSection.ExecutionTimeout = TimeSpan.FromMinutes(60)

            Passwordstate.Upgrade7580.QueryOldInitialisationVector()
        End If

    End Sub

    ''' <summary>
    ''' Reads the whole web.config and sets retVal to True only when the literal text for a Secret1
    ''' add element with an empty value attribute appears. The match is exact and case-sensitive, so
    ''' a non-empty value, no space before the closing slash, or single quotes all leave retVal
    ''' False and cause the redirect.
    ''' </summary>
    Sub Check_WebConfig_Secrets_Exist()

        Dim retVal As Boolean = False
        Dim configTxt As String = ""
        Dim path As String = ""

        ' MapPath("/web.config") resolves from the site root, not the application root given by
        ' "~".
        path = System.Web.HttpContext.Current.Server.MapPath("/web.config")
        ' OpenText throws if the file is absent or unreadable. Nothing here catches that
        ' exception, so it propagates out of Page_Load instead of reaching the redirect below.
        Dim objReader As System.IO.StreamReader = System.IO.File.OpenText(path)
        configTxt = objReader.ReadToEnd

        If configTxt.IndexOf("<add key=""Secret1"" value="""" />") = -1 Then
            retVal = False
        Else
            retVal = True
        End If


        ' The reader is closed before the redirect because Redirect with True ends the request,
        ' and lines placed after it would never run.
        objReader.Close()
        objReader.Dispose()

        If retVal = False Then Response.Redirect("/error/webconfigpermissions.aspx", True)

    End Sub

    ''' <summary>
    ''' Shared, so no page instance is needed. Status 0, 1 and 2 map to the three icon paths, and
    ''' any other value returns an empty string. This page itself only ever writes "0" and "2".
    ''' </summary>
    Public Shared Function ReturnStatusImage(Status As Integer) As String

        Dim image As String = ""

        If Status = 0 Then image = "/images/progress.gif"
        If Status = 1 Then image = "/images/black-password-sync-tasks-16.png"
        If Status = 2 Then image = "/images/black-yes-16.png"

        Return image

    End Function

    ''' <summary>
    ''' Telerik raises this whenever the grid needs data, including for each Rebind call in the
    ''' handlers below. Each step therefore shows the statuses as they were written just before its
    ''' Rebind.
    ''' </summary>
    Protected Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.Web.UI.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = Passwordstate.Upgrade.QueryReEncryptionStatus()
    End Sub

    ''' <summary>
    ''' BackupSettings is set to "0" and the grid is rebound before any key work, so the first row
    ''' already shows its status when this response returns.
    ''' </summary>
    Private Sub BeginUpgradeButton_Click(sender As Object, e As EventArgs) Handles BeginUpgradeButton.Click

        Passwordstate.Upgrade7580.UpdateTableStatus("BackupSettings", "0")
        RadGrid1.Rebind()

        ' Runs again after Page_Load's call in the same request, immediately before
        ' GenerateNewEncryptionKeys; no table has been rotated at this point.
        Passwordstate.Upgrade7580.QueryOldInitialisationVector()
        Passwordstate.Upgrade7580.GenerateNewEncryptionKeys()

        ' Disabled on the server and stripped of its client click script so it cannot start a
        ' second chain; stLink2_Disabled only changes how it looks.
        BeginUpgradeButton.Enabled = False
        BeginUpgradeButton.OnClientClick = Nothing
        BeginUpgradeButton.CssClass = "stLink2_Disabled"

        ' Starts the chain: the startup script runs in the browser after this response loads and
        ' calls ProcessTable with the ID Table1Button, whose Click handler is the next step. Every
        ' handler uses the same script key, but each response registers it only once.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table1Button');", True)


    End Sub

    ''' <summary>
    ''' Each TableN handler follows one pattern: rotate one table, mark it "2", mark the next table
    ''' "0", rebind, pause, then script the next button's ID. To insert a table, change the previous
    ''' handler's next-status name and next button ID together, or the chain skips or repeats a
    ''' step.
    ''' </summary>
    Private Sub Table1Button_Click(sender As Object, e As EventArgs) Handles Table1Button.Click

        Passwordstate.Upgrade7580.KeyRotation_BackupSettings()
        ' The next table is marked "0" in this same request. If the chain stops before that
        ' table's postback, the grid shows it at 0 and this one at 2.
        Passwordstate.Upgrade7580.UpdateTableStatus("BackupSettings", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("DiscoveryJobs", "0")
        RadGrid1.Rebind()

        ' Thread.Sleep blocks this request's worker thread for 1000 ms. With all 27 handlers
        ' pausing once, a full run spends at least 27 seconds sleeping on top of the rotation
        ' work.
        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table2Button');", True)

    End Sub

    Private Sub Table2Button_Click(sender As Object, e As EventArgs) Handles Table2Button.Click

        Passwordstate.Upgrade7580.KeyRotation_DiscoveryJobs()
        Passwordstate.Upgrade7580.UpdateTableStatus("DiscoveryJobs", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("DiscoveryJobsACL", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table3Button');", True)

    End Sub

    Private Sub Table3Button_Click(sender As Object, e As EventArgs) Handles Table3Button.Click

        Passwordstate.Upgrade7580.KeyRotation_DiscoveryJobsACL()
        Passwordstate.Upgrade7580.UpdateTableStatus("DiscoveryJobsACL", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("DiscoveryScripts", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table4Button');", True)

    End Sub

    Private Sub Table4Button_Click(sender As Object, e As EventArgs) Handles Table4Button.Click

        Passwordstate.Upgrade7580.KeyRotation_DiscoveryScripts()
        Passwordstate.Upgrade7580.UpdateTableStatus("DiscoveryScripts", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("HandshakeRequests", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table5Button');", True)

    End Sub

    Private Sub Table5Button_Click(sender As Object, e As EventArgs) Handles Table5Button.Click

        Passwordstate.Upgrade7580.KeyRotation_HandshakeRequests()
        Passwordstate.Upgrade7580.UpdateTableStatus("HandshakeRequests", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("HostsACL", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table6Button');", True)

    End Sub

    Private Sub Table6Button_Click(sender As Object, e As EventArgs) Handles Table6Button.Click

        Passwordstate.Upgrade7580.KeyRotation_HostsACL()
        Passwordstate.Upgrade7580.UpdateTableStatus("HostsACL", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordHistory", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table7Button');", True)

    End Sub

    Private Sub Table7Button_Click(sender As Object, e As EventArgs) Handles Table7Button.Click

        Passwordstate.Upgrade7580.KeyRotation_PasswordHistory()
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordHistory", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordLists", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table8Button');", True)

    End Sub

    Private Sub Table8Button_Click(sender As Object, e As EventArgs) Handles Table8Button.Click

        Passwordstate.Upgrade7580.KeyRotation_PasswordLists()
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordLists", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordListsACL", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table9Button');", True)

    End Sub

    Private Sub Table9Button_Click(sender As Object, e As EventArgs) Handles Table9Button.Click

        Passwordstate.Upgrade7580.KeyRotation_PasswordListsACL()
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordListsACL", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordListTemplates", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table10Button');", True)

    End Sub

    ''' <summary>
    ''' Button IDs count steps, not tables: Table10Button is the tenth step, PasswordListTemplates,
    ''' and Table11Button after it handles Passwords.
    ''' </summary>
    Private Sub Table10Button_Click(sender As Object, e As EventArgs) Handles Table10Button.Click

        Passwordstate.Upgrade7580.KeyRotation_PasswordListTemplates()
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordListTemplates", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("Passwords", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table11Button');", True)

    End Sub

    Private Sub Table11Button_Click(sender As Object, e As EventArgs) Handles Table11Button.Click

        Passwordstate.Upgrade7580.KeyRotation_Passwords()
        Passwordstate.Upgrade7580.UpdateTableStatus("Passwords", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordsACL", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table12Button');", True)

    End Sub

    ''' <summary>
    ''' Wherever both a table and its ACL table are rotated, the ACL table comes immediately after
    ''' it, as PasswordsACL follows Passwords here and PrivilegedAccountsACL follows
    ''' PrivilegedAccounts next.
    ''' </summary>
    Private Sub Table12Button_Click(sender As Object, e As EventArgs) Handles Table12Button.Click

        Passwordstate.Upgrade7580.KeyRotation_PasswordsACL()
        Passwordstate.Upgrade7580.UpdateTableStatus("PasswordsACL", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("PrivilegedAccounts", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table13Button');", True)

    End Sub

    Private Sub Table13Button_Click(sender As Object, e As EventArgs) Handles Table13Button.Click

        Passwordstate.Upgrade7580.KeyRotation_PrivilegedAccounts()
        Passwordstate.Upgrade7580.UpdateTableStatus("PrivilegedAccounts", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("PrivilegedAccountsACL", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table14Button');", True)

    End Sub

    Private Sub Table14Button_Click(sender As Object, e As EventArgs) Handles Table14Button.Click

        Passwordstate.Upgrade7580.KeyRotation_PrivilegedAccountsACL()
        Passwordstate.Upgrade7580.UpdateTableStatus("PrivilegedAccountsACL", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("RemoteSessionCredentialsACL", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table15Button');", True)

    End Sub

    Private Sub Table15Button_Click(sender As Object, e As EventArgs) Handles Table15Button.Click

        Passwordstate.Upgrade7580.KeyRotation_RemoteSessionCredentialsACL()
        Passwordstate.Upgrade7580.UpdateTableStatus("RemoteSessionCredentialsACL", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("Scripts", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table16Button');", True)

    End Sub

    Private Sub Table16Button_Click(sender As Object, e As EventArgs) Handles Table16Button.Click

        Passwordstate.Upgrade7580.KeyRotation_Scripts()
        Passwordstate.Upgrade7580.UpdateTableStatus("Scripts", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("ScriptsACL", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table17Button');", True)

    End Sub

    Private Sub Table17Button_Click(sender As Object, e As EventArgs) Handles Table17Button.Click

        Passwordstate.Upgrade7580.KeyRotation_ScriptsACL()
        Passwordstate.Upgrade7580.UpdateTableStatus("ScriptsACL", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("SecurityAdmins", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table18Button');", True)

    End Sub

    Private Sub Table18Button_Click(sender As Object, e As EventArgs) Handles Table18Button.Click

        Passwordstate.Upgrade7580.KeyRotation_SecurityAdmins()
        Passwordstate.Upgrade7580.UpdateTableStatus("SecurityAdmins", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("SecurityGroupsMembership", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table19Button');", True)

    End Sub

    Private Sub Table19Button_Click(sender As Object, e As EventArgs) Handles Table19Button.Click

        Passwordstate.Upgrade7580.KeyRotation_SecurityGroupsMembership()
        Passwordstate.Upgrade7580.UpdateTableStatus("SecurityGroupsMembership", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("SelfDestruct", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table20Button');", True)

    End Sub

    ''' <summary>
    ''' The KeyRotation call comes before any status write or script registration. If it throws,
    ''' SelfDestruct stays at "0", no next button is scripted and the chain halts at this step; the
    ''' same holds for every other step.
    ''' </summary>
    Private Sub Table20Button_Click(sender As Object, e As EventArgs) Handles Table20Button.Click

        Passwordstate.Upgrade7580.KeyRotation_SelfDestruct()
        Passwordstate.Upgrade7580.UpdateTableStatus("SelfDestruct", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("SystemSettings", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table21Button');", True)

    End Sub

    Private Sub Table21Button_Click(sender As Object, e As EventArgs) Handles Table21Button.Click

        Passwordstate.Upgrade7580.KeyRotation_SystemSettings()
        Passwordstate.Upgrade7580.UpdateTableStatus("SystemSettings", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("UserAccounts", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table22Button');", True)

    End Sub

    Private Sub Table22Button_Click(sender As Object, e As EventArgs) Handles Table22Button.Click

        Passwordstate.Upgrade7580.KeyRotation_UserAccounts()
        Passwordstate.Upgrade7580.UpdateTableStatus("UserAccounts", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("UserAccountPolicies", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table23Button');", True)

    End Sub

    Private Sub Table23Button_Click(sender As Object, e As EventArgs) Handles Table23Button.Click

        Passwordstate.Upgrade7580.KeyRotation_UserAccountPolicies()
        Passwordstate.Upgrade7580.UpdateTableStatus("UserAccountPolicies", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("UserAccountPoliciesACL", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table24Button');", True)

    End Sub

    Private Sub Table24Button_Click(sender As Object, e As EventArgs) Handles Table24Button.Click

        Passwordstate.Upgrade7580.KeyRotation_UserAccountPoliciesACL()
        Passwordstate.Upgrade7580.UpdateTableStatus("UserAccountPoliciesACL", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("ValidationScripts", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table25Button');", True)

    End Sub

    Private Sub Table25Button_Click(sender As Object, e As EventArgs) Handles Table25Button.Click

        Passwordstate.Upgrade7580.KeyRotation_ValidationScripts()
        Passwordstate.Upgrade7580.UpdateTableStatus("ValidationScripts", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("ValidationScriptsACL", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table26Button');", True)

    End Sub

    Private Sub Table26Button_Click(sender As Object, e As EventArgs) Handles Table26Button.Click

        Passwordstate.Upgrade7580.KeyRotation_ValidationScriptsACL()
        Passwordstate.Upgrade7580.UpdateTableStatus("ValidationScriptsACL", "2")
        Passwordstate.Upgrade7580.UpdateTableStatus("WebServers", "0")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "ProcessTable('Table27Button');", True)

    End Sub

    ''' <summary>
    ''' The last step marks WebServers "2" and writes no next "0" status, so when the grid is
    ''' rebound here no table is shown as pending.
    ''' </summary>
    Private Sub Table27Button_Click(sender As Object, e As EventArgs) Handles Table27Button.Click

        Passwordstate.Upgrade7580.KeyRotation_WebServers()
        Passwordstate.Upgrade7580.UpdateTableStatus("WebServers", "2")
        RadGrid1.Rebind()

        System.Threading.Thread.Sleep(1000)
        ' Called after Rebind and the one-second pause, as the last status change of the run.
        ' FinishProcessing then takes the place of a next-button ID in the startup script, which
        ' ends the chain of table postbacks.
        Passwordstate.Upgrade7580.ResetTableStatus()

        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "myJavascript", "FinishProcessing();", True)

    End Sub

    ''' <summary>
    ''' Pauses 3000 ms before redirecting to the completion page. Redirect with True ends this
    ''' request, so any code added after it would not run.
    ''' </summary>
    Private Sub FinishButton_Click(sender As Object, e As EventArgs) Handles FinishButton.Click

        System.Threading.Thread.Sleep(3000)

        Response.Redirect("/upgrades/reencrypt7580/upgradecomplete.aspx", True)

    End Sub

End Class
