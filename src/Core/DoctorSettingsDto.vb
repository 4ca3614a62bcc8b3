Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>A doctor's own settings for the diagnosis screen.</summary>
    Public Class DoctorSettingsDto
        Public Property ShowAllDiagnosis As Boolean
        ''' <summary>"Y": offer the previous visit's other diagnosis when the visit has none.</summary>
        Public Property DisplayPrevOthDiag As String = "N"
        ''' <summary>"Y": a principal diagnosis is required to save.</summary>
        Public Property DoctorDiagMandatory As String = "N"
    End Class
End Namespace
