Imports System.Configuration
Imports System.Data.SqlClient

Namespace Passwordstate

    Public Class Password

        Public Shared Function ReturnPasswordTitle(PasswordID As Object) As String
            Using conn As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
                Dim cmd As New SqlCommand("SELECT Title FROM Passwords WHERE PasswordID = @PasswordID", conn)
                cmd.Parameters.AddWithValue("@PasswordID", If(PasswordID, DBNull.Value))
                conn.Open()
                Return If(cmd.ExecuteScalar(), "").ToString()
            End Using
        End Function

    End Class

End Namespace
