Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain
    ' Runs SQL against the CAS database (connection string "CAS"); values go in as @p0, @p1, ...
    Friend Module DataAccess
        ''' <summary>
        ''' Each call opens its own connection and the caller disposes it; every shown caller does
        ''' so through Using.
        ''' </summary>
        Friend Function OpenConnection() As NpgsqlConnection
            Dim connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            connection.Open()
            Return connection
        End Function

        Friend Function NewCommand(ByVal connection As NpgsqlConnection, ByVal sql As String, ByVal values() As Object) As NpgsqlCommand
            Dim command As New NpgsqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return command
        End Function

        Friend Function Fill(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable
            Using connection As NpgsqlConnection = OpenConnection()
                Using adapter As New NpgsqlDataAdapter(NewCommand(connection, sql, values))
                    ' A query with no matches leaves the table with its columns and no rows.
                    adapter.Fill(table)
                End Using
            End Using
            Return table
        End Function

        ''' <summary>
        ''' Returns the affected-row count, which Create and Save compare to 1.
        ''' </summary>
        Friend Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using connection As NpgsqlConnection = OpenConnection()
                Return NewCommand(connection, sql, values).ExecuteNonQuery()
            End Using
        End Function
    End Module
End Namespace
