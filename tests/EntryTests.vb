''' <summary>The item lines of a new consumption, and saving it.</summary>
Public Class EntryTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own browser.
    ''' </summary>
    Private ReadOnly browser As New Browser()

    Public Sub New()
        ' Reloading the sample data first means no test sees another's saves or stock changes.
        ReloadSampleData()
        browser.SignIn().Open("/Indent/Consumption.aspx")
    End Sub

    <Fact>
    Public Sub AddsALineOfThePickedBatch()
        ' Each expected line reads item, batch, qty, loose. Here the empty loose is expected as 0.
        browser.AddLine("IT001", "PA02", "3", "")
        Assert.Equal({"IT001 PA02 3 0"}, browser.Lines())
        Assert.True(browser.Says("disableReqFromList();"))
    End Sub

    <Fact>
    Public Sub SplitsAQuantityAcrossUnexpiredBatchesFirstBatchesFirst()
        ' 15 is more than PA02 holds. The split is expected to fill PA02 with 10 and take the
        ' other 5 from PA03, following GetBatchList's order by expiry.
        browser.EnterItem("IT001").SetField("txtQtyConsum", "15").Click("StoreReqImagebtnAdd")
        Assert.True(browser.Says("$('#btSplitByBatch').trigger('click');"))
        browser.Click("btSplitByBatch")
        Assert.Equal({"IT001 PA02 10 0", "IT001 PA03 5 0"}, browser.Lines())
    End Sub

    <Fact>
    Public Sub SaysStockIsNotAvailableForAnItemWithNone()
        ' IT004 has no stock row, so the split adds nothing.
        browser.EnterItem("IT004").SetField("txtQtyConsum", "1").Click("StoreReqImagebtnAdd")
        browser.Click("btSplitByBatch")
        Assert.True(browser.Says("ShowError('Warning','Stock is not available')"))
        Assert.Empty(browser.Lines())
    End Sub

    <Fact>
    Public Sub EditsALineAndAddsItAgain()
        browser.AddLine("IT001", "PA02", "3")
        browser.AddLine("IT002", "GZ01", "2")
        ' Index 1 is the second line, since DeletesALineAndClearsTheEntryRow removes the first
        ' with index 0. Editing replaces that line in place.
        browser.ClickInRow("DietListingimgEdit", 1)
        Assert.Equal("2", browser.Field("txtQtyConsum"))
        Assert.Equal("GZ01", browser.Field("txt_batch"))
        browser.SetField("txtQtyConsum", "4").Click("StoreReqImagebtnAdd")
        Assert.Equal({"IT001 PA02 3 0", "IT002 GZ01 4 0"}, browser.Lines())
    End Sub

    <Fact>
    Public Sub DeletesALineAndClearsTheEntryRow()
        browser.AddLine("IT001", "PA02", "3")
        browser.AddLine("IT002", "GZ01", "2")
        browser.ClickInRow("DietListingimgDelete", 0)
        Assert.Equal({"IT002 GZ01 2 0"}, browser.Lines())
        ' Clear empties the entry row and leaves the lines as they were.
        browser.EnterItem("IT003", "SY01").SetField("txtQtyConsum", "1").Click("StoreReqImagebtnClear")
        Assert.Equal("", browser.Field("txt_itemalias"))
        Assert.Equal("", browser.Field("txt_batch"))
        Assert.Equal("", browser.Field("txtQtyConsum"))
        Assert.Equal({"IT002 GZ01 2 0"}, browser.Lines())
    End Sub

    <Fact>
    Public Sub KeepsSlNoAndItemCodeAfterADeleteAndEditsTheClickedLine()
        browser.AddLine("IT003", "SY01", "3")
        browser.AddLine("IT002", "GZ01", "5")
        browser.ClickInRow("DietListingimgDelete", 0)
        browser.EnterItem("IT001").SetField("txtQtyConsum", "4").Click("StoreReqImagebtnAdd")
        browser.Click("btSplitByBatch")
        ' After the delete, the split line for IT001 is the second line.
        browser.ClickInRow("DietListingimgEdit", 1)
        Assert.Equal({"IT001", "PA02", "4"}, {browser.Field("txt_itemalias"), browser.Field("txt_batch"), browser.Field("txtQtyConsum")})
        browser.SetField("txtQtyConsum", "6").Click("StoreReqImagebtnAdd")
        Assert.Equal({"IT002 GZ01 5 0", "IT001 PA02 6 0"}, browser.Lines())
        Assert.Equal({"1 IT002", "2 IT001"}, browser.Fields.Keys.Where(Function(k) k.EndsWith("$hdn_slno")).Select(
            Function(k) browser.Fields(k) & " " & browser.Fields(k.Replace("hdn_slno", "hdn_itemcode"))))
    End Sub

    <Fact>
    Public Sub SplitSaysItemAlreadyAddedForABatchBehindAnExpiredOne()
        ' With PA02 already a line, the whole 12 is expected on PA03, along with the warning.
        browser.AddLine("IT001", "PA02", "2")
        browser.EnterItem("IT001").SetField("txtQtyConsum", "12").Click("StoreReqImagebtnAdd")
        browser.Click("btSplitByBatch")
        Assert.True(browser.Says("ShowError('Warning','Item already added')"))
        Assert.Equal({"IT001 PA02 2 0", "IT001 PA03 12 0"}, browser.Lines())
    End Sub

    <Fact>
    Public Sub SplitTakesNoBatchThatIsAlreadyALineInAnyOrder()
        ' Both batches are already lines, whatever their order, so the split adds nothing.
        browser.AddLine("IT001", "PA03", "18")
        browser.AddLine("IT001", "PA02", "2")
        browser.EnterItem("IT001").SetField("txtQtyConsum", "12").Click("StoreReqImagebtnAdd")
        browser.Click("btSplitByBatch")
        Assert.True(browser.Says("ShowError('Warning','Item already added')"))
        Assert.Equal({"IT001 PA03 18 0", "IT001 PA02 2 0"}, browser.Lines())
    End Sub

    <Fact>
    Public Sub SavesAStockWiseConsumption()
        browser.AddLine("IT001", "PA02", "3")
        browser.AddLine("IT003", "SY01", "4")
        browser.PostBack("SaveButton")
        Assert.True(browser.Says("ShowError('Info','Data Saved')"))
        Assert.True(browser.Says("UserMsgBox('Do you want to print ?','Print Confirmation')"))
        ' The save drew key 1, stored as Doc# "000001", and the page then shows the next preview,
        ' "000002".
        Assert.Equal("000002", browser.Text("div_docno"))
        Assert.Empty(browser.Lines())
        Dim header As DataRow = Query("SELECT * FROM consumption").Rows(0)
        Assert.Equal({"000001", "OU1", "HO1", "U01"}, {header("dec_no"), header("ou_code"), header("ho_code"), header("us_code")})
        Assert.Equal(Date.Today, header("ded_date"))
        ' No patient on a stock-wise page is stored as NULL through NULLIF.
        Assert.Equal(DBNull.Value, header("pt_no"))
        Assert.Equal(2L, Scalar("SELECT count(*) FROM consumption_item WHERE dec_slno = @p0", header("dec_slno")))
        ' 3 whole units came off PA02's qty. Loose stays 4 because the line takes no loose units.
        Assert.Equal({7D, 4D}, Stock("IT001", "PA02"))
        Assert.Equal({26D, 0D}, Stock("IT003", "SY01"))
        ' The page keeps the key returned by InsertConsumption.
        Assert.Equal(CStr(header("dec_slno")), browser.Field("hdnSerial"))
    End Sub

    <Fact>
    Public Sub SavesAPatientWiseConsumption()
        browser.Open("/Indent/Consumption.aspx?Type=P")
        browser.SetField("txtpt_no", "P0001")
        browser.AddLine("IT002", "GZ01", "5")
        browser.PostBack("SaveButton")
        Assert.True(browser.Says("ShowError('Info','Data Saved')"))
        Assert.Equal("P0001", Scalar("SELECT pt_no FROM consumption"))
        ' 5 units came off GZ01, leaving 45.
        Assert.Equal({45D, 0D}, Stock("IT002", "GZ01"))
    End Sub

    <Fact>
    Public Sub RefusesToSaveWithoutLinesOrPatient()
        browser.PostBack("SaveButton")
        Assert.True(browser.Says("ShowError('Warning','Please add any item')"))
        browser.Open("/Indent/Consumption.aspx?Type=P")
        browser.PostBack("SaveButton")
        Assert.True(browser.Says("ShowError('Warning','Please enter Patient ID')"))
        ' Neither refusal reaches InsertConsumption, so no consumption row exists.
        Assert.Equal(0L, Scalar("SELECT count(*) FROM consumption"))
    End Sub
End Class
