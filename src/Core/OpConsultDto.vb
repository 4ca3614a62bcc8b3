Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>An outpatient consultation: one doctor's record of one visit.</summary>
    Public Class OpConsultDto
        ''' <summary>
        ''' Identity key of the stored consultation; GetOpConsultation leaves it 0 when the visit
        ''' has no consultation, and Save looks the row up by visit, patient and doctor rather than
        ''' by this key.
        ''' </summary>
        Public Property OpnKey As Int64
        ''' <summary>
        ''' Kept as opc_diagn by Save; GetOpConsultation turns a null column into "" so callers
        ''' never see Nothing after a load.
        ''' </summary>
        Public Property OtherDiagnosis As String = ""
        Public Property DoctorCode As String
        Public Property VisitSlNo As String
        Public Property PatientNo As String
        Public Property VisitDate As Date
        Public Property UserCode As String
        Public Property MultiHospitalCode As String
        ''' <summary>
        ''' Save stores these three as day_age, month_age and year_age, and SaveDirectICD copies
        ''' them onto every bill diagnosis row.
        ''' </summary>
        Public Property DayAge As Integer
        Public Property MonthAge As Integer
        Public Property YearAge As Integer
    End Class
End Namespace
