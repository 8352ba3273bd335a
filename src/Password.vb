Namespace Passwordstate

    Public Module Password

        Public Function QueryPasswordsACLForUser(ByVal PasswordIDs() As String) As DataTable

            ' Each ID gets its own numbered placeholder, so no ID text enters the SQL: {"5", "9"}
            ' gives IN (@PasswordID0, @PasswordID1). Rows come back only for passwords in lists
            ' that grant the session user an ACL entry.
            Dim Parameters As New List(Of Object) From {"@UserID", HttpContext.Current.Session("UserID")}
            Dim Names As New List(Of String)
            For i As Integer = 0 To PasswordIDs.Length - 1
                Names.Add("@PasswordID" & i)
                Parameters.Add("@PasswordID" & i)
                Parameters.Add(PasswordIDs(i))
            Next

            Return QueryData("SELECT p.PasswordID, p.PasswordListID, p.Title, p.UserName FROM Passwords p " &
                             "WHERE p.PasswordID IN (" & String.Join(", ", Names) & ") " &
                             "AND p.PasswordListID IN (SELECT PasswordListID FROM PasswordListACL WHERE UserID = @UserID)", Parameters.ToArray())

        End Function

    End Module

End Namespace
