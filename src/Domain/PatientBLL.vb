Imports Cylaza.Mediware.CAS.Core
Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.Domain

    Public Class PatientBLL

        ''' <summary>The patient number as it is stored: trimmed, in upper case.</summary>
        Public Function PatientNumberConvert(patientId As String) As String
            Return patientId.Trim().ToUpper()
        End Function

        Public Function CheckIfPatientDead(ptNo As String) As Boolean
            Return Fill("SELECT PtNo FROM Patient WHERE PtNo = @Value AND PtDead = 'Y'", ptNo).Rows.Count > 0
        End Function

        ''' <summary>
        ''' The patients that meet the criteria, with the grid's columns, ordered by orderBy (a
        ''' column, in sortDirection ASC or DESC) and then by patient number; "" for none.
        ''' </summary>
        Public Function RetrieveAsDt(criteria As Criteria, orderBy As String, sortDirection As String) As DataTable
            Dim command As New MySqlCommand
            command.CommandText = "SELECT PtNo, PtFullName, PtGender, TIMESTAMPDIFF(YEAR, PtDOB, CURDATE()) AS PtAge, PtMobile, PtEmail, PtNationality FROM Patient" &
                criteria.ToWhereClause(command) & " ORDER BY " & If(orderBy = "", "", "`" & orderBy & "` " & sortDirection & ", ") & "PtNo"
            Return Fill(command)
        End Function

        ''' <summary>Column Ipno of the patient's current admission; no row once discharged.</summary>
        Public Function GetIPNumber(ptNo As String) As DataTable
            Return Fill("SELECT Ipno FROM Admission WHERE PtNo = @Value AND DischargeDate IS NULL ORDER BY AdmitDate DESC LIMIT 1", ptNo)
        End Function

        ''' <summary>Column VSC_SLNO of the patient's latest visit.</summary>
        Public Function GetVisitNumber(ptNo As String) As DataTable
            Return Fill("SELECT VSC_SLNO FROM Visit WHERE PtNo = @Value ORDER BY VisitDate DESC LIMIT 1", ptNo)
        End Function

        ''' <summary>Column DO_CODE, the doctor of the admission.</summary>
        Public Function GetDocodeIP(ipNo As String) As DataTable
            Return Fill("SELECT DO_CODE FROM Admission WHERE Ipno = @Value", ipNo)
        End Function

        ''' <summary>Column DO_CODE, the doctor of the visit.</summary>
        Public Function GetDocodeOP(visitNo As String) As DataTable
            Return Fill("SELECT DO_CODE FROM Visit WHERE VSC_SLNO = @Value", visitNo)
        End Function

    End Class

End Namespace
