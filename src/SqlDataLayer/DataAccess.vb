' The connection to the hospital database and the queries run on it; values go in as @p0, @p1, ...
Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>
    ''' Each GetTable and GetValue call opens a fresh connection; SaveRefundEntry instead opens one
    ''' with Connect and passes it to Command so all its statements share one transaction.
    ''' </summary>
    Public Class DataAccess

        Public Shared Function Connect() As NpgsqlConnection
            ' The connection is returned already open, so the caller owns it and must dispose it.
            Dim connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Hospital").ConnectionString)
            connection.Open()
            Return connection
        End Function

        Public Shared Function Command(connection As NpgsqlConnection, sql As String, ParamArray values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, connection)
            For i = 0 To values.Length - 1
                ' Values bind by position to @p0, @p1, ...; a Nothing value becomes DBNull so the
                ' SQL receives NULL, and callers may pass values the SQL never names, as
                ' GetPatientInfo does.
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Public Shared Function GetTable(sql As String, ParamArray values() As Object) As DataTable
            Dim table As New DataTable
            ' The adapter and connection are disposed once Fill returns, so the DataTable handed
            ' back is disconnected.
            Using connection = Connect(), adapter As New NpgsqlDataAdapter(Command(connection, sql, values))
                adapter.Fill(table)
            End Using
            Return table
        End Function

        Public Shared Function GetValue(sql As String, ParamArray values() As Object) As Object
            Using connection = Connect()
                ' ExecuteScalar gives the first column of the first row, or Nothing when the query
                ' returns no row; the connection closes on return.
                Return Command(connection, sql, values).ExecuteScalar()
            End Using
        End Function

    End Class

End Namespace
