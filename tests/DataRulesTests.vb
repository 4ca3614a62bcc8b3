''' <summary>The data rules that the page's jobs rest on, against the database made from db/.</summary>
Public Class DataRulesTests

    ''' <summary>
    ''' The visit date is fixed at 20 December 2026 with user U01, hospital H01 and age 56 years;
    ''' day and month ages are left at 0.
    ''' </summary>
    Private Function Consult(ByVal visitNo As String, ByVal ptNo As String, ByVal doCode As String, ByVal other As String) As OpConsultDto
        Return New OpConsultDto With {.VisitSlNo = visitNo, .PatientNo = ptNo, .DoctorCode = doCode, .VisitDate = New Date(2026, 12, 20),
                                      .OtherDiagnosis = other, .UserCode = "U01", .MultiHospitalCode = "H01", .YearAge = 56}
    End Function

    <Fact>
    Public Sub SaveCreatesTheConsultationOfAVisitThatHasNone()
        Dim visitNo = NewVisit("P1001", "D002", New Date(2026, 12, 20))
        Dim bll As New OpConsultBLL
        ' A brand-new visit has no consultation yet, so the lookup gives OpnKey 0.
        Assert.Equal(0L, bll.GetOpConsultation(visitNo, "P1001", "D002", "N").OpnKey)

        ' This goes through Save's INSERT path, and saveComplaints 0 leaves emr_complaints alone.
        Assert.True(New DiagnosisBLL().Save(New List(Of DiagnosisDto) From {Diagnosis("J02.9", 1, 1)}, Consult(visitNo, "P1001", "D002", "Sore throat"), "", "", "", "", "", 0))

        Dim saved = bll.GetOpConsultation(visitNo, "P1001", "D002", "N")
        Assert.True(saved.OpnKey > 0)
        Assert.Equal("Sore throat", saved.OtherDiagnosis)
        ' Loading by the new key returns only this consultation's single diagnosis.
        Assert.Equal({"J02.9"}, New DiagnosisBLL().LoadDiagnosis("P1001", saved.OpnKey, "D002", "").AsEnumerable().Select(Function(r) r("ICD_CODE").ToString()))
    End Sub

    <Fact>
    Public Sub SaveReplacesTheDiagnosesAndKeepsLevelTypePoaAndVerification()
        Dim visitNo = NewVisit("P1001", "D001", New Date(2026, 12, 20))
        Dim bll As New DiagnosisBLL
        bll.Save(New List(Of DiagnosisDto) From {Diagnosis("I10", 1, 2), Diagnosis("R51", 2, 2)}, Consult(visitNo, "P1001", "D001", ""), "", "", "", "", "", 0)
        Dim opnKey = New OpConsultBLL().GetOpConsultation(visitNo, "P1001", "D001", "N").OpnKey

        ' The second save takes the UPDATE path on the same consultation. The assertions below
        ' show its first entry carrying POA "Y" and verification "Y", with complaints saved
        ' because the last argument is 1.
        bll.Save(New List(Of DiagnosisDto) From {Diagnosis("E11.9", 1, 1, "Y", "Y"), Diagnosis("L30.9", 2, 2)}, Consult(visitNo, "P1001", "D001", "Later"), "I", "OP", "1", "InsuranceDL", "Itching", 1)

        Dim rows = bll.LoadDiagnosis("P1001", opnKey, "D001", "InsuranceDL")
        ' The earlier I10 and R51 are gone, and order follows level and then list position.
        Assert.Equal({"E11.9", "L30.9"}, rows.AsEnumerable().Select(Function(r) r("ICD_CODE").ToString()))
        Dim first = rows.Rows(0)
        Assert.Equal({1, 1}, {CInt(first("ICD_LEVEL")), CInt(first("ICD_TYPE"))})
        Assert.Equal({"Y", "Yes present at admission", "Y", "Itching"}, {first("PA_CODE"), first("PAC_DESC"), first("OPC_VERIFY"), first("Complaints")})
        ' L30.9 is excluded by P1001's plan, which the DiagnosisColumns join reports as
        ' IcdExcluded.
        Assert.Equal("Y", rows.Rows(1)("IcdExcluded"))
        ' The verifier and verify date are stored only because the row is verified.
        Assert.Equal("Y", TestData.Execute("SELECT CASE WHEN verify_uscode = 'U01' AND verify_date = '2026-12-15' THEN 'Y' END FROM op_diagnosis WHERE opn_key = @k AND icd_code = 'E11.9'", "k", opnKey))
        Assert.Equal("Itching", New EMRItemBLL().GetEMRDiagnosisComplaints(CStr(opnKey)).Rows(0)("COMPLAINTS"))
    End Sub

    <Fact>
    Public Sub AnIcdIsExcludedOnlyByThePatientsOwnPlan()
        Dim bll As New DiagnosisBLL
        ' The same code is excluded for P1001 but not for P1002, because the result follows each
        ' patient's own plan.
        Assert.True(bll.CheckIfExcludedICD("L30.9", "P1001", "V3", "D001", "OP"))
        Assert.False(bll.CheckIfExcludedICD("I10", "P1001", "V3", "D001", "OP"))
        Assert.False(bll.CheckIfExcludedICD("L30.9", "P1002", "V5", "D002", "OP"))
    End Sub

    <Fact>
    Public Sub FavouritesAreTheDoctorsOwn()
        Dim bll As New IpDiagnosisBLL
        Assert.Equal(1, bll.GetDocFavoriteDiagnosis("D001", "I10", "").Rows.Count)
        Assert.Equal(0, bll.GetDocFavoriteDiagnosis("D002", "I10", "").Rows.Count)
        ' Key 0 loads every consultation of P1001, and none of its codes is a favourite of D002.
        Dim prev = New DiagnosisBLL().LoadDiagnosis("P1001", 0, "D002", "")
        Assert.True(prev.AsEnumerable().All(Function(r) r("Favourite") = "N"))
    End Sub

    <Fact>
    Public Sub VisitStatusRules()
        Dim careDesk As New CareDeskBLL
        ' The free-visit flag is read per visit and doctor, so the same visit with D001 gives "N".
        Assert.Equal("Y", careDesk.LoadFreeVisitStatus("V6", "D002"))
        Assert.Equal("N", careDesk.LoadFreeVisitStatus("V5", "D002"))
        Assert.Equal("N", careDesk.LoadFreeVisitStatus("V6", "D001"))
        Dim consult As New OpConsultBLL
        ' V1 is closed, so it is not editable, while V2 is still open.
        Assert.False(consult.IsEditable("V1", "P1001", "D001"))
        Assert.True(consult.IsEditable("V2", "P1001", "D001"))

        Dim visitNo = NewVisit("P1002", "D002", New Date(2026, 12, 21))
        Assert.True(consult.ChangeReconsultStatus(visitNo, "D002"))
        consult.UpdateRsltReadyStatus(visitNo, "D002")
        Assert.Equal("C", consult.GetReconsultstatus(visitNo, "D002").Rows(0)("VSC_STATUS"))
        Assert.Equal("Y", TestData.Execute("SELECT result_ready FROM visit WHERE visit_no = @v", "v", visitNo))
        ' The wrong doctor matches no visit row, so no update happens and the call returns False.
        Assert.False(consult.ChangeReconsultStatus(visitNo, "D001"))
    End Sub

    <Fact>
    Public Sub TheLastDischargeIsTheLatestOne()
        Dim bll As New DischargeDiagnosisBLL
        Dim last = bll.GetLastDischargeDate("P1001")
        ' The latest discharge wins, and its date comes back as dd/MM/yyyy text.
        Assert.Equal({"20/09/2026", "IP1"}, {last.Rows(0)("DischargeDate"), last.Rows(0)("ip_no")})
        ' A patient with no discharge gets an empty table, not an error.
        Assert.Equal(0, bll.GetLastDischargeDate("P1002").Rows.Count)
        Dim diagnoses = bll.LoadPrevDischargeDiagnosis("IP1", "", "")
        Assert.Equal({"N39.0", "R50.9"}, diagnoses.AsEnumerable().Select(Function(r) r("ICD_CODE").ToString()))
        ' VSD_DATE here is the discharge date, returned as a Date rather than text.
        Assert.Equal(New Date(2026, 9, 20), diagnoses.Rows(0)("VSD_DATE"))
    End Sub

    <Fact>
    Public Sub PoaIsFoundByCodeAndTheFirstWordOfItsDescription()
        Dim bll As New POAMasterBLL
        ' Both the code and the description prefix must match; ILIKE makes the prefix match
        ' case-insensitive.
        Assert.Equal(1, bll.POARetrieveAsDt("Y", "Yes").Rows.Count)
        Assert.Equal(0, bll.POARetrieveAsDt("Y", "No").Rows.Count)
        Assert.Equal(0, bll.POARetrieveAsDt("X", "Yes").Rows.Count)
        Assert.Equal("No not present at admission", bll.GetPOAByPACODE("N").Rows(0)("PAC_DESC"))
    End Sub

    <Fact>
    Public Sub ThePreviousConsultationIsTheLatestEarlierOne()
        ' The previous consultation is the latest earlier one of patient P1001 before visit V3.
        Dim previous = New OpConsultBLL().GetOpConsultation("V3", "P1001", "D001", "Y")
        Assert.Equal("Follow-up of lipid profile", previous.OtherDiagnosis)
        ' Passing that consultation's key leaves it out and keeps only the earlier non-blank
        ' other-diagnosis texts.
        Dim others = New DiagnosisBLL().LoadPreviousOtherDiag("P1001", previous.OpnKey)
        Assert.Equal({"Mild dizziness on standing"}, others.AsEnumerable().Select(Function(r) r("OPC_DIAGN").ToString()))
    End Sub
End Class
