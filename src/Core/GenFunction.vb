Imports System.Configuration
Imports System.IO
Imports System.Web

Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction
        Private Shared ReadOnly LogLock As New Object

        ''' <summary>
        ''' Sends a request whose session holds no "hocode" to the sign-in page named by the
        ''' SignInUrl setting, with the current address as ReturnUrl, and ends the request.
        ''' </summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("hocode") Is Nothing Then
                context.Response.Redirect(ConfigurationManager.AppSettings("SignInUrl") & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
            End If
        End Sub

        ''' <summary>
        ''' Appends the time, the message and the exception to ErrorLog.txt in the folder named by
        ''' the LogFolder setting, relative to the web root unless it is absolute. The last two
        ''' arguments keep their place for callers that pass empty strings; they are not used.
        ''' </summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal unused1 As String, ByVal unused2 As String)
            Dim folder As String = Path.Combine(HttpRuntime.AppDomainAppPath, ConfigurationManager.AppSettings("LogFolder"))
            SyncLock LogLock
                Directory.CreateDirectory(folder)
                File.AppendAllText(Path.Combine(folder, "ErrorLog.txt"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & vbCrLf & ex.ToString() & vbCrLf & vbCrLf)
            End SyncLock
        End Sub
    End Class
End Namespace
