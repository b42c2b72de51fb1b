' One browser for the tests: keeps the cookie, reads a page's hidden fields and posts them back
' as ASP.NET Web Forms does, and runs SQL against the site's database.
Public Class WebSession
    ''' <summary>
    ''' The SITE_URL environment variable overrides the site address; otherwise the local default is
    ''' used.
    ''' </summary>
    Public Shared ReadOnly SiteUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    ''' <summary>
    ''' One container per session keeps the sign-in cookie across requests, so separate sessions act
    ''' as separate users.
    ''' </summary>
    Private ReadOnly Cookies As New CookieContainer
    Public Status As Integer
    Public Location As String
    Public Body As String
    ''' <summary>
    ''' Hidden inputs of the last response, refilled by every Send and copied into each postback.
    ''' </summary>
    Private Fields As New Dictionary(Of String, String)

    Public Function [Get](path As String) As String
        Return Send(path, Nothing)
    End Function

    ' Posts the last page's form back, raising eventTarget (a control's UniqueName) with the given values.
    Public Function PostBack(eventTarget As String, Optional values As Dictionary(Of String, String) = Nothing, Optional path As String = Nothing) As String
        ' Copying the captured fields carries view state and the other hidden values back, as a
        ' browser would.
        Dim form As New Dictionary(Of String, String)(Fields)
        form("__EVENTTARGET") = eventTarget
        form("__EVENTARGUMENT") = ""
        If values IsNot Nothing Then
            For Each pair In values
                ' Caller values overwrite captured ones, so a test can replace __EVENTARGUMENT or
                ' any other field.
                form(pair.Key) = pair.Value
            Next
        End If
        Dim data As New List(Of String)
        For Each pair In form
            data.Add(Uri.EscapeDataString(pair.Key) & "=" & Uri.EscapeDataString(pair.Value))
        Next
        ' Without a path the form goes back to the last requested URL, query string included.
        Return Send(If(path, LastPath), String.Join("&", data))
    End Function

    ''' <summary>
    ''' Every Send sets it, redirects included, so a postback after a 302 targets the page that
    ''' redirected.
    ''' </summary>
    Private LastPath As String

    Private Function Send(path As String, postData As String) As String
        LastPath = path
        Dim request = CType(WebRequest.Create(SiteUrl & path), HttpWebRequest)
        request.CookieContainer = Cookies
        ' Redirects are left to the caller so tests can check the 302 and its Location header.
        request.AllowAutoRedirect = False
        If postData IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Dim bytes = Text.Encoding.UTF8.GetBytes(postData)
            Using stream = request.GetRequestStream()
                stream.Write(bytes, 0, bytes.Length)
            End Using
        End If
        Dim response As HttpWebResponse
        Try
            response = CType(request.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            response = CType(ex.Response, HttpWebResponse)
        End Try
        Status = CInt(response.StatusCode)
        Location = response.Headers("Location")
        Using reader As New IO.StreamReader(response.GetResponseStream())
            Body = reader.ReadToEnd()
        End Using
        response.Close()
        ' Clearing first means fields of an older page are never posted with a newer one.
        Fields.Clear()
        For Each input As Match In Regex.Matches(Body, "<input[^>]*type=""hidden""[^>]*>", RegexOptions.IgnoreCase)
            Dim name = Regex.Match(input.Value, "name=""([^""]*)""").Groups(1).Value
            Dim value = Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value
            ' Values are HTML-decoded because PostBack encodes them again for posting; inputs
            ' without a name are skipped.
            If name <> "" Then Fields(name) = Web.HttpUtility.HtmlDecode(value)
        Next
        Return Body
    End Function

    ' Signs in through the sign-in page as the seeded security administrator.
    Public Shared Function SignedIn() As WebSession
        Dim browser As New WebSession
        browser.Get("/logins/temppincodead.aspx")
        browser.PostBack("LogonButton", New Dictionary(Of String, String) From {{"UserID2", "admin"}, {"UserID", "admin"}, {"Password", "Passw0rd!"}, {"PinCode", "123456"}})
        Assert.AreEqual(302, browser.Status, "sign-in should redirect")
        Return browser
    End Function

    ' Runs one SQL query against the site's database and returns the first column of the first row.
    Public Shared Function Scalar(sql As String, ParamArray values() As Object) As Object
        Using connection As New Npgsql.NpgsqlConnection("Host=127.0.0.1;Port=5432;Database=backend;Username=backend;Password=backend")
            connection.Open()
            Using command As New Npgsql.NpgsqlCommand(sql, connection)
                For i = 0 To values.Length - 1
                    ' Parameters are named p0, p1 and so on in argument order, matching @p0, @p1
                    ' in the SQL.
                    command.Parameters.AddWithValue("p" & i, values(i))
                Next
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function
End Class
