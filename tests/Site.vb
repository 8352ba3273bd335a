Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the running site as a browser would: one session per Browser, postbacks carry the page's hidden fields.
Public Class Browser

    Public ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("HOSTSHOME_URL"), "http://127.0.0.1:8080")
    ''' <summary>
    ''' Cookies keep one server session per Browser; redirects are not followed, so a test sees the
    ''' redirect status itself and reads its target from Location.
    ''' </summary>
    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False}) With {.BaseAddress = New Uri(SiteUrl)}
    Public Html As String = ""
    Public Location As String = ""

    Public Function Open() As HttpStatusCode
        Return Receive(Client.GetAsync("/hosts/default.aspx").Result)
    End Function

    ''' <summary>
    ''' Reposts every hidden input of the last page received (e.g. view state) with the event target
    ''' and argument, so Open or another request must come first; field, if given, overrides a
    ''' same-named hidden value.
    ''' </summary>
    Public Function PostBack(target As String, argument As String, Optional field As String = Nothing, Optional value As String = Nothing) As HttpStatusCode
        Dim form As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input[^>]*type=""hidden""[^>]*>")
            Dim name = Regex.Match(input.Value, "name=""([^""]*)""").Groups(1).Value
            ' Attribute values arrive entity-encoded in the markup and are decoded before the form
            ' re-encodes them; an input without a value attribute posts an empty string.
            form(name) = WebUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        form("__EVENTTARGET") = target
        form("__EVENTARGUMENT") = argument
        If field IsNot Nothing Then form(field) = value
        Return Receive(Client.PostAsync("/hosts/default.aspx", New FormUrlEncodedContent(form)).Result)
    End Function

    ' Clicks the link that shows the given text: posts back as its __doPostBack call does.
    Public Function Click(text As String) As HttpStatusCode
        ' Searches from the last "<a " before the first occurrence of text, matching the call
        ' either entity-quoted or plainly quoted; e.g.
        ' __doPostBack(&#39;grid&#39;,&#39;Delete$3&#39;) yields target "grid", argument
        ' "Delete$3".
        Dim postBackCall = Regex.Match(Html.Substring(Html.LastIndexOf("<a ", Html.IndexOf(text))), "__doPostBack\(&#39;([^&]*)&#39;,&#39;([^&]*)&#39;\)|__doPostBack\('([^']*)','([^']*)'\)")
        ' Only one alternative matches, leaving the other pair of groups empty, so concatenating
        ' them picks the matched values.
        Return PostBack(postBackCall.Groups(1).Value & postBackCall.Groups(3).Value, postBackCall.Groups(2).Value & postBackCall.Groups(4).Value)
    End Function

    Private Function Receive(response As HttpResponseMessage) As HttpStatusCode
        Html = response.Content.ReadAsStringAsync().Result
        ' Empty when the response carries no Location header.
        Location = If(response.Headers.Location?.OriginalString, "")
        Return response.StatusCode
    End Function

End Class

' The site's database, which each test resets to the schema as shipped.
Public Module Database

    ''' <summary>
    ''' Found once, by walking up from the test output folder.
    ''' </summary>
    Public ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)

    Public Sub Reset()
        Dim tables As New List(Of String)
        ' Table names are read and this connection closed before any DROP runs, each on its own
        ' connection.
        Using connection = Open(), reader = New SqliteCommand("SELECT name FROM sqlite_master WHERE type = 'table'", connection).ExecuteReader()
            While reader.Read()
                tables.Add(reader.GetString(0))
            End While
        End Using
        For Each table In tables
            Execute("DROP TABLE " & table)
        Next
        ' schema.sql recreates every table from scratch.
        Execute(File.ReadAllText(Path.Combine(Root, "src", "App_Data", "schema.sql")))
    End Sub

    Public Function Scalar(sql As String, ParamArray values() As Object) As Object
        Using connection = Open()
            Return Command(connection, sql, values).ExecuteScalar()
        End Using
    End Function

    Public Sub Execute(sql As String, ParamArray values() As Object)
        Using connection = Open()
            Command(connection, sql, values).ExecuteNonQuery()
        End Using
    End Sub

    Private Function Command(connection As SqliteConnection, sql As String, values() As Object) As SqliteCommand
        Dim result As New SqliteCommand(sql, connection)
        For i = 0 To values.Length - 1
            result.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return result
    End Function

    Private Function Open() As SqliteConnection
        Dim connection As New SqliteConnection("Data Source=" & Path.Combine(Root, "src", "App_Data", "hosts.db"))
        connection.Open()
        Return connection
    End Function

    Private Function FindRoot(folder As String) As String
        ' Trimming the trailing slash makes GetDirectoryName return the parent rather than the
        ' same folder.
        Return If(File.Exists(Path.Combine(folder, "src", "App.vbproj")), folder, FindRoot(Path.GetDirectoryName(folder.TrimEnd("/"c))))
    End Function

End Module
