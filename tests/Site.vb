' Starts the site the way the README does (start.sh), on a fresh data folder, once for all the tests.
Public Class Site
    Implements IDisposable
    Public Shared ReadOnly Address As New Uri("http://127.0.0.1:8080/")
    ReadOnly Data As String = Directory.CreateTempSubdirectory("site-data").FullName
    ReadOnly Server As Process

    Public Sub New()
        Dim Repo As String = AppContext.BaseDirectory
        While Not File.Exists(Path.Combine(Repo, "start.sh"))
            Repo = Path.GetDirectoryName(Repo)
        End While
        Dim Start As New ProcessStartInfo("bash", Path.Combine(Repo, "start.sh"))
        Start.Environment("DATA_DIR") = Data
        Server = Process.Start(Start)
        ' Index1 reads both databases, so once it answers the stand-in has made their files.
        Using Client As New HttpClient
            For Attempt As Integer = 1 To 600
                Try
                    If Client.GetAsync(New Uri(Address, "FendaNor/Index1.aspx")).Result.IsSuccessStatusCode Then Return
                Catch Ex As AggregateException
                End Try
                Threading.Thread.Sleep(500)
            Next
        End Using
        Dispose()
        Throw New TimeoutException("The site did not answer at " & Address.ToString())
    End Sub

    ' Runs a statement on the stand-in's SQLite file of that database, with Values as @p0, @p1, ...
    Public Sub Sql(ByVal Database As String, ByVal Statement As String, ByVal ParamArray Values As Object())
        Using Db As New SqliteConnection("Data Source=" & Path.Combine(Data, Database.ToLowerInvariant() & ".db") & ";Mode=ReadWrite")
            Db.Open()
            Using Cmd As SqliteCommand = Db.CreateCommand()
                Cmd.CommandText = Statement
                For I As Integer = 0 To Values.Length - 1
                    Cmd.Parameters.AddWithValue("@p" & I, Values(I))
                Next
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill(True)
        Server.WaitForExit()
        Directory.Delete(Data, True)
    End Sub
End Class

<CollectionDefinition("Site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of Site)
End Class

' A client that keeps its cookies and posts a page's form back the way a browser does.
Public Class Browser
    ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.BaseAddress = Site.Address}
    Public Page As String
    Public Location As Uri

    Public Function Open(ByVal Url As String) As String
        Return Keep(Client.GetAsync(Url).Result)
    End Function

    ' Posts the form with its fields as the page gave them, then Fields (name, value, ...), then the button.
    Public Function Click(ByVal Button As String, ByVal ParamArray Fields As String()) As String
        Dim Form As New Dictionary(Of String, String)
        For Each Input As Match In Regex.Matches(Page, "<input [^>]*name=""([^""]+)""[^>]*>")
            If Not Input.Value.Contains("type=""submit""") Then
                Form(Input.Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(Input.Value, "value=""([^""]*)""").Groups(1).Value)
            End If
        Next
        For Each Area As Match In Regex.Matches(Page, "<textarea name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            Form(Area.Groups(1).Value) = WebUtility.HtmlDecode(Area.Groups(2).Value)
        Next
        For I As Integer = 0 To Fields.Length - 1 Step 2
            Form(Fields(I)) = Fields(I + 1)
        Next
        Form(Button) = Button
        Dim Action As String = WebUtility.HtmlDecode(Regex.Match(Page, "<form [^>]*action=""([^""]*)""").Groups(1).Value)
        Return Keep(Client.PostAsync(New Uri(Location, Action), New FormUrlEncodedContent(Form)).Result)
    End Function

    ' The text of a control that the page rendered as <span id=...>.
    Public Function Span(ByVal Id As String) As String
        Return Regex.Match(Page, "<span id=""" & Id & """>(.*?)</span>", RegexOptions.Singleline).Groups(1).Value
    End Function

    Function Keep(ByVal Response As HttpResponseMessage) As String
        Response.EnsureSuccessStatusCode()
        Location = Response.RequestMessage.RequestUri
        Page = Response.Content.ReadAsStringAsync().Result
        Return Page
    End Function
End Class
