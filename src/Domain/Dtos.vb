Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>A medicine request: the head (patient, doctor, pharmacy, flags) or one of its lines.</summary>
    Public Class IPMedicineRequestDto
        Public Property PatientNo As String
        Public Property DoCode As String
        Public Property PhCode As String
        Public Property IPNo As String
        Public Property CancelReason As String
        Public Property ReqNo As String
        Public Property MedRemarks As String
        Public Property paymentMode As String
        Public Property OUCode As String
        Public Property VSC_SLNO As String
        Public Property UserCode As String
        Public Property PriorityStat As String
        Public Property DisReqStat As String
        Public Property MultiHospitalCode As String
        ''' <summary>
        ''' On save, a line with IsSaved and IsEdited has its stored quantity rewritten, one with
        ''' IsSaved and IsRemoved is cancelled, and one without IsSaved is added as a new line.
        ''' </summary>
        Public Property IsEdited As Boolean
        Public Property IsRemoved As Boolean
        Public Property IsSaved As Boolean
        Public Property CO_Code As String
        Public Property MedicineCode As String
        Public Property Qty As Integer
        Public Property Loose As Integer
        Public Property UnitAmount As Decimal
        ''' <summary>
        ''' For a saved line, this is its stored item serial number (1, 2, 3 as lines were added);
        ''' new lines leave it 0.
        ''' </summary>
        Public Property SaveOrder As Integer
        ''' <summary>
        ''' A billed line stays as stored: an edit or removal sent for it changes nothing.
        ''' </summary>
        Public Property IsBilled As Boolean
    End Class

    Public Class NurseStationDto
        Public Property DefaultPhCode As String
    End Class

    Public Class HospitalSettingsDto
        Public Property HospitalDecimal As Integer
    End Class

    Public Class UserRightsDto
        ''' <summary>
        ''' True only when the user's menu row has can_delete = 'Y'; with no row the value reads as
        ''' "" and gives False.
        ''' </summary>
        Public Property Delete As Boolean
    End Class
End Namespace
