Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Search conditions, each on one column and joined to the ones before it by its conjunction.
    ''' Values go to the database as parameters; LIKE finds the value anywhere in the column.
    ''' </summary>
    Public Class Criteria
        Private ReadOnly conditions As New List(Of (Column As String, Comparison As String, Value As Object, Conjunction As String))

        Public Sub Clear()
            conditions.Clear()
        End Sub

        Public Sub Add(column As String, comparison As String, value As Object, conjunction As String)
            conditions.Add((column, comparison, value, conjunction))
        End Sub

        Public Function Count() As Integer
            Return conditions.Count
        End Function

        ''' <summary>
        ''' The WHERE clause of these conditions, empty when there are none; their values are added
        ''' to the command as parameters.
        ''' </summary>
        Friend Function ToWhereClause(command As MySqlCommand) As String
            Dim clause As New Text.StringBuilder
            For i As Integer = 0 To conditions.Count - 1
                Dim condition = conditions(i)
                Dim value As Object = condition.Value
                If String.Equals(condition.Comparison, "LIKE", StringComparison.OrdinalIgnoreCase) Then
                    value = "%" & CStr(value).Replace("\", "\\").Replace("%", "\%").Replace("_", "\_") & "%"
                End If
                command.Parameters.AddWithValue("@p" & i, value)
                clause.Append(If(i = 0, " WHERE ", " " & condition.Conjunction & " "))
                clause.Append("`" & condition.Column & "` " & condition.Comparison & " @p" & i)
            Next
            Return clause.ToString()
        End Function
    End Class

End Namespace
