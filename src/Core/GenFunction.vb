Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction
        ''' <summary>
        ''' Sends a request whose session lacks the clinic (HoCode) or the user (UserCode) to the
        ''' sign-in address of web.config's appSetting SignInUrl.
        ''' </summary>
        Public Sub CheckTVSession()
            Dim context As HttpContext = HttpContext.Current
            If IsNothing(context.Session("HoCode")) Or IsNothing(context.Session("UserCode")) Then
                context.Response.Redirect(ConfigurationManager.AppSettings("SignInUrl"))
            End If
        End Sub

        ''' <summary>
        ''' Runs the script in the browser after the full or partial postback. Scripts registered
        ''' with bAlways True all run; of those with bAlways False only the first of a request runs,
        ''' so a request shows one message.
        ''' </summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal bAlways As Boolean)
            Dim key As String = If(bAlways, Guid.NewGuid().ToString(), "RunScript")
            ScriptManager.RegisterStartupScript(page, page.GetType(), key, script, True)
        End Sub

        ''' <summary>
        ''' Appends the time, the message and the exception to the file of web.config's appSetting
        ''' LogFile, a path under the application's folder.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal pageName As String)
            Dim logFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("LogFile"))
            File.AppendAllText(logFile, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & Environment.NewLine & Convert.ToString(ex) & Environment.NewLine)
        End Sub
    End Class
End Namespace
