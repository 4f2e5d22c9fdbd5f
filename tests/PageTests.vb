' Runs ./start.sh on a test port for the tests, and ends it and its servers afterwards.
Public Class Site
    Implements IDisposable

    Private Const Port As String = "8095"
    ''' <summary>
    ''' Four levels up from the test binary's folder is the repository root, where start.sh and
    ''' src/ASP are found.
    ''' </summary>
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../.."))
    ''' <summary>
    ''' This single client is shared by every test through the fixture, and its port must stay the
    ''' same as the PORT handed to start.sh.
    ''' </summary>
    Public ReadOnly Client As New HttpClient With {.BaseAddress = New Uri("http://127.0.0.1:" & Port & "/")}
    Private ReadOnly Server As Process

    Public Sub New()
        Dim start As New ProcessStartInfo("bash", "start.sh") With {.WorkingDirectory = Root}
        ' start.sh reads the port from the PORT environment variable rather than from an argument.
        start.Environment("PORT") = Port
        Server = Process.Start(start)
        ' A fresh machine installs the servers and builds first.
        Dim deadline = DateTime.Now.AddMinutes(20)
        ' Polls once a second until the page returns a success status, failing at once if start.sh
        ' exits and giving up after twenty minutes.
        Do
            Assert.False(Server.HasExited, "start.sh ended")
            Assert.True(DateTime.Now < deadline, "the page did not answer")
            ' While the server is still starting, refused connections surface from .Result as an
            ' AggregateException, which is swallowed so polling goes on.
            Try
                If Client.GetAsync(PageTests.Page).Result.IsSuccessStatusCode Then Exit Do
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Killing the whole tree also stops the servers started by start.sh, not just the bash
        ' process.
        Server.Kill(True)
        Server.WaitForExit()
    End Sub
End Class

Public Class PageTests
    Implements IClassFixture(Of Site)

    Public Const Page As String = "Theatre/TheatreOverlappingDetails.aspx"
    Private ReadOnly Client As HttpClient

    Public Sub New(site As Site)
        Client = site.Client
    End Sub

    Private Function Post(field As String) As HttpResponseMessage
        ' The page is fetched fresh for each post so that its current __VIEWSTATE goes back with
        ' the form.
        Dim html = Client.GetStringAsync(Page).Result
        Dim viewState = Regex.Match(html, "id=""__VIEWSTATE"" value=""([^""]*)""").Groups(1).Value
        Dim form As New Dictionary(Of String, String) From {{"__VIEWSTATE", viewState}, {"name", field}}
        Return Client.PostAsync(Page, New FormUrlEncodedContent(form)).Result
    End Function

    <Fact>
    Public Sub OpensThePage()
        Dim html = Client.GetStringAsync(Page).Result
        ' The rendered page begins with two CRLFs before the doctype.
        Assert.StartsWith(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""", html)
        Assert.Contains("src=""../jqueryui/js/jquery-1.9.0.js""></script>" & vbCrLf & "    <script type=""text/javascript"" src=""../jqueryui/js/jquery-ui-1.10.0.custom.js""", html)
        ' The expected head links must be followed verbatim by the contents of
        ' TheatreOverlappingDetails.aspx.htm, read from the repository.
        Assert.Contains("<link href=""../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"" rel=""stylesheet"" /><link href=""../css/EMRStyle.css"" rel=""stylesheet"" type=""text/css"" /><link href=""css/TheatreStyle.css"" rel=""stylesheet"" type=""text/css"" />" &
            File.ReadAllText(Path.Combine(Site.Root, "src/ASP/TheatreOverlappingDetails.aspx.htm")), html)
        Assert.Matches("<form method=""post"" action=""TheatreOverlappingDetails.aspx"" id=""form1"">\s+<div class=""aspNetHidden"">\s+<input type=""hidden"" name=""__VIEWSTATE""", html)
        Assert.Contains("name=""OverlappingDiv"" src=""../html/PageLoad.html""></iframe>", html)
        ' A second GET must return identical markup, so the output may not vary between requests.
        Assert.Equal(html, Client.GetStringAsync(Page).Result)
    End Sub

    <Fact>
    Public Sub ShowsTheLoadingPage()
        Dim response = Client.GetAsync("html/PageLoad.html").Result
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains("Loading the details", response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub PostsTheFormBack()
        Dim response = Post("plain")
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        ' A postback with a plain value must render exactly what a GET renders.
        Assert.Equal(Client.GetStringAsync(Page).Result, response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub RefusesMarkupInAValue()
        Dim response = Post("<b>x</b>")
        ' ASP.NET request validation turns markup in a form value into a 500 with its standard
        ' message.
        Assert.Equal(HttpStatusCode.InternalServerError, response.StatusCode)
        Assert.Contains("A potentially dangerous Request.Form value was detected", response.Content.ReadAsStringAsync().Result)
    End Sub
End Class
