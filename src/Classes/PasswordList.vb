Imports System.Data.SqlClient
Imports System.Web

Namespace Passwordstate

    Public Class PasswordList

        ' The list's name, or "" when the signed-in user has no permission on the list.
        Public Shared Function ReturnPasswordListName(PasswordListID As Object) As String
            Return Common.ReturnScalarText("SELECT PasswordLists.PasswordList FROM PasswordLists INNER JOIN PasswordListPermissions ON PasswordListPermissions.PasswordListID = PasswordLists.PasswordListID WHERE PasswordLists.PasswordListID = @PasswordListID AND PasswordListPermissions.UserID = @UserID",
                New SqlParameter("@PasswordListID", If(PasswordListID, DBNull.Value)),
                New SqlParameter("@UserID", If(HttpContext.Current.Session("UserID"), DBNull.Value)))
        End Function

        Public Shared Function ReturnPasswordListNameWithoutPermissionCheck(PasswordListID As Object) As String
            Return Common.ReturnScalarText("SELECT PasswordList FROM PasswordLists WHERE PasswordListID = @PasswordListID",
                New SqlParameter("@PasswordListID", If(PasswordListID, DBNull.Value)))
        End Function

    End Class

End Namespace
