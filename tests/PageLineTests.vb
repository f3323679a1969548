Imports System.Text.RegularExpressions

''' <summary>Entering and saving lines through the page, posted as the browser posts them.</summary>
Public Class PageLineTests
    ''' <summary>
    ''' Each test starts from the reset database, so the page sees the seeded requests, stock and
    ''' rights.
    ''' </summary>
    Public Sub New()
        TestData.Reset()
    End Sub

    ''' <summary>Fills the entry row with a medicine (as the searches and the amount script do) and clicks Add.</summary>
    Public Shared Function AddLine(ByVal page As PageClient, ByVal genericCode As String, ByVal medicineCode As String, ByVal qty As String,
                                   Optional ByVal loose As String = "", Optional ByVal clicked As String = "imgAdd",
                                   Optional ByVal pharmacy As String = "0") As PageClient
        ' Reads the medicine's generic name, description, price, breakable flag and break
        ' quantity. A blank medicine code still reads TM1 for the price fields but posts the
        ' medicine name blank.
        Dim m = TestData.Value("SELECT g.gen_name || '|' || m.itc_desc || '|' || m.price || '|' || m.breakable || '|' || m.break_qty FROM medicines m " &
                               "JOIN generics g ON g.gen_code = m.gen_code WHERE m.itc_code = @p0", If(medicineCode = "", "TM1", medicineCode)).Split("|"c)
        ' This matches what the page's amount script would compute: TM1 at 2.50 with qty 2 and
        ' loose 5 on a break quantity of 10 gives 5.00 + 0.25 x 5 = 6.25. Val("") is 0, and a zero
        ' break quantity leaves out the loose part instead of dividing by zero.
        Dim amount = Val(m(2)) * Val(qty) + If(Val(m(4)) > 0, Val(m(2)) / Val(m(4)) * Val(loose), 0)
        ' Short names resolve through PageClient.Name to the last matching field, which is the
        ' entry row. Pharmacy "0" is the default choice.
        Return page.Post(clicked, "TxtGenericName", If(genericCode = "", "", m(0)), "hidFootGenericCode", genericCode, "TxtMedicineName", If(medicineCode = "", "", m(1)),
                         "hidFootMedicineCode", medicineCode, "DdlPharmasyrpt", pharmacy, "TxtQty", qty, "TxtLoose", loose, "TxtAmount", amount.ToString("0.00"),
                         "HidUnitAmount", m(2), "hidbreakable", m(3), "hidbreakableQty", m(4), "hidMrpTypeF", "S", "hidStripF", "10", "hidPackF", "1")
    End Function

    Public Shared Function Lines(ByVal page As PageClient) As String()
        ' Only stored list rows have hidMedicineCode; the entry row uses hidFootMedicineCode, so
        ' it is not counted.
        Return Regex.Matches(page.Html, "name=""RptAddItems\$ctl\d+\$hidMedicineCode""[^>]*value=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray
    End Function

    Public Shared Function Total(ByVal page As PageClient) As String
        ' The first tdtotal cell's text is taken as the list total.
        Return Regex.Match(page.Html, "id=""RptAddItems_ctl\d+_tdtotal""[^>]*>\s*([^<]*?)\s*<").Groups(1).Value
    End Function

    <Fact>
    Public Sub AddRowAddsTheLineWithTheTotal()
        Dim page = AddLine((New PageClient).Open(PageClient.InPatient), "TG1", "TM1", "2")
        page = AddLine(page, "TG2", "TM2", "1")
        Assert.Equal({"TM1", "TM2"}, Lines(page))
        ' 2 x 2.50 for TM1 plus 1 x 6.00 for TM2 gives 11.00.
        Assert.Equal("11.00", Total(page))
    End Sub

    <Fact>
    Public Sub AddRowRefusesBlankFieldsAnAllergicGenericAndAMedicineAlreadyAdded()
        Dim page = (New PageClient).Open(PageClient.InPatient)
        ' Post returns the same client with its Html replaced, so each refusal is read from the
        ' response to that one add.
        Assert.Contains("Generic Name cannot be blank", AddLine(page, "", "TM1", "2").Html)
        Assert.Contains("Medicine Name cannot be blank", AddLine(page, "TG1", "", "2").Html)
        Assert.Contains("Quantity cannot be blank", AddLine(page, "TG1", "TM1", "").Html)
        Assert.Contains("Generic Tgen Allergen is Allergic to this Patient", AddLine(page, "TG3", "TM3", "1").Html)
        AddLine(page, "TG1", "TM1", "2")
        ' A second TM1 is refused even with a different quantity, and the list keeps the single
        ' TM1.
        Assert.Contains("Medicine Already added", AddLine(page, "TG1", "TM1", "3").Html)
        Assert.Equal({"TM1"}, Lines(page))

        Dim loose = (New PageClient).Open(PageClient.InPatient & "&LooseStatus=Y")
        Assert.Contains("Quantity cannot be blank", AddLine(loose, "TG1", "TM1", "").Html)
        ' With LooseStatus=Y, a blank quantity is still refused when loose is blank too, but a
        ' loose count of 5 alone is enough.
        Assert.Equal({"TM1"}, Lines(AddLine(loose, "TG1", "TM1", "", "5")))
        ' RETURNING 1 lets the update run through a helper that reads a result. Renaming TU1's PB
        ' menu switches on the loose-only-for-breakable rule, so breakable TM1 with nothing
        ' entered gets the loose message instead.
        TestData.Value("UPDATE user_menus SET cmenu_uniqueid = 'ALLOW_LOOSE_ONLY_FOR_BREAKABLE_ITEM' WHERE user_code = 'TU1' AND module = 'PB' RETURNING 1")
        Dim looseOnly = AddLine(AddLine((New PageClient).Open(PageClient.InPatient & "&LooseStatus=Y"), "TG2", "TM2", "1"), "TG1", "TM1", "")
        Assert.Contains("Loose Quantity cannot be blank", looseOnly.Html)
    End Sub

    <Fact>
    Public Sub StockCheckRefusesAQuantityOverThePharmacysStock()
        Dim page = (New PageClient).Open(PageClient.InPatient & "&StockCheckEntry=Y")
        ' TM2's stock at the pharmacy allows 3 but not 4; the refused line is not added.
        Assert.Contains("Stock Not Available", AddLine(page, "TG2", "TM2", "4").Html)
        Assert.Empty(Lines(page))
        Assert.Equal({"TM2"}, Lines(AddLine(page, "TG2", "TM2", "3")))
    End Sub

    <Fact>
    Public Sub EditChangesALineDeleteDropsOrMarksItAndClearEmptiesTheEntryRow()
        Dim page = AddLine(AddLine((New PageClient).Open(PageClient.InPatient), "TG1", "TM1", "2"), "TG2", "TM2", "1")
        ' ctl01 is the first list row (TM1); Edit loads it into the entry row, and adding TM1
        ' again then replaces it instead of being refused as a duplicate: 4 x 2.50 + 6.00 = 16.00.
        page.Post("RptAddItems$ctl01$imgEdit")
        Assert.Equal("TM1", page.Value("hidFootMedicineCode"))
        Assert.Equal("2", page.Value("TxtQty"))
        page = AddLine(page, "TG1", "TM1", "4")
        Assert.Equal({"TM1", "TM2"}, Lines(page))
        Assert.Equal("16.00", Total(page))

        ' ctl02 is TM2; deleting an unsaved line drops it from the list.
        page.Post("RptAddItems$ctl02$imgDelete")
        Assert.Equal({"TM1"}, Lines(page))

        ' A post with no button only fills the entry row, so that the clear has values to empty.
        page.Post("", "TxtGenericName", "Tgen Amoxy", "hidFootGenericCode", "TG2", "TxtQty", "3")
        page.Post("imgclear")
        Assert.Equal("", page.Value("hidFootGenericCode"))
        Assert.Equal("", page.Value("TxtGenericName"))
        Assert.Equal("", page.Value("TxtQty"))
    End Sub
End Class
