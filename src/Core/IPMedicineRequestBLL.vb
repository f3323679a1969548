Imports Npgsql
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Medicine requests of a nursing station or care desk to a pharmacy, and their lines.</summary>
    Public Class IPMedicineRequestBLL
        ''' <summary>
        ''' Slno numbers the rows newest first, the same order both list queries use. DRC_CANCEL
        ''' carries the status that Save sets to 'Y' once no uncancelled line is left and to 'N' on
        ''' confirm. billed is 'Y' when any line of the request has a bill_no, cancelled lines
        ''' included. The aliases r, ph, d and u need RequestTables to follow.
        ''' </summary>
        Private Const RequestColumns As String = "SELECT row_number() OVER (ORDER BY r.req_date DESC, r.req_no DESC) AS ""Slno"", r.req_no AS ""ReqNo"", " &
            "ph.ph_name AS ""PharmacyName"", r.ph_code AS ""PharmacyCode"", d.doc_name AS ""DoctorName"", r.do_code AS ""DoctorCode"", " &
            "to_char(r.req_date, 'DD/MM/YYYY HH12:MI AM') AS ""RequestDate"", r.priority AS ""Priority"", r.dis_advice AS ""DisAdvice"", " &
            "r.status AS ""DRC_CANCEL"", u.user_name AS ""UserName"", CASE WHEN EXISTS (SELECT 1 FROM med_request_lines l WHERE l.req_no = r.req_no " &
            "AND l.bill_no IS NOT NULL) THEN 'Y' ELSE 'N' END AS ""billed"""
        ''' <summary>A line's amount: @p5 (unit price) times @p3 (quantity), and @p4 loose pieces of a breakable unit of m.</summary>
        Private Const LineAmount As String = "round(@p5 * @p3 + CASE WHEN m.break_qty > 0 THEN @p5 / m.break_qty * @p4 ELSE 0 END, 2)"
        ''' <summary>
        ''' Left joins keep a request listed even when its pharmacy, doctor or user row is missing;
        ''' those names then come back null. The trailing space lets a WHERE clause be appended
        ''' directly.
        ''' </summary>
        Private Const RequestTables As String = " FROM med_requests r LEFT JOIN pharmacies ph ON ph.ph_code = r.ph_code LEFT JOIN doctors d ON d.do_code = r.do_code " &
            "LEFT JOIN users u ON u.user_code = r.user_code "

        ''' <summary>
        ''' Gives one row per matching patient and no rows for an unknown pt_no.
        ''' </summary>
        Public Function GetPaymentMode(ByVal ptNo As String) As DataTable
            Return DataAccess.GetTable("SELECT phip_paytype AS ""ptc_phip_paytype"" FROM patients WHERE pt_no = @p0", ptNo)
        End Function

        ''' <summary>The request priority (L/H) of the nursing station outlet ("NS"), or of the care desk counter's outlet ("CA").</summary>
        Public Function LoadOuCodePriority(ByVal code As String, ByVal hoCode As String, ByVal kind As String) As DataTable
            If kind = "CA" Then
                Return DataAccess.GetTable("SELECT o.req_priority AS ""ouc_reqpriority"" FROM counters c JOIN outlets o ON o.ou_code = c.req_ou_code " &
                                           "WHERE c.cac_code = @p0 AND c.ho_code = @p1", code, hoCode)
            End If
            ' Any kind other than "CA", not only "NS", lands here: the code is then taken as an
            ' outlet code and hoCode is ignored.
            Return DataAccess.GetTable("SELECT req_priority AS ""ouc_reqpriority"" FROM outlets WHERE ou_code = @p0", code)
        End Function

        ''' <summary>
        ''' The extra PaymentMode column sits between RequestColumns and RequestTables and is
        ''' coalesced so callers get '' rather than DBNull for requests saved without one.
        ''' </summary>
        Public Function GetMedReqMasterDetailsByIpNo(ByVal ipNo As String) As DataTable
            Return DataAccess.GetTable(RequestColumns & ", coalesce(r.payment_mode, '') AS ""PaymentMode""" & RequestTables &
                                       "WHERE r.ip_no = @p0 ORDER BY r.req_date DESC, r.req_no DESC", ipNo)
        End Function

        ''' <summary>
        ''' module is the value Save stores: "CA" for care desk entries, "NS" otherwise.
        ''' </summary>
        Public Function GetMedReqMasterDetailsByPntNoandVscSlNo(ByVal ptNo As String, ByVal visitNo As String, ByVal moduleName As String) As DataTable
            Return DataAccess.GetTable(RequestColumns & RequestTables & "WHERE r.pt_no = @p0 AND r.vsc_slno = @p1 AND r.module = @p2 ORDER BY r.req_date DESC, r.req_no DESC",
                                       ptNo, visitNo, moduleName)
        End Function

        ''' <summary>The request's lines, cancelled ones included (Canceled Y, Removed 1).</summary>
        Public Function GetAllDataFromDetails(ByVal reqNo As String) As DataTable
            ' TotalAmount is a running sum in item_slno order that includes cancelled lines. For
            ' amounts 10, 20 and 5 it reads 10, 30 and 35. Saved is fixed at 1 and Edited at 0, so
            ' rows fed back to Save count as saved and unchanged until flagged. The inner joins
            ' drop lines whose medicine or generic row is missing.
            Return DataAccess.GetTable("SELECT row_number() OVER (ORDER BY l.item_slno) AS ""Slno"", g.gen_name AS ""Generic"", m.gen_code AS ""GenericCode"", " &
                "m.itc_desc AS ""Medicine"", l.itc_code AS ""MedicineCode"", ph.ph_name AS ""PharmacyName"", l.ph_code AS ""PharmacyCode"", l.qty AS ""Qty"", " &
                "l.amount AS ""Amount"", sum(l.amount) OVER (ORDER BY l.item_slno) AS ""TotalAmount"", l.unit_amount AS ""UnitAmount"", l.item_slno AS ""ItemSlno"", " &
                "coalesce(l.bill_no, 'N') AS ""BILLNO"", 1 AS ""Saved"", CASE WHEN l.canceled = 'Y' THEN 1 ELSE 0 END AS ""Removed"", 0 AS ""Edited"", " &
                "l.loose AS ""Loose"", m.break_qty AS ""BreakQTY"", m.breakable AS ""Breakable"", m.mrp_type AS ""MrpType"", m.strip AS ""Strip"", m.pack AS ""Pack"", " &
                "l.canceled AS ""Canceled"", r.module AS ""drc_module"", l.sale_qty AS ""SaleQty"", l.sale_loose AS ""SaleLoose"", l.cancel_qty AS ""DRN_CANCELQTY"", " &
                "l.cancel_loose AS ""Drn_Cancelloose"" FROM med_request_lines l JOIN med_requests r ON r.req_no = l.req_no JOIN medicines m ON m.itc_code = l.itc_code " &
                "JOIN generics g ON g.gen_code = m.gen_code LEFT JOIN pharmacies ph ON ph.ph_code = l.ph_code WHERE l.req_no = @p0 ORDER BY l.item_slno", reqNo)
        End Function

        ''' <summary>
        ''' This is the request's head pharmacy, the one Save copies onto lines that have none of
        ''' their own.
        ''' </summary>
        Public Function GetPharmacycode(ByVal reqNo As String) As String
            Return DataAccess.GetValue("SELECT ph_code FROM med_requests WHERE req_no = @p0", reqNo)
        End Function

        Public Function GetMedRemarks(ByVal reqNo As String) As String
            Return DataAccess.GetValue("SELECT remarks FROM med_requests WHERE req_no = @p0", reqNo)
        End Function

        Public Function GetPharmacuOutlet(ByVal phCode As String) As String
            Return DataAccess.GetValue("SELECT ou_code FROM pharmacies WHERE ph_code = @p0", phCode)
        End Function

        ''' <summary>How much of the medicine the admission's requests asked for, sold and cancelled.</summary>
        Public Function GetMedicinceCounts(ByVal itemCode As String, ByVal ipNo As String) As DataTable
            ' Sums every line of the admission's requests for the item, cancelled lines included,
            ' and ignores loose counts. Grouping by description gives at most one row, and none
            ' when no line matches.
            Return DataAccess.GetTable("SELECT sum(l.qty) AS ""DRN_QTY"", sum(l.sale_qty) AS ""DRN_SALEQTY"", sum(l.cancel_qty) AS ""DRN_CANCELQTY"", m.itc_desc AS ""ITC_DESC"" " &
                "FROM med_request_lines l JOIN med_requests r ON r.req_no = l.req_no JOIN medicines m ON m.itc_code = l.itc_code " &
                "WHERE l.itc_code = @p0 AND r.ip_no = @p1 GROUP BY m.itc_desc", itemCode, ipNo)
        End Function

        ''' <summary>A row where the pharmacy holds the medicine, none where not.</summary>
        Public Function CheckAvailability(ByVal itemCode As String, ByVal phCode As String) As DataTable
            Return DataAccess.GetTable("SELECT itc_code FROM pharmacy_medicines WHERE itc_code = @p0 AND ph_code = @p1", itemCode, phCode)
        End Function

        Public Function GetCommonMedPackage(ByVal coCode As String) As DataTable
            ' An empty coCode lists every package; otherwise only that package.
            Return DataAccess.GetTable("SELECT co_code AS ""CO_CODE"", coc_desc AS ""COC_DESC"" FROM med_packages WHERE (@p0 = '' OR co_code = @p0) ORDER BY coc_desc", coCode)
        End Function

        Public Function GetAllCommonMedByCode(ByVal coCode As String) As DataTable
            ' Amount uses the medicine's current price. Saved, Removed and Edited are 0, so Save
            ' inserts these rows as new lines. The unquoted aliases (itn_breakqty, itc_breakable,
            ' itc_mrptype, itn_pack) fold to lower case in PostgreSQL, unlike the quoted ones.
            Return DataAccess.GetTable("SELECT g.gen_name AS ""Generic"", m.gen_code AS ""GenericCode"", m.itc_desc AS ""Medicine"", m.itc_code AS ""MedicineCode"", " &
                "i.qty AS ""Qty"", i.qty * m.price AS ""Amount"", m.price AS ""UnitAmount"", 0 AS ""Saved"", 0 AS ""Removed"", 0 AS ""Edited"", " &
                "m.break_qty AS itn_breakqty, m.breakable AS itc_breakable, m.mrp_type AS itc_mrptype, m.strip AS ""ITN_STRIP"", m.pack AS itn_pack " &
                "FROM med_package_items i JOIN medicines m ON m.itc_code = i.itc_code JOIN generics g ON g.gen_code = m.gen_code WHERE i.co_code = @p0 ORDER BY m.itc_desc", coCode)
        End Function

        ''' <summary>The number the hospital's next request will get.</summary>
        Public Function GetMedRequestNumber(ByVal hoCode As String) As String
            ' Only reads the counter and reserves nothing. Save reserves its own number with an
            ' upsert, so a number shown here can differ from the saved one if another request is
            ' saved in between. With last_no 41 for "H1" this gives "H1-42"; with no counter row,
            ' coalesce gives 0 and so "H1-1", matching Save's first insert of 1.
            Return RequestNumber(hoCode, Val(DataAccess.GetValue("SELECT coalesce(max(last_no), 0) FROM request_numbers WHERE ho_code = @p0", hoCode)) + 1)
        End Function

        Public Function SaveMedicineRequest(ByVal head As IPMedicineRequestDto, ByVal lines As List(Of IPMedicineRequestDto), ByVal entryFrom As String, ByVal extra As String) As String
            ' Saves without confirming; entryFrom "CA" makes a new request's module "CA", anything
            ' else "NS".
            Return Save(head, lines, entryFrom, False)
        End Function

        ''' <summary>Saves the doctor's pending request head.ReqNo and confirms it.</summary>
        Public Function SaveMedicineRequestPMR(ByVal head As IPMedicineRequestDto, ByVal lines As List(Of IPMedicineRequestDto)) As String
            ' confirm True resets status to 'N' on an existing request. The empty entryFrom gives
            ' a newly inserted request module "NS".
            Return Save(head, lines, "", True)
        End Function

        Public Function SaveMedicineRequestForCommonPackage(ByVal head As IPMedicineRequestDto, ByVal lines As List(Of IPMedicineRequestDto), ByVal entryFrom As String) As String
            Return Save(head, lines, entryFrom, False)
        End Function

        ''' <summary>Saves a request and returns its number, or "False". A request not saved yet gets the hospital's
        ''' next number. Saved lines that are edited change, removed ones are cancelled with head.CancelReason, new
        ''' ones are added; billed lines stay as they are.</summary>
        Private Function Save(ByVal head As IPMedicineRequestDto, ByVal lines As List(Of IPMedicineRequestDto), ByVal entryFrom As String, ByVal confirm As Boolean) As String
            ' Any failure, database errors included, leaves the transaction uncommitted, so
            ' disposal rolls back head and lines together. The caller then gets "False" rather
            ' than an exception.
            Try
                Using conn As NpgsqlConnection = DataAccess.Connect(), tx As NpgsqlTransaction = conn.BeginTransaction()
                    Dim reqNo As String = head.ReqNo
                    ' The update runs first and claims the request when a row matches. An empty
                    ' reqNo short-circuits straight to the insert. A reqNo that matches no row
                    ' also falls through to the insert, and its number is replaced by a new one.
                    ' Null payment mode or co_code keep the stored values. Doubled quotes in the
                    ' remarks are collapsed because values go in as parameters.
                    If reqNo = "" OrElse DataAccess.Execute(conn, tx, "UPDATE med_requests SET do_code = @p1, ph_code = @p2, priority = @p3, dis_advice = @p4, " &
                            "payment_mode = coalesce(@p5, payment_mode), remarks = @p6, user_code = @p7, co_code = coalesce(@p8, co_code), " &
                            "status = CASE WHEN @p9 THEN 'N' ELSE status END WHERE req_no = @p0", reqNo, head.DoCode, head.PhCode, head.PriorityStat,
                            head.DisReqStat, head.paymentMode, head.MedRemarks.Replace("''", "'"), head.UserCode, NullIfEmpty(head.CO_Code), confirm) = 0 Then
                        ' The upsert bumps the per-hospital counter inside the transaction and
                        ' returns the new value, so a hospital's first request gets 1. It keys on
                        ' head.MultiHospitalCode.
                        Using cmd As NpgsqlCommand = DataAccess.Command(conn, tx, "INSERT INTO request_numbers (ho_code, last_no) VALUES (@p0, 1) " &
                                "ON CONFLICT (ho_code) DO UPDATE SET last_no = request_numbers.last_no + 1 RETURNING last_no", New Object() {head.MultiHospitalCode})
                            ' For example, MultiHospitalCode "H1" with last_no 42 gives "H1-42".
                            reqNo = RequestNumber(head.MultiHospitalCode, cmd.ExecuteScalar())
                        End Using
                        ' An empty IPNo or VSC_SLNO is stored as null, so a request belongs to
                        ' either an admission or a visit.
                        DataAccess.Execute(conn, tx, "INSERT INTO med_requests (req_no, ho_code, pt_no, ip_no, vsc_slno, do_code, ph_code, ou_code, priority, dis_advice, " &
                            "payment_mode, remarks, user_code, module, co_code) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14)",
                            reqNo, head.MultiHospitalCode, head.PatientNo, NullIfEmpty(head.IPNo), NullIfEmpty(head.VSC_SLNO), head.DoCode, head.PhCode, head.OUCode,
                            head.PriorityStat, head.DisReqStat, head.paymentMode, head.MedRemarks.Replace("''", "'"), head.UserCode, If(entryFrom = "CA", "CA", "NS"), NullIfEmpty(head.CO_Code))
                    End If
                    ' The flags choose the action. Saved and billed lines are skipped. Saved and
                    ' removed lines are cancelled, and removed wins over edited. Saved and edited
                    ' lines are updated. New lines not removed are inserted. New lines that were
                    ' removed, and saved lines left unchanged, write nothing.
                    For Each line As IPMedicineRequestDto In lines
                        If line.IsSaved AndAlso line.IsBilled Then Continue For
                        ' This writes into the caller's line object, so the caller sees the head
                        ' pharmacy afterwards.
                        If line.PhCode = "" OrElse line.PhCode = "0" Then line.PhCode = head.PhCode   ' no pharmacy of its own chosen
                        If line.IsSaved AndAlso line.IsRemoved Then
                            ' Only an uncancelled line is touched, so a repeated cancel changes
                            ' nothing. The cancelled quantity is what is left unsold: qty 10 with
                            ' sale_qty 4 gives cancel_qty 6.
                            DataAccess.Execute(conn, tx, "UPDATE med_request_lines SET canceled = 'Y', cancel_reason = @p2, cancel_qty = qty - sale_qty, " &
                                "cancel_loose = loose - sale_loose WHERE req_no = @p0 AND item_slno = @p1 AND canceled = 'N'", reqNo, line.SaveOrder, head.CancelReason)
                        ElseIf line.IsSaved AndAlso line.IsEdited Then
                            ' The amount is recomputed from the medicine's break_qty. With price
                            ' 12, qty 2, loose 3 and break_qty 10: round(24 + 1.2 × 3, 2) = 27.60.
                            ' With break_qty 0 the loose pieces add nothing, giving 24.
                            DataAccess.Execute(conn, tx, "UPDATE med_request_lines l SET ph_code = @p2, qty = @p3, loose = @p4, unit_amount = @p5, " &
                                "amount = " & LineAmount & " FROM medicines m " &
                                "WHERE m.itc_code = l.itc_code AND l.req_no = @p0 AND l.item_slno = @p1 AND l.canceled = 'N'",
                                reqNo, line.SaveOrder, line.PhCode, line.Qty, line.Loose, line.UnitAmount)
                        ElseIf Not line.IsSaved AndAlso Not line.IsRemoved Then
                            DataAccess.Execute(conn, tx, "INSERT INTO med_request_lines (req_no, item_slno, itc_code, ph_code, qty, loose, unit_amount, amount) " &
                                "SELECT @p0, (SELECT coalesce(max(item_slno), 0) + 1 FROM med_request_lines WHERE req_no = @p0), m.itc_code, @p2, @p3, @p4, @p5, " &
                                LineAmount & " FROM medicines m WHERE m.itc_code = @p1",
                                reqNo, line.MedicineCode, line.PhCode, line.Qty, line.Loose, line.UnitAmount)
                        End If
                    Next
                    ' This must run after the loop so it sees this call's cancellations. A request
                    ' left with no uncancelled line becomes 'Y', even one just confirmed to 'N'.
                    DataAccess.Execute(conn, tx, "UPDATE med_requests SET status = 'Y' WHERE req_no = @p0 AND NOT EXISTS " &
                                       "(SELECT 1 FROM med_request_lines WHERE req_no = @p0 AND canceled = 'N')", reqNo)
                    tx.Commit()
                    ' The number is returned only after the commit succeeds.
                    Return reqNo
                End Using
            Catch ex As Exception
                Dim genFun As New GenFunction
                ' The message and the full exception text are appended to the log file.
                genFun.AddToLogFile("Method : Save, Exception: " & ex.Message, ex, "", "")
                ' Callers must test for the literal string "False", since a successful save
                ' returns a request number.
                Return "False"
            End Try
        End Function

        Private Shared Function RequestNumber(ByVal hoCode As String, ByVal number As Object) As String
            ' number is either the scalar from the upsert or the Double from Val in
            ' GetMedRequestNumber; both print as whole numbers such as "42".
            Return hoCode & "-" & number.ToString
        End Function

        Private Shared Function NullIfEmpty(ByVal value As String) As String
            ' In VB, Nothing compares equal to "", so both an empty and a missing value become
            ' null.
            If value = "" Then Return Nothing
            Return value
        End Function
    End Class
End Namespace
