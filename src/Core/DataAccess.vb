Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Core
    ' Runs SQL against the PostgreSQL database named "Portal" in Web.config; values are bound as @p0, @p1, ...
    Public NotInheritable Class DataAccess
        Private Sub New()
        End Sub

        Public Shared Function GetDataTable(sql As String, ParamArray values As Object()) As DataTable
            Using connection As New NpgsqlConnection(Configuration.ConfigurationManager.ConnectionStrings("Portal").ConnectionString),
                  command As New NpgsqlCommand(sql, connection),
                  adapter As New NpgsqlDataAdapter(command)
                For index = 0 To values.Length - 1
                    command.Parameters.AddWithValue("p" & index, If(values(index), DBNull.Value))
                Next
                Dim table As New DataTable
                ' Fill opens the closed connection itself and closes it again, so no Open call is
                ' needed before it.
                adapter.Fill(table)
                Return table
            End Using
        End Function
    End Class
End Namespace
