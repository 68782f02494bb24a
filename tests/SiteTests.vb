Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite
Imports Xunit

' Drives the site that ./start.sh serves over HTTP, as a browser does.
Public Class SiteTests
    ''' <summary>
    ''' Redirects are not followed, so PostBack can assert the 302 status and its Location header
    ''' itself; every relative URL resolves against the site served locally on port 8080.
    ''' </summary>
    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}
    ''' <summary>
    ''' Climbs four folders from the test output folder to src, where the database file lives; Sql
    ''' writes to this same file and the error test moves it aside.
    ''' </summary>
    Private Shared ReadOnly Database As String = Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "src", "OrderSystem.mdb")

    Private Function GetPage(ByVal url As String) As String
        Dim response As HttpResponseMessage = Client.GetAsync(url).Result
        ' Any status but 200 fails the test, including a redirect, which is why PostBack checks
        ' for Found itself before fetching the target.
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return response.Content.ReadAsStringAsync().Result
    End Function

    ' Posts the page back with its hidden fields, the button and the given fields, and follows the redirect to location.
    Private Sub PostBack(ByVal page As String, ByVal button As String, ByVal location As String, ByVal ParamArray fields As String())
        ' The clicked button is posted with its own name as value, which is how WebForms decides
        ' which Click handler to raise.
        Dim form As New Dictionary(Of String, String) From {{button, button}}
        ' Fetching the page first collects fields such as the view state; the pattern only matches
        ' hidden inputs whose attributes come in the order type, name, id, value.
        For Each hidden As Match In Regex.Matches(GetPage(page), "type=""hidden"" name=""([^""]+)"" id=""[^""]+"" value=""([^""]*)""")
            form(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        ' fields alternates names and values, e.g. ("username", "a", "Password", "b") sets
        ' username=a and Password=b; an odd count would index past the end of the array.
        For i As Integer = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Dim response As HttpResponseMessage = Client.PostAsync(page, New FormUrlEncodedContent(form)).Result
        ' Each post must answer 302 Found with a Location exactly equal to "/" plus location, and
        ' then the target itself must load with 200.
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.Equal("/" + location, response.Headers.Location.OriginalString)
        GetPage(location)
    End Sub

    Private Sub Sql(ByVal commandText As String)
        ' Opens a fresh connection per call and always binds both named parameters, even when the
        ' statement, like the DELETEs, uses only $userName.
        Using connection As New SqliteConnection("Data Source=" + Database), command As SqliteCommand = connection.CreateCommand()
            connection.Open()
            command.CommandText = commandText
            command.Parameters.AddWithValue("$userName", "demo_user")
            command.Parameters.AddWithValue("$password", "PASSWORD_PLACEHOLDER")
            command.ExecuteNonQuery()
        End Using
    End Sub

    <Theory>
    <InlineData("BlankUserorPass", "--  Please Enter your Username and  Password  --")>
    <InlineData("NoRights", "--  You are not logged in or don't have the rights to view this page...  --")>
    <InlineData("NoUserType", "--  Please select a user type (Web User, Courier)  --")>
    Public Sub LoginPageShowsTheMessageOfItsError(ByVal er As String, ByVal message As String)
        ' The message must match exactly inside the login page's LoginMessage span, including its
        ' double spaces around the dashes.
        Assert.Contains("<span id=""LoginMessage"">" + message + "</span>", GetPage("index.aspx?er=" + er))
    End Sub

    <Theory>
    <InlineData("demo_user", "", "WebUser", "index.aspx?er=BlankUserorPass")>
    <InlineData("demo_user", "PASSWORD_PLACEHOLDER", "", "index.aspx?er=NoUserType")>
    <InlineData("demo_user", "secret", "WebUser", "index.aspx?er=NoUserorPass")>
    <InlineData("demo_user", "PASSWORD_PLACEHOLDER", "WebUser", "WebUser/WebUserIndex.aspx")>
    <InlineData("demo_user", "PASSWORD_PLACEHOLDER", "Courier", "Courier/CourierIndex.aspx")>
    Public Sub LoginLeadsWhereTheFormSays(ByVal userName As String, ByVal password As String, ByVal userType As String, ByVal location As String)
        ' The account row exists only for this case; Finally removes it even when the post or an
        ' assertion fails, so the next case starts without it.
        Sql("INSERT INTO webUsers (userName, password) VALUES ($userName, $password)")
        Try
            PostBack("index.aspx", "login", location, "username", userName, "Password", password, "UserType", userType)
        Finally
            Sql("DELETE FROM webUsers WHERE userName = $userName")
        End Try
    End Sub

    <Fact>
    Public Sub SignUpButtonLeadsToSignUp()
        PostBack("index.aspx", "signup", "SignUp.aspx")
    End Sub

    <Fact>
    Public Sub SignUpShowsItsTitleAndAccountTypesAndCreatesTheAccount()
        Dim page As String = GetPage("SignUp.aspx")
        Assert.Contains("<span id=""titleName"">Sign Up</span>", page)
        Assert.Contains("<option value=""Web User"">Web User</option>", page)
        Assert.Contains("<option value=""Courier"">Courier</option>", page)
        PostBack("SignUp.aspx", "CreateAccount", "SignUpComplete.aspx")
    End Sub

    <Fact>
    Public Sub FinalizeSignupLeadsToLogin()
        PostBack("SignUpComplete.aspx", "FinalizeSignup", "index.aspx")
    End Sub

    <Fact>
    Public Sub WebForm2LooksTheUserUpInTheDatabase()
        ' First the user is made absent so the lookup fails and redirects with NoUserorPass, then
        ' inserted so the same post reaches DeliveryInfo.aspx.
        Sql("DELETE FROM webUsers WHERE userName = $userName")
        PostBack("WebForm2.aspx", "Button1", "index.aspx?er=NoUserorPass")
        Sql("INSERT INTO webUsers (userName, password) VALUES ($userName, $password)")
        Try
            PostBack("WebForm2.aspx", "Button1", "DeliveryInfo.aspx")
        Finally
            Sql("DELETE FROM webUsers WHERE userName = $userName")
        End Try
    End Sub

    <Fact>
    Public Sub WebForm2SendsADatabaseErrorToTheErrorPage()
        ' With the file moved away the site's database access fails; Delete removes any file the
        ' failed attempt may have left at that path before the original is put back.
        File.Move(Database, Database + ".moved")
        Try
            PostBack("WebForm2.aspx", "Button1", "ErrorPage.htm")
        Finally
            File.Delete(Database)
            File.Move(Database + ".moved", Database)
        End Try
    End Sub

    <Fact>
    Public Sub ErrorPageShowsTheErrorEncoded()
        ' The newline passes through unchanged while the angle brackets come back as entities,
        ' matching Server.HtmlEncode in ErrorPage.
        Assert.Contains("<span id=""ErrorMessage"">line" + vbLf + "&lt;b&gt;</span>", GetPage("ErrorPage.aspx?er=" + WebUtility.UrlEncode("line" + vbLf + "<b>")))
    End Sub

    <Fact>
    Public Sub TopMenuLinksToLoginAndSignUp()
        Dim page As String = GetPage("topmenu1.aspx")
        Assert.Contains("<a href=""index.aspx"">", page)
        Assert.Contains("<a href=""SignUp.aspx"">", page)
    End Sub
End Class
