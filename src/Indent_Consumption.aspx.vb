Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.Services
Imports Cylaza.Mediware.CAS.Core
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

''' <summary>
''' Page code for recording consumption of stock items against specific batches and source
''' documents. It saves the entered lines as one numbered consumption document, and it lists, opens
''' and cancels saved documents. A Type query string value of "P" switches the page into
''' patient-wise mode, which requires a valid patient. Lines are entered in the footer of
''' RptrStoreRequestTable. Each postback rebuilds the list of lines from the repeater's hidden
''' inputs and rebinds it.
''' </summary>
Public Class Indent_Consumption

    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared scratch table used in turn by GenDocNo, history loading, SaveConsumption and the
    ''' history commands. Its contents only matter inside the call that filled it.
    ''' </summary>
    Dim _dt As DataTable = New DataTable()
    Dim _genfun As New GenFunction
    Dim cFinYear As String
    Dim yr As String
    Dim finyr As String
    Dim DEC_SLNO As String
    Dim DEC_NO As String
    Dim docdte As String
    Dim Type As String
    Dim BQty As String
    Dim ItemCode As String
    Dim Item_Batch As String
    Dim QtyConsum As String
    Dim Qoh As String
    Dim remarks As String
    Dim purtype As String
    Dim itc_doctype As String
    Dim itc_docno As String
    Dim itc_slno As String
    Dim mrptype As String
    Dim Nstrip As Int32
    Dim Npack As Int32
    Dim itn_qty As String
    Dim itn_loose As String
    Dim itn_mrp As String
    Dim Amount As Double
    Dim TotalAmount As Double
    Dim Dsysdate As Date
    Dim stmon As Integer
    Dim _docdte As Date
    Dim ncount As Integer = 0
    Dim flag As Boolean
    ''' <summary>
    ''' Set at the start of every Page_Load from the Type query string. A new page object is created
    ''' for each request, so event handlers see only the value read in the same request.
    ''' </summary>
    Dim pagetype As String
    ''' <summary>
    ''' Header of the document being saved. GetPatientNo sets Ptno, and SaveConsumption fills
    ''' outlet, user, head office, total and the item list before passing it to InsertConsumption.
    ''' It is created fresh per request, so patient validation must run in the same request as the
    ''' save.
    ''' </summary>
    Dim consumptDto As New ReagentConsumptionDto
    ''' <summary>
    ''' Replaced with a new instance for each grid line inside SaveConsumption before being appended
    ''' to consumptDto.
    ''' </summary>
    Dim consumptItmDto As New ReagentItemConsumptionDto

    ''' <summary>
    ''' On first load it fills the header, an empty entry grid, the pharmacy and store defaults and
    ''' the history list, and it sets up the page for stock or patient mode. On every postback it
    ''' fetches the document number again and re-runs the HistoryPatient and DateShow client
    ''' scripts, before the clicked control's handler runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            _genfun.CheckSession()
            ' This is read before the IsPostBack branch so that later handlers in the same
            ' request, such as AddRow, Save and the batch split, can test for patient-wise mode.
            pagetype = Request.QueryString("Type")
            If Not IsPostBack Then
                ' The default history window runs from yesterday to today, in the dd/MM/yyyy
                ' format that GetStoreRequisitionHistory parses back.
                txtFDate.Value = Format(Date.Today.Date.AddDays(-1), "dd/MM/yyyy")
                txtTDate.Value = Format(Date.Today.Date, "dd/MM/yyyy")
                LoadPageInitData()
                LoadStorePharmacyList()
                initializeRepeater()
                GetStoreRequisitionHistory()
                Type = Request.QueryString("Type")
                ' hdnPtstk passes the mode to client script, which reads it after the page loads.
                hdnPtstk.Value = Request.QueryString("Type")
                ' Delete only becomes visible once a saved document is opened from the history
                ' list, or through the direct-delete path.
                deleteButton.Visible = False
                ' Only "P" turns on the patient section and the .hidetd cells. Any other value,
                ' including a missing Type, gives stock consumption and hides them.
                If Type = "P" Then '--P---patientwise
                    ptnDetails.Visible = True
                    titledisplay.InnerHtml = "Patient Wise Consumption <img src='../Img/whiteclose.png' id='btnDialogClose' style='margin-left: 96.5%; background-color: rgb(211, 71, 27);margin-top: -27px;' title='Close' />"
                    _genfun.RunScript(Me, "$('.hidetd').show();", True)
                    txtpt_no.Focus()
                Else
                    titledisplay.InnerHtml = "Stock Consumption <img src='../Img/whiteclose.png' id='btnDialogClose' style='margin-left: 96.5%; background-color: rgb(211, 71, 27); margin-top: -27px;' title='Close' />"
                    _genfun.RunScript(Me, "$('.hidetd').hide();", True)
                End If
                ClientSideJavaScriptExecute()
            Else
                ' Because this runs on every postback, div_docno always shows the number returned
                ' by the data layer for the current request.
                GenDocNo()
                _genfun.RunScript(Me, " HistoryPatient();", True)
                _genfun.RunScript(Me, "DateShow();", False)
            End If

        Catch ex As Exception
            ' The exception is logged with the method name and raw URL and then swallowed, so the
            ' page still renders with whatever state was set before the failure.
            _genfun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Clears anything already buffered and sets the headers for a Word attachment named
    ''' PendingPrerequestList.doc. It then flushes and ends the response, so no further page output
    ''' is sent after the headers.
    ''' </summary>
    Public Sub Checkword()
        Response.Clear()
        Response.Buffer = True
        Response.AppendHeader("content-disposition", "attachment;filename=PendingPrerequestList.doc")
        Response.ContentEncoding = System.Text.Encoding.UTF7
        Response.ContentType = "application/vnd-word"
        Response.Flush()
        Response.End()
    End Sub

    ''' <summary>
    ''' Reads the next consumption document number from the first column of the first row returned
    ''' by GetStockConsumDec_No. A Nothing table, an empty table and a DBNull value all fall back to
    ''' "000001". It is called from load, postback, save, clear and back, so div_docno follows the
    ''' latest number.
    ''' </summary>
    Public Sub GenDocNo()
        Try
            _dt = New IndentBLL().GetStockConsumDec_No("")
            If Not IsNothing(_dt) AndAlso _dt.Rows.Count > 0 Then
                div_docno.InnerText = IIf(IsDBNull(_dt.Rows(0).Item(0)), "000001", _dt.Rows(0).Item(0))
            Else
                div_docno.InnerText = "000001"
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Registers ResetRepeater and keyCodeEnterFocusNext to run in the browser after the response
    ''' loads. This resets client grid state and Enter-key focus movement after a first load or a
    ''' delete.
    ''' </summary>
    Public Sub ClientSideJavaScriptExecute()
        _genfun.RunScript(Me, " ResetRepeater();", False)
        _genfun.RunScript(Me, "keyCodeEnterFocusNext();", False)
    End Sub

    ''' <summary>
    ''' Fills the entry header. The requesting user comes from session, and today's date is
    ''' formatted with the invariant culture so the separators stay as slashes whatever the server
    ''' culture. The outlet name comes from session. The clinic description comes from the first row
    ''' of GetClinic for the session HoCode, so at least one row must come back or the row access
    ''' throws. It then refreshes the document number.
    ''' </summary>
    Public Sub LoadPageInitData()
        Dim dt As DataTable = New DataTable()
        hdnReqtBy.Value = DirectCast(Session("UserName"), String)
        div_date.InnerText = Date.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        div_outlet.InnerText = Session("IndentOutletName")
        dt = New IndentBLL().GetClinic(Session("HoCode"))
        div_clinic.InnerText = dt.Rows.Item(0).Item("Mhc_Desc")

        GenDocNo()

    End Sub

    ''' <summary>
    ''' Binds an empty table so the entry repeater renders only its header and footer. It is used on
    ''' first load, after a save and on Back to discard every entered line.
    ''' </summary>
    Sub initializeRepeater()
        Dim dt As New DataTable
        dt.Columns.Add("slno")
        dt.Columns.Add("ItemSlno")
        dt.Columns.Add("DbSerialNo")
        dt.Columns.Add("ItemCancel")
        dt.Columns.Add("ItemOrder")
        dt.Columns.Add("MedCode")
        dt.Columns.Add("MedName")
        dt.Columns.Add("ReoLevel")
        dt.Columns.Add("ReoQty")
        dt.Columns.Add("Qty")
        dt.Columns.Add("CSSD")

        RptrStoreRequestTable.DataSource = dt
        RptrStoreRequestTable.DataBind()
    End Sub

    ''' <summary>
    ''' Loads saved consumption documents into the history repeater using the filter fields and the
    ''' page mode from the query string. A blank date leaves the matching Date variable at its
    ''' default value. A blank document id leaves TxnSerial as Nothing. A patient filter is first
    ''' normalised through PatientNumberConvert.
    ''' </summary>
    Public Sub GetStoreRequisitionHistory()
        Dim _Patient As New PatientBLL
        Dim Fdate, Tdate, TxnSerial, ptno As String
        ptno = ""
        Type = Request.QueryString("Type")
        Fdate = txtFDate.Value
        Tdate = txtTDate.Value
        Dim FromDate, Todate As Date
        If Not Fdate = "" Then
            _genFun.ConvertToDate(Fdate, FromDate, "dd/MM/yyyy")
        End If
        If Not Tdate = "" Then
            _genFun.ConvertToDate(Tdate, Todate, "dd/MM/yyyy")
        End If
        If Not txtDocId.Value = "" Then
            ' Document ids are zero-padded to six characters to match stored numbers, so "42"
            ' becomes "000042".
            TxnSerial = txtDocId.Value.PadLeft(6, "0"c)
        End If
        If Not txtPatientNo.Value = "" Then
            ptno = _Patient.PatientNumberConvert(txtPatientNo.Value.Trim()).Trim
            _dt = New IndentBLL().GetStockConsumHistory(FromDate, Todate, Type, TxnSerial, ptno)
        Else
            _dt = New IndentBLL().GetStockConsumHistory(FromDate, Todate, Type, TxnSerial, "")
        End If
        ' An empty result binds a new empty table so rows from a previous search are cleared, not
        ' left in view state.
        If _dt.Rows.Count > 0 Then
            RptrStoreReqHistory.DataSource = _dt
            RptrStoreReqHistory.DataBind()
        Else
            RptrStoreReqHistory.DataSource = New DataTable
            RptrStoreReqHistory.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' Reads all pharmacies and all stores. The first code of each list goes into hdnPharCode and
    ''' hdnStoreCode as the default selection. Option markup for each list is accumulated into the
    ''' local strings selectHtml and selectHtml2.
    ''' </summary>
    Public Sub LoadStorePharmacyList()
        Dim _indentBll As New GeneralStoreBLL
        Dim pharmDataReader As DataTableReader
        Dim storeDataReader As DataTableReader
        Dim selectHtml As String
        Dim selectHtml2 As String
        Dim bFirstTime As Boolean = True
        selectHtml = "<select id='Sel_PharmacyList' class='input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext' " +
                    "style='display:none;' tabindex='5'>"
        pharmDataReader = _indentBll.GetAllPharmacies().CreateDataReader
        While pharmDataReader.Read()
            ' bFirstTime marks only the first record, so the hidden default is the first code
            ' returned. It is set back to True before the store loop for the same purpose.
            If bFirstTime = True Then
                hdnPharCode.Value = pharmDataReader.Item("PharmCode")
                bFirstTime = False
            End If
            selectHtml += "<option value='" & pharmDataReader.Item("PharmCode") & "'>" & pharmDataReader.Item("PharmName") & "</option>"
        End While
        selectHtml += "</select>"

        bFirstTime = True
        selectHtml2 = "<select id='Sel_StoreList' class='input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext'" +
                     "style='display:block;' tabindex='6'>"
        storeDataReader = _indentBll.GetAllStores().CreateDataReader
        While storeDataReader.Read()
            If bFirstTime = True Then
                hdnStoreCode.Value = storeDataReader.Item("StoreCode")
                bFirstTime = False
            End If
            selectHtml2 += "<option value='" & storeDataReader.Item("StoreCode") & "'>" & storeDataReader.Item("StoreDesc") & "</option>"
        End While
        selectHtml2 += "</select>"
    End Sub

    ''' <summary>
    ''' Page method called from client script with an item code, returning an HTML table of that
    ''' item's batches for the session outlet. Because it is Shared there is no page instance. It
    ''' creates its own GenFunction and IndentBLL and reads the outlet through
    ''' HttpContext.Current.Session.
    ''' </summary>
    <WebMethod()>
    Public Shared Function BindBatch(itemCode As String) As String
        Dim _genFun As New GenFunction
        Dim _bllIndent As New IndentBLL
        Dim _dt As New DataTable()
        Try
            _genFun.CheckSession()

            _dt = _bllIndent.GetBatchList(itemCode, HttpContext.Current.Session("IndentOutletCode"), "", "", "")

            Dim HtmlData As String
            ' Each batch row carries hidden inputs with the category, item, batch, quantity on
            ' hand, source document type, number and serial, sale percent and batch-required flag.
            ' getItemDetails reads these when the row is clicked.
            If Not IsNothing(_dt) AndAlso _dt.Rows.Count > 0 Then

                HtmlData = "    <table width='100%'  border='0' cellspacing='0' cellpadding='4' class='CommonTable' id='tblIpList' >"
                HtmlData += "    <thead>"
                HtmlData += "      <tr>"
                HtmlData += "        <th>Sl#</th>"
                HtmlData += "        <th>Batch</th>"
                HtmlData += "        <th>Expiry Date</th>"
                HtmlData += "        <th align='right'>QOH</th>"
                HtmlData += "        <th></th>"
                HtmlData += "      </tr>"
                HtmlData += "     </thead>"
                HtmlData += "     <tbody >"
                For i As Integer = 0 To _dt.Rows.Count - 1
                    HtmlData += "<tr title='Click on  the row to select Batch' onclick='getItemDetails(this);' >"
                    HtmlData &= "<td>" & _dt.Rows(i)("lblSlNo")
                    HtmlData += "</td>"

                    HtmlData &= "<td>" & _dt.Rows(i)("batch") & " </td>"
                    HtmlData &= "<td>" & _dt.Rows(i)("Itd_Expdate") & " </td>"
                    HtmlData &= "<td align='right' style='padding-right: 17px;'>" & _dt.Rows(i)("Itn_Qty") & " </td>"

                    HtmlData += "<td>"
                    HtmlData &= "<input type='hidden' id='hdnslno' value='" & _dt.Rows(i)("lblSlNo") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_mcCode' value='" & _dt.Rows(i)("mc_code") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_mcc_desc' value='" & _dt.Rows(i)("mcc_desc") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_it_code' value='" & _dt.Rows(i)("it_code") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_itc_Desc' value='" & _dt.Rows(i)("itc_desc") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_batch' value='" & _dt.Rows(i)("batch") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_qoh' value='" & _dt.Rows(i)("Itn_Qty") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_itcDoctypeval' value='" & _dt.Rows(i)("itc_doctype") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_itcdocnoval' value='" & _dt.Rows(i)("itc_docno") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_itcSlno' value='" & _dt.Rows(i)("itc_slno") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_txper' value='" & _dt.Rows(i)("TXN_SALPER") & "'/>"
                    HtmlData &= "<input type='hidden' id='hdn_mccbatchrqd' value='" & _dt.Rows(i)("mcc_batchrqd") & "'/>"
                    HtmlData += "</td>"
                    HtmlData += "</tr>"
                Next
                HtmlData += "</table>"
            Else
                ' With no rows, or a Nothing table, the caller gets a "not found" message div, so
                ' the method always returns HTML on success.
                HtmlData = "<div style='margin-top:10px' class='cssNoContent'>Item Details Not Found.</div>"
            End If

            Return HtmlData
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' The exception is rethrown after logging, so the client call sees a failure instead
            ' of an empty result.
            Throw
        End Try


    End Function
    ''' <summary>
    ''' Handles the entry grid's commands: AddRow, ClearTxt, EditRow and DeleteRow. Saved lines
    ''' exist in the page only as rendered hidden inputs in each repeater item. AddRow and DeleteRow
    ''' therefore rebuild a DataTable from every item's hdn_* controls and rebind it. The footer
    ''' item holds the fields where a line is typed or edited.
    ''' </summary>
    Protected Sub RptrStoreRequestTable_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptrStoreRequestTable.ItemCommand
        Dim dt As New DataTable()
        Dim dr As DataRow
        Dim SlNo As Integer = 0
        Dim tblItemSlno As Integer = 0

        Try
            dt.Columns.Add("slno")
            dt.Columns.Add("ItemSlno")
            dt.Columns.Add("DbSerialNo")
            dt.Columns.Add("mc_code")
            dt.Columns.Add("mcc_desc")
            dt.Columns.Add("it_code")
            dt.Columns.Add("itc_desc")
            dt.Columns.Add("batch")
            dt.Columns.Add("qoh")
            dt.Columns.Add("qtyconsum")
            dt.Columns.Add("Looseoh")
            dt.Columns.Add("Looseconsum")
            dt.Columns.Add("remarks")
            dt.Columns.Add("itc_doctype")
            dt.Columns.Add("itc_docno")
            dt.Columns.Add("itc_slno")
            dt.Columns.Add("CSSD")
            dt.Columns.Add("item_alias")
            dt.Columns.Add("MCC_BATCHRQD")
            dt.Columns.Add("Itc_Breakable")
            dt.Columns.Add("Itn_Breakqty")
            ' Makes the Select filters below compare item codes, batches and source document
            ' values with exact case.
            dt.CaseSensitive = True
            Select Case e.CommandName
                'click button add
                Case "AddRow"

                    ' In patient-wise mode a line can only be added for a valid patient.
                    ' GetPatientNo also normalises the id and records it on consumptDto.
                    If pagetype = "P" Then
                        If txtpt_no.Text.Trim().Length = 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning','Please enter Patient ID');", False)
                            txtpt_no.Focus()
                            Exit Sub
                        Else

                            If GetPatientNo() = False Then
                                _genFun.RunScript(Me, "ShowError('Warning','Invalid Patient ID');", False)
                                txtpt_no.Focus()
                                Exit Sub
                            End If

                        End If
                    End If

                    Dim item As Control
                    ' The repeater's last child control is the footer item, and its first child is
                    ' the container that FindControl searches. Every footer lookup in this class
                    ' follows this path.
                    item = RptrStoreRequestTable.Controls(RptrStoreRequestTable.Controls.Count - 1).Controls(0)

                    If (CType(item.FindControl("txt_itemalias"), HtmlInputText).Value.Length = 0) Then
                        _genFun.RunScript(Me, "ShowError('Warning','Please select any item code');", False)
                        CType(item.FindControl("txt_itemalias"), HtmlInputText).Focus()

                        _genFun.RunScript(Me, "ResetRepeater()", False)
                        Exit Sub
                    End If

                    If (CType(item.FindControl("txt_MedList"), HtmlInputText).Value.Length = 0) Then
                        _genFun.RunScript(Me, "ShowError('Warning','Please select any item');", False)
                        CType(item.FindControl("txt_MedList"), HtmlInputText).Focus()

                        _genFun.RunScript(Me, "ResetRepeater()", False)
                        Exit Sub
                    End If
                    ' With no batch chosen, the line is not added here. Clicking btSplitByBatch on
                    ' the client instead spreads the requested quantity over the available
                    ' batches.
                    If (CType(item.FindControl("txt_batch"), HtmlInputText).Value.Length = 0 Or CType(item.FindControl("hdnbatch"), HtmlInputHidden).Value.Length = 0) Then
                        _genFun.RunScript(Me, "$('#btSplitByBatch').trigger('click');", True)
                        Exit Sub
                    End If
                    Dim BreakableYN As String = CType(item.FindControl("hdnBreakable"), HtmlInputHidden).Value
                    Dim Breakqty As String = CType(item.FindControl("hdnBreakQty"), HtmlInputHidden).Value

                    ' A non-breakable item needs a whole quantity. A breakable item accepts a
                    ' whole quantity, a loose quantity or both, but rejects both being empty or
                    ' "0".
                    If BreakableYN = "N" Then
                        If CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value = "" Or CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value = "0" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Please enter Qty');", False)
                            CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value = ""
                            CType(item.FindControl("txtQtyConsum"), HtmlInputText).Focus()
                            _genFun.RunScript(Me, "ResetRepeater()", False)
                            Exit Sub
                        End If
                    Else
                        If (CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value = "" Or CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value = "0") And (CType(item.FindControl("txtLooseConsum"), HtmlInputText).Value = "" Or CType(item.FindControl("txtLooseConsum"), HtmlInputText).Value = "0") Then
                            _genFun.RunScript(Me, "ShowError('Warning','Please enter Qty/Loose');", False)
                            CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value = ""
                            CType(item.FindControl("txtQtyConsum"), HtmlInputText).Focus()
                            _genFun.RunScript(Me, "ResetRepeater()", False)
                            Exit Sub
                        End If
                    End If
                    Dim ItemQty As String = CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value
                    Dim ItemOH As String = CType(item.FindControl("txt_Qoh"), HtmlInputText).Value
                    Dim balQoh As Double
                    ' balQoh is the number of whole units left in the batch after this line. For
                    ' example, on-hand 5 with quantity 3 leaves 2. The loose checks below use it
                    ' to decide whether a pack is still available to break.
                    balQoh = Val(ItemOH) - Val(ItemQty)
                    ' The on-hand limit is enforced only when a batch is shown in the footer.
                    If Val(ItemQty) > Val(ItemOH) And CType(item.FindControl("txt_batch"), HtmlInputText).Value.Length > 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Consumption Qty cannot be greater than Qty on hand ');", False)
                        CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value = ""
                        CType(item.FindControl("txtQtyConsum"), HtmlInputText).Focus()
                        _genFun.RunScript(Me, "ResetRepeater()", False)
                        Exit Sub
                    End If
                    Dim LooseQty As String = CType(item.FindControl("txtLooseConsum"), HtmlInputText).Value
                    Dim Loosevalue As String = CType(item.FindControl("txt_Looseoh"), HtmlInputText).Value
                    ' Loose quantities are checked in three steps. More than the break quantity is
                    ' rejected, for example loose 12 with break quantity 10. If loose stock is on
                    ' hand, the request cannot exceed it. With no loose stock, loose units must
                    ' come from breaking a pack, so they are rejected when balQoh is 0: on-hand 5,
                    ' quantity 5 and loose 2 fails here.
                    If BreakableYN = "Y" And Val(LooseQty) > 0 Then
                        If Val(LooseQty) > Val(Breakqty) Then
                            CType(item.FindControl("txtLooseConsum"), HtmlInputText).Value = ""
                            CType(item.FindControl("txtLooseConsum"), HtmlInputText).Focus()
                            _genFun.RunScript(Me, "ShowError('Warning','Consumption Loose Qty should be less than or equal to Breakable Qty');", False)
                            Exit Sub
                        ElseIf Val(Loosevalue) > 0 Then
                            If Val(LooseQty) > Val(Loosevalue) Then
                                _genFun.RunScript(Me, "ShowError('Warning','Consumption Loose Qty cannot be greater than Loose Qty on hand ');", False)
                                CType(item.FindControl("txtLooseConsum"), HtmlInputText).Value = ""
                                CType(item.FindControl("txtLooseConsum"), HtmlInputText).Focus()
                                _genFun.RunScript(Me, "ResetRepeater()", False)
                                Exit Sub
                            End If
                        ElseIf Val(balQoh) = 0 Then
                            _genFun.RunScript(Me, "ShowError('Warning','Consumption Loose Qty cannot be greater than Qty on hand ');", False)
                            CType(item.FindControl("txtLooseConsum"), HtmlInputText).Value = ""
                            CType(item.FindControl("txtLooseConsum"), HtmlInputText).Focus()
                            _genFun.RunScript(Me, "ResetRepeater()", False)
                            Exit Sub
                        End If

                    End If
                    item = Nothing
                    ' Rebuilds the current lines in display order and renumbers slno from 1.
                    ' tblItemSlno ends up holding the last line's ItemSlno, which numbers a new
                    ' line.
                    With RptrStoreRequestTable
                        dt.Clear()
                        For i As Integer = 0 To _
                        .Items.Count - 1
                            dr = dt.NewRow()
                            SlNo = SlNo + 1
                            dr("slno") = SlNo
                            dr("ItemSlno") = CType(.Items(i).FindControl("hdnItemId"), HtmlInputHidden).Value
                            dr("DbSerialNo") = CType(.Items(i).FindControl("hdnDBSerialNo"), HtmlInputHidden).Value

                            dr("mc_code") = CType(.Items(i).FindControl("hdn_mc_code"), HtmlInputHidden).Value
                            dr("mcc_desc") = CType(.Items(i).FindControl("hdn_mcc_desc"), HtmlInputHidden).Value
                            dr("it_code") = CType(.Items(i).FindControl("hdn_it_code"), HtmlInputHidden).Value
                            dr("itc_desc") = CType(.Items(i).FindControl("hdn_itc_desc"), HtmlInputHidden).Value
                            dr("batch") = CType(.Items(i).FindControl("hdn_batch"), HtmlInputHidden).Value
                            dr("qoh") = CType(.Items(i).FindControl("hdn_qoh"), HtmlInputHidden).Value
                            dr("Looseoh") = CType(.Items(i).FindControl("hdn_Looseoh"), HtmlInputHidden).Value
                            dr("qtyconsum") = CType(.Items(i).FindControl("hdn_qtyConsum"), HtmlInputHidden).Value
                            dr("Looseconsum") = CType(.Items(i).FindControl("hdn_LooseConsum"), HtmlInputHidden).Value
                            dr("remarks") = CType(.Items(i).FindControl("hdn_remarks"), HtmlInputHidden).Value
                            dr("itc_doctype") = CType(.Items(i).FindControl("HDN_DOCTYPE"), HtmlInputHidden).Value
                            dr("itc_docno") = CType(.Items(i).FindControl("hdn_docno"), HtmlInputHidden).Value
                            dr("itc_slno") = CType(.Items(i).FindControl("hdn_itcslno"), HtmlInputHidden).Value
                            dr("Itc_Breakable") = CType(.Items(i).FindControl("hdn_Breakable"), HtmlInputHidden).Value
                            dr("Itn_Breakqty") = CType(.Items(i).FindControl("hdn_BreakQty"), HtmlInputHidden).Value
                            dr("CSSD") = CType(.Items(i).FindControl("hdn_CSSD"), HtmlInputHidden).Value
                            dr("item_alias") = CType(.Items(i).FindControl("hdn_itemcode"), HtmlInputHidden).Value 'hidden item code
                            Dim batchname As String = CType(.Items(i).FindControl("lblBatchName"), Label).Text
                            ' For existing lines the batch-required flag is derived from whether a
                            ' batch name is displayed.
                            If batchname = "" Then
                                dr("MCC_BATCHRQD") = "N"
                            Else
                                dr("MCC_BATCHRQD") = "Y"
                            End If

                            tblItemSlno = dr("ItemSlno")
                            dt.Rows.Add(dr)
                        Next
                    End With
                    ' The footer is looked up again because the earlier reference was released.
                    item = RptrStoreRequestTable.Controls(RptrStoreRequestTable.Controls.Count - 1).Controls(0)
                    ' If hidFootItemSlno matches an existing line, the footer was filled by
                    ' EditRow. That line's own row is then taken and updated in place, and no new
                    ' row is created.
                    If dt.Select("ItemSlno='" + CType(item.FindControl("hidFootItemSlno"), HtmlInputHidden).Value + "'").Count <> 0 Then
                        dr = dt.Select("ItemSlno='" + CType(item.FindControl("hidFootItemSlno"), HtmlInputHidden).Value + "'").FirstOrDefault
                    Else
                        ' A new line whose item, batch and source document type, number and serial
                        ' match an existing line is rejected as a duplicate. Otherwise the row
                        ' gets the next slno and an ItemSlno one past the last line's, for example
                        ' 3 becomes 4.
                        If dt.Select("it_code='" + CType(item.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value + "' and Batch='" + CType(item.FindControl("hdnbatch"), HtmlInputHidden).Value + "' and itc_slno='" + CType(item.FindControl("hdnitcslno"), HtmlInputHidden).Value + "' and itc_docno='" + CType(item.FindControl("hdndocno"), HtmlInputHidden).Value + "' and itc_doctype='" + CType(item.FindControl("hdnDoctype"), HtmlInputHidden).Value + "'").Count = 0 Then
                            dr = dt.NewRow()
                            SlNo = SlNo + 1
                            dr("SlNo") = SlNo
                            dr("ItemSlno") = tblItemSlno + 1
                        Else
                            _genFun.RunScript(Me, "ShowError('Warning','Request already added');", False)
                            CType(item.FindControl("txt_MedList"), HtmlInputText).Focus()
                            _genFun.RunScript(Me, "ResetRepeater()", False)

                            Exit Sub
                        End If
                    End If
                    dr("mc_code") = CType(item.FindControl("hdnmc_code"), HtmlInputHidden).Value
                    dr("mcc_desc") = CType(item.FindControl("hdnmcc_desc"), HtmlInputHidden).Value
                    dr("it_code") = CType(item.FindControl("hdnit_code"), HtmlInputHidden).Value
                    dr("itc_desc") = CType(item.FindControl("hdnitc_desc"), HtmlInputHidden).Value
                    dr("batch") = CType(item.FindControl("hdnbatch"), HtmlInputHidden).Value
                    dr("qoh") = CType(item.FindControl("hdnqoh"), HtmlInputHidden).Value
                    ' Val turns blank or non-numeric text into 0, so an empty whole or loose field
                    ' is stored as 0.
                    dr("qtyconsum") = Val(CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value)
                    dr("Looseoh") = CType(item.FindControl("hdnLooseoh"), HtmlInputHidden).Value
                    dr("Looseconsum") = Val(CType(item.FindControl("txtLooseConsum"), HtmlInputText).Value)
                    dr("remarks") = CType(item.FindControl("txtremarls"), HtmlInputText).Value
                    dr("itc_doctype") = CType(item.FindControl("hdnDoctype"), HtmlInputHidden).Value
                    dr("itc_docno") = CType(item.FindControl("hdndocno"), HtmlInputHidden).Value
                    dr("itc_slno") = CType(item.FindControl("hdnitcslno"), HtmlInputHidden).Value
                    dr("Itc_Breakable") = CType(item.FindControl("hdnBreakable"), HtmlInputHidden).Value
                    dr("Itn_Breakqty") = CType(item.FindControl("hdnBreakQty"), HtmlInputHidden).Value
                    dr("DbSerialNo") = CType(item.FindControl("hidFooterDbSerialNo"), HtmlInputHidden).Value
                    dr("CSSD") = CType(item.FindControl("hdnCSSD"), HtmlInputHidden).Value
                    dr("item_alias") = CType(item.FindControl("hdnFooteritcode"), HtmlInputHidden).Value
                    Dim BatchRequiredYN As String = CType(item.FindControl("hdnBatchRequired"), HtmlInputHidden).Value.Trim
                    If BatchRequiredYN = "Y" Then
                        dr("MCC_BATCHRQD") = "Y"
                    Else
                        dr("MCC_BATCHRQD") = "N"
                    End If
                    ' The row is added only when no line with this item and batch exists. An
                    ' edited line already belongs to dt, so this check finds it and skips the add,
                    ' and its fields have already been changed in place above.
                    If dt.Select("it_code='" + CType(item.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value + "' and Batch='" + CType(item.FindControl("hdnbatch"), HtmlInputHidden).Value + "'").Count = 0 Then
                        dt.Rows.Add(dr)
                    End If
                    item = Nothing
                    _genFun.RunScript(Me, "disableReqFromList();", False)
                    dt.AcceptChanges()

                    RptrStoreRequestTable.DataSource = dt
                    RptrStoreRequestTable.DataBind()
                    ' After rebinding, focus returns to the item name box in the new footer so the
                    ' next item can be typed.
                    RptrStoreRequestTable.Controls(RptrStoreRequestTable.Controls.Count - 1).Controls(0).FindControl("txt_MedList").Focus()

                ' Empties every visible and hidden footer field so the next entry starts with no
                ' leftover item, batch, quantity or source document values.
                Case "ClearTxt"
                    Dim item As Control
                    item = RptrStoreRequestTable.Controls(RptrStoreRequestTable.Controls.Count - 1).Controls(0)
                    CType(item.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("txt_MedCat"), HtmlInputText).Value = ""
                    CType(item.FindControl("hdnFooterMedCatCode"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("txt_MedList"), HtmlInputText).Value = ""
                    CType(item.FindControl("txt_batch"), HtmlInputText).Value = ""
                    CType(item.FindControl("txt_Qoh"), HtmlInputText).Value = ""
                    CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value = ""
                    CType(item.FindControl("txt_Looseoh"), HtmlInputText).Value = ""
                    CType(item.FindControl("txtLooseConsum"), HtmlInputText).Value = ""
                    CType(item.FindControl("txtremarls"), HtmlInputText).Value = ""
                    CType(item.FindControl("hdnslno"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnmc_code"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnmcc_desc"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnit_code"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnitc_desc"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnbatch"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnqoh"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnqtyConsum"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnLooseoh"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnLooseConsum"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnremarks"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnDoctype"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdndocno"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnitcslno"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnCSSD"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("txt_itemalias"), HtmlInputText).Value = ""
                    CType(item.FindControl("hdnFooteritcode"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnBreakable"), HtmlInputHidden).Value = ""
                    CType(item.FindControl("hdnBreakQty"), HtmlInputHidden).Value = ""
                    item = Nothing
                ' Finds the line whose hdnItemId equals the command argument and copies all its
                ' values into the footer fields. It also sets hidFootItemSlno so a following
                ' AddRow updates that line and does not add a new one. The grid is not rebound, so
                ' the line stays visible while it is edited.
                Case "EditRow"

                    With RptrStoreRequestTable
                        dt.Clear()
                        For i As Integer = 0 To RptrStoreRequestTable.Items.Count - 1

                            If e.CommandArgument = CType(.Items(i).FindControl("hdnItemId"), HtmlInputHidden).Value Then

                                Dim footitem As Control
                                footitem = RptrStoreRequestTable.Controls(RptrStoreRequestTable.Controls.Count - 1).Controls(0)
                                CType(footitem.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdnItemId"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnslno"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_slno"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnmc_code"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_mc_code"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnmcc_desc"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_mcc_desc"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_it_code"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnit_code"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_it_code"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnitc_desc"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_itc_desc"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnbatch"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_batch"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnqoh"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_qoh"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnqtyConsum"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_qtyConsum"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnLooseoh"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_Looseoh"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnLooseConsum"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_LooseConsum"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnremarks"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_remarks"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnDoctype"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("HDN_DOCTYPE"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdndocno"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_docno"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnitcslno"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_itcslno"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnBreakable"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_Breakable"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnBreakQty"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_BreakQty"), HtmlInputHidden).Value
                                CType(footitem.FindControl("txt_MedCat"), HtmlInputText).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_mcc_desc"), HtmlInputHidden).Value
                                CType(footitem.FindControl("txt_MedList"), HtmlInputText).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_itc_desc"), HtmlInputHidden).Value
                                CType(footitem.FindControl("txt_batch"), HtmlInputText).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_batch"), HtmlInputHidden).Value
                                CType(footitem.FindControl("txt_Qoh"), HtmlInputText).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_qoh"), HtmlInputHidden).Value
                                CType(footitem.FindControl("txtQtyConsum"), HtmlInputText).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_qtyConsum"), HtmlInputHidden).Value
                                CType(footitem.FindControl("txt_Looseoh"), HtmlInputText).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_Looseoh"), HtmlInputHidden).Value
                                CType(footitem.FindControl("txtLooseConsum"), HtmlInputText).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_LooseConsum"), HtmlInputHidden).Value
                                CType(footitem.FindControl("txtremarls"), HtmlInputText).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_remarks"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnCSSD"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_CSSD"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnFooteritcode"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_itemcode"), HtmlInputHidden).Value
                                CType(footitem.FindControl("txt_itemalias"), HtmlInputText).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdn_itemcode"), HtmlInputHidden).Value
                                CType(footitem.FindControl("hdnBatchRequired"), HtmlInputHidden).Value = CType(RptrStoreRequestTable.Items(i).FindControl("hdnBatchReqd"), HtmlInputHidden).Value
                                footitem = Nothing
                            End If
                        Next
                    End With
                ' Rebuilds every line except the one whose hdnItemId equals the command argument.
                ' slno comes from the count of rows kept so far, so the remaining lines renumber
                ' without gaps. Deleting the second of three leaves slno 1 and 2, while ItemSlno
                ' values stay unchanged.
                Case "DeleteRow"
                    'Removes the Row having the CommandArgument value equal to itemslno 
                    With RptrStoreRequestTable
                        dt.Clear()
                        For i As Integer = 0 To RptrStoreRequestTable.Items.Count - 1
                            dr = dt.NewRow()
                            dr("slno") = dt.Rows.Count + 1
                            dr("ItemSlno") = CType(.Items(i).FindControl("hdnItemId"), HtmlInputHidden).Value
                            dr("DbSerialNo") = CType(.Items(i).FindControl("hdnDBSerialNo"), HtmlInputHidden).Value
                            dr("mc_code") = CType(.Items(i).FindControl("hdn_mc_code"), HtmlInputHidden).Value
                            dr("mcc_desc") = CType(.Items(i).FindControl("hdn_mcc_desc"), HtmlInputHidden).Value
                            dr("it_code") = CType(.Items(i).FindControl("hdn_it_code"), HtmlInputHidden).Value
                            dr("itc_desc") = CType(.Items(i).FindControl("hdn_itc_desc"), HtmlInputHidden).Value
                            dr("batch") = CType(.Items(i).FindControl("hdn_batch"), HtmlInputHidden).Value
                            dr("qoh") = CType(.Items(i).FindControl("hdn_qoh"), HtmlInputHidden).Value
                            dr("qtyconsum") = CType(.Items(i).FindControl("hdn_qtyConsum"), HtmlInputHidden).Value
                            dr("Looseoh") = CType(.Items(i).FindControl("hdn_Looseoh"), HtmlInputHidden).Value
                            dr("Looseconsum") = CType(.Items(i).FindControl("hdn_LooseConsum"), HtmlInputHidden).Value
                            dr("remarks") = CType(.Items(i).FindControl("hdn_remarks"), HtmlInputHidden).Value
                            dr("itc_doctype") = CType(.Items(i).FindControl("HDN_DOCTYPE"), HtmlInputHidden).Value
                            dr("itc_docno") = CType(.Items(i).FindControl("hdn_docno"), HtmlInputHidden).Value
                            dr("itc_slno") = CType(.Items(i).FindControl("hdn_itcslno"), HtmlInputHidden).Value
                            dr("Itc_Breakable") = CType(.Items(i).FindControl("hdn_Breakable"), HtmlInputHidden).Value
                            dr("Itn_Breakqty") = CType(.Items(i).FindControl("hdn_BreakQty"), HtmlInputHidden).Value
                            dr("CSSD") = CType(.Items(i).FindControl("hdn_CSSD"), HtmlInputHidden).Value
                            dr("item_alias") = CType(.Items(i).FindControl("hdn_itemcode"), HtmlInputHidden).Value

                            If CType(.Items(i).FindControl("hdnItemId"), HtmlInputHidden).Value <> e.CommandArgument.ToString Then
                                dt.Rows.Add(dr)
                            End If
                            ' The flag is written after the row was added, which still changes the
                            ' same row object held by the table.
                            Dim BatchRequiredYN As String = CType(.Items(i).FindControl("hdnBatchReqd"), HtmlInputHidden).Value.Trim
                            If BatchRequiredYN = "Y" Then
                                dr("MCC_BATCHRQD") = "Y"
                            Else
                                dr("MCC_BATCHRQD") = "N"
                            End If
                        Next
                    End With
                    dt.AcceptChanges()
                    RptrStoreRequestTable.DataSource = dt
                    RptrStoreRequestTable.DataBind()
            End Select
            ' Reached after any command that did not exit early, so the client grid is reset after
            ' every successful add, clear, edit or delete.
            _genFun.RunScript(Me, " ResetRepeater();", False)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the patient in patient mode and requires at least one line, then saves through
    ''' SaveConsumption. On success it resets the page for a new document and asks whether to print.
    ''' A failed save shows an error and keeps the entered lines.
    ''' </summary>
    Protected Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        Try

            If pagetype = "P" Then
                If txtpt_no.Text.Trim().Length = 0 Then
                    _genFun.RunScript(Me, "ShowError('Warning','Please enter Patient ID');", False)
                    txtpt_no.Focus()
                    Exit Sub
                Else

                    If GetPatientNo() = False Then
                        div_patientName.InnerText = ""
                        _genFun.RunScript(Me, "ShowError('Warning','Invalid Patient ID');", False)
                        txtpt_no.Focus()
                        Exit Sub
                    End If

                End If
            End If
            Dsysdate = Date.Now

            If RptrStoreRequestTable.Items.Count = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Please add any item');", False)
                Exit Sub
            End If
            ' Saving happens only in stock mode (no Type) or patient mode. Any other Type value
            ' passes validation, but nothing is saved and no message is shown.
            If pagetype = "" Or pagetype = "P" Then
                If SaveConsumption() = True Then
                    initializeRepeater()
                    GenDocNo()
                    _genFun.RunScript(Me, "ShowError('Info','Data Saved');", False)
                    ' "Print" tells MsgButton_Click, which runs when the user answers the dialog,
                    ' to click btnPrint. hdnSerial already holds the new document's serial set by
                    ' SaveConsumption.
                    hdnActionState.Value = "Print"
                    _genFun.RunScript(Me, "UserMsgBox('Do you want to print ?','Print Confirmation')", False)
                    GetStoreRequisitionHistory()
                    LoadPageInitData()
                    Clear()
                Else
                    _genFun.RunScript(Me, "ShowError('Error','Error cannot saved');", False)
                End If

            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Empties the patient id and name and refreshes the document number so the page is ready for
    ''' another entry.
    ''' </summary>
    Public Sub Clear()
        txtpt_no.Text = ""
        div_patientName.InnerText = ""
        GenDocNo()
    End Sub
    ''' <summary>
    ''' For a non-empty serial it stores the type and serial in hidden fields and registers a
    ''' browser confirm that clicks btnPrint. For an empty serial an empty script is registered
    ''' under the same key.
    ''' </summary>
    Private Sub ShowPopUp(ByVal nSerialNo As String, ByVal Type As String)
        Dim sLogic As String = ""
        If nSerialNo.Length > 0 Then
            hdntype.Value = Type
            hdnSerial.Value = nSerialNo
            sLogic = "var cnfm=confirm('Do you want to print ?'); if (cnfm) { $('#btnPrint').trigger('click'); } "
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ShowAlert", sLogic, True)
    End Sub
    ''' <summary>
    ''' Single server target for the confirmation dialog, whose meaning is set earlier in
    ''' hdnActionState. "Cancel" deletes the document in hddecslno and refreshes the history.
    ''' "Print" triggers btnPrint for the serial already held in hdnSerial.
    ''' </summary>
    Protected Sub MsgButton_Click(sender As Object, e As EventArgs) Handles MsgButton.Click
        If hdnActionState.Value = "Cancel" Then
            ' DeleteDirec marks a delete started from an opened document through
            ' deleteButton_Click, not from the history list, so the Back button is offered.
            If hdnConformtn.Value = "DeleteDirec" Then
                BackButton.Visible = True
            End If

            If DeleteConsumptionCheck(hddecslno.Value) Then
                GetStoreRequisitionHistory()
                _genFun.RunScript(Me, "ShowError('Info','Data deleted successfully');", False)
                _genFun.RunScript(Me, "ChagePageView();", True)
            Else
                _genFun.RunScript(Me, "ShowError('Info','Cannot Cancelled');", False)
            End If
        End If
        If hdnActionState.Value = "Print" Then
            _genFun.RunScript(Me, "$('#btnPrint').trigger('click');", True)
        End If
    End Sub
    ''' <summary>
    ''' Passes the serial to the data layer and returns its success flag unchanged.
    ''' </summary>
    Public Function UpdateLastSlno(ByVal DEC_SLNO As String) As Boolean

        Dim success As Boolean = New IndentBLL().UpdateLastSlno(DEC_SLNO)
        Return success

    End Function
    ''' <summary>
    ''' Writes the message into #divMessage and shows it, or empties and hides the element for an
    ''' empty message. When auto-hide is on it fades out after 4000 ms.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim sScript As String
        If (sMessage = "") Then
            sScript = "$('#divMessage').html('').hide();"
        Else
            sScript = "$('#divMessage').html('" + sMessage + "');" +
                "$('#divMessage').show();"
            If (bAutoHide = True) Then
                sScript += "$('#divMessage').delay(4000).fadeOut('slow');"
            End If
        End If
        ' The key combines the current time with a random number so that several messages
        ' registered in one request get distinct keys. Otherwise a repeated key would make later
        ' registrations be ignored.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(500), sScript, True)
    End Sub
    Protected Sub txtpt_no_TextChanged(sender As Object, e As EventArgs) Handles txtpt_no.TextChanged

    End Sub
    ''' <summary>
    ''' The command argument is the document serial. It is put on btnPrint's data-code attribute and
    ''' in hdnSerial so a later print targets this document.
    ''' </summary>
    Protected Sub RptrStoreReqHistory_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptrStoreReqHistory.ItemCommand
        Try
            Dim slno As String = e.CommandArgument
            btnPrint.Attributes.Add("data-code", e.CommandArgument.ToString())
            hdnSerial.Value = e.CommandArgument
            Select Case e.CommandName
                ' Loads the saved lines into the entry grid for viewing and locks the patient box.
                ' Delete is shown unless the first row reports reqcancel "Y". The header date and
                ' number come from the first row, with DBNull shown as empty text.
                Case "EditRow"
                    deleteButton.Visible = True
                    txtpt_no.Enabled = False
                    _dt = New IndentBLL().GetHistoryDetails(slno)
                    hdnSerial.Value = slno
                    If _dt.Rows.Count > 0 Then
                        RptrStoreRequestTable.DataSource = _dt
                        RptrStoreRequestTable.DataBind()
                        If _dt.Rows(0)("reqcancel") = "Y" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Already cancelled');", False)
                            deleteButton.Visible = False
                        End If
                        div_date.InnerText = IIf(IsDBNull(_dt.Rows(0)("ded_date")), "", _dt.Rows(0)("ded_date"))
                        div_docno.InnerText = IIf(IsDBNull(_dt.Rows(0)("dec_no")), "", _dt.Rows(0)("dec_no"))
                        Type = Request.QueryString("Type")
                        hdntype.Value = Type
                        ' In patient mode the document's patient number and name are fetched and
                        ' displayed. The code reads the first row without checking that one was
                        ' returned.
                        If Type = "P" Then
                            _dt = New IndentBLL().GetPatientDetails(slno)
                            div_patientName.Visible = True
                            txtpt_no.Text = IIf(IsDBNull(_dt.Rows(0)("pt_no")), "", _dt.Rows(0)("pt_no"))
                            div_patientName.InnerText = IIf(IsDBNull(_dt.Rows(0)("ptc_ptname")), "", _dt.Rows(0)("ptc_ptname"))
                        End If


                        ' Hides .hide and .img elements and calls setBtn, which switches the
                        ' client into view mode for the opened document.
                        _genFun.RunScript(Me, "$('.hide').hide();", True)
                        _genFun.RunScript(Me, "$('.img').hide();", True)
                        _genFun.RunScript(Me, "setBtn();", False)
                    End If

                ' Checks the document's status before offering deletion. CANCELD means already
                ' cancelled and CANNOT means the monthly stock is processed. DO stores "Cancel"
                ' and the serial so the confirmation dialog's MsgButton_Click performs the delete.
                ' OPEN reports a missing open date. A Nothing status is an error, and any other
                ' value shows no message.
                Case "DeleteRow"
                    _dt = New IndentBLL().GetHistoryDetails(slno)
                    hdnSerial.Value = slno
                    Dim status = New IndentBLL().CheckingConsumptionStatus(slno)
                    If Not IsNothing(status) Then
                        If status = "CANCELD" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Already Cancelled');", True)
                        ElseIf status = "CANNOT" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Monthly stock processed, Cannot do cancel');", True)
                        ElseIf status = "DO" Then
                            hdnActionState.Value = "Cancel"
                            hddecslno.Value = slno
                            _genFun.RunScript(Me, "UserMsgBox('Do you want to delete ?','Confirmation');", False)
                        ElseIf status = "OPEN" Then
                            _genFun.RunScript(Me, "ShowError('Warning','Open date is null.');", True)
                        End If
                    Else
                        _genFun.RunScript(Me, "ShowError('Error','Error occured cannot check');", False)
                    End If
                    _genFun.RunScript(Me, "$('.hide').hide();ChagePageView();", False)
                    ' The history list is reloaded whatever the status outcome.
                    GetStoreRequisitionHistory()
            End Select
            Dim _dtMenuData As DataTable = New MenuBLL().GetUserMenuData(Session("hoCode"), Session("UserCode"), Session("UserName"), "IT", "S", "")
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Returns from a viewed document to a blank new-entry state. It unlocks the patient box,
    ''' restores the default history filters, reloads history, header and an empty grid, and hides
    ''' Delete. Client scripts then switch back to the load-time view.
    ''' </summary>
    Protected Sub BackButton_ServerClick(sender As Object, e As EventArgs) Handles BackButton.ServerClick
        txtpt_no.Enabled = True
        txtFDate.Value = Format(Date.Today.Date.AddDays(-1), "dd/MM/yyyy")
        txtTDate.Value = Format(Date.Today.Date, "dd/MM/yyyy")
        txtDocId.Value = ""
        txtPatientNo.Value = ""
        txtPatientNo.Focus()
        GetStoreRequisitionHistory()
        LoadPageInitData()
        initializeRepeater()
        GenDocNo()
        txtpt_no.Focus()
        deleteButton.Visible = False
        GetStoreRequisitionHistory()
        _genFun.RunScript(Me, "changeToPageLoadView(); HistoryPatient();", True)

    End Sub

    ''' <summary>
    ''' Checks the typed patient id. A blank or unknown id clears the name and refocuses the id box.
    ''' A valid id moves focus to the item category field in the grid footer, through both client
    ''' script and server-side Focus.
    ''' </summary>
    Protected Sub btnsearch_Click(sender As Object, e As EventArgs) Handles btnsearch.Click
        If txtpt_no.Text.Trim().Length = 0 Then
            div_patientName.InnerText = ""
            _genFun.RunScript(Me, "ShowError('Warning',' Please enter Patient ID');$('#txtpt_no').focus();", True)
            _genFun.RunScript(Me, " $('#txtpt_no').focus(); ", True)
            Exit Sub
        Else
            If GetPatientNo() = False Then
                div_patientName.InnerText = ""
                _genFun.RunScript(Me, "ShowError('Warning','Invalid Patient ID');$('#txtpt_no').focus();", True)
                _genFun.RunScript(Me, " $('#txtpt_no').focus(); ", True)
                Exit Sub
            Else

                _genFun.RunScript(Me, "$('#RptrStoreRequestTable_txt_MedCat').focus();", True)
                Dim item As Control
                item = RptrStoreRequestTable.Controls(RptrStoreRequestTable.Controls.Count - 1).Controls(0)
                CType(item.FindControl("txt_MedCat"), HtmlInputText).Focus()
                item = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the normalised form of the entered patient id into the history filter field.
    ''' </summary>
    Protected Sub searchbtn_Click(sender As Object, e As EventArgs) Handles searchbtn.Click
        Dim _patient As New PatientBLL
        txtPatientNo.Value = _patient.PatientNumberConvert(txtpt_no.Text.Trim())
    End Sub

    ''' <summary>
    ''' Normalises the typed id and looks up the patient name, which is shown either way. A blank or
    ''' whitespace-only name means the patient is invalid. On success the textbox is rewritten with
    ''' the normalised id and consumptDto.Ptno is set, which SaveConsumption later sends with the
    ''' document.
    ''' </summary>
    Function GetPatientNo() As Boolean
        Dim _patient As New PatientBLL
        Dim PatientID As String = ""
        PatientID = _patient.PatientNumberConvert(txtpt_no.Text.Trim()).Trim
        div_patientName.InnerText = New IndentBLL().GetPatientName(PatientID)
        If div_patientName.InnerText.Trim = "" Then
            Return False
        Else
            txtpt_no.Text = PatientID
            consumptDto.Ptno = Trim(txtpt_no.Text)
            Return True
        End If

    End Function
    ''' <summary>
    ''' Turns every grid line into an item DTO with its price and amount, totals them on the header
    ''' and inserts the whole document in one call. Each line's stock record is looked up by item,
    ''' batch, document type, document number and serial. A line with no record returns False before
    ''' InsertConsumption, so nothing is saved.
    ''' </summary>
    Public Function SaveConsumption() As Boolean
        Try
            With RptrStoreRequestTable
                For i As Integer = 0 To RptrStoreRequestTable.Items.Count - 1
                    consumptItmDto = New ReagentItemConsumptionDto
                    ' The header's outlet, user and head office come from session. They are
                    ' reassigned on every pass with the same values.
                    consumptDto.ReAgConspOuCode = Session("IndentOutletCode")
                    consumptDto.ReAgConspUsCode = Session("UserCode")
                    consumptDto.ReAgConspHoCode = Session("HoCode")
                    consumptItmDto.ReAgConspItCode = CType(.Items(i).FindControl("hdn_it_code"), HtmlInputHidden).Value
                    consumptItmDto.ReAgConspBatch = CType(.Items(i).FindControl("hdn_batch"), HtmlInputHidden).Value
                    consumptItmDto.ReAgConspDocType = CType(.Items(i).FindControl("HDN_DOCTYPE"), HtmlInputHidden).Value
                    consumptItmDto.ReAgConspDocNo = CType(.Items(i).FindControl("hdn_docno"), HtmlInputHidden).Value
                    consumptItmDto.ReAgConspItcSlno = CType(.Items(i).FindControl("hdn_itcslno"), HtmlInputHidden).Value
                    _dt.Clear()
                    _dt = New IndentBLL().GetStockConsumPhamedDetails(consumptItmDto.ReAgConspItCode, consumptItmDto.ReAgConspBatch,
                                                                          consumptItmDto.ReAgConspDocType, consumptItmDto.ReAgConspDocNo, consumptItmDto.ReAgConspItcSlno)
                    If Not IsNothing(_dt) And _dt.Rows.Count > 0 Then
                        consumptItmDto.ReAgConspQty = Val(CType(.Items(i).FindControl("hdn_qtyConsum"), HtmlInputHidden).Value)
                        consumptItmDto.ReAgConspLoose = Val(CType(.Items(i).FindControl("hdn_LooseConsum"), HtmlInputHidden).Value)
                        ' DBNull stock values fall back to purchase and MRP type "", MRP 0, and
                        ' strip and pack 1, so the divisions below never divide by a null.
                        consumptItmDto.ReAgConspPurType = IIf(IsDBNull(_dt.Rows(0).Item("itc_purtype")), "", _dt.Rows(0).Item("itc_purtype"))
                        consumptItmDto.ReAgConspmrPRate = IIf(IsDBNull(_dt.Rows(0).Item("ITN_MRP")), 0, _dt.Rows(0).Item("ITN_MRP"))
                        consumptItmDto.ReAgConspmrPTyp = IIf(IsDBNull(_dt.Rows(0).Item("itc_mrptype")), "", _dt.Rows(0).Item("itc_mrptype"))
                        consumptItmDto.ReAgConspStrip = IIf(IsDBNull(_dt.Rows(0).Item("ITN_STRIP")), 1, _dt.Rows(0).Item("ITN_STRIP"))
                        consumptItmDto.ReAgConspPack = IIf(IsDBNull(_dt.Rows(0).Item("itn_pack")), 1, _dt.Rows(0).Item("itn_pack"))
                        consumptItmDto.ReAgConspQLoose = Val(CType(.Items(i).FindControl("hdn_Looseoh"), HtmlInputHidden).Value)
                        consumptItmDto.ReAgConspQQty = CType(.Items(i).FindControl("hdn_qoh"), HtmlInputHidden).Value
                        consumptItmDto.ReAgConspRemarks = CType(.Items(i).FindControl("hdn_remarks"), HtmlInputHidden).Value
                    Else
                        Return False
                    End If
                    consumptItmDto.ReAgConspBrkQty = CType(.Items(i).FindControl("hdn_BreakQty"), HtmlInputHidden).Value
                    consumptItmDto.ReAgConspBreakable = CType(.Items(i).FindControl("hdn_Breakable"), HtmlInputHidden).Value
                    ' Whole-unit amount by MRP type. For "N" it is rate × quantity. For "B" it is
                    ' rate ÷ pack ÷ strip × quantity, for example 120 ÷ 2 ÷ 10 × 3 = 18. Any other
                    ' type gives rate ÷ strip × quantity. A zero quantity leaves the amount unset
                    ' here.
                    If Val(consumptItmDto.ReAgConspQty) > 0 Then
                        If consumptItmDto.ReAgConspmrPTyp = "N" Then
                            consumptItmDto.ReAgConspAmount = (consumptItmDto.ReAgConspmrPRate * Val(consumptItmDto.ReAgConspQty))
                        ElseIf consumptItmDto.ReAgConspmrPTyp = "B" Then
                            consumptItmDto.ReAgConspAmount = (consumptItmDto.ReAgConspmrPRate / consumptItmDto.ReAgConspPack / consumptItmDto.ReAgConspStrip * Val(consumptItmDto.ReAgConspQty))
                        ElseIf consumptItmDto.ReAgConspmrPTyp <> "N" Or consumptItmDto.ReAgConspmrPTyp <> "B" Then
                            consumptItmDto.ReAgConspAmount = (consumptItmDto.ReAgConspmrPRate / consumptItmDto.ReAgConspStrip * Val(consumptItmDto.ReAgConspQty))
                        End If
                    End If
                    ' For breakable items the loose amount is added using the unit price further
                    ' divided by the break quantity. For example, type "N" at rate 50 with
                    ' quantity 2 gives 100, and break quantity 10 with 4 loose adds 50 ÷ 10 × 4 =
                    ' 20, giving 120. In the "B" and other branches a "0" pack, strip or break
                    ' quantity is replaced by 1 before dividing.
                    If consumptItmDto.ReAgConspBreakable = "Y" Then
                        If Val(consumptItmDto.ReAgConspLoose) > 0 Then
                            If consumptItmDto.ReAgConspmrPTyp = "N" Then
                                consumptItmDto.ReAgConspAmount = Val(consumptItmDto.ReAgConspAmount) + (consumptItmDto.ReAgConspmrPRate / (consumptItmDto.ReAgConspBrkQty) * (consumptItmDto.ReAgConspLoose))
                            ElseIf consumptItmDto.ReAgConspmrPTyp = "B" Then
                                consumptItmDto.ReAgConspAmount = Val(consumptItmDto.ReAgConspAmount) + (consumptItmDto.ReAgConspmrPRate / IIf(consumptItmDto.ReAgConspPack = "0", "1", consumptItmDto.ReAgConspPack) / IIf(consumptItmDto.ReAgConspStrip = "0", "1", consumptItmDto.ReAgConspStrip) / IIf(consumptItmDto.ReAgConspBrkQty = "0", "1", consumptItmDto.ReAgConspBrkQty) * (consumptItmDto.ReAgConspLoose))
                            Else
                                consumptItmDto.ReAgConspAmount = Val(consumptItmDto.ReAgConspAmount) + (consumptItmDto.ReAgConspmrPRate / (IIf(consumptItmDto.ReAgConspStrip = "0", "1", consumptItmDto.ReAgConspStrip)) / (IIf(consumptItmDto.ReAgConspBrkQty = "0", "1", consumptItmDto.ReAgConspBrkQty))) * (consumptItmDto.ReAgConspLoose)
                            End If
                        End If
                    End If
                    ' Each line's amount is added to the running header total, and then the line
                    ' is appended to the header's item list.
                    consumptDto.ReAgConspTotAmount = Val(consumptDto.ReAgConspTotAmount) + Val(consumptItmDto.ReAgConspAmount)
                    consumptDto.ReAgConspItem.Add(consumptItmDto)
                Next
            End With

            ' A Nothing result or the string "ERROR" means the insert failed. Any other string is
            ' the saved document's serial, kept in hdnSerial for printing. A non-string result
            ' also counts as failure.
            Dim RequestNo = New IndentBLL().InsertConsumption(consumptDto)
            If IsNothing(RequestNo) Then Return False
            If TypeOf (RequestNo) Is String Then
                If RequestNo = "ERROR" Then Return False
                hdnSerial.Value = RequestNo
                Return True
            End If
            Return False
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        ' After an exception has been logged, control falls through here and the flag field is
        ' returned.
        Return flag
    End Function

    ''' <summary>
    ''' Starts deletion of the document currently opened from history. hdnConformtn is set to
    ''' DeleteDirec so MsgButton_Click and DeleteConsumptionCheck keep the user on the document
    ''' afterwards. Statuses are handled as in the history list, plus MARK, which blocks deletion
    ''' when some items are already approved.
    ''' </summary>
    Protected Sub deleteButton_Click(sender As Object, e As EventArgs) Handles deleteButton.Click
        Dim slno As String = hdnSerial.Value
        hdnConformtn.Value = "DeleteDirec"
        Try
            Dim status As Object = New IndentBLL().CheckingConsumptionStatus(slno)
            If Not IsNothing(status) Then
                _genFun.RunScript(Me, "$('#btnPrint').show();", True)
                If status = "CANCELD" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Already Cancelled');", False)
                ElseIf status = "MARK" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Some Items already approved, Cannot delete');", False)
                ElseIf status = "CANNOT" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Monthly stock processed, Cannot delete');", False)
                ElseIf status = "DO" Then
                    ' For DO the document date shown in div_date is parsed as dd/MM/yyyy, and an
                    ' unparseable date stops with an error. CheckMonthlyProcessExists is asked
                    ' about open months for the outlet and date. A result of 0 blocks deletion
                    ' because the stock process is already done.
                    Dim consumpdt As Date
                    If Not _genFun.ConvertToDate(div_date.InnerText, consumpdt, "dd/MM/yyyy") Then
                        _genFun.RunScript(Me, "ShowError('Error','Invalid Date');", False)
                        Exit Sub
                    End If
                    Dim openMonths As Integer = New PharmacyStoreBLL().CheckMonthlyProcessExists(Session("IndentOutletCode"), consumpdt, "O")
                    If openMonths = 0 Then
                        _genFun.RunScript(Me, "ShowError('Warning','Stock process already done. Cannot delete the consumption entry');", False)
                        _genFun.RunScript(Me, "$('.hide').hide();", False)
                        _genFun.RunScript(Me, "$('#BackButton').show();", False)
                        Exit Sub
                    End If
                    ' As in the history path, the delete itself waits for the confirmation dialog
                    ' and MsgButton_Click.
                    hdnActionState.Value = "Cancel"
                    hddecslno.Value = slno
                    _genFun.RunScript(Me, "UserMsgBox('Do you want to delete ?','Confirmation');", False)

                ElseIf status = "OPEN" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Open date is null.');", False)
                End If
            Else
                _genFun.RunScript(Me, "ShowError('Error','Error occured cannot cancel.');", False)
            End If
            ' Whatever the status, view-mode elements stay hidden and the Back button is shown.
            _genFun.RunScript(Me, "$('.hide').hide();", False)
            _genFun.RunScript(Me, "$('#BackButton').show();", False)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Calls DeleteConsumption and treats any non-Nothing result as success. On success it records
    ''' the serial in hdnEdtDbSerialNo and re-registers the grid scripts. A direct delete keeps the
    ''' user on the document with Back shown, while a delete from history reloads the list.
    ''' Exceptions are logged and give False.
    ''' </summary>
    Function DeleteConsumptionCheck(ByVal decSlno As String) As Boolean
        Try
            Dim deleted As Object = New IndentBLL().DeleteConsumption(decSlno)
            If Not IsNothing(deleted) Then
                hdnEdtDbSerialNo.Value = decSlno
                ClientSideJavaScriptExecute()
            Else
                Return False
            End If
            If hdnConformtn.Value = "DeleteDirec" Then
                BackButton.Visible = True
                _genFun.RunScript(Me, "$('.hide').hide();", True)
                _genFun.RunScript(Me, "$('.img').hide();", True)
            Else
                GetStoreRequisitionHistory()
            End If
            Return True
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reloads the history with the current filter fields and switches the client to the list view.
    ''' </summary>
    Protected Sub btnPendingSearch_ServerClick(sender As Object, e As EventArgs) Handles btnPendingSearch.ServerClick
        Type = Request.QueryString("Type")
        Try
            GetStoreRequisitionHistory()
            _genFun.RunScript(Me, "ChagePageView();", True)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the default yesterday-to-today window, clears the document and patient filters, and
    ''' reloads the history list.
    ''' </summary>
    Protected Sub btnClear_ServerClick(sender As Object, e As EventArgs) Handles btnClear.ServerClick
        Try
            txtFDate.Value = Format(Date.Today.Date.AddDays(-1), "dd/MM/yyyy")
            txtTDate.Value = Format(Date.Today.Date, "dd/MM/yyyy")
            txtDocId.Value = ""
            txtPatientNo.Value = ""
            txtPatientNo.Focus()
            GetStoreRequisitionHistory()
            _genFun.RunScript(Me, "ChagePageView();", True)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the footer has an item but no batch, triggered from AddRow through client script.
    ''' It rebuilds the current lines into dt and builds a request row from the footer's item,
    ''' description, alias, whole and loose quantities. SplitItemToDiffBatch then appends one line
    ''' per batch drawn from, and the grid is rebound.
    ''' </summary>
    Protected Sub btSplitByBatch_Click(sender As Object, e As EventArgs) Handles btSplitByBatch.Click
        Dim dt As DataTable
        Dim dr As DataRow
        Dim tblItemSlno As Integer
        Dim SlNo As Integer = 0
        Try
            If pagetype = "P" Then
                If txtpt_no.Text.Trim().Length = 0 Then
                    _genFun.RunScript(Me, "ShowError('Warning','Please enter Patient ID');", False)
                    txtpt_no.Focus()
                    Exit Sub
                Else

                    If GetPatientNo() = False Then
                        _genFun.RunScript(Me, "ShowError('Warning','Invalid Patient ID');", False)
                        txtpt_no.Focus()
                        Exit Sub
                    End If

                End If
            End If

            Dim item As Control
            item = RptrStoreRequestTable.Controls(RptrStoreRequestTable.Controls.Count - 1).Controls(0)
            If (CType(item.FindControl("txt_itemalias"), HtmlInputText).Value.Length = 0) Then
                _genFun.RunScript(Me, "ShowError('Warning','Please select any item code');", False)
                CType(item.FindControl("txt_itemalias"), HtmlInputText).Focus()

                _genFun.RunScript(Me, "ResetRepeater()", False)
                Exit Sub
            End If

            If (CType(item.FindControl("txt_MedList"), HtmlInputText).Value.Length = 0) Then
                _genFun.RunScript(Me, "ShowError('Warning','Please select any item');", False)
                CType(item.FindControl("txt_MedList"), HtmlInputText).Focus()

                _genFun.RunScript(Me, "ResetRepeater()", False)
                Exit Sub
            End If

            tblItemSlno = 0
            SlNo = 0
            dt = New DataTable()
            ' These column names differ in case from the names used when filling rows below.
            ' DataRow lookup by name falls back to case-insensitive matching when no exact-case
            ' column exists, so "slno" finds "Slno".
            dt.Columns.Add("Slno")
            dt.Columns.Add("ItemSlno")
            dt.Columns.Add("DbSerialNo")
            dt.Columns.Add("Mc_Code")
            dt.Columns.Add("Mcc_Desc")
            dt.Columns.Add("It_Code")
            dt.Columns.Add("Itc_Desc")
            dt.Columns.Add("Batch")
            dt.Columns.Add("Qoh")
            dt.Columns.Add("Qtyconsum")
            dt.Columns.Add("Looseoh")
            dt.Columns.Add("Looseconsum")
            dt.Columns.Add("Remarks")
            dt.Columns.Add("Itc_Doctype")
            dt.Columns.Add("Itc_Docno")
            dt.Columns.Add("Itc_Slno")
            dt.Columns.Add("Cssd")
            dt.Columns.Add("Item_Alias")
            dt.Columns.Add("Mcc_Batchrqd")
            dt.Columns.Add("Itc_Breakable")
            dt.Columns.Add("Itn_Breakqty")
            With RptrStoreRequestTable
                dt.Clear()
                For i As Integer = 0 To _
                    .Items.Count - 1
                    dr = dt.NewRow()
                    SlNo = SlNo + 1
                    dr("slno") = SlNo
                    dr("ItemSlno") = CType(.Items(i).FindControl("hdnItemId"), HtmlInputHidden).Value
                    dr("DbSerialNo") = CType(.Items(i).FindControl("hdnDBSerialNo"), HtmlInputHidden).Value

                    dr("mc_code") = CType(.Items(i).FindControl("hdn_mc_code"), HtmlInputHidden).Value
                    dr("mcc_desc") = CType(.Items(i).FindControl("hdn_mcc_desc"), HtmlInputHidden).Value
                    dr("it_code") = CType(.Items(i).FindControl("hdn_it_code"), HtmlInputHidden).Value
                    dr("itc_desc") = CType(.Items(i).FindControl("hdn_itc_desc"), HtmlInputHidden).Value
                    dr("batch") = CType(.Items(i).FindControl("hdn_batch"), HtmlInputHidden).Value
                    dr("qoh") = CType(.Items(i).FindControl("hdn_qoh"), HtmlInputHidden).Value
                    dr("Looseoh") = CType(.Items(i).FindControl("hdn_Looseoh"), HtmlInputHidden).Value
                    dr("qtyconsum") = CType(.Items(i).FindControl("hdn_qtyConsum"), HtmlInputHidden).Value
                    dr("Looseconsum") = CType(.Items(i).FindControl("hdn_LooseConsum"), HtmlInputHidden).Value
                    dr("remarks") = CType(.Items(i).FindControl("hdn_remarks"), HtmlInputHidden).Value
                    dr("itc_doctype") = CType(.Items(i).FindControl("HDN_DOCTYPE"), HtmlInputHidden).Value
                    dr("itc_docno") = CType(.Items(i).FindControl("hdn_docno"), HtmlInputHidden).Value
                    dr("itc_slno") = CType(.Items(i).FindControl("hdn_itcslno"), HtmlInputHidden).Value
                    dr("Itc_Breakable") = CType(.Items(i).FindControl("hdn_Breakable"), HtmlInputHidden).Value
                    dr("Itn_Breakqty") = CType(.Items(i).FindControl("hdn_BreakQty"), HtmlInputHidden).Value
                    dr("CSSD") = CType(.Items(i).FindControl("hdn_CSSD"), HtmlInputHidden).Value
                    dr("item_alias") = CType(.Items(i).FindControl("hdn_itemcode"), HtmlInputHidden).Value 'hidden item code

                    Dim batchname As String = CType(.Items(i).FindControl("lblBatchName"), Label).Text
                    If batchname = "" Then
                        dr("MCC_BATCHRQD") = "N"
                    Else
                        dr("MCC_BATCHRQD") = "Y"
                    End If

                    ' Holds the ItemSlno of the last existing line, so the request row can be
                    ' numbered one past it.
                    tblItemSlno = dr("ItemSlno")
                    dt.Rows.Add(dr)
                Next
            End With
            ' The request row is never added to dt itself. It only carries the requested item and
            ' quantities into the split, with ItemSlno one past the last line, for example 5 after
            ' 4.
            dr = dt.NewRow()
            SlNo = SlNo + 1
            dr("SlNo") = SlNo
            dr("ItemSlno") = tblItemSlno + 1
            dr("It_Code") = CType(item.FindControl("hdnFooterMedCode"), HtmlInputHidden).Value
            dr("Itc_Desc") = CType(item.FindControl("txt_MedList"), HtmlInputText).Value
            dr("Item_Alias") = CType(item.FindControl("hdnFooteritcode"), HtmlInputHidden).Value
            dr("Qtyconsum") = CType(item.FindControl("txtQtyConsum"), HtmlInputText).Value
            dr("Looseconsum") = CType(item.FindControl("txtLooseConsum"), HtmlInputText).Value
            SplitItemToDiffBatch(dr("It_Code"), dt, dr)
            RptrStoreRequestTable.DataSource = dt
            RptrStoreRequestTable.DataBind()
            item = Nothing
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Distributes the requested whole and loose quantity for medCode across the outlet's batches,
    ''' in the order GetBatchList returns them, and appends one row to _DtProList per batch drawn
    ''' from. _dtNewRow supplies the description, alias, requested quantities and base ItemSlno.
    ''' Warnings are shown through client script. With no usable stock it stops without adding
    ''' anything.
    ''' </summary>
    Private Sub SplitItemToDiffBatch(ByVal medCode As String, Optional ByRef _DtProList As DataTable = Nothing, Optional ByRef _dtNewRow As DataRow = Nothing)
        Dim _bll As IndentBLL

        Try

            Dim _DtrowM As DataTable
            Dim _Drow As DataRow
            Dim Itc_Desc As String
            Dim QtyItem As Integer = 0
            Dim QtyItemLoose As Integer = 0
            Dim QtyItemTot As Decimal = 0

            Dim QtyLooseTot As Integer = 0
            Dim ncount As Integer = 0
            Dim LooseflagBreakable As Boolean
            Dim qtyflagstk As Boolean

            _DtrowM = New DataTable()
            _bll = New IndentBLL()
            'select for itcode
            _DtrowM = _bll.GetBatchList(medCode, HttpContext.Current.Session("IndentOutletCode"), "", "", "")
            If _DtrowM.Rows.Count > 0 Then
                ' Batches with neither whole nor loose stock are dropped. Delete marks the rows
                ' and AcceptChanges below removes them, so Rows.Count reflects only usable
                ' batches.
                Dim emptyStockRows = _DtrowM.AsEnumerable().Where(Function(stockRow) stockRow.Field(Of Decimal)("ITN_QTY") <= 0 And stockRow.Field(Of Decimal)("ITN_LOOSE") <= 0)
                For Each row As DataRow In emptyStockRows
                    row.Delete()
                Next
            End If
            _DtrowM.AcceptChanges()
            If _DtrowM.Rows.Count = 0 Then
                _genFun.RunScript(Me, "ShowError('Warning','Stock is not available');", False)
                _genFun.RunScript(Me, "$('#RptrStoreRequestTable_txt_MedList').focus();$('#RptrStoreRequestTable_txt_MedList').select();", False)
                Exit Sub
            End If
            If _DtrowM.Rows.Count > 0 Then
                ncount = 0
                ' An empty description means nothing is split or added.
                Itc_Desc = _dtNewRow("Itc_Desc")

                QtyItemTot = Val(_dtNewRow("Qtyconsum"))
                QtyLooseTot = Val(_dtNewRow("Looseconsum"))
                If Itc_Desc <> "" Then
                    ' The loop's upper bound is fixed when the loop starts, but i is advanced and
                    ' rows are removed inside it. The guard stops indexing past the shrunken
                    ' table.
                    For i As Integer = 0 To _DtrowM.Rows.Count - 1
                        If i > _DtrowM.Rows.Count - 1 Then Exit For

                        ' Each candidate line starts at 0 whole and 0 loose, so a batch that
                        ' supplies only one kind shows 0 for the other.
                        _Drow = _DtProList.NewRow()
                        _Drow("Qtyconsum") = "0"
                        _Drow("Looseconsum") = "0"
                        ' Skips expired batches by advancing i until a batch's expiry date, parsed
                        ' as dd/MM/yyyy, is today or later. Running out of batches jumps to flag
                        ' and keeps whatever lines were already added.
                        While True
                            Dim ExpDate As Date
                            _genFun.ConvertToDate(_DtrowM.Rows(i)("Itd_Expdate").ToString, ExpDate, "dd/MM/yyyy")
                            If ExpDate >= Date.Today Then
                                Exit While
                            End If
                            i = i + 1
                            If i > _DtrowM.Rows.Count - 1 Then
                                GoTo flag
                            End If
                        End While
                        Dim itembatch As String = _DtrowM.Rows(i)("Batch").ToString.Trim
                        Dim DBItcode As String = _DtrowM.Rows(i)("IT_CODE").ToString.Trim
                        Dim Itemdocno As String = _DtrowM.Rows(i)("ITC_DOCNO").ToString.Trim
                        Dim Itemdoctype As String = _DtrowM.Rows(i)("ITC_DOCTYPE").ToString.Trim
                        Dim Itemslno As String = _DtrowM.Rows(i)("ITC_SLNO").ToString.Trim
                        If i > _DtrowM.Rows.Count - 1 Then
                            _genFun.RunScript(Me, "ShowError('Warning','Requested quantity is not avalilable. Available quantity is  " & Val(_DtrowM.Rows(i)("Itn_Qoh")) & " (No.)');", False)
                            CType(RptrStoreRequestTable.Controls(RptrStoreRequestTable.Controls.Count - 1).Controls(0).FindControl("txtQtyConsum"), HtmlInputText).Focus()
                            Exit Sub
                        End If
                        ' A batch already present in the grid with the same batch, item, document
                        ' number, document type and serial is removed from the candidate list with
                        ' a warning. The next batch, which now sits at index i, is read, and j =
                        ' -1 restarts the scan from the first grid line after Next increments it.
                        ' If no batch remains, the split ends at flag.
                        For j As Integer = 0 To _DtProList.Rows.Count - 1
                            With _DtProList
                                If .Rows(j)("Batch") = itembatch And .Rows(j)("It_Code") = DBItcode And .Rows(j)("Itc_Docno") = Itemdocno And .Rows(j)("Itc_Doctype") = Itemdoctype And .Rows(j)("Itc_Slno") = Itemslno Then
                                    _DtrowM.Rows.RemoveAt(i)
                                    _DtrowM.AcceptChanges()
                                    _genFun.RunScript(Me, "ShowError('Warning','Item already added');", False)
                                    If i > _DtrowM.Rows.Count - 1 Then GoTo flag
                                    itembatch = _DtrowM.Rows(i)("Batch").ToString.Trim
                                    DBItcode = _DtrowM.Rows(i)("IT_CODE").ToString.Trim
                                    Itemdocno = _DtrowM.Rows(i)("ITC_DOCNO").ToString.Trim
                                    Itemdoctype = _DtrowM.Rows(i)("ITC_DOCTYPE").ToString.Trim
                                    Itemslno = _DtrowM.Rows(i)("ITC_SLNO").ToString.Trim
                                    j = -1
                                End If
                            End With
                        Next
                        _Drow("Slno") = _DtProList.Rows.Count + 1
                        _Drow("Batch") = _DtrowM.Rows(i)("Batch").ToString()
                        _Drow("Itc_Desc") = Itc_Desc
                        _Drow("Item_Alias") = _dtNewRow("Item_Alias")

                        _Drow("Qoh") = _DtrowM.Rows(i)("Itn_Qty").ToString
                        _Drow("Looseoh") = _DtrowM.Rows(i)("Itn_loose").ToString
                        _Drow("Mcc_Desc") = _DtrowM.Rows(i)("mcc_desc").ToString
                        _Drow("Mc_Code") = _DtrowM.Rows(i)("Mc_Code").ToString
                        _Drow("Mcc_Batchrqd") = _DtrowM.Rows(i)("Mcc_Batchrqd").ToString
                        _Drow("Itc_Breakable") = _DtrowM.Rows(i)("ITC_BREAKABLE")
                        _Drow("Itn_BreakQty") = _DtrowM.Rows(i)("ITN_BREAKQTY")
                        _Drow("It_Code") = _DtrowM.Rows(i)("IT_CODE").ToString
                        ' ItemSlno is the request row's ItemSlno plus the current line count. For
                        ' example, a base of 5 with 4 lines gives 9.
                        _Drow("ItemSlno") = Val(_dtNewRow("ItemSlno")) + _DtProList.Rows.Count
                        _Drow("Itc_Docno") = _DtrowM.Rows(i)("ITC_DOCNO").ToString
                        _Drow("Itc_Doctype") = _DtrowM.Rows(i)("ITC_DOCTYPE").ToString
                        _Drow("Itc_Slno") = _DtrowM.Rows(i)("ITC_SLNO").ToString
                        qtyflagstk = False
                        LooseflagBreakable = False
                        ' Allocation happens only when something was requested. A zero whole and
                        ' zero loose request adds no lines.
                        If QtyItemTot > 0 Or QtyLooseTot > 0 Then
                            Dim Itemoh As Integer = _DtrowM.Rows(i)("Itn_Qty").ToString
                            Dim LooseItemoh As String = _DtrowM.Rows(i)("Itn_Loose").ToString

                            ' Whole-unit allocation takes the remaining balance up to this batch's
                            ' stock. For example, a request of 10 over batches holding 4 and 8
                            ' takes all 4 from the first batch, and then the remaining 6 from the
                            ' second.
                            If Itemoh > 0 And QtyItemTot > 0 Then
                                qtyflagstk = True
                                Dim balQcalculate As Integer = Convert.ToInt32(QtyItemTot - QtyItem)

                                If balQcalculate > Itemoh Then
                                    _Drow("Qtyconsum") = Itemoh
                                ElseIf (ncount = 0) Then
                                    _Drow("Qtyconsum") = balQcalculate
                                Else
                                    ' When ncount is non-zero, the whole request must fit in this
                                    ' one batch, otherwise a warning stops the split.
                                    If (QtyItemTot) <= Itemoh Then
                                        _Drow("Qtyconsum") = QtyItemTot
                                    Else
                                        _genFun.RunScript(Me, "ShowError('Warning','Requested quantity is not avalilable.Available quantity is  " & Itemoh & " (No.)');", False)
                                        Exit Sub
                                    End If

                                End If
                            End If
                            ' Loose allocation applies only when the remaining loose balance is
                            ' within the break quantity, otherwise Looseconsum stays 0. If the
                            ' batch has loose stock and there is more than one batch, the line is
                            ' capped at that stock. Otherwise the whole remainder is taken. For
                            ' example, 5 loose requested with break quantity 10 and batch loose 3
                            ' takes 3 here and leaves 2 for the next batch.
                            If (Itemoh > 0 Or LooseItemoh > 0) And QtyLooseTot > 0 Then
                                LooseflagBreakable = True
                                Dim balQcalculate As Integer = 0
                                balQcalculate = QtyLooseTot - QtyItemLoose
                                If balQcalculate <= Convert.ToInt32(_Drow("Itn_BreakQty")) Then
                                    If Convert.ToDecimal(_DtrowM.Rows(i)("ITN_LOOSE").ToString()) > 0 Then
                                        If balQcalculate > Convert.ToDecimal(_DtrowM.Rows(i)("ITN_LOOSE").ToString()) And _DtrowM.Rows.Count > 1 Then
                                            _Drow("Looseconsum") = Convert.ToDecimal(_DtrowM.Rows(i)("ITN_LOOSE").ToString())
                                        Else
                                            _Drow("Looseconsum") = balQcalculate

                                        End If
                                    Else
                                        _Drow("Looseconsum") = balQcalculate
                                    End If

                                End If

                            End If

                            ' Running totals of what has been allocated so far, compared with the
                            ' requested totals below.
                            QtyItem = Convert.ToInt32(QtyItem + Convert.ToDecimal(_Drow("Qtyconsum")))
                            QtyItemLoose = Convert.ToInt32(QtyItemLoose + Convert.ToDecimal(_Drow("Looseconsum")))

                            ' This decides whether to keep drawing from further batches. If loose
                            ' is still short and exceeds this batch's loose stock, the line is
                            ' added only when some loose was allocated, and the loop moves on. The
                            ' whole quantity is handled the same way. Otherwise this batch
                            ' completes the request, so the line is added and the loop stops.
                            If (QtyItemLoose + QtyItem) > 0 Then
                                If (QtyItemLoose < QtyLooseTot And QtyLooseTot > Convert.ToDecimal(LooseItemoh) And QtyLooseTot > 0) Then
                                    If LooseflagBreakable = False And QtyItemLoose < QtyLooseTot Then
                                        Continue For
                                    End If
                                    _DtProList.Rows.Add(_Drow)


                                ElseIf (QtyItem < QtyItemTot And QtyItemTot > Convert.ToDecimal(Itemoh) And QtyItemTot > 0) Then
                                    If qtyflagstk = False And QtyItem < QtyItemTot Then
                                        Continue For
                                    End If
                                    _DtProList.Rows.Add(_Drow)
                                Else
                                    _DtProList.Rows.Add(_Drow)
                                    ncount = 0
                                    Exit For

                                End If
                            End If
                        End If
                    Next

                End If
' Jump target used when the candidate batches run out during expiry skipping or duplicate removal.
' The lines already added to _DtProList are kept.
flag:
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
