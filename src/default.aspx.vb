Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI
Imports System.IO
Imports Passwordstate.Common
Imports Passwordstate.GridSetting
Imports Passwordstate.User
Imports Passwordstate.FeaturePermission
Imports Passwordstate.SystemSetting
Imports Passwordstate.SessionRecording
Imports Passwordstate.Password
Imports Passwordstate.RemoteSessionCredential
Imports Passwordstate.Host

Partial Class hosts_default
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' All setup runs only on the first request, not on postbacks. QueryPermissions must run before
    ''' the AddButton check further down, because it is what sets the
    ''' RemoteSessionCredentialsPermissions flag read there.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

            QuerySessionStatus(Page.Request.Url.AbsolutePath)
            litHead.Text = Environment.NewLine & ReturnCSSStyling()

            ' The "RemoteSessionCredentials" key and the screen resolution pick the saved layout.
            ' GridActionsComboBox_SelectedIndexChanged saves under the same key, so the two must
            ' stay in step.
            LoadGridSettings("RemoteSessionCredentials", Session("ScreenResolution"), RadGrid1)

            ' Response.Redirect with one argument ends the response, so none of the setup below
            ' runs for a user with pending access requests to view.
            If Session("ViewAccessRequests") = "True" Then
                Response.Redirect("/passwords/shared/viewpendingaccessrequests.aspx")
            End If

            ' The last hosts tree node is recorded only when all three hold: the node is not
            ' passive, hosts are not loaded on demand, and no user is being impersonated.
            If System.Web.HttpContext.Current.Session("PassiveNode") = False Then
                If Session("HostsLoadOnDemand") = "False" Then
                    If Session("ImpersonatingUser") Is Nothing Or Session("ImpersonatingUser") = "" Then
                        UpdateLastHostsNavTreeNode(Session("HostID"))
                    End If
                End If
            End If

            ' CheckForAPIKey and PopulateStatsFields do not depend on each other. QueryPermissions
            ' must come before the button checks below.
            CheckForAPIKey()
            PopulateStatsFields()
            QueryPermissions()

            Session("NavFromAdmin") = "False"

            ' Both results are kept in Session so later pages can reuse them. HostPermissions is
            ' tested straight after.
            Session("HostPermissions") = QueryFeaturesAccess("Host Permissions", Session("UserID"))
            Session("ManageRSCPermissions") = QueryFeaturesAccess("Manage Remote Session Credential Permissions", Session("UserID"))

            If Session("HostPermissions") = False Then
                AddHostButton.ToolTip = "You can not been given access to this feature."
                AddHostButton.Enabled = False
                ' Clearing OnClientClick stops the button's client script from running, not just
                ' its server click. The disabled CSS class makes the change visible.
                AddHostButton.OnClientClick = Nothing
                AddHostButton.CssClass = "stLink_Disabled"
            End If

            ' The client launcher panel is hidden only when the client launcher is off and the
            ' setting to hide its controls is on.
            If Session("ClientRSL") = "False" And Session("HideRSLControls") = "True" Then
                ConfigureClientRSLDiv.Visible = False
            End If

            If Session("RemoteSessionCredentialsPermissions") = "False" Then
                AddButton.ToolTip = "You do not have the required permissions to access this feature."
                AddButton.Enabled = False
                AddButton.OnClientClick = Nothing
                AddButton.CssClass = "stLink_Disabled"
            End If

            ' Impersonation disables all three buttons whatever the permission checks above
            ' decided.
            If Session("ImpersonatingUser") = "True" Then

                AddButton.Enabled = False
                AddButton.OnClientClick = Nothing
                AddButton.CssClass = "stLink_Disabled"
                AddButton.ToolTip = "You cannot use this feature when impersonating another user's account."

                AddHostButton.Enabled = False
                AddHostButton.OnClientClick = Nothing
                AddHostButton.CssClass = "stLink_Disabled"
                AddHostButton.ToolTip = "You cannot use this feature when impersonating another user's account."

                ConfigureBrowserButton.Enabled = False
                ConfigureBrowserButton.OnClientClick = Nothing
                ConfigureBrowserButton.CssClass = "stLink_Disabled"
                ConfigureBrowserButton.ToolTip = "You cannot use this feature when impersonating another user's account."

            End If

            ' On a passive node the grid layout actions are switched off, so layouts cannot be
            ' changed or saved from here.
            If System.Web.HttpContext.Current.Session("PassiveNode") = True Then
                GridActionsComboBox.Enabled = False
            End If

            ' The gateway alert matters only for the browser launcher. The gateway.conf file is
            ' read only while the session still marks the gateway as not configured.
            If Session("BrowserRSL") = "True" Then
                If Session("GateWayConfigured") = "False" Then
                    QueryGatewayConfigured()
                Else
                    GatewayAlert.Visible = False
                End If

            Else
                GatewayAlert.Visible = False
            End If

            ' reset these variables when we land back on this page
            Session("RSL_PasswordID") = ""
            ' These IDs are cleared so that a launch started later does not pick up a host,
            ' password or site from an earlier one.
            Session("RSL_HostID") = ""
            Session("RSL_SiteID") = ""

            ' Recordings are ended only when session recording is on and the user has Hosts tab
            ' permission.
            If Session("RecordSessions") = "True" And Session("HostsTabPermissions") = "True" Then
                EndAllInProgressSessionRecordingsForUser()
            End If

        End If

    End Sub


    ''' <summary>
    ''' Reads gateway.conf under the site root. If the text contains "nopasswordset" in any letter
    ''' case, the alert is shown. Otherwise the gateway is marked configured and the alert hidden.
    ''' On any exception, such as a missing file, the error goes to Session and the debug log, and
    ''' GatewayAlert keeps the visibility it already had.
    ''' </summary>
    Sub QueryGatewayConfigured()

        Dim GatewayConfigPath As String = ""
        Dim GatewayConfigContents As String = ""

        Try

            GatewayConfigPath = System.Web.HttpContext.Current.Server.MapPath("/hosts/gateway/gateway.conf")
            Dim objReader As StreamReader = File.OpenText(GatewayConfigPath)
            GatewayConfigContents = objReader.ReadToEnd
            objReader.Close()
            objReader.Dispose()

            If GatewayConfigContents.ToLower.Contains("nopasswordset") Then
                GatewayAlert.Visible = True
            Else
                UpdateGatewayConfigured()
                GatewayAlert.Visible = False
            End If

        Catch ex As Exception
            System.Web.HttpContext.Current.Session("ErrorCode") = ex.Message
            System.Web.HttpContext.Current.Session("stacktrace") = ex.StackTrace
            AddDebugInfoData("General Error", "Error Code = " & ex.Message & ", StackTrace = " & ex.StackTrace, "Error")
        End Try

    End Sub


    Sub CheckForAPIKey()

        ' The API key is updated only when the session flag is exactly the string "False".
        If Session("UserHasRemoteSessionAPIKey") = "False" Then
            UpdateRemoteSessionAPIKey()
        End If

    End Sub

    ''' <summary>
    ''' Both flags are reset to "False" and then set to "True" for each matching feature row. If the
    ''' table is empty, both stay "False". Duplicate rows change nothing. The flags are strings,
    ''' which is how Page_Load compares them.
    ''' </summary>
    Sub QueryPermissions()

        Session("RemoteSessionCredentialsPermissions") = "False"
        Session("HostFolderPermissions") = "False"

        Dim dtAccess As New DataTable
        dtAccess = QueryAllFeaturesAccess()

        For Each dr As DataRow In dtAccess.Rows
            If dr.Item("Feature") = "Remote Session Credential Permissions" Then
                Session("RemoteSessionCredentialsPermissions") = "True"
            End If

            If dr.Item("Feature") = "Hosts Folder Permissions" Then
                Session("HostFolderPermissions") = "True"
            End If

        Next
        dtAccess.Dispose()

    End Sub

    Private Sub DiscoveryJobsButton_Click(sender As Object, e As EventArgs) Handles DiscoveryJobsButton.Click
        Response.Redirect("/hosts/hostdiscovery.aspx")
    End Sub


    Private Sub ViewHostsButton_Click(sender As Object, e As EventArgs) Handles ViewHostsButton.Click
        Response.Redirect("/hosts/viewhosts.aspx")
    End Sub


    Protected Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        Response.Redirect("/remotesessionlauncher/addcredential.aspx")
    End Sub

    Protected Sub RadGrid1_ItemCommand(source As Object, e As Telerik.Web.UI.GridCommandEventArgs) Handles RadGrid1.ItemCommand

        ' The command argument holds CredentialID and PasswordID joined by "¿". The two parts go
        ' into Session for the edit page to read.
        If e.CommandName = "EditCredential" Then

            Dim Parameter As String = e.CommandArgument.ToString()
            Dim args As String() = Parameter.Split("¿"c)

            Session("CredentialID") = args(0)
            Session("CredentialPasswordID") = args(1)
            Response.Redirect("/remotesessionlauncher/editcredential.aspx")

        End If

    End Sub


    ''' <summary>
    ''' Wraps the single ID in a one-element array for QueryPasswordsACLForUser. For example, "57"
    ''' becomes {"57"}. Any returned row counts as access, and an empty result denies it.
    ''' </summary>
    Private Function QueryIfUserHasPermissions(PasswordID As String) As Boolean

        Dim AccessAllowed As Boolean = False
        Dim PasswordIDs(0) As String
        PasswordIDs(0) = PasswordID

        Dim dt As New DataTable
        dt = QueryPasswordsACLForUser(PasswordIDs)
        If dt.Rows.Count <> 0 Then
            AccessAllowed = True
        End If
        dt.Dispose()

        Return AccessAllowed

    End Function


    ''' <summary>
    ''' "0" turns paging off. "Save" keeps the grid's current page size and saves it. Any other
    ''' value is taken as the new page size through VB's implicit string-to-integer conversion. For
    ''' example, "50" sets PageSize 50 and saves "50", while "Save" with PageSize 25 saves "25".
    ''' </summary>
    Protected Sub GridActionsComboBox_SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs) Handles GridActionsComboBox.SelectedIndexChanged

        Dim PageSize As String = GridActionsComboBox.SelectedValue

        If PageSize = "0" Then
            RadGrid1.AllowPaging = False
        Else

            If PageSize <> "Save" Then
                RadGrid1.AllowPaging = True
                RadGrid1.PageSize = PageSize
            Else
                PageSize = RadGrid1.PageSize
            End If

        End If

        SaveGridSettings("RemoteSessionCredentials", Session("ScreenResolution"), RadGrid1, PageSize)

        ' The grid returns to the first page so the current index cannot point past the end after
        ' the page size changes.
        RadGrid1.CurrentPageIndex = 0
        RadGrid1.Rebind()

        ' Resets the combo to its prompt text so that picking the same action again still raises
        ' SelectedIndexChanged.
        GridActionsComboBox.SelectedValue = "Grid Layout Actions..."

        Dim windowScript = "displayPopupMessage('Grid Settings Successfully Saved.');"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "runJavaScript", windowScript, True)


    End Sub


    ''' <summary>
    ''' The item value is the four-part string built in RadGrid1_ItemDataBound: CredentialID,
    ''' HostName, Description and PasswordID, split on "¿". The indices here depend on that order.
    ''' </summary>
    Protected Sub RadMenu1_ItemClick(sender As Object, e As Telerik.Web.UI.RadMenuEventArgs)

        Dim MyValue As String = e.Item.Value
        Dim args As String() = MyValue.Split("¿"c)
        Dim PermissionsValid As Boolean = True

        ' A PasswordID of "0" means no linked password record, so no ACL check is made and the
        ' action goes ahead.
        If args(3) = "0" Then
            'do nothing
        Else

            Dim ValidPermissions As Boolean = QueryIfUserHasPermissions(args(3))

            If ValidPermissions = False Then
                PermissionsValid = False
            End If

        End If

        If PermissionsValid = False Then
            RadAjaxManager1.Alert("As you do not have access to the linked Password record to this credential, you are not allowed to perform this task.")
        Else
            ' The action is chosen by the menu item's display text, so it must match the markup
            ' exactly. Any other text does nothing.
            Select Case e.Item.Text

                Case "Delete"

                    Session("CredentialDescription") = args(2)
                    DeleteCredential(args(0))

                    ' The grid is reloaded from the database straight away so the deleted
                    ' credential disappears in this response.
                    RadGrid1.DataSource = QueryRemoteSessionCredentials("")
                    RadGrid1.Rebind()

                    Dim windowScript = "displayPopupMessage('Remote Session Credential Successfully Deleted');"
                    ScriptManager.RegisterStartupScript(Me, Me.GetType(), "OpenWindow", windowScript, True)

                Case "View Permissions"

                    Session("CredentialID") = args(0)
                    Session("CredentialDescription") = args(2)

                    Dim NavigateURL As String = "/remotesessionlauncher/permissions.aspx"
                    Response.Redirect(NavigateURL)

            End Select
        End If
    End Sub


    Protected Sub RadGrid1_ItemDataBound(sender As Object, e As Telerik.Web.UI.GridItemEventArgs) Handles RadGrid1.ItemDataBound

        If TypeOf e.Item Is GridDataItem Then

            Dim item As GridDataItem = e.Item
            ' For example, CredentialID 12, HostName "srv1", Description "Admin" and PasswordID 0
            ' give "12¿srv1¿Admin¿0". RadMenu1_ItemClick then reads args(3) as "0".
            Dim MenuValue As String = item.GetDataKeyValue("CredentialID") & "¿" & item.GetDataKeyValue("HostName") & "¿" & item.GetDataKeyValue("Description") & "¿" & item.GetDataKeyValue("PasswordID")

            Dim menu As RadMenu = item.FindControl("RadMenu1")
            ' Only the children of the first top-level menu item get the value. Every one of them
            ' gets the same string.
            For Each MenuItem As RadMenuItem In menu.Items(0).Items
                MenuItem.Value = MenuValue
            Next

            Dim PasswordListImage As Image = item.FindControl("PasswordListImage")
            ' With no linked password the icon is hidden. Otherwise it shows the row's
            ' ImageFileName from ~/images/.
            If item.GetDataKeyValue("PasswordID").ToString() = "0" Then
                PasswordListImage.Visible = False
            Else
                PasswordListImage.ImageUrl = "~/images/" & item.GetDataKeyValue("ImageFileName").ToString()
            End If

        End If

    End Sub


    ''' <summary>
    ''' The grid calls this whenever it needs data, for example on first bind, on paging or on
    ''' Rebind, so the credential list is always queried fresh.
    ''' </summary>
    Protected Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.Web.UI.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource

        RadGrid1.DataSource = QueryRemoteSessionCredentials("")

    End Sub

    Sub PopulateStatsFields()

        Dim dt As New DataTable

        dt = QueryHostStatistics()
        ' Each row overwrites the same labels, so the last row wins. With no rows, the labels keep
        ' their markup text.
        For Each dr As DataRow In dt.Rows

            TotalHosts.Text = dr.Item("Hosts").ToString()

            FirewallHosts.Text = dr.Item("Firewall").ToString()
            OutOfBandHosts.Text = dr.Item("OutOfBand").ToString()
            RouterHosts.Text = dr.Item("Router").ToString()
            SwitchHosts.Text = dr.Item("Switch").ToString()
            UnixHosts.Text = dr.Item("Unix").ToString()

            LinuxHosts.Text = dr.Item("Linux").ToString()
            WindowsHosts.Text = dr.Item("Windows").ToString()

            PasswordResets.Text = dr.Item("Resets").ToString()
            HostDocuments.Text = dr.Item("HostDocuments").ToString()
            FolderDocuments.Text = dr.Item("HostFolderDocuments").ToString()

            UnmanagedHosts.Text = dr.Item("Unmanaged").ToString()


        Next
        dt.Dispose()

    End Sub


    Private Sub ConfigureBrowserButton_Click(sender As Object, e As EventArgs) Handles ConfigureBrowserButton.Click
        Response.Redirect("/remotesessionlauncher/configurebrowser.aspx")
    End Sub


    Private Sub AddHostButton_Click(sender As Object, e As EventArgs) Handles AddHostButton.Click
        ' NavFrom=HostsHome tells the add page which page the user came from.
        Response.Redirect("/hosts/hosts/add.aspx?NavFrom=HostsHome")
    End Sub


End Class
