''' <summary>Saving a request through the page (btSave), as the browser posts it.</summary>
Public Class PageSaveTests
    ''' <summary>
    ''' Data is reset before every test, so each test can expect its first save to be numbered TH-1
    ''' and can count stored requests from the seeded rows only.
    ''' </summary>
    Public Sub New()
        TestData.Reset()
    End Sub

    ''' <summary>
    ''' Opens the page with the query and adds one line of quantity 2 for each medicine code,
    ''' looking up that medicine's generic code first. It then posts the save button and returns the
    ''' page that answers it.
    ''' </summary>
    Private Shared Function Saved(ByVal query As String, ByVal ParamArray medicines() As String) As PageClient
        Dim page = (New PageClient).Open(query)
        For Each code In medicines
            ' AddLine returns the page after its post, so page is reassigned to carry the lines
            ' added so far into the next one.
            page = PageLineTests.AddLine(page, TestData.Value("SELECT gen_code FROM medicines WHERE itc_code = @p0", code), code, "2")
        Next
        Return page.Post("btSave")
    End Function

    <Fact>
    Public Sub SaveShowsTheNewRequestNumberAndTheRequestIsAmongThePreviousOnes()
        Dim page = Saved(PageClient.InPatient, "TM1", "TM2")
        Assert.Contains("ShowError('Success','Medicine Request Saved <br/>Request No: TH-1')", page.Html)
        ' The two saved lines' amounts add up to 17.00, and the header holds doctor TD1, pharmacy
        ' TPH1, outlet TNS1 and module NS.
        Assert.Equal("2|17.00|TD1|TPH1|TNS1|NS", TestData.Value("SELECT count(*) || '|' || sum(l.amount) || '|' || r.do_code || '|' || r.ph_code || '|' || r.ou_code || '|' || r.module " &
                                                   "FROM med_requests r JOIN med_request_lines l ON l.req_no = r.req_no WHERE r.req_no = 'TH-1' GROUP BY r.req_no"))
        ' Posting btnView lists the earlier requests, and the same button then reads Back.
        page.Post("btnView")
        Assert.Contains("value=""TH-1""", page.Html)
        Assert.Equal("Back", page.Value("btnView"))
    End Sub

    <Fact>
    Public Sub SaveRefusesNoDoctorNoPharmacyNoMedicineAndAZeroQuantity()
        ' This one-line entry is reused for the next three posts, and each post overrides
        ' different fields.
        Dim page = PageLineTests.AddLine((New PageClient).Open(PageClient.InPatient), "TG1", "TM1", "2")
        Assert.Contains("Please Select A Doctor", page.Post("btSave", "txtDocName", "").Html)
        ' A typed name with an empty HidDocCode counts as a doctor that doesn't exist.
        Assert.Contains("Doctor Not Exists", page.Post("btSave", "txtDocName", "Somebody", "HidDocCode", "").Html)
        ' Even with a valid doctor, a DdlPharmasy value of "0" counts as no pharmacy chosen.
        Assert.Contains("Please Select A Pharmacy", page.Post("btSave", "txtDocName", "Tdoc Alpha", "HidDocCode", "TD1", "DdlPharmasy", "0").Html)
        Assert.Contains("Please Select Medicine", (New PageClient).Open(PageClient.InPatient).Post("btSave").Html)
        Assert.Contains("Set Quantity Greater Than 0 for Tmed Amoxy Cap", PageLineTests.AddLine((New PageClient).Open(PageClient.InPatient), "TG2", "TM2", "0").Post("btSave").Html)
        page = PageLineTests.AddLine((New PageClient).Open(PageClient.InPatient), "TG1", "TM1", "2")
        Assert.Contains("Quantity cannot be blank", PageLineTests.AddLine(page, "TG2", "TM2", "", clicked:="btSave").Html)   ' the entry row's line is refused: no save
        ' None of the refused attempts above may have stored a request.
        Assert.Equal("0", TestData.Value("SELECT count(*) FROM med_requests WHERE ho_code = 'TH' AND req_no LIKE 'TH-%'"))
    End Sub

    <Fact>
    Public Sub RemovingASavedLineAsksTheReasonAndTheSaveWithItCancelsTheLine()
        Dim page = Saved(PageClient.InPatient, "TM1", "TM2").Post("btnView")
        page.Post("RptItemDetails$ctl01$imgView")   ' the newest request: TH-1
        Assert.Equal({"TM1", "TM2"}, PageLineTests.Lines(page))
        ' ctl02 is the second row of the opened request, which is TM2.
        page.Post("RptAddItems$ctl02$imgDelete")
        ' A save without a reason only opens the reason dialog, so the line is not canceled yet.
        Assert.Contains("ReasonDialog();", page.Post("btSave").Html)
        Assert.Equal("N", TestData.Value("SELECT canceled FROM med_request_lines WHERE req_no = 'TH-1' AND itc_code = 'TM2'"))
        ' Sending hidreason with the save completes it, and the reason is stored on the canceled
        ' line.
        Assert.Contains("Request No: TH-1", page.Post("btSave", "hidreason", "patient discharged").Html)
        Assert.Equal("Y|patient discharged", TestData.Value("SELECT canceled || '|' || cancel_reason FROM med_request_lines WHERE req_no = 'TH-1' AND itc_code = 'TM2'"))
    End Sub

    <Fact>
    Public Sub WithPendingAMedicineStillPendingToBillIsRefused()
        ' With Pending=Y, a medicine that is still pending to bill is refused when it is added, so
        ' no line is kept.
        Dim page = PageLineTests.AddLine((New PageClient).Open(PageClient.InPatient & "&Pending=Y"), "TG2", "TM2", "1")
        Assert.Contains("Tmed Amoxy Cap is Pending to Bill", page.Html)
        Assert.Empty(PageLineTests.Lines(page))
    End Sub

    <Fact>
    Public Sub CareDeskSaveIsStoredAgainstTheVisitAndTheCountersOutlet()
        ' The slashes are escaped so the date always reads dd/MM/yyyy, whatever date separator the
        ' culture uses.
        Dim page = Saved("EntryFrom=CA&DoCode=TD1&Pt_No=TP2&VisitNo=TV1&VisitDate=" & Date.Today.ToString("dd\/MM\/yyyy"), "TM1")
        Assert.Contains("Request No: TH-1", page.Html)
        ' The request is stored against patient TP2, visit TV1, outlet TPO1 and module CA, and
        ' coalesce turns its null ip_no into the empty last field.
        Assert.Equal("TP2|TV1|TPO1|CA|", TestData.Value("SELECT pt_no || '|' || vsc_slno || '|' || ou_code || '|' || module || '|' || coalesce(ip_no, '') FROM med_requests WHERE req_no = 'TH-1'"))
    End Sub
End Class
