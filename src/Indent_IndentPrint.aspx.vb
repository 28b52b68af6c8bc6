Imports Cylaza.Mediware.CAS.Core
Imports System.Text
Imports System.Web
Imports System.Web.UI

' The print page that the consumption page opens:
' IndentPrint.aspx?Page=StockConsump&Code=<consumption key>&typeval=<Type>&Module=<Module>
Public Class Indent_IndentPrint

    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' One helper per page request, used for the session check and the log.
    ''' </summary>
    Dim _genfun As New GenFunction

    ''' <summary>
    ''' Errors are logged with the requested URL rather than shown. The reply then holds whatever
    ''' was rendered before the failure.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' When no user is signed in, this redirects to sign-in and ends the request before any
            ' consumption is read.
            _genfun.CheckSession()
            ' Any other Page value renders an empty page.
            If Request.QueryString("Page") = "StockConsump" Then
                PrintStockConsumption(Request.QueryString("Code"), Request.QueryString("typeval"))
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' code is the consumption key. A non-numeric one makes GetHistoryDetails throw, which
    ''' Page_Load logs.
    ''' </summary>
    Private Sub PrintStockConsumption(ByVal code As String, ByVal type As String)
        Dim _bll As New IndentBLL
        Dim _dt As DataTable = _bll.GetHistoryDetails(code)
        Dim html As New StringBuilder("<!DOCTYPE html><html><head><title>Stock Consumption</title>" &
            "<link href='../css/EMRStyle.css' rel='stylesheet' type='text/css' /></head><body>")
        ' An unknown key gets a short message without the print script.
        If _dt.Rows.Count = 0 Then
            html.Append("<p>Consumption not found.</p></body></html>")
            Controls.Add(New LiteralControl(html.ToString()))
            Exit Sub
        End If
        ' Only type "P" selects the patient heading. Any other value, a missing one included,
        ' prints as stock consumption.
        html.Append("<h2>" & If(type = "P", "Patient Wise Consumption", "Stock Consumption") & "</h2><table class='SummaryTable'>")
        ' The Doc# and date come from the first line, since every line carries the header columns.
        html.Append(Row("td", "Doc#", _dt.Rows(0)("dec_no"), "Date", _dt.Rows(0)("ded_date")))
        ' Clinic and outlet come from the viewer's session, not from the stored consumption.
        html.Append(Row("td", "Clinic", _bll.GetClinic(Session("HoCode")).Rows(0)("Mhc_Desc"), "Outlet", Session("IndentOutletName")))
        If type = "P" Then
            Dim patient As DataTable = _bll.GetPatientDetails(code)
            ' An unknown patient has a DBNull name, which Row prints as empty.
            html.Append(Row("td", "Patient ID", patient.Rows(0)("pt_no"), "Patient Name", patient.Rows(0)("ptc_ptname")))
        End If
        html.Append("</table><table class='CommonTable' width='100%'>")
        html.Append(Row("th", "Sl#", "Item Code", "Item", "Batch", "Qty", "Loose", "Remarks"))
        For Each line As DataRow In _dt.Rows
            html.Append(Row("td", line("slno"), line("item_alias"), line("itc_desc"), line("batch"), line("qtyconsum"), line("looseconsum"), line("remarks")))
        Next
        ' The browser's print dialog opens when the page loads.
        html.Append("</table><script type='text/javascript'>window.print();</script></body></html>")
        Controls.Add(New LiteralControl(html.ToString()))
    End Sub

    Private Function Row(ByVal cell As String, ByVal ParamArray values() As Object) As String
        ' Each value is HTML-encoded, and Nothing or DBNull becomes "". For example, Row("th",
        ' "Sl#") gives "<tr><th>Sl#</th></tr>".
        Return "<tr>" & String.Concat(values.Select(Function(v) "<" & cell & ">" & HttpUtility.HtmlEncode(Convert.ToString(v)) & "</" & cell & ">")) & "</tr>"
    End Function

End Class
