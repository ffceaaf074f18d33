Imports System.Configuration
Imports System.Globalization
Imports System.IO

Namespace Cylaza.Mediware.CAS.Core

    Public Class GenFunction

        ''' <summary>
        ''' Reads text written in exactly the given format ("05/03/1990" as "dd/MM/yyyy" is
        ''' 5 March 1990) into result; False when the text is not in that format.
        ''' </summary>
        Public Function ConvertToDate(text As String, ByRef result As Date, format As String) As Boolean
            Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function

        ''' <summary>
        ''' Appends the message and the exception to the log file that the LogFile setting names,
        ''' relative to the application's folder. userCode and source are left out when "".
        ''' </summary>
        Public Sub AddToLogFile(message As String, ex As Exception, userCode As String, source As String)
            Dim logFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
            Dim entry As String = Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message
            If userCode <> "" Then entry &= " User: " & userCode
            If source <> "" Then entry &= " Source: " & source
            If ex IsNot Nothing Then entry &= Environment.NewLine & ex.ToString()
            File.AppendAllText(logFile, entry & Environment.NewLine)
        End Sub

    End Class

End Namespace
