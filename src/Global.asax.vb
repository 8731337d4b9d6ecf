Imports System.Configuration
Imports System.Data.SqlClient

Public Class Global_asax
    Inherits System.Web.HttpApplication

    ' Copies the one SystemSettings row into the session, column name = key.
    Sub Session_Start(sender As Object, e As EventArgs)
        Dim dt As New DataTable
        Using conn As New SqlConnection(ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            Dim adapter As New SqlDataAdapter("SELECT * FROM SystemSettings", conn)
            adapter.Fill(dt)
        End Using
        For Each dr As DataRow In dt.Rows
            For Each column As DataColumn In dt.Columns
                Session(column.ColumnName) = dr(column)
            Next
        Next
    End Sub

End Class
