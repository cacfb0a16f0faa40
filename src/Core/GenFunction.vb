Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web

Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction
        ' Sends a browser with no signed-in user to the sign-in page, with the way back to this one.
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserCode") Is Nothing Then
                context.Response.Redirect(ConfigurationManager.AppSettings("SignInUrl") + "?ReturnUrl=" + HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ' Appends a dated line to the log file that the LogFile setting names (relative to the web root).
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal screenName As String, ByVal userCode As String)
            Dim logFile As String = Path.Combine(HttpRuntime.AppDomainAppPath, ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(Path.GetDirectoryName(logFile))
            File.AppendAllText(logFile, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + screenName + " " + userCode + " " + message + Environment.NewLine + ex.ToString() + Environment.NewLine)
        End Sub

        Public Function ConvertToDate(ByVal text As String, ByRef result As Date, ByVal format As String) As Boolean
            Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function
    End Class
End Namespace
