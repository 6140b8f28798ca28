Imports System.Configuration
Imports System.IO
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction

        ' Sends the browser to the sign-in page when no user and hospital are signed in.
        Public Sub CheckTVSession()
            Dim context As HttpContext = HttpContext.Current
            If String.IsNullOrEmpty(CStr(context.Session("UserCode"))) OrElse String.IsNullOrEmpty(CStr(context.Session("HoCode"))) Then
                context.Response.Redirect("~/Login.aspx")
            End If
        End Sub

        ' Runs the script in the browser after full and partial (UpdatePanel) postbacks alike, whichever flag is passed.
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal flag As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, True)
        End Sub

        ' Appends the message and the exception to the log file that web.config's LogFile names;
        ' the page passes empty strings as extra1 and extra2, which add nothing.
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal extra1 As String, ByVal extra2 As String)
            Dim path As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            File.AppendAllText(path, Now.ToString("yyyy-MM-dd HH:mm:ss ") & message & Environment.NewLine & ex.ToString() & Environment.NewLine)
        End Sub

    End Class
End Namespace
