Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Runs queries on the database that the CAS connection string in Web.config names.
    ''' </summary>
    Friend Module DataAccess

        Friend Function ExecuteQuery(ByVal sSql As String, ByVal ParamArray parameters() As NpgsqlParameter) As DataTable
            Dim dt As New DataTable
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
                Using da As New NpgsqlDataAdapter(sSql, con)
                    da.SelectCommand.Parameters.AddRange(parameters)
                    da.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

    End Module

End Namespace
