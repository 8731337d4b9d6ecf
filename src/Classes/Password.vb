Imports System.Data.SqlClient

Namespace Passwordstate

    Public Class Password

        Public Shared Function ReturnPasswordTitle(PasswordID As Object) As String
            Return Common.ReturnScalarText("SELECT Title FROM Passwords WHERE PasswordID = @PasswordID",
                New SqlParameter("@PasswordID", If(PasswordID, DBNull.Value)))
        End Function

    End Class

End Namespace
