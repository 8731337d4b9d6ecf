Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the running site as a browser does, and reads the stand-in's SQLite file and the Maildir
' that ./site.sh start uses. Each test class derives from it; after each test the example's
' settings and the template are put back.
Public MustInherit Class Site
    Implements IDisposable

    Public Const Dialog As String = "http://127.0.0.1:8080/passwords/shared/emailpasswordlink.aspx"
    Private Shared ReadOnly RunFolder As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", ".run"))
    Private Client As HttpClient

    ' Opens a session through the example's sign-in and opener, then GETs the dialog.
    Protected Function Open(query As String, Optional dialogQuery As String = "") As HttpResponseMessage
        Client = New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()})
        Client.GetStringAsync("http://127.0.0.1:8080/example/open.axd?" & query).Wait()
        Return Client.GetAsync(Dialog & dialogQuery).Result
    End Function

    Protected Function Page(query As String, Optional dialogQuery As String = "") As String
        Return Open(query, dialogQuery).Content.ReadAsStringAsync().Result
    End Function

    Protected Function Reload() As String
        Return Client.GetStringAsync(Dialog).Result
    End Function

    ' Posts the page back as its link buttons do, with the recipient box's text.
    Protected Function PostBack(html As String, target As String, recipient As String, Optional subject As String = "Subject", Optional body As String = "Body", Optional dialogQuery As String = "") As String
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(html, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]+"" value=""([^""]*)""")
            form(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        form("__EVENTTARGET") = target
        form("UserCombobox") = recipient
        form("EmailSubject") = subject
        form("RadEditor1") = body
        Return Client.PostAsync(Dialog & dialogQuery, New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
    End Function

    Protected Shared Function InputValue(html As String, name As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(html, "<input[^>]*value=""([^""]*)""[^>]*name=""" & name & """").Groups(1).Value)
    End Function

    ' The editor's content as the page holds it (the textarea's text, decoded once).
    Protected Shared Function EditorContent(html As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(html, "<textarea id=""RadEditor1""[^>]*>(.*?)</textarea>", RegexOptions.Singleline).Groups(1).Value)
    End Function

    Protected Shared Function Recipients(html As String) As String()
        Return Regex.Matches(html, "<option value=""([^""]*)""").Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value)).ToArray()
    End Function

    Protected Shared Function SendButton(html As String) As String
        Return Regex.Match(html, "<a id=""SendEmailButton"".*?</a>").Value
    End Function

    Protected Shared Function Closes(html As String) As Boolean
        Return html.Contains("Close_Window();Sys")
    End Function

    Protected Shared Function Sql(statement As String) As Object
        Using conn As New SqliteConnection("Data Source=" & Path.Combine(RunFolder, "database.sqlite"))
            conn.Open()
            Dim cmd As SqliteCommand = conn.CreateCommand()
            cmd.CommandText = statement
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' The delivered messages, each as its raw text.
    Protected Shared Function Mails() As String()
        Return Directory.GetFiles(Path.Combine(RunFolder, "mail", "new")).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    Protected Shared Function MailsTo(address As String) As String()
        Return Mails().Where(Function(m) Regex.IsMatch(m, "^To: " & Regex.Escape(address) & "\r?$", RegexOptions.Multiline)).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Sql("UPDATE SystemSettings SET MailServer = '127.0.0.1', PassiveNode = 'False', HideEmailsInPermalinks = 'False', SendSelfDestructFromUser = 'False'; UPDATE EmailTemplates SET EmailCategory = 'Permalink - Password'")
    End Sub

End Class
