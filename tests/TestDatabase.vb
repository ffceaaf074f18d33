Imports System.Configuration
Imports MySqlConnector

' The tests share one database, one site and one log file.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Puts the rows that a test needs into the database, its values as parameters @0, @1, ...</summary>
Friend Module TestDatabase

    Friend Sub Execute(sql As String, ParamArray values() As Object)
        Using connection As New MySqlConnection(ConfigurationManager.ConnectionStrings("BloodBank").ConnectionString)
            connection.Open()
            Using command As New MySqlCommand(sql, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@" & i, values(i))
                Next
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Removes every row of patients whose number starts with prefix.</summary>
    Friend Sub RemovePatients(prefix As String)
        For Each table As String In {"Patient", "Admission", "Visit", "PatientCaution"}
            Execute("DELETE FROM " & table & " WHERE PtNo LIKE @0", prefix & "%")
        Next
    End Sub

    Friend Sub AddPatient(ptNo As String, fullName As String, Optional gender As String = "M", Optional dob As String = "1990-03-05",
                          Optional mobile As String = "", Optional email As String = "", Optional nationality As String = "", Optional dead As String = "N")
        Execute("INSERT INTO Patient VALUES (@0, @1, @2, @3, @4, @5, @6, @7)", ptNo, fullName, gender, dob, mobile, email, nationality, dead)
    End Sub

End Module
