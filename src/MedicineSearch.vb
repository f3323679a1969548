Imports System.Web.Script.Serialization
Imports Cylaza.Mediware.CAS.Core

''' <summary>The page's searches, answered as JSON (mapped in web.config as ~/NS/MedicineSearch.ashx):
''' type=doctor&amp;term=, type=generic&amp;term=, and type=medicine with the address the page builds (DoCode,
''' PharmCode, searchval, GenCode, HideNonSaleItem, LooseStatus): medicines of that pharmacy only.</summary>
Public Class NS_MedicineSearch
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            ' The handler keeps no per-request data in fields, so ASP.NET may hand one instance
            ' many requests.
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim request As HttpRequest = context.Request
        Dim found As DataTable
        ' A missing or unknown type falls to Case Else and runs the medicine search.
        Select Case request("type")
            Case "doctor"
                found = (New DoctorBLL).GetUserWiseDoctors("", "", request("term"))
                ' Renaming the columns gives each JSON object the keys code and name instead of
                ' the table's own column names.
                found.Columns("DoCode").ColumnName = "code"
                found.Columns("DocName").ColumnName = "name"
            Case "generic"
                found = (New PharmacyBLL).SearchGenerics(request("term"))
            Case Else
                ' HideNonSaleItem is on only for the exact text "True"; an absent or other value
                ' gives False. DoCode and LooseStatus in the address are not passed on.
                found = (New PharmacyBLL).SearchMedicines(request("PharmCode"), request("searchval"), request("GenCode"), request("HideNonSaleItem") = "True")
        End Select
        ' Each row becomes a dictionary keyed by column name, so the serializer writes an array of
        ' objects, for example [{"code":"TD1","name":"..."}]; no rows gives [].
        Dim rows As New List(Of Dictionary(Of String, Object))
        For Each row As DataRow In found.Rows
            Dim item As New Dictionary(Of String, Object)
            For Each column As DataColumn In found.Columns
                item(column.ColumnName) = row(column)
            Next
            rows.Add(item)
        Next
        context.Response.ContentType = "application/json"
        context.Response.Write((New JavaScriptSerializer).Serialize(rows))
    End Sub
End Class
