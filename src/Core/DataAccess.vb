Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ' Runs one query, with its values as parameters, against the database named by the EMR
    ' connection string in web.config.
    Friend Module DataAccess
        Function GetDataTable(ByVal sql As String, ByVal ParamArray params() As NpgsqlParameter) As DataTable
            Dim dt As New DataTable
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
                Using da As New NpgsqlDataAdapter(sql, con)
                    da.SelectCommand.Parameters.AddRange(params)
                    da.Fill(dt)
                End Using
            End Using
            Return dt
        End Function
    End Module
End Namespace
