Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>
    ''' Runs SQL against the PostgreSQL database named by the connection string "CAS" in the
    ''' application's configuration. Values are passed as the parameters @p0, @p1, ... in order.
    ''' </summary>
    Public NotInheritable Class DataAccess

        ''' <summary>
        ''' The class holds only Shared members, so the private constructor stops instances.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The caller owns the returned open connection and must dispose it. Each call opens a new
        ''' one.
        ''' </summary>
        Public Shared Function Open() As NpgsqlConnection
            Dim connection As New NpgsqlConnection(Configuration.ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            connection.Open()
            Return connection
        End Function

        Public Shared Function Command(ByVal connection As NpgsqlConnection, ByVal sql As String, ByVal ParamArray values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' The whole result is loaded into memory before the connection closes. The call uses its
        ''' own connection, so it is outside any transaction a caller has open elsewhere.
        ''' </summary>
        Public Shared Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable()
            Using connection As NpgsqlConnection = Open()
                Using reader As NpgsqlDataReader = Command(connection, sql, values).ExecuteReader()
                    table.Load(reader)
                End Using
            End Using
            Return table
        End Function

        ''' <summary>
        ''' Returns the first column of the first row, or Nothing when the query returns no rows. A
        ''' NULL value comes back as DBNull.
        ''' </summary>
        Public Shared Function GetValue(ByVal sql As String, ByVal ParamArray values() As Object) As Object
            Using connection As NpgsqlConnection = Open()
                Return Command(connection, sql, values).ExecuteScalar()
            End Using
        End Function

    End Class

End Namespace
