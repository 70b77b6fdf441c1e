Namespace Cylaza.Mediware.CAS.Core
    ' The EMR database: values go in as parameters @p0, @p1, ... in the order given.
    Friend Module DataAccess
        ''' <summary>
        ''' Opens a new connection from the "EMR" connection string and hands it to the caller, who
        ''' owns it and must dispose it, as GetDataTable and SaveMRIRequest do with Using.
        ''' </summary>
        Friend Function OpenConnection() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>
        ''' DataTable.Load reads the whole result before the Using block closes the connection, so
        ''' the returned table stays usable after the connection is gone.
        ''' </summary>
        Friend Function GetDataTable(sQuery As String, ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            Using con As NpgsqlConnection = OpenConnection()
                dt.Load(CreateCommand(con, sQuery, values).ExecuteReader())
            End Using
            Return dt
        End Function

        Friend Function CreateCommand(con As NpgsqlConnection, sQuery As String, ParamArray values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sQuery, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd
        End Function
    End Module
End Namespace
