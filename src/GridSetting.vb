Namespace Passwordstate

    Public Module GridSetting

        Public Sub SaveGridSettings(ByVal GridName As String, ByVal ScreenResolution As String, ByVal Grid As Telerik.Web.UI.RadGrid, ByVal PageSize As String)
            ' INSERT OR REPLACE overwrites an earlier row only where a unique or primary key
            ' constraint on GridSettings conflicts; otherwise it adds a row. The & "" saves a
            ' Nothing resolution as "", the same value LoadGridSettings searches for.
            ExecuteData("INSERT OR REPLACE INTO GridSettings (UserID, GridName, ScreenResolution, PageSize) VALUES (@UserID, @GridName, @ScreenResolution, @PageSize)",
                        "@UserID", HttpContext.Current.Session("UserID"), "@GridName", GridName, "@ScreenResolution", ScreenResolution & "", "@PageSize", PageSize)
        End Sub


        Public Sub LoadGridSettings(ByVal GridName As String, ByVal ScreenResolution As String, ByVal Grid As Telerik.Web.UI.RadGrid)

            Dim dt As DataTable = QueryData("SELECT PageSize FROM GridSettings WHERE UserID = @UserID AND GridName = @GridName AND ScreenResolution = @ScreenResolution",
                                            "@UserID", HttpContext.Current.Session("UserID"), "@GridName", GridName, "@ScreenResolution", ScreenResolution & "")

            For Each dr As DataRow In dt.Rows
                ' A stored "0" switches paging off so all rows show; any other value turns paging
                ' on and becomes the page size, so "20" puts rows 1 to 20 on page one. With no
                ' matching row the grid keeps its current settings.
                If dr.Item("PageSize") = "0" Then
                    Grid.AllowPaging = False
                Else
                    Grid.AllowPaging = True
                    Grid.PageSize = dr.Item("PageSize")
                End If
            Next

        End Sub

    End Module

End Namespace
