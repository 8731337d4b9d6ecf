Imports System.Configuration
Imports System.Data.SqlClient

Namespace Passwordstate

    Public Class EmailTemplate

        Public Shared Function QueryEmailTemplateByCategory(Category As String) As DataTable
            Dim dt As New DataTable
            Using conn As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
                Dim adapter As New SqlDataAdapter("SELECT EmailSubject, EmailBody FROM EmailTemplates WHERE EmailCategory = @EmailCategory", conn)
                adapter.SelectCommand.Parameters.AddWithValue("@EmailCategory", Category)
                adapter.Fill(dt)
            End Using
            Return dt
        End Function

    End Class

End Namespace
