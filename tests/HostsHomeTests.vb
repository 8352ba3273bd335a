' The jobs of Hosts Home, each tried in the running site as a user would, and the rules they rest on.
Public Class HostsHomeTests

    Private ReadOnly Browser As New Browser

    Public Sub New()
        ' xUnit builds a new instance for each Fact, so Reset runs before every test.
        Reset()
    End Sub

    Private Shared Sub AddCredential(id As Integer, description As String, Optional passwordID As Integer = 0, Optional userID As String = "hostsadmin")
        ' HostName is derived from the id, so id 12 gives host12. The default passwordID 0 links
        ' no password these tests add, so the LEFT JOIN yields an empty title.
        Execute("INSERT INTO RemoteSessionCredentials (CredentialID, Description, HostName, RemoteConnectionType, PasswordID) VALUES (@p0, @p1, @p2, 'RDP', @p3)", id, description, "host" & id, passwordID)
        Execute("INSERT INTO RemoteSessionCredentialsACL VALUES (@p0, @p1)", id, userID)
    End Sub

    Private Shared Sub AddPassword(passwordID As Integer, listID As Integer, granted As Boolean)
        ' listID 3 gives TreePath \Servers\List3 and image list3.png. Passing granted False leaves
        ' hostsadmin without an ACL row for the list, and the refused-delete test depends on that.
        Execute("INSERT INTO PasswordLists VALUES (@p0, @p1, @p2)", listID, "\Servers\List" & listID, "list" & listID & ".png")
        Execute("INSERT INTO Passwords VALUES (@p0, @p1, @p2, @p3)", passwordID, listID, "Password" & passwordID, "user" & passwordID)
        If granted Then Execute("INSERT INTO PasswordListACL VALUES (@p0, 'hostsadmin')", listID)
    End Sub

    Private Function Label(id As String) As String
        ' Returns the text of the first element whose id attribute ends with the given id, read up
        ' to the next tag; any prefix before the id is allowed, and no match gives "".
        Return Regex.Match(Browser.Html, "id=""[^""]*" & id & """[^>]*>([^<]*)<").Groups(1).Value
    End Function

    Private Function ChooseGridAction(value As String) As HttpStatusCode
        ' Looks up the name of the select whose name contains GridActionsComboBox and posts the
        ' page back with value chosen in it.
        Dim combo = Regex.Match(Browser.Html, "<select[^>]*name=""([^""]*GridActionsComboBox[^""]*)""").Groups(1).Value
        Return Browser.PostBack(combo, "", combo, value)
    End Function

    <Fact>
    Public Sub StatisticsCountHostsByTypeManagedStateDocumentsAndResets()
        ' Of the four hosts, web1 is the only unmanaged one, two are Windows, and none is a
        ' Router. The resets' HostIDs 2 and 3 must match inserted hosts for Resets to reach 2, and
        ' the documents split into 2 Host and 1 HostFolder.
        Execute("INSERT INTO Hosts (HostName, HostType, Managed) VALUES ('fw1', 'Firewall', 'True'), ('web1', 'Windows', 'False'), ('web2', 'Windows', 'True'), ('db1', 'Linux', 'True')")
        Execute("INSERT INTO PasswordResets (HostID) VALUES (2), (3)")
        Execute("INSERT INTO HostDocuments (DocumentType) VALUES ('Host'), ('Host'), ('HostFolder')")

        Assert.Equal(HttpStatusCode.OK, Browser.Open())

        Assert.Contains("Hosts Home", Browser.Html)
        Assert.Equal({"4", "1", "2", "1", "1", "0", "2", "2", "1"},
                     {Label("TotalHosts"), Label("UnmanagedHosts"), Label("WindowsHosts"), Label("LinuxHosts"), Label("FirewallHosts"), Label("RouterHosts"), Label("PasswordResets"), Label("HostDocuments"), Label("FolderDocuments")})
    End Sub

    <Fact>
    Public Sub GridListsOnlyTheAccountsCredentialsWithTheirLinkedPasswordAndPages()
        ' Sorted by description, the visible credentials run Linked, Plain, then Zone 10 to 19.
        ' With ten rows per page, page one ends at Zone 17, and page two holds 18 and 19.
        AddPassword(7, 3, True)
        AddCredential(1, "Linked credential", 7)
        AddCredential(2, "Plain credential")
        AddCredential(3, "Other account's credential", 0, "otheruser")
        For i = 10 To 19
            AddCredential(i, "Zone credential " & i)
        Next

        Browser.Open()

        Assert.Contains("Linked credential", Browser.Html)
        Assert.Contains("Password7", Browser.Html)
        Assert.Contains("/images/list3.png", Browser.Html)
        Assert.Contains("Plain credential", Browser.Html)
        Assert.DoesNotContain("Other account", Browser.Html)
        Assert.DoesNotContain("Zone credential 18", Browser.Html)

        Browser.Click(">2<")

        Assert.Contains("Zone credential 19", Browser.Html)
        Assert.DoesNotContain("Linked credential", Browser.Html)
    End Sub

    <Fact>
    Public Sub DeleteFromTheMenuRemovesTheCredentialAndItsAccessAndAudits()
        AddPassword(7, 3, True)
        ' The expected audit text needs the page to have stored this description under
        ' CredentialDescription before DeleteCredential runs.
        AddCredential(1, "Retired credential", 7)
        Browser.Open()

        Browser.Click(">Delete<")

        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM RemoteSessionCredentials"))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM RemoteSessionCredentialsACL"))
        Assert.Equal("The Remote Session Credential 'Retired credential' was deleted.", Scalar("SELECT Description FROM Auditing"))
        Assert.Contains("Remote Session Credential Successfully Deleted", Browser.Html)
        Assert.DoesNotContain("Retired credential", Browser.Html)
    End Sub

    <Fact>
    Public Sub DeleteIsRefusedWhenTheLinkedPasswordIsNotAccessible()
        ' The list is not granted, so the credential's password lies outside hostsadmin's password
        ' ACL, and the test expects that alone to block the delete.
        AddPassword(7, 3, False)
        AddCredential(1, "Guarded credential", 7)
        Browser.Open()

        Browser.Click(">Delete<")

        Assert.Contains("you are not allowed to perform this task", Browser.Html)
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM RemoteSessionCredentials"))
    End Sub

    <Fact>
    Public Sub ViewPermissionsAndEditLeadToTheCredentialsPages()
        AddCredential(1, "Edited credential")
        Browser.Open()
        ' Found is a 302 redirect, and Location carries its target.
        Assert.Equal(HttpStatusCode.Found, Browser.Click(">View Permissions<"))
        Assert.EndsWith("/remotesessionlauncher/permissions.aspx", Browser.Location)

        Browser.Open()
        Assert.Equal(HttpStatusCode.Found, Browser.Click(">Edited credential<"))
        Assert.EndsWith("/remotesessionlauncher/editcredential.aspx", Browser.Location)
    End Sub

    <Fact>
    Public Sub GridLayoutActionsStoreThePageSizeAndTheNextVisitUsesIt()
        ' This adds 25 credentials, numbered 10 to 34. With 20 per page, a later visit shows
        ' Credential 10 to 29 on page one, so 30 is absent. With 0, paging is off and 34 shows
        ' too.
        For i = 10 To 34
            AddCredential(i, "Credential " & i)
        Next
        Browser.Open()

        ChooseGridAction("20")
        Assert.Equal("20", Scalar("SELECT PageSize FROM GridSettings"))
        Assert.Contains("Grid Settings Successfully Saved.", Browser.Html)

        Execute("UPDATE GridSettings SET PageSize = '50'")
        ' The stored value was changed to 50 behind the page, yet Save writes 20 again, so Save
        ' stores the grid's current page size rather than rereading the table.
        ChooseGridAction("Save")
        Assert.Equal("20", Scalar("SELECT PageSize FROM GridSettings"))

        Dim nextVisit As New Browser
        nextVisit.Open()
        Assert.Contains("Credential 29", nextVisit.Html)
        Assert.DoesNotContain("Credential 30", nextVisit.Html)

        ChooseGridAction("0")
        Assert.Equal("0", Scalar("SELECT PageSize FROM GridSettings"))
        Dim lastVisit As New Browser
        lastVisit.Open()
        Assert.Contains("Credential 34", lastVisit.Html)
    End Sub

    <Fact>
    Public Sub LinksLeadToTheirPages()
        For Each link In {("Add Host", "/hosts/hosts/add.aspx?NavFrom=HostsHome"), ("View All Host Records", "/hosts/viewhosts.aspx"), ("View Host Discovery Jobs", "/hosts/hostdiscovery.aspx"),
                          ("Add Credential", "/remotesessionlauncher/addcredential.aspx"), ("Install and Configure Client Based Remote Session Launcher", "/remotesessionlauncher/configurebrowser.aspx")}
            ' Each click redirects away, so the page is opened again for every link.
            Browser.Open()
            Assert.Equal(HttpStatusCode.Found, Browser.Click(">" & link.Item1 & "<"))
            Assert.EndsWith(link.Item2, Browser.Location)
        Next
    End Sub

    <Fact>
    Public Sub RightsOnLoadDisableTheAddLinksHideTheClientLauncherAndLockTheComboOnAPassiveNode()
        Browser.Open()
        Assert.DoesNotContain("stLink_Disabled", Browser.Html)
        Assert.Contains("Install and Configure Client Based", Browser.Html)
        Assert.DoesNotMatch("<select[^>]*disabled", Browser.Html)

        ' Session_Start copies SystemSettings into the session only when a session begins, which
        ' is why the changed settings are checked from a second Browser.
        Execute("DELETE FROM FeaturePermissions")
        Execute("UPDATE SystemSettings SET ClientRSL = 'False', HideRSLControls = 'True', PassiveNode = 'True'")
        Dim restricted As New Browser
        restricted.Open()

        Assert.Equal(2, Regex.Matches(restricted.Html, "stLink_Disabled").Count)
        Assert.DoesNotContain("Install and Configure Client Based", restricted.Html)
        Assert.Matches("<select[^>]*disabled", restricted.Html)
    End Sub

    <Fact>
    Public Sub GatewayAlertShowsUntilTheGatewayIsConfiguredThenTheSettingIsRecorded()
        Const Alert As String = "It appears the instructions have not been followed"
        Browser.Open()
        Assert.Contains(Alert, Browser.Html)
        Assert.Equal("False", Scalar("SELECT GatewayConfigured FROM SystemSettings"))

        ' The real gateway.conf under src/hosts/gateway is overwritten, and Finally restores its
        ' shipped text even when an assertion fails, so later tests see the original file.
        Dim gatewayConf = Path.Combine(Root, "src", "hosts", "gateway", "gateway.conf")
        Dim shipped = File.ReadAllText(gatewayConf)
        Try
            File.WriteAllText(gatewayConf, "password=set")
            Dim configured As New Browser
            configured.Open()
            Assert.DoesNotContain(Alert, configured.Html)
            Assert.Equal("True", Scalar("SELECT GatewayConfigured FROM SystemSettings"))
        Finally
            File.WriteAllText(gatewayConf, shipped)
        End Try
    End Sub

    <Fact>
    Public Sub LoadMakesTheApiKeyAndEndsRecordingsAndASessionWithoutAnAccountGetsNoPage()
        Execute("INSERT INTO SessionRecordings (UserID) VALUES ('hostsadmin'), ('otheruser')")

        Browser.Open()

        ' 64 characters matches the two 32-digit GUIDs of UpdateRemoteSessionAPIKey. Only
        ' hostsadmin's recording gets an EndTime.
        Assert.Equal(64, Scalar("SELECT RemoteSessionAPIKey FROM UserAccounts").ToString().Length)
        Assert.Equal("otheruser", Scalar("SELECT UserID FROM SessionRecordings WHERE EndTime IS NULL"))

        ' With no accounts left, QuerySessionStatus finds no row for the session's UserID and
        ' answers 401.
        Execute("DELETE FROM UserAccounts")
        Dim stranger As New Browser
        Assert.Equal(HttpStatusCode.Unauthorized, stranger.Open())
        Assert.DoesNotContain("Hosts Home", stranger.Html)
    End Sub

End Class
