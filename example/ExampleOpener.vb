' Stand-in for the sign-in and for the screen that opens the dialog, which belong to the larger
' application. GET /example/open.axd?UserID=..&PasswordID=..&PasswordListID=..&PasswordFolderID=..
' [&NavigatedFromAdministration=True][&NavFrom=PasswordsHome] signs that user in (an unknown UserID
' signs nobody in), sets the chosen entry in the session and shows the dialog in a frame that
' carries the radWindow object the dialog's script sizes and closes.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.SessionState

Public Class ExampleOpener
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return False
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim query = context.Request.QueryString
        Dim user As New DataTable
        Using conn As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            Dim adapter As New SqlDataAdapter("SELECT UserID, FirstName, Surname, EmailAddress, UserIsAdministrator FROM UserAccounts WHERE UserID = @UserID", conn)
            adapter.SelectCommand.Parameters.AddWithValue("@UserID", If(query("UserID"), ""))
            adapter.Fill(user)
        End Using
        For Each column As DataColumn In user.Columns
            If user.Rows.Count = 0 Then context.Session.Remove(column.ColumnName) Else context.Session(column.ColumnName) = user.Rows(0)(column)
        Next
        For Each key As String In {"PasswordID", "PasswordListID", "PasswordFolderID", "NavigatedFromAdministration"}
            context.Session(key) = query(key)
        Next

        Dim dialog As String = "/passwords/shared/emailpasswordlink.aspx"
        If query("NavFrom") <> "" Then dialog &= "?NavFrom=" & HttpUtility.UrlEncode(query("NavFrom"))
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html>" & vbLf &
            "<html><head><title>Example opener</title></head><body>" & vbLf &
            "<p id=""status""></p>" & vbLf &
            "<iframe id=""dialog"" src=""" & dialog & """ style=""width: 720px; height: 400px; border: 1px solid #999;""></iframe>" & vbLf &
            "<script>" & vbLf &
            "var frame = document.getElementById('dialog');" & vbLf &
            "frame.radWindow = {" & vbLf &
            "    set_height: function (h) { frame.style.height = h + 'px'; }," & vbLf &
            "    center: function () { frame.style.display = 'block'; frame.style.margin = '0 auto'; }," & vbLf &
            "    close: function (arg) { frame.style.display = 'none'; document.getElementById('status').textContent = 'Dialog closed: ' + arg; }" & vbLf &
            "};" & vbLf &
            "</script></body></html>")
    End Sub

End Class
