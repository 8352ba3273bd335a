Namespace Passwordstate

    Public Module FeaturePermission

        Public Function QueryFeaturesAccess(ByVal Feature As String, ByVal UserID As String) As Boolean
            ' True when at least one row pairs this user with this feature; duplicate grants still
            ' give True.
            Return QueryData("SELECT Feature FROM FeaturePermissions WHERE UserID = @UserID AND Feature = @Feature", "@UserID", UserID, "@Feature", Feature).Rows.Count <> 0
        End Function


        Public Function QueryAllFeaturesAccess() As DataTable
            ' Takes the user from the session, not from an argument, and returns one Feature row
            ' per grant.
            Return QueryData("SELECT Feature FROM FeaturePermissions WHERE UserID = @UserID", "@UserID", HttpContext.Current.Session("UserID"))
        End Function

    End Module

End Namespace
