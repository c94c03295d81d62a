Imports System.Configuration
Imports System.Globalization
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    Public Class ClassDbFunctions
        ''' <summary>
        ''' Formats a date with the invariant culture, so "dd/MM/yyyy" always gives slashes.
        ''' </summary>
        Public Function GetDateString(ByVal value As Date, ByVal format As String) As String
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Runs a query against the EMR connection string of the configuration file and returns
        ''' its rows.
        ''' </summary>
        Friend Shared Function GetDataTable(ByVal sql As String, ByVal ParamArray parameters As NpgsqlParameter()) As DataTable
            Dim table As New DataTable
            Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
                Using command As New NpgsqlCommand(sql, connection)
                    command.Parameters.AddRange(parameters)
                    Using adapter As New NpgsqlDataAdapter(command)
                        adapter.Fill(table)
                    End Using
                End Using
            End Using
            Return table
        End Function
    End Class
End Namespace
