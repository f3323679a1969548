Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>Previous requests, repeat, packages, PMR, rights and the log, through the page.</summary>
Public Class PagePreviousTests
    ''' <summary>
    ''' The database is reset before each test, so requests TR1 to TR3 and their statuses are as
    ''' seeded.
    ''' </summary>
    Public Sub New()
        TestData.Reset()
    End Sub

    <Fact>
    Public Sub ViewPreviousShowsEachRequestsMedicinesWithTheirStatusAndBackReturns()
        ' The first click on btnView switches to the previous-requests view, and the second click
        ' switches back.
        Dim page = (New PageClient).Open(PageClient.InPatient).Post("btnView")
        ' One status cell is read per medicine row, in page order across the requests.
        Dim statuses = Regex.Matches(page.Html, "<td style=""white-space:initial"">\s*(Billed|Pending|Cancelled|Partially billed)\s*</td>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray
        Assert.Equal({"Cancelled", "Pending", "Pending", "Billed", "Partially billed"}, statuses)
        Assert.Contains("(Request From Doctor)", page.Html)
        ' Exactly one billed icon has an empty style, which leaves it visible.
        Assert.Single(Regex.Matches(page.Html, "billed\.png""[^>]*style=''"))   ' TR1 is billed
        ' The save button is left out of the page while the previous view is shown.
        Assert.DoesNotContain("name=""btSave""", page.Html)
        page.Post("btnView")
        Assert.Equal("View Previous", page.Value("btnView"))
        Assert.Contains("name=""btSave""", page.Html)
    End Sub

    <Fact>
    Public Sub ViewRowLoadsARequestWithItsRemarksAndSavingChangesThatRequest()
        ' Rows are listed TR3, TR2, TR1, so ctl03 is TR1 and ctl01 is TR3. With Remarks=Y, TR1's
        ' stored remarks "first" fill the remarks box.
        Dim page = (New PageClient).Open(PageClient.InPatient & "&Remarks=Y").Post("btnView").Post("RptItemDetails$ctl03$imgView")
        Assert.Equal({"TM1", "TM2"}, PageLineTests.Lines(page))
        Assert.Contains(">first</textarea>", page.Html)
        page = (New PageClient).Open(PageClient.InPatient).Post("btnView").Post("RptItemDetails$ctl01$imgView")
        Assert.Equal({"TM1"}, PageLineTests.Lines(page))
        ' Saving after loading TR3 keeps its number and adds TM2 to TR3's stored lines. The posted
        ' remarks, apostrophe included, replace TR3's remarks.
        Assert.Contains("Request No: TR3", PageLineTests.AddLine(page, "TG2", "TM2", "1").Post("btSave", "txtremarks", "patient's own").Html)
        Assert.Equal("TM1,TM2,TM3", TestData.Value("SELECT string_agg(itc_code, ',' ORDER BY itc_code) FROM med_request_lines WHERE req_no = 'TR3'"))
        Assert.Equal("patient's own", TestData.Value("SELECT remarks FROM med_requests WHERE req_no = 'TR3'"))
    End Sub

    <Fact>
    Public Sub RepeatCopiesTheCheckedMedicinesOfAPreviousRequest()
        Dim page = (New PageClient).Open(PageClient.InPatient).Post("btnView")
        ' Posting Nothing for TR1's first checkbox sends it as unchecked, so Repeat copies only
        ' TM2. hidSaved then reads 0.
        page.Post("RptItemDetails$ctl03$imgRepeatMed", "RptItemDetails$ctl03$rptr_MedDetail$ctl01$chkselectMed", Nothing)
        Assert.Equal({"TM2"}, PageLineTests.Lines(page))
        Assert.Equal("0", page.Value("hidSaved"))
    End Sub

    ''' <summary>
    ''' Posts the package code and its description through btndummy, as choosing a package on the
    ''' page would.
    ''' </summary>
    Private Shared Function Package(ByVal page As PageClient, ByVal code As String) As PageClient
        Return page.Post("btndummy", "hidCommnmedCode", code, "txtCommonMed", TestData.Value("SELECT coc_desc FROM med_packages WHERE co_code = @p0", code))
    End Function

    <Fact>
    Public Sub APackageAddsItsMedicinesReportsTheMissingAndAllergicOnesAndIsSavedAsAPackageRequest()
        ' TCO2 adds only TM1. Its medicine missing from the pharmacy and its generic the patient
        ' is allergic to are reported instead of added.
        Dim page = Package((New PageClient).Open(PageClient.InPatient), "TCO2")
        Assert.Equal({"TM1"}, PageLineTests.Lines(page))
        Assert.Contains("Medicine(s) Tmed Paracet Drops not availabe in selected pharmacy", page.Html)
        Assert.Contains("Generic Tgen Allergen is Allergic to this Patient", page.Html)

        page = Package((New PageClient).Open(PageClient.InPatient), "TCO1")
        ' TCO1's lines arrive as TM2 then TM1. Saving takes the hospital's next number, TH-1, and
        ' stores the package code with both lines.
        Assert.Equal({"TM2", "TM1"}, PageLineTests.Lines(page))
        Assert.Contains("Request No: TH-1", page.Post("btSave").Html)
        Assert.Equal("TCO1|2", TestData.Value("SELECT r.co_code || '|' || count(*) FROM med_requests r JOIN med_request_lines l ON l.req_no = r.req_no WHERE r.req_no = 'TH-1' GROUP BY r.co_code"))

        Dim manual = PageLineTests.AddLine((New PageClient).Open(PageClient.InPatient), "TG2", "TM2", "1")
        ' A package is refused while lines added by hand are in the list.
        Assert.Contains("Manually added prescriptions are in the list", Package(manual, "TCO1").Html)
    End Sub

    <Fact>
    Public Sub PmrLoadsTheDoctorsRequestFixesItsPharmacyChecksALinesPharmacyAndConfirmsIt()
        ' CallFrom=PMR with reqid loads the doctor's request TR2, including its
        ' advice-on-discharge box.
        Dim page = (New PageClient).Open(PageClient.InPatient & "&CallFrom=PMR&reqid=TR2")
        Assert.Equal({"TM2"}, PageLineTests.Lines(page))
        Assert.Equal("on", page.Value("chkadvondis"))   ' TR2's advice on discharge
        ' Line breaks are removed because .*? here does not cross them. The pharmacy list is
        ' disabled with TR2's TPH1 chosen.
        Assert.Matches("<select name=""DdlPharmasy"" disabled=""disabled""[^>]*>.*?<option selected=""selected"" value=""TPH1"">", page.Html.Replace(vbCr, "").Replace(vbLf, ""))
        ' An entry row naming a pharmacy other than the request's is refused.
        Assert.Contains("Selected Medicine Not Available in this Pharmacy", PageLineTests.AddLine(page, "TG2", "TM2", "1", pharmacy:="TPH2").Html)
        ' The save keeps TR2's number and its status ends as N with both medicines.
        Assert.Contains("Request No: TR2", PageLineTests.AddLine(page, "TG1", "TM1", "2").Post("btSave").Html)
        Assert.Equal("N|TM1,TM2", TestData.Value("SELECT r.status || '|' || string_agg(l.itc_code, ',' ORDER BY l.itc_code) FROM med_requests r JOIN med_request_lines l ON l.req_no = r.req_no WHERE r.req_no = 'TR2' GROUP BY r.status"))
    End Sub

    <Fact>
    Public Sub RightsDecideDeletingChangingOtherModulesLinesAndThePaymentMode()
        ' ctl01 is TR3. The nurse gets no edit button on its lines.
        Dim nurse = (New PageClient).Open(PageClient.InPatient).Post("btnView").Post("RptItemDetails$ctl01$imgView")   ' TR3, from a discharge summary
        Assert.DoesNotContain("imgEdit", nurse.Html)
        ' The clerk signs in without CA counter or outlet values.
        Dim clerk As New PageClient("UserCode=TU2&UserName=Test+Clerk&HoCode=TH&OutletCode=TNS1")
        clerk.Open(PageClient.InPatient).Post("btnView").Post("RptItemDetails$ctl01$imgView")
        Assert.Contains("imgEdit", clerk.Html)
        ' The clerk can edit TR3's lines but, lacking the MRCAN delete right, gets no delete
        ' button, and hdnDelete says N.
        Assert.DoesNotContain("imgDelete", clerk.Html)   ' no MRCAN delete right
        Assert.Equal("N", clerk.Value("hdnDelete"))
        Assert.DoesNotMatch("<select name=""Ddlpaymentmode""[^>]*disabled", clerk.Html)
        ' For TIP1 the clerk's payment mode list is enabled, but for patient TP3's admission TIP3
        ' it is disabled.
        Assert.Matches("<select name=""Ddlpaymentmode""[^>]*disabled", clerk.Open("IpNo=TIP3&Pt_No=TP3&Cmodule=NS").Html)
    End Sub

    <Fact>
    Public Sub AnExceptionInsideAJobIsWrittenToTheLogFile()
        ' The path climbs four folders from the test binaries to the site's App_Data log.
        Dim log = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "App_Data", "app.log")
        ' Only the text written after the current length is checked, and a missing file counts as
        ' length 0.
        Dim before = If(File.Exists(log), New FileInfo(log).Length, 0)
        ' An unknown IP number makes loading the in-patient fail, and the page writes that
        ' exception to the log with the failing method's name.
        Call (New PageClient).Open("IpNo=NO-SUCH&Pt_No=TP1&Cmodule=NS")
        Assert.Contains("Method : LoadInPatientInfo", File.ReadAllText(log).Substring(CInt(before)))
    End Sub
End Class
