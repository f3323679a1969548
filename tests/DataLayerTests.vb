Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer

''' <summary>
''' xUnit builds a new instance for each test, so the database is reset before every test: request
''' numbers start again at TH-1 and the seeded requests TR1, TR2 and TR3 are back in their first
''' state.
''' </summary>
Public Class DataLayerTests
    Private ReadOnly requests As New IPMedicineRequestBLL

    Public Sub New()
        TestData.Reset()
    End Sub

    ''' <summary>
    ''' Builds a head for patient TP1 in hospital TH; "" as reqNo makes a new request, while an
    ''' existing number changes that request.
    ''' </summary>
    Private Shared Function Head(ByVal reqNo As String) As IPMedicineRequestDto
        Return New IPMedicineRequestDto With {.ReqNo = reqNo, .PatientNo = "TP1", .IPNo = "TIP1", .DoCode = "TD1", .PhCode = "TPH1", .OUCode = "TNS1",
            .UserCode = "TU1", .PriorityStat = "L", .DisReqStat = "N", .MultiHospitalCode = "TH", .paymentMode = "I", .MedRemarks = "", .CancelReason = ""}
    End Function

    ''' <summary>
    ''' Builds a line for pharmacy TPH1; with saved, slno names the stored line it stands for.
    ''' </summary>
    Private Shared Function Line(ByVal code As String, ByVal qty As Integer, ByVal loose As Integer, ByVal unit As Decimal, Optional ByVal slno As Integer = 0,
                                 Optional ByVal saved As Boolean = False, Optional ByVal edited As Boolean = False, Optional ByVal removed As Boolean = False,
                                 Optional ByVal billed As Boolean = False) As IPMedicineRequestDto
        Return New IPMedicineRequestDto With {.MedicineCode = code, .PhCode = "TPH1", .Qty = qty, .Loose = loose, .UnitAmount = unit, .SaveOrder = slno,
            .IsSaved = saved, .IsEdited = edited, .IsRemoved = removed, .IsBilled = billed}
    End Function

    <Fact>
    Public Sub NewRequestGetsTheHospitalsNextNumberAndItsLinesWithAmounts()
        ' Reading the next number does not use it up: it is still TH-1 until a save takes it, and
        ' TH-2 afterwards.
        Assert.Equal("TH-1", requests.GetMedRequestNumber("TH"))
        Dim reqNo = requests.SaveMedicineRequest(Head(""), New List(Of IPMedicineRequestDto) From {Line("TM1", 2, 5, 2.5D), Line("TM2", 3, 0, 6D)}, "", "")
        Assert.Equal("TH-1", reqNo)
        Assert.Equal("TH-2", requests.GetMedRequestNumber("TH"))
        Dim lines = requests.GetAllDataFromDetails(reqNo)
        Assert.Equal(2, lines.Rows.Count)
        Assert.Equal(6.25D, CDec(lines.Rows(0)("Amount")))   ' 2 x 2.50 and 5 loose of a 10-piece strip
        ' 3 x 6.00 with no loose pieces gives 18.00.
        Assert.Equal(18D, CDec(lines.Rows(1)("Amount")))
        ' TotalAmount is the request's sum, here 6.25 + 18.00 = 24.25.
        Assert.Equal(24.25D, CDec(lines.Rows(1)("TotalAmount")))
        ' An empty module argument stores NS; the second save passes "CA" and stores CA.
        Assert.Equal("NS", Value("SELECT module FROM med_requests WHERE req_no = @p0", reqNo))
        Assert.Equal("TH-2", requests.SaveMedicineRequest(Head(""), New List(Of IPMedicineRequestDto) From {Line("TM2", 1, 0, 6D)}, "CA", ""))
        Assert.Equal("CA", Value("SELECT module FROM med_requests WHERE req_no = 'TH-2'"))
    End Sub

    <Fact>
    Public Sub SavedLinesAreEditedCancelledWithTheReasonOrAddedAndBilledOnesStay()
        Dim first = requests.SaveMedicineRequest(Head(""), New List(Of IPMedicineRequestDto) From {Line("TM1", 2, 0, 2.5D), Line("TM2", 3, 0, 6D)}, "", "")
        Dim change = Head(first)
        change.CancelReason = "not needed"
        ' Saving changes to an existing request returns that request's own number, not a new one.
        Assert.Equal(first, requests.SaveMedicineRequest(change, New List(Of IPMedicineRequestDto) From {
            Line("TM1", 4, 0, 2.5D, 1, saved:=True, edited:=True), Line("TM2", 3, 0, 6D, 2, saved:=True, removed:=True), Line("TM3", 1, 0, 1D)}, "", ""))
        Dim lines = requests.GetAllDataFromDetails(first)
        ' The edited quantity gives 4 x 2.50 = 10.00.
        Assert.Equal(10D, CDec(lines.Rows(0)("Amount")))
        ' The removed line is kept but marked cancelled, with its whole quantity of 3 as the
        ' cancelled quantity and the head's CancelReason stored on the line.
        Assert.Equal("Y", lines.Rows(1)("Canceled"))
        Assert.Equal(1, lines.Rows(1)("Removed"))
        Assert.Equal(3, lines.Rows(1)("DRN_CANCELQTY"))
        Assert.Equal("not needed", Value("SELECT cancel_reason FROM med_request_lines WHERE req_no = @p0 AND item_slno = 2", first))
        ' The added line takes the next serial number, 3.
        Assert.Equal(3, lines.Rows(2)("ItemSlno"))

        ' TR1's lines are billed: an edit or a removal leaves them as they are.
        requests.SaveMedicineRequest(Head("TR1"), New List(Of IPMedicineRequestDto) From {
            Line("TM1", 9, 0, 2.5D, 1, saved:=True, edited:=True, billed:=True), Line("TM2", 3, 0, 6D, 2, saved:=True, removed:=True, billed:=True)}, "", "")
        Assert.Equal("4|N|N", Value("SELECT string_agg(qty || '|' || canceled, '|' ORDER BY item_slno) FROM med_request_lines WHERE req_no = 'TR1' AND item_slno = 1") & "|" &
                     Value("SELECT canceled FROM med_request_lines WHERE req_no = 'TR1' AND item_slno = 2"))

        ' Removing every line cancels the request.
        requests.SaveMedicineRequest(change, New List(Of IPMedicineRequestDto) From {
            Line("TM1", 4, 0, 2.5D, 1, saved:=True, removed:=True), Line("TM3", 1, 0, 1D, 3, saved:=True, removed:=True)}, "", "")
        Assert.Equal("Y", Value("SELECT status FROM med_requests WHERE req_no = @p0", first))
    End Sub

    <Fact>
    Public Sub PmrSaveConfirmsTheDoctorsPendingRequestAndPackageSaveKeepsItsCode()
        ' The PMR save keeps the number it is given rather than taking the hospital's next one.
        Assert.Equal("TR2", requests.SaveMedicineRequestPMR(Head("TR2"), New List(Of IPMedicineRequestDto) From {Line("TM2", 5, 0, 6D, 1, saved:=True, edited:=True)}))
        ' Afterwards TR2 reads status N and module PI, and its line holds the edited quantity 5.
        Assert.Equal("N|PI|5", Value("SELECT r.status || '|' || r.module || '|' || l.qty FROM med_requests r JOIN med_request_lines l ON l.req_no = r.req_no WHERE r.req_no = 'TR2'"))

        ' The package request is saved under a number read beforehand, and the save returns that
        ' same number and stores the CO_Code.
        Dim package = Head(requests.GetMedRequestNumber("TH"))
        package.CO_Code = "TCO1"
        Dim reqNo = requests.SaveMedicineRequestForCommonPackage(package, New List(Of IPMedicineRequestDto) From {Line("TM1", 10, 0, 2.5D), Line("TM2", 2, 0, 6D)}, "")
        Assert.Equal(package.ReqNo, reqNo)
        Assert.Equal("TCO1", Value("SELECT co_code FROM med_requests WHERE req_no = @p0", reqNo))
    End Sub

    <Fact>
    Public Sub PreviousRequestsAndTheirLinesReadBackWithSaleAndCancelQuantities()
        Dim previous = requests.GetMedReqMasterDetailsByIpNo("TIP1")
        ' Patient TIP1's requests come back in the order TR3, TR2, TR1.
        Assert.Equal(New String() {"TR3", "TR2", "TR1"}, previous.Rows.Cast(Of DataRow).Select(Function(r) r("ReqNo").ToString).ToArray)
        ' TR2 is partly cancelled (DRC_CANCEL P) and not billed, while TR1 is billed.
        Assert.Equal("P", previous.Rows(1)("DRC_CANCEL"))
        Assert.Equal("N", previous.Rows(1)("billed"))
        Assert.Equal("Y", previous.Rows(2)("billed"))
        ' The head row carries the pharmacy, doctor and user names looked up from their codes,
        ' along with the payment mode.
        Assert.Equal("Test Pharmacy|Tdoc Alpha|Test Nurse|I", String.Join("|", previous.Rows(2)("PharmacyName"), previous.Rows(2)("DoctorName"),
                                                                           previous.Rows(2)("UserName"), previous.Rows(2)("PaymentMode")))
        Dim lines = requests.GetAllDataFromDetails("TR1")
        ' TR1's lines carry the bill number, the quantity sold, the generic name and the breakable
        ' flag.
        Assert.Equal("B100", lines.Rows(0)("BILLNO"))
        Assert.Equal(1, lines.Rows(1)("SaleQty"))
        Assert.Equal("Tgen Amoxy", lines.Rows(1)("Generic"))
        Assert.Equal("Y", lines.Rows(0)("Breakable"))
        Dim counts = requests.GetMedicinceCounts("TM2", "TIP1")
        ' Over all of TIP1's requests, TM2 has 5 requested, 1 sold and 0 cancelled.
        Assert.Equal("5|1|0", String.Join("|", counts.Rows(0)("DRN_QTY"), counts.Rows(0)("DRN_SALEQTY"), counts.Rows(0)("DRN_CANCELQTY")))

        ' A CA request for TP1 does not show under patient TP2's visit TV1. A request saved with
        ' no IP number and VSC_SLNO TV1 does show there.
        requests.SaveMedicineRequest(Head(""), New List(Of IPMedicineRequestDto) From {Line("TM2", 1, 0, 6D)}, "CA", "")
        Assert.Equal(0, requests.GetMedReqMasterDetailsByPntNoandVscSlNo("TP2", "TV1", "CA").Rows.Count)
        Dim visit = Head("")
        visit.PatientNo = "TP2" : visit.IPNo = "" : visit.VSC_SLNO = "TV1"
        requests.SaveMedicineRequest(visit, New List(Of IPMedicineRequestDto) From {Line("TM2", 1, 0, 6D)}, "CA", "")
        Assert.Equal(1, requests.GetMedReqMasterDetailsByPntNoandVscSlNo("TP2", "TV1", "CA").Rows.Count)
    End Sub

    <Fact>
    Public Sub AllergyAvailabilityAndStockByBatch()
        Dim prescription As New IPPrescriptionBLL
        ' TG3 is a generic the patient is allergic to, so the check answers False; TG1 passes.
        Assert.False(prescription.ValidatePrescribtion("TP1", "TG3", "TM3", "", ""))
        Assert.True(prescription.ValidatePrescribtion("TP1", "TG1", "TM1", "", ""))
        ' TM1 gives one row at pharmacy TPH1, and TM5 gives none.
        Assert.Equal(1, requests.CheckAvailability("TM1", "TPH1").Rows.Count)
        Assert.Equal(0, requests.CheckAvailability("TM5", "TPH1").Rows.Count)
        Dim stock = (New PharmacyBLL).GetMedicineByBatch("TPO1", "TM1", "", "", "", "", "", "S", "")
        ' The "S" and "B" arguments select different stock: "S" finds 25 of TM1 at TPO1 across its
        ' batches, and "B" finds no rows. Compute returns the sum boxed as the column's type,
        ' hence the Long.
        Assert.Equal(25L, stock.Compute("SUM(ITN_QTY)", ""))
        Assert.Equal(0, (New PharmacyBLL).GetMedicineByBatch("TPO1", "TM1", "", "", "", "", "", "B", "").Rows.Count)
    End Sub

    <Fact>
    Public Sub MenusAndDeleteRights()
        ' Clerk TU2's NS menus are exactly these three unique ids, sorted so their order does not
        ' matter; nurse TU1 has no CA menus.
        Dim menus = (New MenuBLL).GetUserMenuData("TH", "TU2", "Test Clerk", "NS", "S", "")
        Assert.Equal(New String() {"ALLOWTODELETE", "MRCAN", "PAYMNTMODEEDIT"}, menus.Rows.Cast(Of DataRow).Select(Function(r) r("CMENU_UNIQUEID").ToString).OrderBy(Function(s) s).ToArray)
        Assert.Equal(0, (New MenuBLL).GetUserMenuData("TH", "TU1", "Test Nurse", "CA", "S", "").Rows.Count)
        Assert.True((New MenuBLL).GetMenuFromUniqId("MRCAN", "").Rows.Count > 0)
        ' TU1 has the delete right on MRCAN and TU2 does not, which decides whether cancel buttons
        ' appear on the page.
        Assert.True((New UserProfileDAL).GetUserRightsByUniqueid("TU1", "NS", "MRCAN", "TH").Delete)
        Assert.False((New UserProfileDAL).GetUserRightsByUniqueid("TU2", "NS", "MRCAN", "TH").Delete)
    End Sub

    <Fact>
    Public Sub SaveThatFailsAnswersFalseAndSavesNothing()
        Dim bad = Head("")
        bad.DoCode = "NO-SUCH-DOCTOR"
        ' An unknown doctor makes the save fail, and it answers the text "False" rather than
        ' throwing.
        Assert.Equal("False", requests.SaveMedicineRequest(bad, New List(Of IPMedicineRequestDto) From {Line("TM1", 1, 0, 2.5D)}, "", ""))
        ' The failed save leaves the numbering alone, so TH-1 is still next.
        Assert.Equal("TH-1", requests.GetMedRequestNumber("TH"))
    End Sub
End Class
