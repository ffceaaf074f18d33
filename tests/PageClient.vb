Imports System.Configuration
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' A browser's part in the page tests: it signs in through the stand-in, opens the page with
''' CallFrom, and posts the page back with its hidden fields and the boxes as a user filled them.
''' </summary>
Friend Class PageClient
    Private ReadOnly client As HttpClient
    Private ReadOnly pageUrl As String
    Friend ReadOnly Boxes As New Dictionary(Of String, String)
    Friend Property Html As String

    Friend Sub New(callFrom As String)
        client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {
            .BaseAddress = New Uri(ConfigurationManager.AppSettings("SiteUrl"))}
        pageUrl = "/BloodBank/BloodRequestPatientSelect.aspx?CallFrom=" & callFrom
        Html = Fetch("/SignIn.ashx?UserCode=U1&ReturnUrl=" & Uri.EscapeDataString(pageUrl))
    End Sub

    Friend Function Fetch(url As String) As String
        Return client.GetStringAsync(url).Result
    End Function

    Friend Sub Click(eventTarget As String, Optional eventArgument As String = "")
        PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", eventTarget}, {"__EVENTARGUMENT", eventArgument}})
    End Sub

    ''' <summary>Clicks the select button of the grid row that shows the patient.</summary>
    Friend Sub SelectPatient(ptNo As String)
        Dim button As String = Regex.Match(Html, "name=""([^""]+imgEdit)""[^<]*</td><td class=""EnableSelection"" align=""left"">" & ptNo & "<").Groups(1).Value
        PostBack(New Dictionary(Of String, String) From {{button & ".x", "5"}, {button & ".y", "5"}})
    End Sub

    Private Sub PostBack(fields As Dictionary(Of String, String))
        Dim form As New Dictionary(Of String, String)
        For Each hidden As Match In Regex.Matches(Html, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]+"" value=""([^""]*)""")
            form(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        For Each field In Boxes.Concat(fields)
            form(field.Key) = field.Value
        Next
        Html = client.PostAsync(pageUrl, New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>The patient numbers in the grid's rows.</summary>
    Friend Function GridPatients() As String()
        Return (From cell As Match In Regex.Matches(Html, "<td class=""EnableSelection"" align=""left"">([^<]*)</td>") Select cell.Groups(1).Value).ToArray()
    End Function

    ''' <summary>The messages that the response shows in the message banner.</summary>
    Friend Function Messages() As String()
        Return (From message As Match In Regex.Matches(Html, "\$\('#divMessage'\)\.html\('([^']+)'\)") Select message.Groups(1).Value).ToArray()
    End Function
End Class
