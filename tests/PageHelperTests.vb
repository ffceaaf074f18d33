Imports System.Configuration
Imports System.IO
Imports System.Reflection

Public Class PageHelperTests

    Private Class HelperPage
        Inherits BloodBank_BloodRequestPatientSelect

        Friend Function RowColor(rowType As String) As Drawing.Color
            Return SetRowColor(rowType)
        End Function
    End Class

    <Fact>
    Public Sub PageHelpers_CheckEmailsColourRowsAndLogGridErrors()
        ' Outside a web host, Mono's System.Web replaces the configuration system when a page is
        ' first made; the test puts the test assembly's own configuration back.
        Dim configSystem As FieldInfo = GetType(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim testConfiguration As Object = configSystem.GetValue(Nothing)
        Dim page As New HelperPage
        configSystem.SetValue(Nothing, testConfiguration)

        Assert.True(page.IsEmail("nurse.one@hospital.org"))
        Assert.False(page.IsEmail("nurse.one.hospital.org"))
        Assert.Equal(Drawing.Color.LightYellow, page.RowColor("R"))
        Assert.Equal(Drawing.Color.White, page.RowColor("N"))

        ' Made without its control tree, the page has no history grid: BindGridColor fails and logs.
        Dim logFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
        File.Delete(logFile)
        HttpContext.Current = New HttpContext(New HttpRequest("", "http://127.0.0.1/BloodBank/BloodRequestPatientSelect.aspx", "CallFrom=BB"), New HttpResponse(TextWriter.Null))
        Try
            page.BindGridColor()
        Finally
            HttpContext.Current = Nothing
        End Try
        Assert.Contains("Method : BindGridColor , Exception: ", File.ReadAllText(logFile))
        Assert.Contains("Exception Path : /BloodBank/BloodRequestPatientSelect.aspx?CallFrom=BB", File.ReadAllText(logFile))
    End Sub

End Class
