Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Web

Namespace Passwordstate

    Public Class PasswordList

        ' The list's name, or "" when the signed-in user has no permission on the list.
        Public Shared Function ReturnPasswordListName(PasswordListID As Object) As String
            Using conn As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
                Dim cmd As New SqlCommand("SELECT PasswordLists.PasswordList FROM PasswordLists INNER JOIN PasswordListPermissions ON PasswordListPermissions.PasswordListID = PasswordLists.PasswordListID WHERE PasswordLists.PasswordListID = @PasswordListID AND PasswordListPermissions.UserID = @UserID", conn)
                cmd.Parameters.AddWithValue("@PasswordListID", If(PasswordListID, DBNull.Value))
                cmd.Parameters.AddWithValue("@UserID", If(HttpContext.Current.Session("UserID"), DBNull.Value))
                conn.Open()
                Return If(cmd.ExecuteScalar(), "").ToString()
            End Using
        End Function

        Public Shared Function ReturnPasswordListNameWithoutPermissionCheck(PasswordListID As Object) As String
            Using conn As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
                Dim cmd As New SqlCommand("SELECT PasswordList FROM PasswordLists WHERE PasswordListID = @PasswordListID", conn)
                cmd.Parameters.AddWithValue("@PasswordListID", If(PasswordListID, DBNull.Value))
                conn.Open()
                Return If(cmd.ExecuteScalar(), "").ToString()
            End Using
        End Function

    End Class

End Namespace
