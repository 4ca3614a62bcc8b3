Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Inpatient discharges and their diagnoses.</summary>
    Public Class DischargeDiagnosisBLL
        ''' <summary>The patient's latest discharge: DischargeDate as dd/MM/yyyy, and ip_no.</summary>
        Public Function GetLastDischargeDate(ByVal ptNo As String) As DataTable
            Return Db.Query("SELECT TO_CHAR(discharge_date, 'DD/MM/YYYY') AS ""DischargeDate"", ip_no FROM admission" &
                            " WHERE pt_no = @pt AND discharge_date IS NOT NULL ORDER BY discharge_date DESC LIMIT 1", "pt", ptNo)
        End Function

        ''' <summary>The discharge diagnoses of the admission, VSD_DATE being the discharge date.</summary>
        Public Function LoadPrevDischargeDiagnosis(ByVal ipNo As String, ByVal fromDate As String, ByVal toDate As String) As DataTable
            Return Db.Query("SELECT a.discharge_date AS ""VSD_DATE"", doc.do_name AS ""DoctorName"", " & Db.DiagnosisColumns &
                            "FROM admission a JOIN discharge_diagnosis d ON d.ip_no = a.ip_no JOIN doctor doc ON doc.do_code = a.do_code" &
                            " JOIN patient pt ON pt.pt_no = a.pt_no" & Db.DiagnosisJoins.Replace("@do", "a.do_code") &
                            "WHERE a.ip_no = @ip ORDER BY d.icd_level, d.sl_no", "ip", ipNo)
        End Function
    End Class
End Namespace
