' The rules the jobs rest on: the sender, the recipient, failures, and the list permission.
Public Class RuleTests
    Inherits Site

    <Fact>
    Public Sub From_IsUsersAddressOnlyWhenSendSelfDestructFromUserAndUserHasOne()
        Sql("UPDATE SystemSettings SET SendSelfDestructFromUser = 'True'")
        Dim run As String = Guid.NewGuid().ToString()
        PostBack(Page("UserID=1&PasswordID=10&PasswordListID=1&PasswordFolderID=1"), "SendEmailButton", "sender.check@example.com", body:="sent by Alice " & run)
        PostBack(Page("UserID=4&PasswordID=10&PasswordListID=1&PasswordFolderID=1"), "SendEmailButton", "sender.check@example.com", body:="sent by Dave " & run)
        Dim sent As String() = MailsTo("sender.check@example.com")
        Assert.Contains("From: alice@example.com", sent.Single(Function(m) m.Contains("sent by Alice " & run)))
        Assert.Contains("From: passwords@example.com", sent.Single(Function(m) m.Contains("sent by Dave " & run)))
    End Sub

    <Fact>
    Public Sub Recipient_TypedAddressUsedWhenNothingChosen_EmptySendsNothingAndStays()
        Dim html As String = Page("UserID=2&PasswordID=10&PasswordListID=1&PasswordFolderID=1")
        Dim count As Integer = Mails().Length
        Dim response As String = PostBack(html, "SendEmailButton", "")
        Assert.False(Closes(response))
        Assert.Equal(count, Mails().Length)

        Dim typed As String = Guid.NewGuid().ToString("N") & "@example.com"
        Assert.True(Closes(PostBack(response, "SendEmailButton", typed)))
        Assert.Single(MailsTo(typed))
    End Sub

    <Fact>
    Public Sub Send_BadAddressSendsNothing_LogsDebugInfo_AndClosesWindow()
        Dim count As Integer = Mails().Length
        Dim logged As Long = CLng(Sql("SELECT COUNT(*) FROM DebugInfo WHERE DebugType = 'General Error' AND DebugLevel = 'Error'"))
        Assert.True(Closes(PostBack(Page("UserID=2&PasswordID=10&PasswordListID=1&PasswordFolderID=1"), "SendEmailButton", "not an address")))
        Assert.Equal(count, Mails().Length)
        Assert.Equal(logged + 1, CLng(Sql("SELECT COUNT(*) FROM DebugInfo WHERE DebugType = 'General Error' AND DebugLevel = 'Error'")))
    End Sub

    <Fact>
    Public Sub ListName_NeedsPermissionUnlessOpenedFromAdministration()
        Dim withoutPermission As String = "UserID=2&PasswordID=11&PasswordListID=2&PasswordFolderID=1"
        Assert.Contains("in the password list :", EditorContent(Page(withoutPermission)))
        Assert.Contains("in the password list Finance:", EditorContent(Page(withoutPermission & "&NavigatedFromAdministration=True")))
    End Sub

End Class
