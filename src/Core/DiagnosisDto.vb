Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>One ICD diagnosis of a consultation or a bill.</summary>
    Public Class DiagnosisDto
        Public Property ICD_Code As String
        Public Property ICD_Version As String
        ''' <summary>1 Provisional, 2 Final.</summary>
        Public Property Type As Integer
        ''' <summary>1 Principal, 2 Secondary.</summary>
        Public Property Level As Integer
        ''' <summary>Present-on-admission code, empty when none.</summary>
        Public Property PA_CODE As String
        Public Property Do_Code As String
        Public Property UserCode As String
        Public Property MultiHospitalCode As String
        Public Property ICD_Verify As String = "N"
        Public Property verifyuscode As String
        Public Property verifydate As Date
    End Class
End Namespace
