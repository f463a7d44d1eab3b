Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Helpers shared by the pharmacy screens: session check, dates, client scripts and the log.
    ''' </summary>
    Public Class GenFunction
        Private Shared ReadOnly _logLock As New Object

        ''' <summary>
        ''' Without a signed-in user the browser is sent to the sign-in address named in web.config,
        ''' which returns to this request's address afterwards.
        ''' </summary>
        Public Sub CheckSession()
            Dim _context As HttpContext = HttpContext.Current
            If Len(_context.Session("UserCode")) <= 0 Then
                _context.Response.Redirect(ConfigurationManager.AppSettings("SignInUrl") & "?ReturnUrl=" & HttpUtility.UrlEncode(_context.Request.RawUrl))
            End If
        End Sub

        Public Function GetDateString(ByVal dateValue As Date, ByVal format As String) As String
            Return dateValue.ToString(format, CultureInfo.InvariantCulture)
        End Function

        Public Function ConvertToDate(ByVal dateText As String, ByRef result As Date, ByVal format As String) As Boolean
            Return Date.TryParseExact(dateText, format, CultureInfo.InvariantCulture, DateTimeStyles.None, result)
        End Function

        ''' <summary>
        ''' Runs the script in the browser after the full or partial postback. Each call gets its own
        ''' key, so every script registered in one request runs, in order. Each is ended with a
        ''' semicolon, as Mono writes the startup scripts of a full page one after another.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal flag As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), Guid.NewGuid().ToString(), script & ";", True)
        End Sub

        ''' <summary>
        ''' Appends a dated line with the message and the exception to the log file named in
        ''' web.config.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal info1 As String, ByVal info2 As String)
            Dim _path As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            SyncLock _logLock
                File.AppendAllText(_path, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message & " " & Convert.ToString(ex) & Environment.NewLine)
            End SyncLock
        End Sub
    End Class

End Namespace
