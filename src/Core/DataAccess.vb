Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Core
    ' Runs the SQL of the BLL classes on the database that web.config names; @p0, @p1 ... take the values in order.
    Friend Module DataAccess
        ''' <summary>
        ''' Builds a command on a new connection from the "CAS" connection string and opens that
        ''' connection, so callers can execute at once; they must dispose both the command and the
        ''' connection.
        ''' </summary>
        Private Function NewCommand(ByVal sql As String, ByVal values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString))
            For i As Integer = 0 To values.Length - 1
                ' Each parameter is named by its array position, so @p0, @p1 in the SQL must match
                ' the order of the values; Nothing is sent as DBNull, which gives SQL NULL.
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            cmd.Connection.Open()
            Return cmd
        End Function

        Friend Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            ' The second Using variable disposes the connection that NewCommand opened along with
            ' the command.
            Using cmd As NpgsqlCommand = NewCommand(sql, values), conn As NpgsqlConnection = cmd.Connection
                Dim dt As New DataTable
                ' Load reads every row before the connection is disposed, so the returned table is
                ' still usable afterwards.
                dt.Load(cmd.ExecuteReader())
                Return dt
            End Using
        End Function

        Friend Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using cmd As NpgsqlCommand = NewCommand(sql, values), conn As NpgsqlConnection = cmd.Connection
                ' Returns the count of affected rows, which the BLL compares with 1 or 0.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Module
End Namespace
