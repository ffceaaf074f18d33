Imports System.Configuration
Imports System.IO
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Public Class DataLayerTests

    ''' <summary>
    ''' Passes "" as orderBy, so the rows come back ordered by PtNo alone, as plain strings; the
    ''' arrays compared below rely on that order, where DLC1 comes before DLC10 and DLC10 before
    ''' DLC2.
    ''' </summary>
    Private Shared Function PatientNumbers(criteria As Criteria) As String()
        Return (From row As DataRow In New PatientBLL().RetrieveAsDt(criteria, "", "").Rows Select CStr(row("PtNo"))).ToArray()
    End Function

    <Fact>
    Public Sub Criteria_MatchExactlyOrAnywhereAndJoinWithAnd()
        ' Removing the prefix first, from all four tables, keeps rows left by an earlier run from
        ' turning up in the results.
        RemovePatients("DLC")
        AddPatient("DLC1", "Qaridlc Hassan", "M", "1990-03-05", "+971501234", "qari@dlc.test", "Omani")
        AddPatient("DLC2", "Hassan Qaridlc", "F", "1985-12-31", "+971509999", "hassan@dlc.test", "Indian")
        ' DLC10 shares DLC1's number prefix and date of birth, so it shows that "=" does not match
        ' a longer number and that the date search below depends on the mobile condition.
        AddPatient("DLC10", "Other Person", "M", "1990-03-05")

        Dim criteria As New Criteria
        ' "=" is compared exactly, so DLC10 is left out even though it starts with DLC1.
        criteria.Add("PtNo", "=", "DLC1", "AND")
        Assert.Equal({"DLC1"}, PatientNumbers(criteria))

        criteria.Clear()
        ' ToWhereClause wraps the value as %qaridlc%, so the name matches where it stands first
        ' (DLC1) and where it stands last (DLC2).
        criteria.Add("PtFullName", "LIKE", "qaridlc", "AND")
        Assert.Equal({"DLC1", "DLC2"}, PatientNumbers(criteria))

        ' The later conditions are joined with AND, so they narrow the set: F keeps only DLC2, and
        ' %ndi% matches Indian.
        criteria.Add("PtGender", "=", "F", "AND")
        criteria.Add("PtNationality", "LIKE", "ndi", "AND")
        Assert.Equal(3, criteria.Count())
        Dim found As DataTable = New PatientBLL().RetrieveAsDt(criteria, "", "")
        Assert.Equal("DLC2", found.Rows(0)("PtNo"))
        Assert.Equal(1, found.Rows.Count)
        ' TIMESTAMPDIFF(YEAR, ...) counts only whole years, so a birthday of 31 December has not
        ' come yet on any other day of the year, and the age is the difference of the years less
        ' one.
        Dim expectedAge As Integer = Date.Today.Year - 1985 - If(Date.Today < New Date(Date.Today.Year, 12, 31), 1, 0)
        Assert.Equal(expectedAge, CInt(found.Rows(0)("PtAge")))

        criteria.Clear()
        criteria.Add("PtDOB", "=", New Date(1990, 3, 5), "AND")
        ' The % is escaped to \% and then wrapped, giving %\%%, which matches only a mobile that
        ' holds a literal percent sign; none does, so the result is empty where an unescaped %
        ' would return DLC1 and DLC10.
        criteria.Add("PtMobile", "LIKE", "%", "AND")
        Assert.Empty(PatientNumbers(criteria))
    End Sub

    <Fact>
    Public Sub ConvertToDate_ReadsOnlyTheGivenFormat()
        Dim result As Date
        ' With "dd/MM/yyyy", "05/03/1990" reads as day 5 of month 3.
        Assert.True(New GenFunction().ConvertToDate("05/03/1990", result, "dd/MM/yyyy"))
        Assert.Equal(New Date(1990, 3, 5), result)
        ' There is no 31 February, so parsing fails even though the text has the right shape;
        ' "1990-03-05" fails because the format must match exactly.
        Assert.False(New GenFunction().ConvertToDate("31/02/1990", result, "dd/MM/yyyy"))
        Assert.False(New GenFunction().ConvertToDate("1990-03-05", result, "dd/MM/yyyy"))
    End Sub

    <Fact>
    Public Sub AddToLogFile_AppendsMessageAndException()
        Dim logFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
        ' Deleting the file first makes the asserts see only this test's entries; AppendAllText
        ' creates the file again.
        File.Delete(logFile)
        Dim functions As New GenFunction
        ' Empty userCode and source leave out the User: and Source: parts; the exception's
        ' ToString adds its type name and message on a new line.
        functions.AddToLogFile("first entry", New InvalidOperationException("broken lookup"), "", "")
        functions.AddToLogFile("second entry", Nothing, "U7", "PatientSelect")
        Dim text As String = File.ReadAllText(logFile)
        Assert.Contains("first entry", text)
        Assert.Contains("InvalidOperationException: broken lookup", text)
        ' With no exception, the whole entry stays on one line in the order message, User:,
        ' Source:.
        Assert.Contains("second entry User: U7 Source: PatientSelect", text)
    End Sub

    <Fact>
    Public Sub PatientNumberConvert_TrimsAndUpperCases()
        Assert.Equal("AB123", New PatientBLL().PatientNumberConvert("  ab123 "))
    End Sub

    <Fact>
    Public Sub DeadAndBlockedLookups_FindOnlyWhatIsOnRecord()
        RemovePatients("DLD")
        AddPatient("DLD1", "Dead Patient", dead:="Y")
        AddPatient("DLD2", "Living Patient")
        ' The values go to the patient number, the stop flag and the remark, which
        ' checkBlockedPatient returns as PTC_STOP and Msg.
        Execute("INSERT INTO PatientCaution VALUES ('DLD2', 'Y', 'Unpaid bills')")

        Assert.True(New PatientBLL().CheckIfPatientDead("DLD1"))
        Assert.False(New PatientBLL().CheckIfPatientDead("DLD2"))
        Dim block As DataTable = New BloodBankBLL().checkBlockedPatient("DLD2")
        Assert.Equal("Y", block.Rows(0)("PTC_STOP"))
        Assert.Equal("Unpaid bills", block.Rows(0)("Msg"))
        ' A patient with no caution row gives an empty table rather than an error.
        Assert.Equal(0, New BloodBankBLL().checkBlockedPatient("DLD1").Rows.Count)
    End Sub

    <Fact>
    Public Sub AdmissionAndVisitLookups_GiveTheCurrentOnesAndTheirDoctors()
        RemovePatients("DLA")
        AddPatient("DLA1", "Admitted Patient")
        ' IP1 has a discharge date and IP2 does not; GetIPNumber takes only admissions with a null
        ' DischargeDate, the latest AdmitDate first.
        Execute("INSERT INTO Admission VALUES ('DLA-IP1', 'DLA1', 'DR1', '2026-01-01', '2026-01-05'), ('DLA-IP2', 'DLA1', 'DR2', '2026-02-01', NULL)")
        ' V0 is inserted last but has the earliest VisitDate, so V2 wins by date and not by the
        ' order of insertion.
        Execute("INSERT INTO Visit VALUES ('DLA-V1', 'DLA1', 'DR3', '2026-03-01'), ('DLA-V2', 'DLA1', 'DR4', '2026-04-01'), ('DLA-V0', 'DLA1', 'DR5', '2025-04-01')")
        Dim patients As New PatientBLL

        Assert.Equal("DLA-IP2", patients.GetIPNumber("DLA1").Rows(0)("Ipno"))
        Assert.Equal("DR2", patients.GetDocodeIP("DLA-IP2").Rows(0)("DO_CODE"))
        Assert.Equal("DLA-V2", patients.GetVisitNumber("DLA1").Rows(0)("VSC_SLNO"))
        Assert.Equal("DR4", patients.GetDocodeOP("DLA-V2").Rows(0)("DO_CODE"))

        ' Once the open admission is discharged, the lookup returns no row instead of falling back
        ' to the older admission.
        Execute("UPDATE Admission SET DischargeDate = '2026-02-10' WHERE Ipno = 'DLA-IP2'")
        Assert.Equal(0, patients.GetIPNumber("DLA1").Rows.Count)
    End Sub

End Class
