Imports System.Configuration
Imports System.Diagnostics
Imports System.IO
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>The page's jobs, over HTTP against the site as scripts/start.sh serves it.</summary>
Public Class PageTests

    <Fact>
    Public Sub Open_SignedIn_ShowsTheSearchFormWithItsScripts()
        ' PageClient signs in as U1 before it opens the page, so the page finds a session.
        Dim page As New PageClient("BB")
        Assert.Contains("<title>Blood Bank - Blood Requesting Form</title>", page.Html)
        Assert.Matches("id=""divPatientTitle""[^>]*>\s*Blood Bank - Blood Requesting Form", page.Html)
        Assert.Contains("name=""txtSearchPatientID""", page.Html)
        Assert.Matches("</form>\s*</div>\s*</body>\s*</html>", page.Html)
        ' The script path is relative to the page's folder (../), so it is fetched from the site
        ' root to check that it is the jQuery library.
        Dim jquery As String = Regex.Match(page.Html, "<script type=""text/javascript"" src=""\.\./([^""]+)""").Groups(1).Value
        Assert.Contains("jQuery", page.Fetch("/" & jquery))
        ' A fresh HttpClient has no cookies, so the image is fetched without a session and must
        ' decode as an image of the width the test expects.
        Assert.Equal(12, Drawing.Image.FromStream(New MemoryStream(New HttpClient().GetByteArrayAsync(ConfigurationManager.AppSettings("SiteUrl") & "/img/Select.png").Result)).Width)
    End Sub

    <Fact>
    Public Sub Open_WithoutSession_GoesToTheErrorPage()
        ' Without cookies there is no session; HttpClient follows the redirect, so RequestUri is
        ' the final address.
        Dim response = New HttpClient().GetAsync(ConfigurationManager.AppSettings("SiteUrl") & "/BloodBank/BloodRequestPatientSelect.aspx?CallFrom=BB").Result
        Assert.EndsWith("/BloodBank/ErrorForm.aspx", response.RequestMessage.RequestUri.AbsolutePath)
        ' ErrorForm writes the Message from the query string between tags, HTML-encoded.
        Assert.Contains(">Session Expired.<", response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub Search_JoinsLikeAndExactCriteria()
        RemovePatients("PGS")
        ' All three names contain "pgsearch"; PGS1 and PGS2 share a birth date, and PGS1 and PGS3
        ' are female.
        AddPatient("PGS1", "Pgsearch Amal", "F", "1990-03-05", "+971501", "amal@pgs.test", "Emirati")
        AddPatient("PGS2", "Pgsearch Bilal", "M", "1990-03-05", "+971502", "bilal@pgs.test", "Emirati")
        AddPatient("PGS3", "Pgsearch Chand", "F", "1991-03-05", "+971503", "chand@pgs.test", "Emirati")
        Dim page As New PageClient("BB")

        ' Upper-case SEARCH still finds "Pgsearch" and lower-case f finds F, giving PGS1 and PGS3
        ' in number order.
        page.Boxes("txtSearchFullName") = "SEARCH"
        page.Boxes("txtSearchGender") = "f"
        page.Click("btnSearch")
        Assert.Equal({"PGS1", "PGS3"}, page.GridPatients())

        ' The boxes keep their values between clicks, so the date narrows the last search: day 5
        ' of month 3 of 1990 keeps PGS1 and drops PGS3, born a year later.
        page.Boxes("txtSearchDOB") = "05/03/1990"
        page.Click("btnSearch")
        Assert.Equal({"PGS1"}, page.GridPatients())
        Assert.Contains("<td align=""left"">amal@pgs.test</td>", page.Html)

        ' Clearing the boxes stops the name and date from applying to the next search.
        page.Boxes.Clear()
        ' The ID is trimmed and upper-cased before the search, and the converted number is written
        ' back into the box by script.
        page.Boxes("txtSearchPatientID") = " pgs2 "
        page.Boxes("txtSearchEmail") = "BILAL@"
        page.Click("btnSearch")
        Assert.Equal({"PGS2"}, page.GridPatients())
        Assert.Contains("$('#txtSearchPatientID').val('PGS2')", page.Html)
    End Sub

    <Fact>
    Public Sub Search_ShowsItsMessagesAndStopsWhereItMust()
        RemovePatients("PGM")
        AddPatient("PGM1", "Pgmessage Dead", dead:="Y")
        AddPatient("PGM2", "Pgmessage Stopped")
        AddPatient("PGM3", "Pgmessage Warned")
        Execute("INSERT INTO PatientCaution VALUES ('PGM2', 'Y', 'Unpaid bills'), ('PGM3', 'N', 'Check antibodies')")
        Dim page As New PageClient("BB")

        ' With every box empty, the search stops at the message.
        page.Click("btnSearch")
        Assert.Equal({"Give atleast one criteria"}, page.Messages())

        page.Boxes("txtSearchFullName") = "pgmessage"
        ' The bad date shows its message, but the search still runs on the name and lists all
        ' three patients.
        page.Boxes("txtSearchDOB") = "31/02/1990"
        page.Click("btnSearch")
        Assert.Equal({"Invalid Date Format"}, page.Messages())
        Assert.Equal({"PGM1", "PGM2", "PGM3"}, page.GridPatients())

        page.Boxes.Clear()
        page.Boxes("txtSearchFullName") = "pgmessage nobody"
        page.Click("btnSearch")
        Assert.Equal({"No patient found in given criteria"}, page.Messages())

        page.Boxes.Clear()
        ' An exact ID of a dead patient stops with the message and an empty grid.
        page.Boxes("txtSearchPatientID") = "PGM1"
        page.Click("btnSearch")
        Assert.Equal({"The patient has Expired"}, page.Messages())
        Assert.Empty(page.GridPatients())

        ' A stop flag of Y blocks the patient: "Blocked " followed by the remark, and no grid.
        page.Boxes("txtSearchPatientID") = "PGM2"
        page.Click("btnSearch")
        Assert.Equal({"Blocked Unpaid bills"}, page.Messages())
        Assert.Empty(page.GridPatients())

        ' A stop flag of N only warns: the remark is shown and the patient is still listed.
        page.Boxes("txtSearchPatientID") = "PGM3"
        page.Click("btnSearch")
        Assert.Equal({"Check antibodies"}, page.Messages())
        Assert.Equal({"PGM3"}, page.GridPatients())
    End Sub

    <Fact>
    Public Sub Paging_UsesHidHeightAsRowsPerPage()
        RemovePatients("PGP")
        For i As Integer = 1 To 3
            AddPatient("PGP" & i, "Pgpaging Patient " & i)
        Next
        Dim page As New PageClient("BB")
        page.Boxes("txtSearchFullName") = "pgpaging"
        ' With hidHeight 1 all three rows appear on one page, while 2 splits them into pages of
        ' two.
        page.Boxes("hidHeight") = "1"
        page.Click("btnSearch")
        Assert.Equal({"PGP1", "PGP2", "PGP3"}, page.GridPatients())

        page.Boxes("hidHeight") = "2"
        page.Click("btnSearch")
        Assert.Equal({"PGP1", "PGP2"}, page.GridPatients())
        ' "Page$2" is the grid's postback argument for its second page, which holds the third
        ' patient.
        page.Click("grdPatients", "Page$2")
        Assert.Equal({"PGP3"}, page.GridPatients())
    End Sub

    ''' <summary>
    ''' BB passes the open admission and its doctor, NS the latest visit and its doctor, with '' for
    ''' the number it lacks; DL and OT pass only the patient number.
    ''' </summary>
    <Theory>
    <InlineData("BB", "PGL1", "LoadTransfusionForm('PGL1','PGL-IP2','','IP','DR2')")>
    <InlineData("NS", "PGL2", "LoadTransfusionFormNS('PGL2','','PGL-V2','OP','DR4')")>
    <InlineData("DL", "PGL1", "SwitchtoRequestFromDialysis('PGL1')")>
    <InlineData("OT", "PGL2", "SwitchtoRequestEntryPage('PGL2')")>
    Public Sub Select_HandsThePatientOnForEachCaller(callFrom As String, ptNo As String, expectedCall As String)
        RemovePatients("PGL")
        AddPatient("PGL1", "Pgselect Admitted")
        AddPatient("PGL2", "Pgselect Visiting")
        ' PGL2's only admission has a discharge date, so PGL2 has no open admission, and PGL1 has
        ' no visits.
        Execute("INSERT INTO Admission VALUES ('PGL-IP1', 'PGL1', 'DR1', '2026-01-01', '2026-01-03'), ('PGL-IP2', 'PGL1', 'DR2', '2026-02-01', NULL), ('PGL-IP3', 'PGL2', 'DR5', '2026-01-01', '2026-01-09')")
        Execute("INSERT INTO Visit VALUES ('PGL-V1', 'PGL2', 'DR3', '2026-03-01'), ('PGL-V2', 'PGL2', 'DR4', '2026-04-01')")
        Dim page As New PageClient(callFrom)
        page.Boxes("txtSearchFullName") = "pgselect"
        page.Click("btnSearch")
        ' The other patient is selected first in the same form: nothing of theirs may be handed on.
        page.SelectPatient(If(ptNo = "PGL1", "PGL2", "PGL1"))
        page.SelectPatient(ptNo)
        ' The page writes the expected call into a document-ready handler in its response.
        Assert.Contains("$(document).ready(function() {   " & expectedCall & "});", page.Html)
    End Sub

    <Fact>
    Public Sub Clear_EmptiesTheBoxesAndHidesTheList()
        RemovePatients("PGC")
        AddPatient("PGC1", "Pgclear Patient")
        Dim page As New PageClient("BB")
        page.Boxes("txtSearchFullName") = "pgclear"
        page.Click("btnSearch")
        ' SearchListDiv is rendered only when a search has shown results.
        Assert.Contains("id=""SearchListDiv""", page.Html)

        ' Every other box gets a value, so the test shows that btnClear empties all of them and
        ' not only the name.
        For Each box As String In {"txtSearchPatientID", "txtSearchMobile", "txtSearchGender", "txtSearchDOB", "txtSearchEmail", "txtSearchNationality"}
            page.Boxes(box) = "1"
        Next
        page.Click("btnClear")
        Assert.DoesNotContain("id=""SearchListDiv""", page.Html)
        ' No txtSearch input may keep a value attribute that is not empty.
        Assert.DoesNotMatch("<input name=""txtSearch\w+""[^>]* value=""[^""]", page.Html)
    End Sub

    <Fact>
    Public Sub KeyFilters_LetOnlyTheirCharactersThrough()
        ' Takes the page's first inline script, which defines the key filters.
        Dim script As String = Regex.Match(New PageClient("BB").Html, "<script type=""text/javascript"">(.*?)</script>", RegexOptions.Singleline).Groups(1).Value
        Dim node As New ProcessStartInfo("node") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using run As Process = Process.Start(node)
            ' The small window and $ objects let the script load under node; each filter is called
            ' with an event whose which is the key's character code.
            run.StandardInput.Write("var window = {}, $ = function () { return { on: function () {} }; };" & script &
                "console.log(['a', 'Z', '5', '+', '-', ' ', '\b'].map(function (c) { return [ValidAlphabet, numPlusOnly, alphabetOnly]" &
                ".map(function (filter) { return filter({ which: c.charCodeAt(0) }) ? 1 : 0; }).join(''); }).join(' '));")
            run.StandardInput.Close()
            ' Each group gives ValidAlphabet, numPlusOnly, alphabetOnly: letters pass the first
            ' and third, 5 passes the first and second, + passes only numPlusOnly, - and space
            ' pass none, and backspace passes all three.
            Assert.Equal("101 101 110 010 000 000 111", run.StandardOutput.ReadToEnd().Trim())
        End Using
    End Sub

End Class
