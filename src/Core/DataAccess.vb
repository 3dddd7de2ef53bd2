Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Reaches the PostgreSQL database named by the connection string "CASConnection" in web.config.
    ''' Values are passed as the parameters @p0, @p1, ... in the order given.
    ''' </summary>
    Friend Module DataAccess
        Public Function OpenConnection() As NpgsqlConnection
            Dim conn As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CASConnection").ConnectionString)
            conn.Open()
            Return conn
        End Function

        Public Function GetDataTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            Using conn As NpgsqlConnection = OpenConnection()
                Using da As New NpgsqlDataAdapter(CreateCommand(conn, sql, values))
                    da.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        Public Function CreateCommand(ByVal conn As NpgsqlConnection, ByVal sql As String, ByVal ParamArray values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function
    End Module
End Namespace
