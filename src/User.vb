Namespace Passwordstate

    Public Module User

        Public Sub UpdateLastHostsNavTreeNode(ByVal HostID As String)
            ' Changes only the session user's row; an unknown UserID changes nothing.
            ExecuteData("UPDATE UserAccounts SET LastHostsNavNode = @HostID WHERE UserID = @UserID", "@HostID", HostID, "@UserID", HttpContext.Current.Session("UserID"))
        End Sub


        Public Sub UpdateRemoteSessionAPIKey()

            ' Two GUIDs in "N" format give 32 hex digits each, so the key is 64 characters long;
            ' the session flag is set as Session_Start would derive it.
            Dim APIKey As String = Guid.NewGuid().ToString("N") & Guid.NewGuid().ToString("N")
            ExecuteData("UPDATE UserAccounts SET RemoteSessionAPIKey = @APIKey WHERE UserID = @UserID", "@APIKey", APIKey, "@UserID", HttpContext.Current.Session("UserID"))
            HttpContext.Current.Session("UserHasRemoteSessionAPIKey") = "True"

        End Sub

    End Module

End Namespace
