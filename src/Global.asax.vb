''' <summary>
''' Seeds each new session from the database: after the signed-in UserID is set, that account's row
''' fills HostID, HostsTabPermissions and a "True" or "False" flag for a stored remote session API
''' key. Every column of the first SystemSettings row is then copied into the session as a string
''' under its column name, which is why GatewayConfigured lands under the key GateWayConfigured.
''' With no matching account the account keys stay unset, and an empty SystemSettings table makes
''' Rows(0) throw.
''' </summary>
Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)

        ' Stand-in for the product's sign-in: every new session is signed in as the account named by the appSetting SignInUserID.
        Session("UserID") = ConfigurationManager.AppSettings("SignInUserID")

        Dim dtUser As DataTable = Passwordstate.Common.QueryData("SELECT LastHostsNavNode, HostsTabPermissions, RemoteSessionAPIKey FROM UserAccounts WHERE UserID = @UserID", "@UserID", Session("UserID"))
        For Each dr As DataRow In dtUser.Rows
            Session("HostID") = dr.Item("LastHostsNavNode").ToString()
            Session("HostsTabPermissions") = dr.Item("HostsTabPermissions").ToString()
            Session("UserHasRemoteSessionAPIKey") = (dr.Item("RemoteSessionAPIKey").ToString() <> "").ToString()
        Next

        Dim dtSettings As DataTable = Passwordstate.Common.QueryData("SELECT PassiveNode, HostsLoadOnDemand, ClientRSL, HideRSLControls, BrowserRSL, GatewayConfigured AS GateWayConfigured, RecordSessions FROM SystemSettings")
        For Each dc As DataColumn In dtSettings.Columns
            Session(dc.ColumnName) = dtSettings.Rows(0).Item(dc).ToString()
        Next

    End Sub

End Class
