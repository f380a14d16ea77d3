' The tests change web.config and the database in turn, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the page through the running host (APP_URL, default the start command's address) and the
''' site's files (APP_SITE, default src/ of this checkout).
''' </summary>
Module Site

    Public ReadOnly Address As String = If(Environment.GetEnvironmentVariable("APP_URL"), "http://127.0.0.1:8080")
    Public ReadOnly Root As String = If(Environment.GetEnvironmentVariable("APP_SITE"), Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src")))
    Public ReadOnly WebConfig As String = Path.Combine(Root, "web.config")
    Public ReadOnly DatabaseFile As String = Path.Combine(Root, "App_Data", "reencrypt.db")
    Public Const PagePath As String = "/upgrades/reencrypt7580/Default.aspx"

    Public Class Reply
        Public Status As Integer
        Public Location As String
        Public Body As String
    End Class

    ''' <summary>
    ''' Loads the page. Mono loses now and then a request that reaches it while it restarts the
    ''' application after web.config is saved: then the page is asked for again.
    ''' </summary>
    Public Function GetPage() As Reply
        For attempt As Integer = 1 To 3
            Try
                Dim page As Reply = Send(Nothing, 15000)
                If page.Status <> 502 AndAlso page.Status <> 504 Then Return page
            Catch e As WebException When e.Status = WebExceptionStatus.Timeout AndAlso attempt < 3
            End Try
        Next
        Throw New TimeoutException("The host does not answer " & PagePath)
    End Function

    ''' <summary>Posts the page back as its client script does: __doPostBack(target, argument).</summary>
    Public Function PostBack(page As Reply, target As String, Optional argument As String = "") As Reply
        Dim form As New List(Of String) From {"__EVENTTARGET=" & target, "__EVENTARGUMENT=" & argument}
        For Each field As Match In Regex.Matches(page.Body, "<input type=""hidden"" name=""(\w+)"" id=""\w+"" value=""([^""]*)""")
            If Not {"__EVENTTARGET", "__EVENTARGUMENT"}.Contains(field.Groups(1).Value) Then form.Add(field.Groups(1).Value & "=" & Uri.EscapeDataString(WebUtility.HtmlDecode(field.Groups(2).Value)))
        Next
        Return Send(String.Join("&", form))
    End Function

    Private Function Send(form As String, Optional timeout As Integer = 100000) As Reply
        Dim request As HttpWebRequest = WebRequest.CreateHttp(Address & PagePath)
        request.AllowAutoRedirect = False
        request.Timeout = timeout
        If form IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Using body As New StreamWriter(request.GetRequestStream())
                body.Write(form)
            End Using
        End If
        Dim response As HttpWebResponse
        Try
            response = CType(request.GetResponse(), HttpWebResponse)
        Catch e As WebException When e.Response IsNot Nothing
            response = CType(e.Response, HttpWebResponse)
        End Try
        Using response
            Using reader As New StreamReader(response.GetResponseStream())
                Return New Reply With {.Status = CInt(response.StatusCode), .Location = response.Headers("Location"), .Body = reader.ReadToEnd()}
            End Using
        End Using
    End Function

    ''' <summary>Each row that a response's grid shows: table name, record count and status image.</summary>
    Public Function Rows(page As Reply) As List(Of String())
        Return Regex.Matches(page.Body, "<tr>\s*<td>(\w+)</td><td>(\d+)</td><td[^>]*>\s*<img id=""\w+""(?: src=""([^""]*)"")?").
            Cast(Of Match)().Select(Function(m) {m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value}).ToList()
    End Function

    Public Function Query(sql As String, ParamArray values As Object()) As DataTable
        Using connection As New SqliteConnection("Data Source=" & DatabaseFile), command As New SqliteCommand(sql, connection), adapter As New SqliteDataAdapter(command)
            For index As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@" & index, values(index))
            Next
            Dim result As New DataTable()
            adapter.Fill(result)
            Return result
        End Using
    End Function

    ''' <summary>Puts a file of the site back as it was when the test began.</summary>
    Public Class KeptFile
        Implements IDisposable

        Private ReadOnly path As String
        Private ReadOnly content As Byte()

        Public Sub New(file As String)
            path = file
            content = System.IO.File.ReadAllBytes(file)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            System.IO.File.WriteAllBytes(path, content)
            ' A saved web.config restarts the application: the next test begins when it answers again.
            GetPage()
        End Sub
    End Class

End Module
