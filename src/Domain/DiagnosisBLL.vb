Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Outpatient and direct-bill diagnoses.</summary>
    Public Class DiagnosisBLL

        ''' <summary>Every diagnosis of the patient's consultations, newest visit first, with its consultation.</summary>
        Public Function LoadDiagnosis(ByVal ptNo As String, ByVal opnKey As Int64, ByVal doCode As String, ByVal callFrom As String) As DataTable
            ' Passing opnKey 0 makes "@key = 0" true, so every consultation of the patient is
            ' returned; any other key narrows to that one. Each row is one diagnosis, ordered by
            ' newest visit, then level (principal 1 before secondary 2), then sl_no, which is the
            ' list position given to Save. The doctor code is used only to mark favourites, and
            ' ICD_VERSION falls back to the master's version when the row's is null or empty.
            Return Db.Query("SELECT c.opn_key AS ""OPN_KEY"", c.visit_date AS ""VSD_DATE"", doc.do_name AS ""DoctorName"", " & Db.DiagnosisColumns &
                            ", d.complaints AS ""Complaints"" FROM op_consult c JOIN op_diagnosis d ON d.opn_key = c.opn_key" &
                            " JOIN doctor doc ON doc.do_code = c.do_code JOIN patient pt ON pt.pt_no = c.pt_no" & Db.DiagnosisJoins &
                            "WHERE c.pt_no = @pt AND (@key = 0 OR c.opn_key = @key) ORDER BY c.visit_date DESC, c.opn_key DESC, d.icd_level, d.sl_no",
                            "pt", ptNo, "key", opnKey, "do", doCode)
        End Function

        ''' <summary>The other-diagnosis text of the patient's consultations before that one (all when it is 0), newest first.</summary>
        Public Function LoadPreviousOtherDiag(ByVal ptNo As String, ByVal opnKey As Int64) As DataTable
            ' The subquery yields null when the key is 0 or matches no consultation, so COALESCE
            ' compares c.visit_date with itself and the date bound drops away; otherwise
            ' consultations on the same date as the given one still qualify. The given
            ' consultation and blank or null texts are always left out.
            Return Db.Query("SELECT c.visit_date AS ""VSD_DATE"", doc.do_name AS ""DOC_NAME"", c.opc_diagn AS ""OPC_DIAGN"" FROM op_consult c" &
                            " JOIN doctor doc ON doc.do_code = c.do_code WHERE c.pt_no = @pt AND c.opn_key <> @key AND COALESCE(c.opc_diagn, '') <> ''" &
                            " AND c.visit_date <= COALESCE((SELECT visit_date FROM op_consult WHERE opn_key = @key), c.visit_date)" &
                            " ORDER BY c.visit_date DESC, c.opn_key DESC", "pt", ptNo, "key", opnKey)
        End Function

        ''' <summary>True when the patient's insurance plan excludes the ICD code.</summary>
        Public Function CheckIfExcludedICD(ByVal icdCode As String, ByVal ptNo As String, ByVal visitNo As String, ByVal doCode As String, ByVal patientType As String) As Boolean
            ' The answer follows the plan on the patient row: a patient with no plan, or an
            ' unknown patient, joins nothing and gives False.
            Return Db.Query("SELECT 1 FROM patient pt JOIN plan_excluded_icd x ON x.plan_code = pt.plan_code WHERE pt.pt_no = @pt AND x.icd_code = @icd",
                            "pt", ptNo, "icd", icdCode).Rows.Count > 0
        End Function

        ''' <summary>The patient's age today in days, months and years.</summary>
        Public Function GetPatAge(ByVal ptNo As String) As DataTable
            ' AGE returns an interval of whole years, months and days, and each column is one
            ' field of it. For example, born 2000-01-10 and run on 2026-03-15, it gives 26 years,
            ' 2 months and 5 days. An unknown patient gives no row.
            Return Db.Query("SELECT EXTRACT(DAY FROM a)::int AS ""PTN_DAYAGE"", EXTRACT(MONTH FROM a)::int AS ""PTN_MONTHAGE"", EXTRACT(YEAR FROM a)::int AS ""PTN_YEARAGE""" &
                            " FROM (SELECT AGE(CURRENT_DATE, birth_date) AS a FROM patient WHERE pt_no = @pt) t", "pt", ptNo)
        End Function

        ''' <summary>
        ''' Stores the consultation of (visit, patient, doctor), creating it when the visit has none, and replaces
        ''' its diagnoses by the list, in one transaction. The complaints are kept with the diagnoses, and also as
        ''' the consultation's EMR complaints when saveComplaints is 1.
        ''' </summary>
        Public Function Save(ByVal list As List(Of DiagnosisDto), ByVal consult As OpConsultDto, ByVal callFromICD As String, ByVal moduleName As String,
                             ByVal moduleNo As String, ByVal callFrom As String, ByVal complaints As String, ByVal saveComplaints As Integer) As Boolean
            ' Every command below runs on this one connection inside the transaction. Leaving the
            ' Using block without Commit rolls back, so a failure at any step leaves the
            ' consultation, its diagnoses and the complaints as they were.
            Using con = Db.Open(), tran = con.BeginTransaction()
                ' The UPDATE and the INSERT share this one parameter set. Db.Command sends any
                ' Nothing value as DBNull.
                Dim args() As Object = {"visit", consult.VisitSlNo, "pt", consult.PatientNo, "do", consult.DoctorCode, "date", consult.VisitDate,
                                        "other", consult.OtherDiagnosis, "day", consult.DayAge, "month", consult.MonthAge, "year", consult.YearAge,
                                        "user", consult.UserCode, "ho", consult.MultiHospitalCode}
                ' RETURNING makes ExecuteScalar hand back the key of the updated consultation, or
                ' Nothing when no row has this visit, patient and doctor.
                Dim opnKey = Db.Command(con, "UPDATE op_consult SET visit_date = @date, opc_diagn = @other, day_age = @day, month_age = @month, year_age = @year," &
                                        " user_code = @user, ho_code = @ho WHERE visit_no = @visit AND pt_no = @pt AND do_code = @do RETURNING opn_key", args).ExecuteScalar()
                ' The INSERT runs only when the UPDATE matched nothing, so a second save of the
                ' same visit reuses the same opn_key.
                If opnKey Is Nothing Then
                    opnKey = Db.Command(con, "INSERT INTO op_consult (visit_no, pt_no, do_code, visit_date, opc_diagn, day_age, month_age, year_age, user_code, ho_code)" &
                                        " VALUES (@visit, @pt, @do, @date, @other, @day, @month, @year, @user, @ho) RETURNING opn_key", args).ExecuteScalar()
                End If
                ' Deleting all of the consultation's diagnoses first makes the list the full new
                ' set; an empty list leaves the consultation with no diagnoses.
                Db.Command(con, "DELETE FROM op_diagnosis WHERE opn_key = @key", {"key", opnKey}).ExecuteNonQuery()
                ' sl_no runs from 1 to list.Count in list order, and the loaders sort on it after
                ' the level.
                For i As Integer = 0 To list.Count - 1
                    ' Each diagnosis row gets the same complaints text. NULLIF stores an empty POA
                    ' code or empty complaints as NULL.
                    Db.Command(con, "INSERT INTO op_diagnosis (opn_key, sl_no, icd_code, icd_version, icd_level, icd_type, pa_code, icd_verify, verify_uscode, verify_date, complaints, user_code, ho_code)" &
                               " VALUES (@key, @sl, @icd, @ver, @level, @type, NULLIF(@poa, ''), @verify, @vuser, @vdate, NULLIF(@complaints, ''), @user, @ho)",
                               DiagnosisArgs(list(i), {"key", opnKey, "sl", i + 1, "complaints", complaints})).ExecuteNonQuery()
                Next
                ' Any value other than 1 leaves emr_complaints untouched. With 1, the upsert keeps
                ' exactly one complaints row per consultation, and unlike the diagnosis rows it
                ' stores an empty text as it is.
                If saveComplaints = 1 Then
                    Db.Command(con, "INSERT INTO emr_complaints (opn_key, complaints) VALUES (@key, @complaints) ON CONFLICT (opn_key) DO UPDATE SET complaints = @complaints",
                               {"key", opnKey, "complaints", complaints}).ExecuteNonQuery()
                End If
                ' Commit comes only after every statement has succeeded.
                tran.Commit()
            End Using
            ' Failures surface as exceptions, so reaching this line always means True.
            Return True
        End Function

        ''' <summary>The diagnoses of a direct bill.</summary>
        Public Function LoadDirectICD(ByVal ptNo As String, ByVal doCode As String, ByVal moduleName As String, ByVal moduleNo As String, ByVal billNo As String) As DataTable
            ' A bill is picked out by patient, module, module number and bill number together.
            ' Rows come principal first, then in save order, and the doctor code only marks
            ' favourites.
            Return Db.Query("SELECT " & Db.DiagnosisColumns & "FROM direct_bill_diagnosis d JOIN patient pt ON pt.pt_no = d.pt_no" & Db.DiagnosisJoins &
                            "WHERE d.pt_no = @pt AND d.module = @module AND d.module_no = @moduleno AND d.bill_no = @bill ORDER BY d.icd_level, d.sl_no",
                            "pt", ptNo, "do", doCode, "module", moduleName, "moduleno", moduleNo, "bill", billNo)
        End Function

        ''' <summary>The diagnoses of the patient's other direct bills, VSD_DATE being the bill date.</summary>
        Public Function LoadPreviousDirectICD(ByVal ptNo As String, ByVal doCode As String, ByVal moduleNo As String, ByVal billNo As String) As DataTable
            ' Only the bill number is excluded, so diagnoses from bills of any module are
            ' returned, newest bill date first.
            Return Db.Query("SELECT d.bill_date AS ""VSD_DATE"", " & Db.DiagnosisColumns & "FROM direct_bill_diagnosis d JOIN patient pt ON pt.pt_no = d.pt_no" & Db.DiagnosisJoins &
                            "WHERE d.pt_no = @pt AND d.bill_no <> @bill ORDER BY d.bill_date DESC, d.icd_level, d.sl_no", "pt", ptNo, "do", doCode, "bill", billNo)
        End Function

        ''' <summary>Replaces the diagnoses of a direct bill by the list.</summary>
        Public Function SaveDirectICD(ByVal list As List(Of DiagnosisDto), ByVal consult As OpConsultDto, ByVal moduleName As String, ByVal moduleNo As String,
                                      ByVal billNo As String, ByVal billDate As String) As Boolean
            Dim bill As Date
            ' The date must match dd/MM/yyyy exactly: "05/03/2026" parses to 5 March 2026, while
            ' "5/3/2026" fails. A failure throws before the database is touched.
            If Not New GenFunction().ConvertToDate(billDate, bill, "dd/MM/yyyy") Then Throw New ArgumentException("Invalid bill date: " & billDate)
            ' Uses the same all-or-nothing transaction as Save.
            Using con = Db.Open(), tran = con.BeginTransaction()
                ' These three values identify the bill for the delete and also start every
                ' insert's parameter list.
                Dim billArgs() As Object = {"module", moduleName, "moduleno", moduleNo, "bill", billNo}
                ' This clears the bill's earlier diagnoses so the list replaces them; the delete
                ' is keyed by module, module number and bill only, not by patient.
                Db.Command(con, "DELETE FROM direct_bill_diagnosis WHERE module = @module AND module_no = @moduleno AND bill_no = @bill", billArgs).ExecuteNonQuery()
                For i As Integer = 0 To list.Count - 1
                    ' Patient, doctor and ages come from the consultation and are the same on
                    ' every row, while user and hospital come from each diagnosis through
                    ' DiagnosisArgs.
                    Db.Command(con, "INSERT INTO direct_bill_diagnosis (module, module_no, bill_no, bill_date, pt_no, do_code, sl_no, icd_code, icd_version, icd_level, icd_type, pa_code," &
                               " icd_verify, verify_uscode, verify_date, day_age, month_age, year_age, user_code, ho_code) VALUES (@module, @moduleno, @bill, @billdate, @pt, @do, @sl," &
                               " @icd, @ver, @level, @type, NULLIF(@poa, ''), @verify, @vuser, @vdate, @day, @month, @year, @user, @ho)",
                               DiagnosisArgs(list(i), billArgs.Concat({"billdate", bill, "pt", consult.PatientNo, "do", consult.DoctorCode, "sl", i + 1,
                                                                       "day", consult.DayAge, "month", consult.MonthAge, "year", consult.YearAge}).ToArray())).ExecuteNonQuery()
                Next
                tran.Commit()
            End Using
            Return True
        End Function

        ''' <summary>The parameters of one diagnosis row, after the given ones; the verifier and date only for a verified row.</summary>
        Private Function DiagnosisArgs(ByVal dto As DiagnosisDto, ByVal args() As Object) As Object()
            ' Only an exact "Y" counts as verified; any other value, Nothing included, is stored
            ' as "N".
            Dim verified = dto.ICD_Verify = "Y"
            ' A Nothing POA becomes "", which NULLIF in the SQL turns into NULL. The verifier and
            ' date are sent only for a verified row. An unset verifydate (Date.MinValue) goes as
            ' Nothing, which becomes DBNull. The CType to Object is needed because If(cond, Date,
            ' Nothing) would type the result as Date and turn Nothing into MinValue.
            Return args.Concat({"icd", dto.ICD_Code, "ver", dto.ICD_Version, "level", dto.Level, "type", dto.Type, "poa", If(dto.PA_CODE, ""),
                                "verify", If(verified, "Y", "N"), "vuser", If(verified, dto.verifyuscode, Nothing),
                                "vdate", If(verified AndAlso dto.verifydate <> Date.MinValue, CType(dto.verifydate, Object), Nothing),
                                "user", dto.UserCode, "ho", dto.MultiHospitalCode}).ToArray()
        End Function
    End Class
End Namespace
