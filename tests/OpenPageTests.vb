''' <summary>Opening the page stock-wise and patient-wise, the patient look-up and the batch list;
''' and the sign-in that comes before them.</summary>
Public Class OpenPageTests
    ''' <summary>
    ''' This constructor reloads the data but does not sign in. Each test signs in itself, except
    ''' the redirect test.
    ''' </summary>
    Private ReadOnly browser As New Browser()

    Public Sub New()
        ReloadSampleData()
    End Sub

    <Fact>
    Public Sub WithoutSignInTheVisitorEndsAtTheSignInPage()
        browser.Open("/Indent/Consumption.aspx?Type=P")
        ' The request follows redirects, and Url holds the final response URI. The return URL's
        ' percent-encoding may differ in case, so the comparison ignores case.
        Assert.Contains("/SignIn.aspx?ReturnUrl=%2fIndent%2fConsumption.aspx%3fType%3dP", browser.Url, StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub OpensStockWise()
        ' With the counter at 41, the page shows 000042 as the next Doc#.
        Execute("UPDATE slno_counter SET last_slno = 41")
        ' One record is one day old and the other two days old. Only the one-day-old record is
        ' listed, which matches the default from-date of yesterday.
        Execute("INSERT INTO consumption (dec_slno, dec_no, ded_date, ou_code, ho_code, us_code) VALUES" &
                " (40, '000040', current_date - 1, 'OU1', 'HO1', 'U01'), (41, '000041', current_date - 2, 'OU1', 'HO1', 'U01')")
        browser.SignIn().Open("/Indent/Consumption.aspx")
        Assert.StartsWith("Stock Consumption", browser.Text("titledisplay"))
        Assert.Equal(Date.Today.ToString("dd/MM/yyyy"), browser.Text("div_date"))
        Assert.Equal("000042", browser.Text("div_docno"))
        Assert.Equal("City Clinic", browser.Text("div_clinic"))
        Assert.Equal("Ward Store", browser.Text("div_outlet"))
        Assert.DoesNotContain("id=""ptnDetails""", browser.Html)
        Assert.Contains("000040", browser.Html)
        Assert.DoesNotContain("000041", browser.Html)
    End Sub

    <Fact>
    Public Sub OpensPatientWise()
        browser.SignIn().Open("/Indent/Consumption.aspx?Type=P")
        Assert.StartsWith("Patient Wise Consumption", browser.Text("titledisplay"))
        Assert.Contains("id=""ptnDetails""", browser.Html)
        Assert.True(browser.Fields.ContainsKey("txtpt_no"))
        Assert.Equal("000001", browser.Text("div_docno"))
    End Sub

    <Fact>
    Public Sub LooksUpAPatient()
        browser.SignIn().Open("/Indent/Consumption.aspx?Type=P")
        ' The padded, lower-case id comes back trimmed and upper-cased in the field.
        browser.SetField("txtpt_no", " p0002 ").Click("btnsearch")
        Assert.Equal("Meena Das", browser.Text("div_patientName"))
        Assert.Equal("P0002", browser.Field("txtpt_no"))
    End Sub

    <Fact>
    Public Sub WarnsOfAnUnknownOrEmptyPatientId()
        browser.SignIn().Open("/Indent/Consumption.aspx?Type=P")
        browser.SetField("txtpt_no", "P9999").Click("btnsearch")
        Assert.True(browser.Says("ShowError('Warning','Invalid Patient ID')"))
        Assert.Equal("", browser.Text("div_patientName"))
        browser.SetField("txtpt_no", "").Click("btnsearch")
        ' An empty id gives a different warning from an unknown one. The leading space is part of
        ' the message text.
        Assert.True(browser.Says("ShowError('Warning',' Please enter Patient ID')"))
    End Sub

    <Fact>
    Public Sub ListsTheBatchesOfAnItem()
        browser.SignIn().Open("/Indent/Consumption.aspx")
        ' BindBatch posts JSON to the page method and returns the HTML held in the answer's "d"
        ' member.
        Dim html As String = browser.BindBatch("IT001")
        Dim batches = System.Text.RegularExpressions.Regex.Matches(html, "id='hdn_batch' value='([^']*)'")
        Assert.Equal({"PA01", "PA02", "PA03", "PA04"}, batches.Cast(Of System.Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value))
        Assert.Contains("<td>" & Date.Today.AddDays(180).ToString("dd/MM/yyyy") & " </td>", html)
        Assert.Contains("<td align='right' style='padding-right: 17px;'>10 </td>", html)
        ' An unknown item code still returns HTML, carrying a not-found message.
        Assert.Contains("Item Details Not Found", browser.BindBatch("NOPE"))
    End Sub
End Class
