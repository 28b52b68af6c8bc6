Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>Stock consumption of an outlet: Doc# and keys, history, batches, saving and cancelling.</summary>
    Public Class IndentBLL

        ''' <summary>
        ''' The one slno_counter row behind the Doc# preview, the key that InsertConsumption draws
        ''' and UpdateLastSlno, so all three move or read the same number.
        ''' </summary>
        Private Const CounterName As String = "CONSUMPTION"

        ''' <summary>The next Doc#, six digits, in Rows(0)(0); no row when the counter is missing.</summary>
        Public Function GetStockConsumDec_No(ByVal docType As String) As DataTable
            ' Shows the next key without reserving it, for example last_slno 41 gives "000042". A
            ' save made meanwhile by another user takes that number first.
            Return GetTable("SELECT lpad((last_slno + 1)::text, 6, '0') AS dec_no FROM slno_counter WHERE ctr_name = @p0", CounterName)
        End Function

        ''' <summary>
        ''' The print page reads the description of Rows(0) as "Mhc_Desc".
        ''' </summary>
        Public Function GetClinic(ByVal hoCode As String) As DataTable
            Return GetTable("SELECT ho_code, mhc_desc FROM clinic WHERE ho_code = @p0", hoCode)
        End Function

        ''' <summary>Consumptions dated fromDate to toDate (Date.MinValue: no bound), patient-wise ones for type "P",
        ''' stock-wise ones otherwise, narrowed by Doc# and patient when given.</summary>
        Public Function GetStockConsumHistory(ByVal fromDate As Date, ByVal toDate As Date, ByVal type As String,
                                              ByVal docNo As String, ByVal patientNo As String) As DataTable
            ' Only an open upper bound is mapped. A fromDate of Date.MinValue already lies before
            ' every date, so BETWEEN then keeps just the upper limit.
            If toDate = Date.MinValue Then toDate = Date.MaxValue
            ' The row is patient-wise exactly when pt_no is set, and that must equal type = "P".
            ' Any other type, Nothing included (turned into ""), gives the stock-wise rows. "" for
            ' Doc# or patient switches that filter off. dcc_mark is "Y" when any line is marked.
            ' slno renumbers the result 1, 2, ... in key order. The LEFT JOINs keep consumptions
            ' whose patient, user or clinic row is missing.
            Return GetTable(
                "SELECT row_number() OVER (ORDER BY c.dec_slno) AS slno, c.dec_slno, c.dec_no," &
                " to_char(c.ded_date, 'DD/MM/YYYY') AS ded_date, c.pt_no, p.ptc_ptname AS pname, u.usc_name," &
                " h.mhc_desc AS clinic, c.dec_cancel AS reqcancel," &
                " CASE WHEN EXISTS (SELECT 1 FROM consumption_item d WHERE d.dec_slno = c.dec_slno AND d.dcc_mark = 'Y')" &
                " THEN 'Y' ELSE 'N' END AS dcc_mark" &
                " FROM consumption c LEFT JOIN patient p ON p.pt_no = c.pt_no LEFT JOIN app_user u ON u.us_code = c.us_code" &
                " LEFT JOIN clinic h ON h.ho_code = c.ho_code" &
                " WHERE c.ded_date BETWEEN @p0::date AND @p1::date AND (c.pt_no IS NOT NULL) = (@p2 = 'P')" &
                " AND (@p3 = '' OR c.dec_no = @p3) AND (@p4 = '' OR c.pt_no = @p4) ORDER BY c.dec_slno",
                fromDate, toDate, If(type, ""), If(docNo, ""), If(patientNo, ""))
        End Function

        ''' <summary>The outlet's stock rows of an item, one per batch and receipt, earliest expiry first.
        ''' The last three filters are not used by the consumption page.</summary>
        Public Function GetBatchList(ByVal itemCode As String, ByVal outletCode As String, ByVal batch As String,
                                     ByVal docType As String, ByVal docNo As String) As DataTable
            ' lblslno follows the same order as the rows, so 1 is the batch that expires first;
            ' ties go by batch, receipt Doc# and serial. In PostgreSQL's ascending order a NULL
            ' expiry date sorts last.
            Return GetTable(
                "SELECT row_number() OVER (ORDER BY s.itd_expdate, s.batch, s.itc_docno, s.itc_slno) AS lblslno, s.batch," &
                " to_char(s.itd_expdate, 'DD/MM/YYYY') AS itd_expdate, s.itn_qty, s.itn_loose, c.mc_code, c.mcc_desc," &
                " c.mcc_batchrqd, i.it_code, i.itc_desc, s.itc_doctype, s.itc_docno, s.itc_slno, s.txn_salper," &
                " i.itc_breakable, i.itn_breakqty" &
                " FROM stock s JOIN item i ON i.it_code = s.it_code JOIN category c ON c.mc_code = i.mc_code" &
                " WHERE s.it_code = @p0 AND s.ou_code = @p1 ORDER BY s.itd_expdate, s.batch, s.itc_docno, s.itc_slno",
                itemCode, outletCode)
        End Function

        ''' <summary>Purchase type, MRP, MRP type, strip and pack of one stock row.</summary>
        Public Function GetStockConsumPhamedDetails(ByVal itCode As String, ByVal batch As String, ByVal docType As String,
                                                    ByVal docNo As String, ByVal itcSlno As String) As DataTable
            ' Matches the stock row on item, batch, receipt type, receipt Doc# and receipt serial.
            Return GetTable(
                "SELECT i.itc_purtype, s.itn_mrp, i.itc_mrptype, s.itn_strip, s.itn_pack" &
                " FROM stock s JOIN item i ON i.it_code = s.it_code" &
                " WHERE s.it_code = @p0 AND s.batch = @p1 AND s.itc_doctype = @p2 AND s.itc_docno = @p3 AND s.itc_slno = @p4",
                itCode, batch, docType, docNo, itcSlno)
        End Function

        ''' <summary>Stores the consumption and its lines and takes them off the stock, in one transaction.
        ''' Returns the new key, or "ERROR".</summary>
        Public Function InsertConsumption(ByVal dto As ReagentConsumptionDto) As String
            ' Every statement below shares tx: the counter step, the header, the lines and the
            ' stock updates commit together or not at all.
            Using con = Open(), tx = con.BeginTransaction()
                Try
                    ' The increment and the read happen in one statement. The counter row stays
                    ' locked until commit or rollback, so two saves running at once cannot draw
                    ' the same key.
                    Dim decSlno As Integer = CInt(Command(con, tx,
                        "UPDATE slno_counter SET last_slno = last_slno + 1 WHERE ctr_name = @p0 RETURNING last_slno",
                        {CounterName}).ExecuteScalar())
                    ' The Doc# is the key padded to six digits, so key 7 gives "000007". NULLIF
                    ' stores a missing patient (Nothing becomes "" first) as NULL, which marks a
                    ' stock-wise consumption for the history query.
                    Command(con, tx,
                        "INSERT INTO consumption (dec_slno, dec_no, ded_date, ou_code, ho_code, us_code, pt_no, dec_totamount)" &
                        " VALUES (@p0, lpad(@p0::text, 6, '0'), current_date, @p1, @p2, @p3, NULLIF(@p4, ''), @p5)",
                        {decSlno, dto.ReAgConspOuCode, dto.ReAgConspHoCode, dto.ReAgConspUsCode, If(dto.Ptno, ""),
                         dto.ReAgConspTotAmount}).ExecuteNonQuery()
                    Dim line As Integer = 0
                    For Each item As ReagentItemConsumptionDto In dto.ReAgConspItem
                        line += 1
                        ' Val reads the leading number of the quantity-on-hand text, so "" gives 0
                        ' and "12 " gives 12.
                        Command(con, tx,
                            "INSERT INTO consumption_item (dec_slno, ded_slno, it_code, batch, itc_doctype, itc_docno, itc_slno," &
                            " ded_qty, ded_loose, ded_qoh, ded_looseoh, ded_mrp, ded_amount, ded_remarks)" &
                            " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13)",
                            {decSlno, line, item.ReAgConspItCode, item.ReAgConspBatch, item.ReAgConspDocType,
                             item.ReAgConspDocNo, item.ReAgConspItcSlno, item.ReAgConspQty, item.ReAgConspLoose,
                             Val(item.ReAgConspQQty), item.ReAgConspQLoose, item.ReAgConspmrPRate, item.ReAgConspAmount,
                             item.ReAgConspRemarks}).ExecuteNonQuery()
                        ' Each line comes off its stock row inside the same transaction. A missing
                        ' row or any failure on a later line undoes the lines already taken.
                        TakeFromStock(con, tx, dto.ReAgConspOuCode, item)
                    Next
                    ' The caller gets the numeric key, for example "7", not the padded Doc#.
                    tx.Commit()
                    Return decSlno.ToString()
                Catch ex As Exception
                    ' The rollback comes before logging, and the error is reported only through
                    ' the "ERROR" result, never as an exception.
                    tx.Rollback()
                    Call New GenFunction().AddToLogFile("Method : InsertConsumption , Exception: " & ex.Message, ex, "", "")
                    Return "ERROR"
                End Try
            End Using
        End Function

        ''' <summary>Takes a line off its stock row; loose units of a breakable item come from the loose stock,
        ''' breaking whole units into their break quantity while the loose stock is short.</summary>
        Private Sub TakeFromStock(ByVal con As Npgsql.NpgsqlConnection, ByVal tx As Npgsql.NpgsqlTransaction,
                                  ByVal outletCode As String, ByVal item As ReagentItemConsumptionDto)
            ' These six values are @p0 to @p5 of rowKey. The UPDATE appends the new quantities as
            ' @p6 and @p7.
            Dim key() As Object = {outletCode, item.ReAgConspItCode, item.ReAgConspBatch, item.ReAgConspDocType,
                                   item.ReAgConspDocNo, item.ReAgConspItcSlno}
            Const rowKey As String = " WHERE s.ou_code = @p0 AND s.it_code = @p1 AND s.batch = @p2 AND s.itc_doctype = @p3" &
                                     " AND s.itc_docno = @p4 AND s.itc_slno = @p5"
            Dim qty, loose As Decimal, breakable As String, breakQty As Integer
            ' FOR UPDATE OF s locks only the stock row until the transaction ends. A concurrent
            ' save therefore waits and then reads the reduced quantities, instead of overwriting
            ' them from a stale read.
            Using reader = Command(con, tx, "SELECT s.itn_qty, s.itn_loose, i.itc_breakable, i.itn_breakqty" &
                                            " FROM stock s JOIN item i ON i.it_code = s.it_code" & rowKey & " FOR UPDATE OF s",
                                   key).ExecuteReader()
                ' This exception reaches InsertConsumption's Catch, which rolls back the whole
                ' consumption.
                If Not reader.Read() Then Throw New InvalidOperationException("No stock row for item " & item.ReAgConspItCode)
                qty = reader.GetDecimal(0) : loose = reader.GetDecimal(1)
                ' The typed getters throw on a NULL in any of these columns, so such a stock row
                ' fails the save.
                breakable = reader.GetString(2) : breakQty = reader.GetInt32(3)
            End Using
            ' The breakQty > 0 guard keeps the loop from running forever. Example: qty 10, loose
            ' 4, breakQty 10 and 12 loose wanted gives one pass (qty 9, loose 14), and the update
            ' below leaves loose 2.
            If breakable = "Y" AndAlso breakQty > 0 Then
                While loose < item.ReAgConspLoose
                    qty -= 1
                    ' Each pass breaks one whole unit into breakQty loose ones.
                    loose += breakQty
                End While
            End If
            ' The new values are computed here from the locked read and written as absolute
            ' values. This is why that read needs the row lock.
            Command(con, tx, "UPDATE stock s SET itn_qty = @p6, itn_loose = @p7" & rowKey,
                    key.Concat({qty - item.ReAgConspQty, loose - item.ReAgConspLoose}).ToArray()).ExecuteNonQuery()
        End Sub

        ''' <summary>The lines of a consumption, as the page's item table binds them, with its date, Doc# and status.</summary>
        Public Function GetHistoryDetails(ByVal decSlno As String) As DataTable
            ' CInt throws on a non-numeric key. The header columns (ded_date, dec_no, reqcancel)
            ' repeat on every line, which lets callers read them from row 0. slno renumbers the
            ' lines from 1.
            Return GetTable(
                "SELECT d.ded_slno AS itemslno, d.ded_slno AS dbserialno, row_number() OVER (ORDER BY d.ded_slno) AS slno," &
                " c.mc_code, c.mcc_desc, i.it_code, i.itc_desc, i.it_code AS item_alias, d.batch, d.ded_qoh AS qoh," &
                " d.ded_looseoh AS looseoh, d.ded_qty AS qtyconsum, d.ded_loose AS looseconsum, d.ded_remarks AS remarks," &
                " d.itc_doctype, d.itc_docno, d.itc_slno, '' AS cssd, c.mcc_batchrqd, i.itc_breakable, i.itn_breakqty," &
                " h.dec_cancel AS reqcancel, to_char(h.ded_date, 'DD/MM/YYYY') AS ded_date, h.dec_no" &
                " FROM consumption_item d JOIN consumption h ON h.dec_slno = d.dec_slno JOIN item i ON i.it_code = d.it_code" &
                " JOIN category c ON c.mc_code = i.mc_code WHERE d.dec_slno = @p0 ORDER BY d.ded_slno",
                CInt(decSlno))
        End Function

        ''' <summary>
        ''' pt_no is NULL for a stock-wise consumption. The LEFT JOIN gives a NULL name when no
        ''' patient row matches.
        ''' </summary>
        Public Function GetPatientDetails(ByVal decSlno As String) As DataTable
            Return GetTable("SELECT c.pt_no, p.ptc_ptname FROM consumption c LEFT JOIN patient p ON p.pt_no = c.pt_no" &
                            " WHERE c.dec_slno = @p0", CInt(decSlno))
        End Function

        ''' <summary>The patient's name, "" for an unknown number.</summary>
        Public Function GetPatientName(ByVal patientNo As String) As String
            ' Nothing (no row) becomes "" through If. A NULL name arrives as DBNull, whose
            ' ToString is also "".
            Return If(GetValue("SELECT ptc_ptname FROM patient WHERE pt_no = @p0", patientNo), "").ToString()
        End Function

        ''' <summary>Whether a consumption may be cancelled: "CANCELD" already, "MARK" a line approved,
        ''' "CANNOT" its month's stock processed, "OPEN" no stock open date for the outlet, else "DO";
        ''' Nothing for an unknown key.</summary>
        Public Function CheckingConsumptionStatus(ByVal decSlno As String) As String
            ' All four flags come from one row. processed is true when the outlet has a month
            ' record for the consumption's month whose status is not "O".
            Dim dt As DataTable = GetTable(
                "SELECT c.dec_cancel," &
                " EXISTS (SELECT 1 FROM consumption_item d WHERE d.dec_slno = c.dec_slno AND d.dcc_mark = 'Y') AS marked," &
                " EXISTS (SELECT 1 FROM stock_month m WHERE m.ou_code = c.ou_code" &
                " AND m.smn_month = date_trunc('month', c.ded_date) AND m.smn_status <> 'O') AS processed," &
                " o.ou_opendate IS NULL AS noopendate" &
                " FROM consumption c JOIN outlet o ON o.ou_code = c.ou_code WHERE c.dec_slno = @p0", CInt(decSlno))
            ' This also covers a consumption whose outlet row is missing, since the inner JOIN
            ' then drops it.
            If dt.Rows.Count = 0 Then Return Nothing
            Dim row As DataRow = dt.Rows(0)
            ' The order of the tests sets precedence. A cancelled consumption reports "CANCELD"
            ' even if lines are marked or its month is processed.
            If row("dec_cancel") = "Y" Then Return "CANCELD"
            If row("marked") Then Return "MARK"
            If row("processed") Then Return "CANNOT"
            If row("noopendate") Then Return "OPEN"
            Return "DO"
        End Function

        ''' <summary>Cancels a consumption and puts its quantities back on their stock rows; Nothing when it was not cancelled.</summary>
        Public Function DeleteConsumption(ByVal decSlno As String) As Object
            ' Marking the consumption cancelled and restoring its stock happen in one transaction.
            Using con = Open(), tx = con.BeginTransaction()
                ' The dec_cancel = 'N' condition affects no row on a second cancel or an unknown
                ' key, so stock is never added back twice. Returning Nothing inside the Using
                ' disposes tx without commit, which rolls it back.
                If Command(con, tx, "UPDATE consumption SET dec_cancel = 'Y' WHERE dec_slno = @p0 AND dec_cancel = 'N'",
                           {CInt(decSlno)}).ExecuteNonQuery() = 1 Then
                    ' Adds back the recorded qty and loose of each line. A unit broken during the
                    ' save is not rejoined: in the example above loose goes 2 → 14 and qty stays
                    ' 9.
                    Command(con, tx,
                        "UPDATE stock s SET itn_qty = s.itn_qty + d.ded_qty, itn_loose = s.itn_loose + d.ded_loose" &
                        " FROM consumption_item d JOIN consumption c ON c.dec_slno = d.dec_slno" &
                        " WHERE d.dec_slno = @p0 AND s.ou_code = c.ou_code AND s.it_code = d.it_code AND s.batch = d.batch" &
                        " AND s.itc_doctype = d.itc_doctype AND s.itc_docno = d.itc_docno AND s.itc_slno = d.itc_slno",
                        {CInt(decSlno)}).ExecuteNonQuery()
                Else
                    Return Nothing
                End If
                tx.Commit()
                ' The result is a boxed Boolean True, as against the Nothing returned above.
                Return True
            End Using
        End Function

        ''' <summary>Records the last consumption serial, the counter behind the Doc# and the keys.</summary>
        Public Function UpdateLastSlno(ByVal decSlno As String) As Boolean
            ' Sets the counter rather than adding one. Passing "7" makes the next Doc# preview
            ' "000008". The result is True only when the counter row exists.
            Return Execute("UPDATE slno_counter SET last_slno = @p1 WHERE ctr_name = @p0", CounterName, CInt(decSlno)) = 1
        End Function

    End Class

End Namespace
