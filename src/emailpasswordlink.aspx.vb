Imports System.Net.Mail
Imports System.Web
Imports System.Web.UI
Imports Telerik.Web.UI
Imports Passwordstate

Public Class passwords_shared_emailpasswordlink
    Inherits System.Web.UI.Page

    Protected WithEvents litHead As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents RadCodeBlock1 As Global.Telerik.Web.UI.RadCodeBlock
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents RadScriptManager1 As Global.Telerik.Web.UI.RadScriptManager
    Protected WithEvents Image2 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents UserCombobox As Global.Telerik.Web.UI.RadComboBox
    Protected WithEvents SqlDataSource1 As Global.System.Web.UI.WebControls.SqlDataSource
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents EmailSubject As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Permalink As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents d_clip_button As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents RadEditor1 As Global.Telerik.Web.UI.RadEditor
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ValidationSummary1 As Global.System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents SendEmailButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents CloseButton As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents MainPanel As Global.Telerik.Web.UI.RadAjaxPanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        If Not Page.IsPostBack Then

            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()

            ' From the administration area the list name is looked up without the permission
            ' check.
            If Session("NavigatedFromAdministration") = "True" Then
                Session("PasswordList") = PasswordList.ReturnPasswordListNameWithoutPermissionCheck(Session("PasswordListID"))
            Else
                Session("PasswordList") = PasswordList.ReturnPasswordListName(Session("PasswordListID"))
            End If

            ' PopulateFields reads Session("Title") and Session("PasswordList"), so both must be
            ' set before it runs.
            Session("Title") = Password.ReturnPasswordTitle(Session("PasswordID"))

            PopulateFields()

            UserCombobox.Filter = RadComboBoxFilter.Contains
            ' When emails are hidden from non-administrators, the data source is cleared so no
            ' user list is offered and the sender types an address.
            If Session("UserIsAdministrator") = False And Session("HideEmailsInPermalinks") = True Then

                UserCombobox.DataSourceID = ""
                Label1.Text = "Email Address"
                UserCombobox.OnClientDropDownOpening = "OnClientDropDownOpening"
                UserCombobox.EmptyMessage = "Enter Email Address"
            End If

            ' Disabling the Send Email buttons if no Mail Server Address is in database
            If HttpContext.Current.Session("MailServer") = "" Then
                SendEmailButton.Enabled = False
                ' Clearing OnClientClick stops the client-side handler from running while the
                ' button is disabled.
                SendEmailButton.OnClientClick = Nothing
                SendEmailButton.CssClass = "stLink2_Disabled"
                SendEmailButton.ToolTip = "No email server details have been specified on the screen Administration -> Passwordstate Administration -> System Settings"
            End If

            If Session("PassiveNode") = True Then
                SendEmailButton.Enabled = False
                SendEmailButton.OnClientClick = Nothing
                SendEmailButton.CssClass = "stLink2_Disabled"
            End If

        End If

    End Sub

    Public Sub PopulateFields()

        Dim EmailBody As String = ""
        Dim Content As String = ""


        ' Builds the permalink from the site address and entry ID; a SiteURL of S with PasswordID
        ' 42 gives "S/pid=42".
        Content = Session("SiteURL") & "/pid=" & Session("PasswordID")

        ' Also fills EmailSubject.Text as a side effect, so the subject box is set whenever the
        ' body is loaded.
        EmailBody = EmailBody & ReturnEmailTemplateContent()

        ' These values are HTML-encoded because the body is sent as HTML and shown in the editor.
        EmailBody = Replace(EmailBody, "[FromUser]", HttpUtility.HtmlEncode(Session("FirstName") & " " & Session("Surname")))
        EmailBody = Replace(EmailBody, "[Title]", HttpUtility.HtmlEncode(Session("Title")))
        EmailBody = Replace(EmailBody, "[PasswordList]", HttpUtility.HtmlEncode(Session("PasswordList")))
        EmailBody = Replace(EmailBody, "[PermalinkURL]", "<a href='" & Content & "'>" & Content & "</a>")
        EmailBody = Replace(EmailBody, "[Version]", Session("Version"))
        EmailBody = Replace(EmailBody, "[SiteURL]", HttpUtility.HtmlEncode(Session("SiteURL")))

        Permalink.Text = Content
        RadEditor1.Content = EmailBody

    End Sub

    Public Sub SendEmail()

        Dim errorMessage As String = ""

        Try
            Dim smtpMail As New System.Net.Mail.SmtpClient
            ' The timeout is in milliseconds: 300000 is five minutes.
            smtpMail.Timeout = 300000
            smtpMail.Host = HttpContext.Current.Session("MailServer")
            smtpMail.Port = HttpContext.Current.Session("MailServerPort")

            If HttpContext.Current.Session("MailTLS") = "True" Then
                smtpMail.EnableSsl = True
            End If

            ' Setting various email properties
            If HttpContext.Current.Session("MB_SendViaMB") = "True" Then
                ' Set before Credentials, because setting UseDefaultCredentials replaces any
                ' credentials already assigned.
                smtpMail.UseDefaultCredentials = False

                If HttpContext.Current.Session("MB_DomainName").ToString() <> "" Then
                    smtpMail.Credentials = New System.Net.NetworkCredential(HttpContext.Current.Session("MB_DomainName").ToString & "\" & HttpContext.Current.Session("MB_UserName").ToString(), HttpContext.Current.Session("MB_Password").ToString())
                Else
                    smtpMail.Credentials = New System.Net.NetworkCredential(HttpContext.Current.Session("MB_UserName").ToString(), HttpContext.Current.Session("MB_Password").ToString())
                End If
            End If

            smtpMail.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network

            Dim mailMessage As New System.Net.Mail.MailMessage()

            mailMessage.To.Clear()
            mailMessage.IsBodyHtml = True

            ' A chosen list entry takes priority; otherwise the typed text is used, and an invalid
            ' address throws into the Catch below.
            If UserCombobox.SelectedValue <> "" Then
                mailMessage.To.Add(New MailAddress(UserCombobox.SelectedValue))
            Else
                mailMessage.To.Add(New MailAddress(UserCombobox.Text))
            End If

            ' The sender falls back to MB_SMTPAddress when the user has no email address or
            ' SendSelfDestructFromUser is not "True".
            If Session("EmailAddress") = "" Then
                mailMessage.From = New MailAddress(Session("MB_SMTPAddress"))
            Else
                If Session("SendSelfDestructFromUser") = "True" Then
                    mailMessage.From = New MailAddress(Session("EmailAddress"))
                Else
                    mailMessage.From = New MailAddress(Session("MB_SMTPAddress"))
                End If
            End If

            ' The subject is plain text, so markup typed into it is stripped.
            mailMessage.Subject = Common.StripHTML(EmailSubject.Text, False)
            ' Sends the editor's current content, including any edits, rather than rebuilding it
            ' from the template.
            mailMessage.Body = RadEditor1.Content

            smtpMail.Send(mailMessage)
            mailMessage.Dispose()
            smtpMail.Dispose()

        Catch ex As Exception
            ' Errors are recorded in the session and debug log and not rethrown, so the click
            ' handler still closes the window.
            If ex.Message = "RedirectException" Then
                HttpContext.Current.Response.Redirect(errorMessage, True)
            Else
                HttpContext.Current.Session("ErrorCode") = ex.Message
                HttpContext.Current.Session("stacktrace") = ex.StackTrace
                Common.AddDebugInfoData("General Error", "Error Code = " & ex.Message & ", StackTrace = " & ex.StackTrace, "Error")
            End If
        End Try
    End Sub

    Protected Sub SendEmailButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SendEmailButton.Click

        ' With neither a selection nor typed text, nothing is sent and the window stays open.
        If UserCombobox.SelectedValue <> "" Then
            SendEmail()
            Dim closejs As String = "Close_Window();"
            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "CloseWindow", closejs, True)
        ElseIf UserCombobox.Text <> "" Then
            SendEmail()
            Dim closejs As String = "Close_Window();"
            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "CloseWindow", closejs, True)
        End If

    End Sub

    Public Function ReturnEmailTemplateContent() As String

        Dim EmailBody As String = ""
        Dim EmailSubjectToLoad As String = ""
        Dim dt As DataTable = EmailTemplate.QueryEmailTemplateByCategory("Permalink - Password")
        If dt.Rows.Count = 0 Then
            HttpContext.Current.Session("FunctionCall") = "Page = " & Page.Request.Url.AbsolutePath & ", Method = " & System.Reflection.MethodBase.GetCurrentMethod().Name
            ' With endResponse False the request keeps running, so the caller gets an empty body
            ' and the subject is left unchanged.
            Response.Redirect("/error/recordnotfound.aspx", False)
        Else

            ' With several matching templates, the last row sets both the body and the subject.
            For Each dr As DataRow In dt.Rows

                ' email body
                EmailBody = dr("EmailBody").ToString()
                EmailSubject.Text = dr("EmailSubject").ToString()

            Next

        End If

        dt.Dispose()

        Return EmailBody


    End Function

    Protected Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click

        ' Opened from PasswordsHome, closing sets PasswordListID back to the folder ID and removes
        ' PasswordID from the session.
        If Request.QueryString("NavFrom") = "PasswordsHome" Then
            Session("PasswordListID") = Session("PasswordFolderID")
            Session.Remove("PasswordID")
        End If

        Dim closejs As String = "Close_Window();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "CloseWindow", closejs, True)

    End Sub
End Class
