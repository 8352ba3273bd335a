Namespace Passwordstate

    Public Module Common

        ''' <summary>
        ''' Ends the request with status 401 unless the session's UserID names an existing
        ''' UserAccounts row; Path only feeds the logged warning. The &amp; "" turns a missing
        ''' session value into "", so OrElse skips the query for it.
        ''' </summary>
        Public Sub QuerySessionStatus(ByVal Path As String)

            Dim UserID As String = HttpContext.Current.Session("UserID") & ""

            If UserID = "" OrElse QueryData("SELECT UserID FROM UserAccounts WHERE UserID = @UserID", "@UserID", UserID).Rows.Count = 0 Then
                AddDebugInfoData("Session Status", "No valid signed-in account when requesting " & Path, "Warning")
                HttpContext.Current.Response.StatusCode = 401
                ' Response.End aborts the rest of the request, so nothing the caller runs after
                ' this call executes for a rejected session.
                HttpContext.Current.Response.End()
            End If

        End Sub


        Public Function ReturnCSSStyling() As String

            ' Reads only the first SystemSettings row, so an empty table makes Rows(0) throw; both
            ' colours go into the style rule exactly as stored.
            Dim dr As DataRow = QueryData("SELECT BaseColor, BaseFontColor FROM SystemSettings").Rows(0)
            Return "<style type=""text/css"">" & Environment.NewLine &
                ".BaseColor { background-color: " & dr.Item("BaseColor") & " !important; color: " & dr.Item("BaseFontColor") & " !important; }" & Environment.NewLine &
                "</style>"

        End Function


        Public Sub AddDebugInfoData(ByVal Category As String, ByVal Details As String, ByVal Level As String)
            ' Each entry is a separate INSERT, so every call opens its own connection through
            ' ExecuteData.
            ExecuteData("INSERT INTO DebugInfo (Category, Details, Level) VALUES (@Category, @Details, @Level)", "@Category", Category, "@Details", Details, "@Level", Level)
        End Sub


        ' Shared data access: Parameters are name/value pairs, e.g. "@UserID", UserID.
        Friend Function QueryData(ByVal Sql As String, ByVal ParamArray Parameters() As Object) As DataTable

            ' Each call builds a new connection from the "Database" connection string; Fill opens
            ' and closes it as needed, and the returned table stays usable after Using disposes
            ' the connection.
            Dim dt As New DataTable
            Using conn As New SqliteConnection(ConfigurationManager.ConnectionStrings("Database").ConnectionString)
                Dim da As New SqliteDataAdapter(NewCommand(conn, Sql, Parameters))
                da.Fill(dt)
            End Using
            Return dt

        End Function


        Friend Sub ExecuteData(ByVal Sql As String, ByVal ParamArray Parameters() As Object)

            Using conn As New SqliteConnection(ConfigurationManager.ConnectionStrings("Database").ConnectionString)
                ' ExecuteNonQuery needs an open connection, while the adapter in QueryData opens
                ' its own.
                conn.Open()
                NewCommand(conn, Sql, Parameters).ExecuteNonQuery()
            End Using

        End Sub


        Private Function NewCommand(ByVal conn As SqliteConnection, ByVal Sql As String, ByVal Parameters() As Object) As SqliteCommand

            Dim cmd As SqliteCommand = conn.CreateCommand()
            cmd.CommandText = Sql
            ' Pairs are read two at a time: for ("@A", 1, "@B", 2) the loop runs with i = 0 and 2.
            ' A trailing name without a value is skipped, and an empty array adds nothing.
            For i As Integer = 0 To Parameters.Length - 2 Step 2
                cmd.Parameters.AddWithValue(Parameters(i), Parameters(i + 1))
            Next
            Return cmd

        End Function

    End Module

End Namespace
