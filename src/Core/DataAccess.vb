Imports System.Configuration
Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>Runs queries on the database that the BloodBank connection string names.</summary>
    Friend Module DataAccess

        Friend Function Fill(command As MySqlCommand) As DataTable
            Using connection As New MySqlConnection(ConfigurationManager.ConnectionStrings("BloodBank").ConnectionString)
                command.Connection = connection
                Dim table As New DataTable
                Using adapter As New MySqlDataAdapter(command)
                    adapter.Fill(table)
                End Using
                Return table
            End Using
        End Function

        ''' <summary>Runs a query that takes one value, as the parameter @Value.</summary>
        Friend Function Fill(sql As String, value As Object) As DataTable
            Dim command As New MySqlCommand(sql)
            command.Parameters.AddWithValue("@Value", value)
            Return Fill(command)
        End Function

    End Module

End Namespace
