''' <summary>The rules that the item lines and saving rest on: the checks of Add, the amounts by MRP type and the
''' breaking of whole units into loose ones.</summary>
Public Class RuleTests
    Private ReadOnly browser As New Browser()

    Public Sub New()
        ReloadSampleData()
        ' Every rule test starts signed in on the stock-wise page.
        browser.SignIn().Open("/Indent/Consumption.aspx")
    End Sub

    Private Sub AssertRefused(message As String)
        ' The refusal text is also passed as the assertion's message, so a failure names the
        ' missing warning.
        Assert.True(browser.Says("ShowError('Warning','" & message & "')"), message)
    End Sub

    <Fact>
    Public Sub AddChecksTheEntryRow()
        ' Each click below fills one more part of the entry row, so the next check in order
        ' refuses it.
        browser.Click("StoreReqImagebtnAdd")
        AssertRefused("Please select any item code")
        ' Typing only the code leaves empty the hidden item values that EnterItem copies from the
        ' batch list.
        browser.SetField("txt_itemalias", "IT001").Click("StoreReqImagebtnAdd")
        AssertRefused("Please select any item")
        browser.EnterItem("IT001", "PA02").Click("StoreReqImagebtnAdd")
        AssertRefused("Please enter Qty/Loose")
        browser.EnterItem("IT002", "GZ01").SetField("hdnBreakable", "N").Click("StoreReqImagebtnAdd")
        AssertRefused("Please enter Qty")
        ' 11 is above PA02's quantity on hand of 10, which EnterItem copied into hdnqoh. The
        ' trailing space belongs to the message.
        browser.EnterItem("IT001", "PA02").SetField("txtQtyConsum", "11").Click("StoreReqImagebtnAdd")
        AssertRefused("Consumption Qty cannot be greater than Qty on hand ")
        browser.EnterItem("IT001", "PA02").SetField("hdnBreakable", "Y").SetField("hdnBreakQty", "10")
        browser.SetField("txtLooseConsum", "11").Click("StoreReqImagebtnAdd")
        AssertRefused("Consumption Loose Qty should be less than or equal to Breakable Qty")
        browser.EnterItem("IT001", "PA02").SetField("hdnBreakable", "Y").SetField("hdnBreakQty", "10")
        ' A loose quantity of 5 is within the break quantity of 10 but above the 4 loose on hand.
        browser.SetField("txt_Looseoh", "4").SetField("txtLooseConsum", "5").Click("StoreReqImagebtnAdd")
        AssertRefused("Consumption Loose Qty cannot be greater than Loose Qty on hand ")
        Assert.Empty(browser.Lines())
        browser.AddLine("IT001", "PA02", "3")
        ' The same item and batch is refused even with a different quantity, and the first line is
        ' kept.
        browser.AddLine("IT001", "PA02", "1")
        AssertRefused("Request already added")
        Assert.Equal({"IT001 PA02 3 0"}, browser.Lines())
    End Sub

    ''' <summary>Adds a line with its break quantity, as a breakable item's line carries it.</summary>
    Private Sub AddBreakable(item As String, batch As String, qty As String, loose As String, breakQty As String)
        browser.EnterItem(item, batch).SetField("txtQtyConsum", qty).SetField("txtLooseConsum", loose)
        ' hdnBreakable is Y only when a loose quantity is given, so lines without loose are posted
        ' as not breakable.
        browser.SetField("hdnBreakable", If(loose = "", "N", "Y")).SetField("hdnBreakQty", breakQty).Click("StoreReqImagebtnAdd")
    End Sub

    <Fact>
    Public Sub AmountsFollowTheMrpTypeForQuantityAndLooseQuantity()
        Execute("UPDATE item SET itc_breakable = 'Y', itn_breakqty = 4 WHERE it_code = 'IT002'")
        Execute("UPDATE item SET itc_breakable = 'Y', itn_breakqty = 2 WHERE it_code = 'IT003'")
        AddBreakable("IT001", "PA02", "2", "5", "10")
        AddBreakable("IT002", "GZ01", "6", "2", "4")
        AddBreakable("IT003", "SY01", "4", "1", "2")
        browser.PostBack("SaveButton")
        AddBreakable("IT001", "PA03", "2", "", "")
        AddBreakable("IT002", "GZ01", "6", "", "")
        AddBreakable("IT003", "SY01", "4", "", "")
        browser.PostBack("SaveButton")
        Dim amounts = Query("SELECT ded_amount FROM consumption_item ORDER BY dec_slno, ded_slno").Rows.Cast(Of DataRow)().Select(Function(r) CDec(r(0)))
        ' The expected amounts fit a loose price of the whole-unit price divided by the break
        ' quantity. For IT001, 2 units come to 40, so 20 each, and 5 loose add 5 × 20/10 = 10,
        ' giving 50.
        Assert.Equal({50D, 130D, 45D, 40D, 120D, 40D}, amounts)
        Dim totals = Query("SELECT dec_totamount FROM consumption ORDER BY dec_slno").Rows.Cast(Of DataRow)().Select(Function(r) CDec(r(0)))
        ' Each total is the sum of its lines: 50 + 130 + 45 = 225 and 40 + 120 + 40 = 200.
        Assert.Equal({225D, 200D}, totals)
        ' 5 loose of PA02 with 4 loose in stock: one whole unit is broken into 10 loose.
        Assert.Equal({7D, 9D}, Stock("IT001", "PA02"))
    End Sub
End Class
