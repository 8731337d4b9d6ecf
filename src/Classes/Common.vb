Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Web

Namespace Passwordstate

    Public Class Common

        ' Sends a request with nobody signed in to the session-expired page, which offers the
        ' way back to Path.
        Public Shared Sub QuerySessionStatus(Path As String)
            If HttpContext.Current.Session("UserID") Is Nothing OrElse HttpContext.Current.Session("UserID").ToString() = "" Then
                HttpContext.Current.Response.Redirect("/error/sessionexpired.aspx?ReturnURL=" & HttpUtility.UrlEncode(Path), True)
            End If
        End Sub

        Public Shared Function ReturnCSSStyling() As String
            Return "<style type=""text/css"">" & HttpContext.Current.Session("CSSStyling") & "</style>"
        End Function

        Public Shared Function StripHTML(Text As String, KeepLineBreaks As Boolean) As String
            If KeepLineBreaks Then
                Text = Regex.Replace(Text, "<br\s*/?>|</p>", Environment.NewLine, RegexOptions.IgnoreCase)
            End If
            Return Regex.Replace(Text, "<[^>]*>", "")
        End Function

        ' Runs a query for one value; "" when it finds no row or a NULL.
        Friend Shared Function ReturnScalarText(Sql As String, ParamArray Parameters() As SqlParameter) As String
            Using conn As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
                Dim cmd As New SqlCommand(Sql, conn)
                cmd.Parameters.AddRange(Parameters)
                conn.Open()
                Return If(cmd.ExecuteScalar(), "").ToString()
            End Using
        End Function

        Public Shared Sub AddDebugInfoData(DebugType As String, DebugDetails As String, DebugLevel As String)
            Using conn As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
                Dim cmd As New SqlCommand("INSERT INTO DebugInfo (DebugType, DebugDetails, DebugLevel) VALUES (@DebugType, @DebugDetails, @DebugLevel)", conn)
                cmd.Parameters.AddWithValue("@DebugType", DebugType)
                cmd.Parameters.AddWithValue("@DebugDetails", DebugDetails)
                cmd.Parameters.AddWithValue("@DebugLevel", DebugLevel)
                conn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Sub

    End Class

End Namespace
