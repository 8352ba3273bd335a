Namespace Passwordstate

    Public Module RemoteSessionCredential

        Public Function QueryRemoteSessionCredentials(ByVal HostName As String) As DataTable

            ' Returns only the credentials the session user has an ACL entry for. The LEFT JOINs
            ' keep credentials that have no password or list, and IFNULL fills the missing columns
            ' with 0 or ''. A Nothing HostName becomes "" and matches every host; any other value
            ' keeps only that exact HostName.
            Return QueryData("SELECT c.CredentialID, c.Description, c.HostName, c.SiteLocation, c.RemoteConnectionType, IFNULL(p.PasswordID, 0) AS PasswordID, " &
                             "IFNULL(p.Title, '') AS Title, IFNULL(p.UserName, '') AS UserName, IFNULL(l.TreePath, '') AS TreePath, IFNULL(l.ImageFileName, '') AS ImageFileName " &
                             "FROM RemoteSessionCredentials c LEFT JOIN Passwords p ON p.PasswordID = c.PasswordID LEFT JOIN PasswordLists l ON l.PasswordListID = p.PasswordListID " &
                             "WHERE c.CredentialID IN (SELECT CredentialID FROM RemoteSessionCredentialsACL WHERE UserID = @UserID) " &
                             "AND (@HostName = '' OR c.HostName = @HostName) ORDER BY c.Description",
                             "@UserID", HttpContext.Current.Session("UserID"), "@HostName", HostName & "")

        End Function


        Public Sub DeleteCredential(ByVal CredentialID As String)

            ' ACL rows go first, then the credential, then the audit row, each on its own
            ' connection, so a failure part-way leaves the earlier deletes done. The audit text
            ' takes its description from the session key CredentialDescription, not from the
            ' deleted row, so that key must be set before this call.
            ExecuteData("DELETE FROM RemoteSessionCredentialsACL WHERE CredentialID = @CredentialID", "@CredentialID", CredentialID)
            ExecuteData("DELETE FROM RemoteSessionCredentials WHERE CredentialID = @CredentialID", "@CredentialID", CredentialID)
            ExecuteData("INSERT INTO Auditing (UserID, Activity, Description) VALUES (@UserID, @Activity, @Description)",
                        "@UserID", HttpContext.Current.Session("UserID"), "@Activity", "Remote Session Credential Deleted",
                        "@Description", "The Remote Session Credential '" & HttpContext.Current.Session("CredentialDescription") & "' was deleted.")

        End Sub

    End Module

End Namespace
