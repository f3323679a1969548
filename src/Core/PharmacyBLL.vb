Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core
    Public Class PharmacyBLL
        Public Function GetPharmacyByOuCode(ByVal ouCode As String) As DataTable
            Return DataAccess.GetTable("SELECT ph_code AS ""PH_CODE"", ph_name AS ""PHC_NAME"" FROM pharmacies WHERE ou_code = @p0 ORDER BY ph_name", ouCode)
        End Function

        ''' <summary>The outlet's stock of the medicine, one row a batch (of the MRP type where one is given).</summary>
        Public Function GetMedicineByBatch(ByVal ouCode As String, ByVal itemCode As String, ByVal a As String, ByVal b As String, ByVal c As String, ByVal d As String,
                                           ByVal e As String, ByVal mrpType As String, ByVal f As String) As DataTable
            Return DataAccess.GetTable("SELECT batch_no AS ""ITN_BATCHNO"", qty AS ""ITN_QTY"", loose AS ""ITN_LOOSE"" FROM stock_batches " &
                                       "WHERE ou_code = @p0 AND itc_code = @p1 AND (coalesce(@p2, '') = '' OR mrp_type = @p2) AND (qty > 0 OR loose > 0)", ouCode, itemCode, mrpType)
        End Function

        ''' <summary>Generics whose name holds the text.</summary>
        Public Function SearchGenerics(ByVal name As String) As DataTable
            Return DataAccess.GetTable("SELECT gen_code AS code, gen_name AS name FROM generics WHERE gen_name ILIKE '%' || @p0 || '%' ORDER BY gen_name LIMIT 30", name)
        End Function

        ''' <summary>Medicines of the pharmacy whose name holds the text, of the generic where one is given,
        ''' saleable ones only where asked.</summary>
        Public Function SearchMedicines(ByVal phCode As String, ByVal name As String, ByVal genCode As String, ByVal saleableOnly As Boolean) As DataTable
            Return DataAccess.GetTable("SELECT m.itc_code AS code, m.itc_desc AS name, m.gen_code AS ""genericCode"", g.gen_name AS generic, m.price AS ""unitAmount"", " &
                "m.breakable, m.break_qty AS ""breakQty"", m.mrp_type AS ""mrpType"", m.strip, m.pack FROM medicines m JOIN generics g ON g.gen_code = m.gen_code " &
                "JOIN pharmacy_medicines pm ON pm.itc_code = m.itc_code AND pm.ph_code = @p0 WHERE m.itc_desc ILIKE '%' || @p1 || '%' " &
                "AND (coalesce(@p2, '') = '' OR m.gen_code = @p2) AND (NOT @p3 OR m.saleable = 'Y') ORDER BY m.itc_desc LIMIT 30", phCode, name, genCode, saleableOnly)
        End Function
    End Class

    Public Class CASettingsBLL
        ''' <summary>The care desk counter's parameters.</summary>
        Public Function LoadParameters(ByVal counterCode As String) As DataTable
            Return DataAccess.GetTable("SELECT multi_pharm_req AS ""CAC_REQUIREDMULTIPHARMREQ"" FROM counters WHERE cac_code = @p0", counterCode)
        End Function

        ''' <summary>Pharmacies, of the code where one is given, with the active flag given.</summary>
        Public Function LoadPharmacy(ByVal phCode As String, ByVal active As String) As DataTable
            Return DataAccess.GetTable("SELECT ph_code AS ""PH_CODE"", ph_name AS ""PHC_NAME"" FROM pharmacies WHERE (@p0 = '' OR ph_code = @p0) AND active = @p1 ORDER BY ph_name", phCode, active)
        End Function

        ''' <summary>The outlet the counter's medicine requests go to.</summary>
        Public Function LoadOuCode(ByVal counterCode As String, ByVal hoCode As String) As DataTable
            Return DataAccess.GetTable("SELECT req_ou_code AS ""CAC_REQOUCODE"" FROM counters WHERE cac_code = @p0 AND ho_code = @p1 AND req_ou_code IS NOT NULL", counterCode, hoCode)
        End Function
    End Class
End Namespace
