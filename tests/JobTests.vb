' One test a job of the dialog (see ../shared/DESIGN.md), through the running site.
Public Class JobTests
    Inherits Site

    Private Const Bob As String = "UserID=2&PasswordID=10&PasswordListID=1&PasswordFolderID=1"
    Private Const Alice As String = "UserID=1&PasswordID=10&PasswordListID=1&PasswordFolderID=1"

    <Fact>
    Public Sub Open_FillsPermalinkSubjectAndEveryPlaceholder_HtmlEncoded()
        Dim html As String = Page(Bob)
        Assert.Equal("http://127.0.0.1:8080/pid=10", InputValue(html, "Permalink"))
        Assert.Equal("Password Permalink", InputValue(html, "EmailSubject"))
        Assert.Equal("Bob O&#39;Neil &amp; Sons has sent you a link to the password Core &lt;router&gt; &amp; switches in the password list Infrastructure:<br /><br />" &
                     "<a href='http://127.0.0.1:8080/pid=10'>http://127.0.0.1:8080/pid=10</a><br /><br />Sent from http://127.0.0.1:8080 (version 1.0)", EditorContent(html))
    End Sub

    <Fact>
    Public Sub Recipients_EnabledUsersWithAddressInOrder_HiddenFromNonAdministratorsWhenSet()
        Assert.Equal({"Alice Admin(alice@example.com)", "Bob O'Neil & Sons(bob@example.com)", "Eve (eve@example.com)"}, Recipients(Page(Bob)))

        Sql("UPDATE SystemSettings SET HideEmailsInPermalinks = 'True'")
        Dim html As String = Page(Bob)
        Assert.Empty(Recipients(html))
        Assert.Contains(">Email Address</span>", html)
        Assert.Contains("placeholder=""Enter Email Address""", html)
        Assert.Equal(3, Recipients(Page(Alice)).Length)
    End Sub

    <Fact>
    Public Sub Send_ChosenUserGetsStrippedSubjectAndEditedBody_AndWindowCloses()
        Dim before As Integer = MailsTo("eve@example.com").Length
        Dim body As String = "Edited <i>body</i> " & Guid.NewGuid().ToString()
        Dim response As String = PostBack(Page(Alice), "SendEmailButton", "Eve (eve@example.com)", "Entry <b>moved</b>", body)
        Assert.True(Closes(response))
        Dim sent As String() = MailsTo("eve@example.com")
        Assert.Equal(before + 1, sent.Length)
        Dim mail As String = sent.Single(Function(m) m.Contains(body))
        Assert.Contains("Subject: Entry moved" & vbLf, mail.Replace(vbCr, ""))
        Assert.Contains("From: passwords@example.com" & vbLf, mail.Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub Send_DisabledWithoutMailServer_WithTooltip_AndOnPassiveNode()
        Sql("UPDATE SystemSettings SET MailServer = ''")
        Dim button As String = SendButton(Page(Alice))
        Assert.Contains("stLink2_Disabled", button)
        Assert.Contains("title=""No email server details have been specified", button)
        Assert.DoesNotContain("href", button)

        Sql("UPDATE SystemSettings SET MailServer = '127.0.0.1', PassiveNode = 'True'")
        button = SendButton(Page(Alice))
        Assert.Contains("stLink2_Disabled", button)
        Assert.DoesNotContain("href", button)
    End Sub

    <Fact>
    Public Sub Close_FromPasswordsHome_RemovesPasswordIDAndClosesWindow()
        Dim html As String = Page(Alice & "&NavFrom=PasswordsHome", "?NavFrom=PasswordsHome")
        Assert.True(Closes(PostBack(html, "CloseButton", "", dialogQuery:="?NavFrom=PasswordsHome")))
        Assert.Equal("http://127.0.0.1:8080/pid=", InputValue(Reload(), "Permalink"))
    End Sub

    <Fact>
    Public Sub Copy_ScriptsAndImageThePageLoadsAreServed()
        Dim html As String = Page(Alice)
        Assert.Contains("<div id=""d_clip_button"" class=""multiple"">", html)
        Using client As New Net.Http.HttpClient
            For Each url As String In {"/App_JScript/clipboard.min.js", "/App_JScript/jquery-3.4.1.min.js", "/App_JScript/cs_library-8806.min.js", "/images/clipboard.png"}
                Assert.True(client.GetAsync("http://127.0.0.1:8080" & url).Result.IsSuccessStatusCode, url)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub NoTemplate_RedirectsToRecordNotFound()
        Sql("UPDATE EmailTemplates SET EmailCategory = 'Removed'")
        Assert.Equal("/error/recordnotfound.aspx", Open(Alice).Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub NobodySignedIn_RedirectsToSessionExpired()
        Assert.Equal("/error/sessionexpired.aspx?ReturnURL=%2fpasswords%2fshared%2femailpasswordlink.aspx", Open("UserID=99&PasswordID=10&PasswordListID=1&PasswordFolderID=1").Headers.Location.OriginalString)
    End Sub

End Class
