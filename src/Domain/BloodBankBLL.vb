Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    Public Class BloodBankBLL

        ''' <summary>
        ''' Columns PTC_STOP and Msg of the patient's block on record; no row when there is none.
        ''' </summary>
        Public Function checkBlockedPatient(ptNo As String) As DataTable
            Return Fill("SELECT PTC_STOP, PTC_REMARKS AS Msg FROM PatientCaution WHERE PtNo = @Value", ptNo)
        End Function

    End Class

End Namespace
