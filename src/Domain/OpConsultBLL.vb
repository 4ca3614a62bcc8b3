Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Outpatient consultations and their visits.</summary>
    Public Class OpConsultBLL

        ''' <summary>
        ''' previous "N": the consultation of (visit, patient, doctor), OpnKey 0 when there is none;
        ''' "Y": the patient's latest consultation of an earlier visit.
        ''' </summary>
        Public Function GetOpConsultation(ByVal visitNo As String, ByVal ptNo As String, ByVal doCode As String, ByVal previous As String) As OpConsultDto
            Dim dt As DataTable
            ' Only an exact "Y" takes the previous-visit path; any other value looks up this
            ' visit's own consultation.
            If previous = "Y" Then
                ' The previous consultation may belong to any doctor. It is bounded by this
                ' visit's date, or by today when the visit is not in the visit table, and ties on
                ' date go to the higher opn_key.
                dt = Db.Query("SELECT * FROM op_consult WHERE pt_no = @pt AND visit_no <> @visit AND visit_date <= COALESCE((SELECT visit_date FROM visit WHERE visit_no = @visit), CURRENT_DATE)" &
                              " ORDER BY visit_date DESC, opn_key DESC LIMIT 1", "pt", ptNo, "visit", visitNo)
            Else
                dt = Db.Query("SELECT * FROM op_consult WHERE visit_no = @visit AND pt_no = @pt AND do_code = @do", "visit", visitNo, "pt", ptNo, "do", doCode)
            End If
            ' The returned object always carries the caller's visit, patient and doctor, even when
            ' the "Y" path loaded another visit's consultation.
            Dim dto As New OpConsultDto With {.VisitSlNo = visitNo, .PatientNo = ptNo, .DoctorCode = doCode}
            ' With no row, OpnKey stays 0, OtherDiagnosis stays "" and VisitDate keeps its
            ' default.
            If dt.Rows.Count > 0 Then
                Dim row = dt.Rows(0)
                dto.OpnKey = row("opn_key")
                dto.OtherDiagnosis = If(IsDBNull(row("opc_diagn")), "", row("opc_diagn"))
                dto.VisitDate = row("visit_date")
            End If
            Return dto
        End Function

        ''' <summary>False once the visit is closed.</summary>
        Public Function IsEditable(ByVal visitNo As String, ByVal ptNo As String, ByVal doCode As String) As Boolean
            ' A visit counts as editable unless a matching row is marked closed 'Y', so an unknown
            ' visit is also editable.
            Return Db.Query("SELECT 1 FROM visit WHERE visit_no = @visit AND pt_no = @pt AND do_code = @do AND closed = 'Y'",
                            "visit", visitNo, "pt", ptNo, "do", doCode).Rows.Count = 0
        End Function

        Public Sub UpdateRsltReadyStatus(ByVal visitNo As String, ByVal doCode As String)
            ' The row count is not checked, so a visit that matches nothing changes nothing and
            ' raises no error.
            Db.Execute("UPDATE visit SET result_ready = 'Y' WHERE visit_no = @visit AND do_code = @do", "visit", visitNo, "do", doCode)
        End Sub

        Public Function GetReconsultstatus(ByVal visitNo As String, ByVal doCode As String) As DataTable
            Return Db.Query("SELECT vsc_status AS ""VSC_STATUS"", reconsult AS ""RECONSULT"" FROM visit WHERE visit_no = @visit AND do_code = @do", "visit", visitNo, "do", doCode)
        End Function

        ''' <summary>Marks the visit consulted ("C"); False when there is no such visit.</summary>
        Public Function ChangeReconsultStatus(ByVal visitNo As String, ByVal doCode As String) As Boolean
            ' The number of updated rows decides the result: with the wrong doctor, nothing
            ' matches and it returns False.
            Return Db.Execute("UPDATE visit SET vsc_status = 'C' WHERE visit_no = @visit AND do_code = @do", "visit", visitNo, "do", doCode) > 0
        End Function
    End Class
End Namespace
