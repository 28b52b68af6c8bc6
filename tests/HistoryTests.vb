Imports System.Text.RegularExpressions

''' <summary>The history of saved consumptions, viewing, cancelling and printing one, back to a new entry;
''' and the status checks that cancelling rests on.</summary>
Public Class HistoryTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test starts with its own
    ''' cookies and fields. Test parallelization is disabled for the assembly, so the database
    ''' reloads do not overlap.
    ''' </summary>
    Private ReadOnly browser As New Browser()

    Public Sub New()
        ' Each test starts from the sample data, so the first consumption it saves gets Doc#
        ' 000001. The sign-in uses the defaults U01 and OU1.
        ReloadSampleData()
        browser.SignIn()
    End Sub

    ''' <summary>Saves a consumption of 3 units of IT001 batch PA02 through the page and returns its key.</summary>
    Private Function Save(Optional patient As String = Nothing, Optional remarks As String = "") As String
        ' Only the patient-wise page (Type=P) has the txtpt_no field. Setting it on the stock-wise
        ' page would throw KeyNotFoundException from FieldName.
        browser.Open("/Indent/Consumption.aspx" & If(patient Is Nothing, "", "?Type=P"))
        If patient IsNot Nothing Then browser.SetField("txtpt_no", patient)
        browser.SetField("txtremarls", remarks).AddLine("IT001", "PA02", "3")
        ' The save is sent as __doPostBack('SaveButton',''), not as a button click. The hdnSerial
        ' field of the answered page is what the tests use as the saved record's key.
        browser.PostBack("SaveButton")
        Return browser.Field("hdnSerial")
    End Function

    ''' <summary>The Doc# of the rows of the history listing.</summary>
    Private Function HistoryDocs() As String()
        ' The HTML is cut at the history table so Doc# cells elsewhere on the page are not
        ' matched. If the table is missing, IndexOf gives -1 and Substring throws.
        Dim listing As String = browser.Html.Substring(browser.Html.IndexOf("id=""tblHistory"""))
        Return Regex.Matches(listing, "width: 10%;"">\s*(\d{6})\s*<").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub SearchesTheHistoryByDatesDocAndPatient()
        Save("P0001")
        Save("P0002")
        Save()
        ' Moves the second saved record five days back, which puts it outside the default date
        ' filter.
        Execute("UPDATE consumption SET ded_date = current_date - 5 WHERE dec_slno = 2")
        browser.Open("/Indent/Consumption.aspx?Type=P")
        ' Doc# 000002 is out of the default date range, and 000003 has no patient, so it is not
        ' listed here (it appears on the stock-wise listing at the end).
        Assert.Equal({"000001"}, HistoryDocs())
        ' A from-date ten days back brings the backdated 000002 into the listing. Dates are
        ' entered as dd/MM/yyyy.
        browser.SetField("txtFDate", Date.Today.AddDays(-10).ToString("dd/MM/yyyy")).PostBack("btnPendingSearch")
        Assert.Equal({"000001", "000002"}, HistoryDocs())
        Assert.True(browser.Says("ChagePageView();"))
        ' The Doc# filter is entered without leading zeros, and "2" still selects 000002.
        browser.SetField("txtDocId", "2").PostBack("btnPendingSearch")
        Assert.Equal({"000002"}, HistoryDocs())
        ' The patient filter is typed in lower case and still matches P0001.
        browser.SetField("txtDocId", "").SetField("txtPatientNo", "p0001").PostBack("btnPendingSearch")
        Assert.Equal({"000001"}, HistoryDocs())
        ' Clear empties the patient filter and sets the from-date back to yesterday, which
        ' restores the default listing.
        browser.PostBack("btnClear")
        Assert.Equal("", browser.Field("txtPatientNo"))
        Assert.Equal(Date.Today.AddDays(-1).ToString("dd/MM/yyyy"), browser.Field("txtFDate"))
        Assert.Equal({"000001"}, HistoryDocs())
        browser.Open("/Indent/Consumption.aspx")
        Assert.Equal({"000003"}, HistoryDocs())
    End Sub

    <Fact>
    Public Sub CopiesTheEnteredPatientIntoTheHistoryFilter()
        browser.Open("/Indent/Consumption.aspx?Type=P")
        ' The leading space and lower case show that the id copied into the history filter is
        ' trimmed and upper-cased.
        browser.SetField("txtpt_no", " p0002").Click("searchbtn")
        Assert.Equal("P0002", browser.Field("txtPatientNo"))
    End Sub

    <Fact>
    Public Sub ViewsASavedConsumption()
        ' In VB this literal is Cut 2" & <3". The quote, ampersand and less-than check the HTML
        ' encoding of the remarks in the title attribute.
        Dim key As String = Save("P0002", "Cut 2"" & <3""")
        Execute("UPDATE consumption SET ded_date = current_date - 1")
        browser.Open("/Indent/Consumption.aspx?Type=P")
        ' ClickInRow posts the .x and .y coordinates of the first ListingimgEdit image button in
        ' page order. That row is the only one listed.
        browser.ClickInRow("ListingimgEdit", 0)
        ' A blank loose quantity is shown as 0 once the record is saved.
        Assert.Equal({"IT001 PA02 3 0"}, browser.Lines())
        Assert.Equal(Date.Today.AddDays(-1).ToString("dd/MM/yyyy"), browser.Text("div_date"))
        Assert.Equal("000001", browser.Text("div_docno"))
        Assert.Equal("P0002", browser.Field("txtpt_no"))
        Assert.Equal("Meena Das", browser.Text("div_patientName"))
        Assert.Equal(key, browser.Field("hdnSerial"))
        Assert.Contains("title=""Cut 2&quot; &amp; &lt;3&quot;"">", browser.Html)
        Assert.DoesNotContain("Cut 2"" & <3""", browser.Html)
        Assert.True(browser.Says("setBtn();"))
        Assert.Contains("name=""deleteButton""", browser.Html)
        ' Marking the record cancelled directly in the database makes a second view warn and drop
        ' the delete button.
        Execute("UPDATE consumption SET dec_cancel = 'Y'")
        browser.ClickInRow("ListingimgEdit", 0)
        Assert.True(browser.Says("ShowError('Warning','Already cancelled')"))
        Assert.DoesNotContain("name=""deleteButton""", browser.Html)
    End Sub

    <Fact>
    Public Sub CancelsAConsumptionAndPutsTheStockBack()
        Save()
        browser.ClickInRow("ListingimgEdit", 0)
        ' The delete button only asks for confirmation, so the stock still shows the 3 saved units
        ' taken: 10 − 3 = 7.
        browser.Click("deleteButton")
        Assert.True(browser.Says("UserMsgBox('Do you want to delete ?','Confirmation')"))
        Assert.Equal({7D, 4D}, Stock("IT001", "PA02"))
        browser.Click("MsgButton")
        Assert.True(browser.Says("ShowError('Info','Data deleted successfully')"))
        Assert.Equal("Y", Scalar("SELECT dec_cancel FROM consumption"))
        Assert.Equal({10D, 4D}, Stock("IT001", "PA02"))
        ' Confirming again with the same posted form is refused, and no second success message
        ' appears.
        browser.Click("MsgButton")
        Assert.True(browser.Says("ShowError('Info','Cannot Cancelled')"))
        Assert.False(browser.Says("ShowError('Info','Data deleted successfully')"))
    End Sub

    <Fact>
    Public Sub CancelsFromTheHistoryListing()
        Save()
        ' ImageButton1 is the listing row's cancel button. It asks for the same confirmation
        ' without opening the record first.
        browser.ClickInRow("ImageButton1", 0)
        Assert.True(browser.Says("UserMsgBox('Do you want to delete ?','Confirmation')"))
        browser.Click("MsgButton")
        Assert.True(browser.Says("ShowError('Info','Data deleted successfully')"))
        Assert.Equal({10D, 4D}, Stock("IT001", "PA02"))
    End Sub

    <Fact>
    Public Sub RefusesToCancelAsTheStatusSays()
        Save()
        Dim cancel = Function() As String
                         ' Each attempt reopens the stock-wise page, so the listing and page state
                         ' are fresh before delete is clicked.
                         browser.Open("/Indent/Consumption.aspx")
                         browser.ClickInRow("ListingimgEdit", 0)
                         Return browser.Click("deleteButton")
                     End Function
        ' Each step below clears or changes one condition so that the next refusal message can
        ' appear.
        Execute("UPDATE outlet SET ou_opendate = NULL WHERE ou_code = 'OU1'")
        cancel()
        Assert.True(browser.Says("ShowError('Warning','Open date is null.')"))
        Execute("DELETE FROM stock_month WHERE smn_month = date_trunc('month', current_date)")
        Execute("UPDATE outlet SET ou_opendate = DATE '2024-01-01'")
        cancel()
        Assert.True(browser.Says("ShowError('Warning','Stock process already done. Cannot delete the consumption entry')"))
        Execute("INSERT INTO stock_month VALUES ('OU1', date_trunc('month', current_date), 'C')")
        cancel()
        Assert.True(browser.Says("ShowError('Warning','Monthly stock processed, Cannot delete')"))
        Execute("UPDATE consumption_item SET dcc_mark = 'Y'")
        cancel()
        Assert.True(browser.Says("ShowError('Warning','Some Items already approved, Cannot delete')"))
        Execute("UPDATE consumption SET dec_cancel = 'Y'")
        browser.ClickInRow("ImageButton1", 0)
        Assert.True(browser.Says("ShowError('Warning','Already Cancelled')"))
        Assert.False(browser.Says("UserMsgBox('Do you want to delete ?'"))
        ' None of the refused attempts put the 3 units back, so the stock is still 7 whole and 4
        ' loose.
        Assert.Equal({7D, 4D}, Stock("IT001", "PA02"))
    End Sub

    <Fact>
    Public Sub GoesBackToANewEntry()
        Save()
        browser.ClickInRow("ListingimgEdit", 0)
        browser.PostBack("BackButton")
        Assert.Empty(browser.Lines())
        ' After going back, the next number is 000002, because one consumption was saved.
        Assert.Equal("000002", browser.Text("div_docno"))
        Assert.Equal(Date.Today.ToString("dd/MM/yyyy"), browser.Text("div_date"))
        Assert.DoesNotContain("name=""deleteButton""", browser.Html)
        Assert.True(browser.Says("changeToPageLoadView(); HistoryPatient();"))
    End Sub

    <Fact>
    Public Sub PrintsASavedConsumption()
        Dim key As String = Save("P0001")
        ' With hdnActionState set to Print, the confirmation button answers with a script that
        ' clicks the print button. The test then opens the print page itself using the saved key.
        browser.SetField("hdnActionState", "Print").Click("MsgButton")
        Assert.True(browser.Says("$('#btnPrint').trigger('click');"))
        browser.Open("/Indent/IndentPrint.aspx?Page=StockConsump&Code=" & key & "&typeval=P&Module=")
        ' Assert.Single checks that the Doc# row appears exactly once on the print page.
        Assert.Single(Regex.Matches(browser.Html, "<td>Doc#</td><td>000001</td>").Cast(Of Match)())
        Assert.Contains("<td>Patient ID</td><td>P0001</td><td>Patient Name</td><td>Ravi Kumar</td>", browser.Html)
        Assert.Contains("<td>IT001</td><td>Paracetamol 500mg</td><td>PA02</td><td>3</td><td>0</td>", browser.Html)
        Assert.Contains("window.print()", browser.Html)
    End Sub
End Class
