Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain
    Public Class SettingsBLL
        ''' <summary>The doctor's settings; the defaults when the doctor is unknown.</summary>
        Public Function GetDoctorSettings(ByVal doCode As String) As DoctorSettingsDto
            ' The defaults are ShowAllDiagnosis False and "N" for both flags, and they are
            ' returned unchanged for an unknown doctor.
            Dim dto As New DoctorSettingsDto
            Dim dt = Db.Query("SELECT show_all_diagnosis, disp_prev_oth_diag, diag_mandatory FROM doctor WHERE do_code = @do", "do", doCode)
            ' When the doctor exists, all three defaults are replaced by the stored values.
            If dt.Rows.Count > 0 Then
                dto.ShowAllDiagnosis = dt.Rows(0)("show_all_diagnosis")
                dto.DisplayPrevOthDiag = dt.Rows(0)("disp_prev_oth_diag")
                dto.DoctorDiagMandatory = dt.Rows(0)("diag_mandatory")
            End If
            Return dto
        End Function
    End Class
End Namespace
