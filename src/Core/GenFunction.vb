Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.UI

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>Helpers shared by the pages: the sign-in check, the log file, dates and client scripts.</summary>
    Public Class GenFunction

        ''' <summary>Sends a visitor with no signed-in user to the sign-in page (web.config "LoginUrl"),
        ''' which returns to the page asked for.</summary>
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session Is Nothing OrElse context.Session("UserCode") Is Nothing Then
                context.Response.Redirect(ConfigurationManager.AppSettings("LoginUrl") & "?ReturnUrl=" &
                                          HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ''' <summary>Appends a line to the log file named by web.config "LogFile".</summary>
        Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userName As String, ByVal moduleName As String)
            Dim path As String = HostingEnvironment.MapPath(ConfigurationManager.AppSettings("LogFile"))
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            File.AppendAllText(path, String.Join(" | ", Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), message, userName, moduleName,
                                                 If(ex Is Nothing, "", ex.ToString())) & Environment.NewLine)
        End Sub

        ''' <summary>Parses text in exactly the given format; False when it does not fit.</summary>
        Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String) As Boolean
            Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Function

        ''' <summary>Runs the script in the browser after this request, full or partial (UpdatePanel) postback alike:
        ''' as a startup script, or else as a script block that waits for the page to be ready.</summary>
        Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal startup As Boolean)
            Dim key As String = "RunScript" & Guid.NewGuid().ToString("N")
            If startup Then
                ScriptManager.RegisterStartupScript(page, page.GetType(), key, script, True)
            Else
                ScriptManager.RegisterClientScriptBlock(page, page.GetType(), key, "$(function () { " & script & "; });", True)
            End If
        End Sub

    End Class

End Namespace
