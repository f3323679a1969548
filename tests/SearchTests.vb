Imports System.Net.Http

''' <summary>The page's searches (~/NS/MedicineSearch.ashx) over HTTP.</summary>
Public Class SearchTests
    ''' <summary>
    ''' One shared client serves every search request.
    ''' </summary>
    Private Shared ReadOnly http As New HttpClient

    Public Sub New()
        TestData.Reset()
    End Sub

    Private Shared Function Search(ByVal query As String) As String
        ' Blocks on Result to get the response body, so a failing status surfaces as an exception
        ' in the test.
        Return http.GetStringAsync(PageClient.Site & "/NS/MedicineSearch.ashx?" & query).Result
    End Function

    <Fact>
    Public Sub DoctorsAndGenericsByName()
        ' The lowercase term still finds both Tdoc doctors.
        Assert.Equal("[{""code"":""TD1"",""name"":""Tdoc Alpha""},{""code"":""TD2"",""name"":""Tdoc Beta""}]", Search("type=doctor&term=tdoc"))
        ' %20 is a space, and "tgen am" matches only Tgen Amoxy.
        Assert.Equal("[{""code"":""TG2"",""name"":""Tgen Amoxy""}]", Search("type=generic&term=tgen%20am"))
    End Sub

    <Fact>
    Public Sub MedicinesOfThePharmacyOnlySaleableOnesWithTheirPriceAndPack()
        Dim found = Search("type=medicine&DoCode=TD1&PharmCode=TPH1&searchval=TMED%20PARACET&GenCode=&HideNonSaleItem=True&LooseStatus=")
        Assert.Equal("[{""code"":""TM1"",""name"":""Tmed Paracet Tab"",""genericCode"":""TG1"",""generic"":""Tgen Paracet"",""unitAmount"":2.50," &
                     """breakable"":""Y"",""breakQty"":10,""mrpType"":""S"",""strip"":10,""pack"":1}]", found)   ' not TM4 (not for sale), not TM5 (TPH2's)
        ' With HideNonSaleItem False, the not-for-sale TM4 is listed too.
        Assert.Contains("TM4", Search("type=medicine&PharmCode=TPH1&searchval=TMED%20PARACET&GenCode=&HideNonSaleItem=False"))
        ' A generic code that matches nothing gives an empty JSON array.
        Assert.Equal("[]", Search("type=medicine&PharmCode=TPH1&searchval=TMED&GenCode=TG9&HideNonSaleItem=True"))
    End Sub
End Class
