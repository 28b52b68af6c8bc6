' Stand-in for the larger program's sign-in, which is not part of this project.
' A plain form (or the query string: ?user=U01&outlet=OU1&ReturnUrl=...) asks for a user code and an outlet code,
' checks them against the database and fills the session values that the consumption page reads. No password.
Imports System.Configuration
Imports System.Web
Imports System.Web.SessionState
Imports Npgsql

Public Class SignInStub
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim request As HttpRequest = context.Request
        Dim userCode As String = If(request("user"), "").Trim()
        Dim outletCode As String = If(request("outlet"), "").Trim()
        Dim returnUrl As String = If(request("ReturnUrl"), "/Indent/Consumption.aspx")
        Dim message As String = ""
        If userCode <> "" OrElse outletCode <> "" Then
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Consumption").ConnectionString)
                con.Open()
                Using cmd As New NpgsqlCommand("SELECT u.usc_name, u.ho_code, o.ou_name FROM app_user u, outlet o" &
                                               " WHERE u.us_code = @user AND o.ou_code = @outlet", con)
                    cmd.Parameters.AddWithValue("user", userCode)
                    cmd.Parameters.AddWithValue("outlet", outletCode)
                    Using reader = cmd.ExecuteReader()
                        If reader.Read() Then
                            context.Session("UserCode") = userCode
                            context.Session("UserName") = reader.GetString(0)
                            context.Session("HoCode") = reader.GetString(1)
                            context.Session("IndentOutletCode") = outletCode
                            context.Session("IndentOutletName") = reader.GetString(2)
                            context.Response.Redirect(If(returnUrl.StartsWith("/"), returnUrl, "/"), False)
                            Return
                        End If
                    End Using
                End Using
            End Using
            message = "<p class='error'>Sign-in failed: unknown user or outlet.</p>"
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><h1>Sign in</h1>" & message &
            "<form method='post' action='?ReturnUrl=" & HttpUtility.UrlEncode(returnUrl) & "'>" &
            "<label>User code <input name='user' value='" & HttpUtility.HtmlAttributeEncode(userCode) & "' /></label> " &
            "<label>Outlet code <input name='outlet' value='" & HttpUtility.HtmlAttributeEncode(outletCode) & "' /></label> " &
            "<input type='submit' value='Sign in' /></form></body></html>")
    End Sub

End Class
