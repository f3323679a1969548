Imports Cylaza.Mediware.CAS.SqlDataLayer
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class InPatientBLL
        ''' <summary>
        ''' {0} is the reference date. The age is split into whole years, then the leftover months,
        ''' then days: 14 years, 2 months and 5 days gives 14, 2 and 5. The columns need the
        ''' patients table aliased as p.
        ''' </summary>
        Private Const AgeColumns As String = "extract(year FROM age({0}, p.birth_date))::int AS ""YearAge"", extract(month FROM age({0}, p.birth_date))::int AS ""MonthAge"", extract(day FROM age({0}, p.birth_date))::int AS ""DayAge"", p.gender AS ""Gender"", p.pt_type AS ""PTC_TYPE"""

        ''' <summary>The admission, its ward and bed, and the patient.</summary>
        Public Function GetInPatientInfo(ByVal ipNo As String) As DataTable
            ' The age is taken at current_date. A missing outlet gives an empty NursingStation. A
            ' missing patient row gives no row at all, because of the inner join.
            Return DataAccess.GetTable("SELECT coalesce(o.ou_name, '') AS ""NursingStation"", coalesce(a.room_type, '') AS ""RoomType"", a.room AS ""RMC_DESC"", " &
                "a.block_ip_credit_ph AS ""BLOCKIPCREDITPH"", coalesce(a.bed_no, '') AS ""BedNo"", a.admit_date AS ""AdmitDate"", a.sc_code AS ""ScCode"", " &
                "a.insurance_slno AS ""InsuranceSlno"", p.pt_name AS ""PatientName"", " & String.Format(AgeColumns, "current_date") &
                " FROM admissions a JOIN patients p ON p.pt_no = a.pt_no LEFT JOIN outlets o ON o.ou_code = a.ou_code WHERE a.ip_no = @p0", ipNo)
        End Function

        Public Function GetAllPharmacies() As DataTable
            ' Inactive pharmacies are left out.
            Return DataAccess.GetTable("SELECT ph_code AS ""PH_CODE"", ph_name AS ""PHC_NAME"" FROM pharmacies WHERE active = 'Y' ORDER BY ph_name")
        End Function

        ''' <summary>The patient, with the age on the given date.</summary>
        Friend Shared Function GetPatient(ByVal ptNo As String, ByVal onDate As Date) As DataTable
            ' Shared and Friend, so CareDeskBLL can call it without an instance. @p1 is cast to
            ' date so the age is measured at onDate.
            Return DataAccess.GetTable("SELECT p.pt_name AS ""PTC_PTNAME"", " & String.Format(AgeColumns, "@p1::date") & " FROM patients p WHERE p.pt_no = @p0", ptNo, onDate)
        End Function
    End Class

    Public Class CareDeskBLL
        Public Function GetPatientDetails(ByVal ptNo As String, ByVal visitDate As Date) As DataTable
            ' The age is taken at the visit date, not today.
            Return InPatientBLL.GetPatient(ptNo, visitDate)
        End Function
    End Class

    Public Class NurseStationBLL
        ''' <summary>The nursing station outlet's parameters (its default pharmacy).</summary>
        Public Function GetNurseParam(ByVal outletCode As String) As NurseStationDto
            Dim param As New NurseStationDto
            param.DefaultPhCode = DataAccess.GetValue("SELECT default_ph_code FROM outlets WHERE ou_code = @p0", outletCode)
            Return param
        End Function
    End Class

    Public Class SettingsBLL
        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim settings As New HospitalSettingsDto
            ' Takes the largest value across rows and falls back to 2 when the table is empty or
            ' the column is null. Val turns the text into a number.
            settings.HospitalDecimal = Val(DataAccess.GetValue("SELECT coalesce(max(hospital_decimal), 2) FROM hospital_settings"))
            Return settings
        End Function
    End Class

    Public Class DoctorBLL
        ''' <summary>Doctors by code or by the start of the name (none where neither is given).</summary>
        Public Function GetUserWiseDoctors(ByVal userCode As String, ByVal doCode As String, ByVal docName As String) As DataTable
            ' The code must match exactly, while the name is a case-insensitive prefix match. When
            ' both are given, both must match; when both are empty, the last condition returns no
            ' rows.
            Return DataAccess.GetTable("SELECT do_code AS ""DoCode"", doc_name AS ""DocName"" FROM doctors WHERE (coalesce(@p0, '') = '' OR do_code = @p0) " &
                                       "AND (coalesce(@p1, '') = '' OR doc_name ILIKE @p1 || '%') AND (coalesce(@p0, '') <> '' OR coalesce(@p1, '') <> '') ORDER BY doc_name", doCode, docName)
        End Function
    End Class

    Public Class MenuBLL
        ''' <summary>The menus (CMENU_UNIQUEID) the user holds in the module of the hospital.</summary>
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String, ByVal moduleName As String, ByVal status As String, ByVal extra As String) As DataTable
            Return DataAccess.GetTable("SELECT cmenu_uniqueid AS ""CMENU_UNIQUEID"" FROM user_menus WHERE ho_code = @p0 AND user_code = @p1 AND module = @p2", hoCode, userCode, moduleName)
        End Function

        Public Function GetMenuFromUniqId(ByVal uniqueId As String, ByVal moduleName As String) As DataTable
            ' An empty moduleName matches any module.
            Return DataAccess.GetTable("SELECT cmenu_uniqueid AS ""CMENU_UNIQUEID"", module AS ""MODULE"", menu_name AS ""MENU_NAME"" FROM menus " &
                                       "WHERE cmenu_uniqueid = @p0 AND (@p1 = '' OR module = @p1)", uniqueId, moduleName)
        End Function
    End Class

    Public Class IPPrescriptionBLL
        ''' <summary>False where the patient is allergic to the generic.</summary>
        Public Function ValidatePrescribtion(ByVal ptNo As String, ByVal genericCode As String, ByVal itemCode As String, ByVal a As String, ByVal b As String) As Boolean
            ' True only when the count's text is exactly "0", i.e. no allergy row links the
            ' patient to that generic.
            Return DataAccess.GetValue("SELECT count(*) FROM allergies WHERE pt_no = @p0 AND gen_code = @p1", ptNo, genericCode) = "0"
        End Function
    End Class
End Namespace
