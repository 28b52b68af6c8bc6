Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>The business layer's PostgreSQL access: the connection string "Consumption" of web.config,
    ''' SQL with positional parameters @p0, @p1, ...</summary>
    Friend Module DataAccess

        ''' <summary>
        ''' Opens a new connection on every call. The caller owns it and must dispose it, as the
        ''' Using blocks below do, so no connection is shared between calls.
        ''' </summary>
        Friend Function Open() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Consumption").ConnectionString)
            con.Open()
            Return con
        End Function

        Friend Function Command(con As NpgsqlConnection, tx As NpgsqlTransaction, sql As String, args() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, con, tx)
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(args(i), DBNull.Value))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' The connection and the adapter are disposed on return, and the filled DataTable stays
        ''' usable without them.
        ''' </summary>
        Friend Function GetTable(sql As String, ParamArray args() As Object) As DataTable
            Using con = Open(), adapter As New NpgsqlDataAdapter(Command(con, Nothing, sql, args))
                Dim dt As New DataTable()
                adapter.Fill(dt)
                Return dt
            End Using
        End Function

        ''' <summary>
        ''' ExecuteScalar reads the first column of the first row. It gives Nothing when there is no
        ''' row and DBNull when that value is NULL.
        ''' </summary>
        Friend Function GetValue(sql As String, ParamArray args() As Object) As Object
            Using con = Open(), cmd = Command(con, Nothing, sql, args)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' Returns the number of rows affected, which callers compare with 1 to tell whether the
        ''' row existed.
        ''' </summary>
        Friend Function Execute(sql As String, ParamArray args() As Object) As Integer
            Using con = Open(), cmd = Command(con, Nothing, sql, args)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

    End Module

End Namespace
