Imports System.Text.RegularExpressions

''' <summary>The page's other callers: MRD coding, insurance and e-claim, direct bills.</summary>
Public Class ModesTests

    <Fact>
    Public Sub MrdCodingVerifiesWithinTheUsersRights()
        ' A fresh visit keeps the verified row this test saves apart from the seeded visits that
        ' other tests read.
        Dim visitNo = NewVisit("P1001", "D001", New Date(2027, 1, 15))
        ' The second argument reaches sign-in as MRDVerify; CallFrom=MRDDiagnosis with Showall=Y
        ' selects the coding mode under test.
        Dim page = Site.Open("pt_no=P1001&VisitNo=" & visitNo & "&DoCode=D001&VisitDate=15/01/2027&CallFrom=MRDDiagnosis&MenuId=M1&Showall=Y", "Y")
        Assert.Contains("id=""thverify""", page.Html)
        ' The test checks the three rights flags the server writes into the script call, not how
        ' the script applies them.
        Assert.Contains("ApplyMRDRights(1,1,0)", page.Html)
        Assert.Contains("value=""Save[Alt+S]""", page.Html)
        ' Group 1 captures the second TblHead table, which holds the previous diagnoses; the lazy
        ' patterns stop each match at its own closing tag, and the two dates check which earlier
        ' visits it lists.
        Dim previous = Regex.Match(page.Html, "<table class='TblHead'.*?</table>.*?(<table class='TblHead'.*?</table>)", RegexOptions.Singleline).Groups(1).Value
        Assert.Contains("10/11/2026", previous)
        Assert.DoesNotContain("01/10/2026", previous)

        ' Chkverify "on" ticks the verify box of the added row; the query below finds that row
        ' stored with icd_verify 'Y'.
        page.AddFromEntryRow("rptItemSelection$ctl01$", "Headache", "R51", "Principal", "rptItemSelection$ctl01$Chkverify", "on")
        page.PostBack("btSave")
        Assert.Contains("ShowSuccess();", page.Html)
        ' ExecuteScalar returns the verifier's user code, so the row must carry both the signed-in
        ' user U01 and the database's current date.
        Assert.Equal("U01", TestData.Execute("SELECT d.verify_uscode FROM op_diagnosis d JOIN op_consult c ON c.opn_key = d.opn_key" &
                                             " WHERE c.visit_no = @v AND d.icd_verify = 'Y' AND d.verify_date = CURRENT_DATE", "v", visitNo))
    End Sub

    <Fact>
    Public Sub InsuranceCodingKeepsPoaAndComplaints()
        ' Both the insurance caller and the e-claim caller must show the visit's stored
        ' complaints; matching up to the closing tag ties the text to the textarea's end.
        Assert.Contains("Heartburn after meals</textarea>", Site.Open("pt_no=P1002&VisitNo=V5&DoCode=D002&VisitDate=01/12/2026&CallFrom=InsuranceDL&Module=OP&ModuleNo=1").Html)
        Assert.Contains("Fever and sore throat for three days</textarea>", Site.Open("pt_no=P1001&VisitNo=V3&DoCode=D001&VisitDate=15/12/2026&CallFrom=EclaimDL&Module=OP&ModuleNo=1").Html)

        Dim visitNo = NewVisit("P1001", "D002", New Date(2026, 12, 19))
        Dim page = Site.Open("pt_no=P1001&VisitNo=" & visitNo & "&DoCode=D002&VisitDate=19/12/2026&CallFrom=InsuranceDL&Module=OP&ModuleNo=9")
        Dim footer = "rptItemSelection$ctl01$"
        ' With only the visible POA text posted, the page answers with the invalid-POA warning;
        ' the second try also fills hdnPACode and hdntxtPOA.
        page.AddFromEntryRow(footer, "Headache", "R51", "Secondary", footer & "txtPOA", "Q- Queried")
        Assert.Contains("ShowError('Warning','Invalid POA. Please enter valid POA.');", page.Html)
        page.AddFromEntryRow(footer, "Headache", "R51", "Secondary", footer & "txtPOA", "Y- Yes", footer & "hdnPACode", "Y", footer & "hdntxtPOA", "Yes")
        Assert.Equal({"R51"}, page.Codes("rptItemSelection"))
        ' hdnChkSaveComplaints "1" is posted along with the complaints text, which the checks
        ' below find stored; the only row is still Secondary, so this save is refused.
        page.PostBack("btSave", "txtComplaintsEntry", "Throbbing headache", "hdnChkSaveComplaints", "1")
        Assert.Contains("ShowError('Warning','Cannot save without a principal diagnosis selected')", page.Html)

        ' Setting the row's level to 1 is the only change from the refused save, and it lets the
        ' save through.
        page.PostBack("btSave", "rptItemSelection$ctl01$cmbLevel", "1", "txtComplaintsEntry", "Throbbing headache", "hdnChkSaveComplaints", "1")
        Assert.Contains("ShowError('Info','Data Saved');", page.Html)
        Assert.Contains("load();", page.Html)
        ' The stored rows are read back through the business layer with the same caller name, so
        ' PA_CODE and the complaints come back as the page saved them.
        Dim consult = New OpConsultBLL().GetOpConsultation(visitNo, "P1001", "D002", "N")
        Dim row = New DiagnosisBLL().LoadDiagnosis("P1001", consult.OpnKey, "D002", "InsuranceDL").Rows(0)
        Assert.Equal({"R51", "Y", "Throbbing headache"}, {row("ICD_CODE"), row("PA_CODE"), row("Complaints")})
        Assert.Equal("Throbbing headache", New EMRItemBLL().GetEMRDiagnosisComplaints(CStr(consult.OpnKey)).Rows(0)("COMPLAINTS"))
    End Sub

    <Fact>
    Public Sub ADirectBillsDiagnosesAreStoredForTheBill()
        ' A direct bill has no VisitNo; each case appends its own bill number and bill date.
        Dim bill = "pt_no=P1001&DoCode=D001&BillType=Direct&Module=LAB&ModuleNo=M100&CallFrom=InsuranceDL&BillNo="
        Assert.Equal({"I10"}, Site.Open(bill & "B500&BillDate=25/11/2026").Codes("rptItemSelection"))

        ' A bill number made from a new Guid has no stored diagnoses, so the selection list starts
        ' empty.
        Dim billNo = "TB" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim page = Site.Open(bill & billNo & "&BillDate=26/11/2026")
        Dim offered = page.Codes("rptPrevDiagnosis")
        Assert.Contains("E11.9", offered)
        Assert.Contains("J06.9", offered)
        ' On a direct bill the Doctor heading is hidden through an inline display:none style.
        Assert.Matches("<th style='[^']*display:none;[^']*'[^>]*>Doctor", page.Html)
        Dim footer = "rptItemSelection$ctl01$"
        page.AddFromEntryRow(footer, "Low back pain", "M54.5", "Principal", footer & "txtPOA", "N- No", footer & "hdnPACode", "N", footer & "hdntxtPOA", "No")
        page.PostBack("btSave")
        Assert.Contains("ShowError('Info','Data Saved');", page.Html)
        ' Reopening the same bill must show only the code saved by this test.
        Assert.Equal({"M54.5"}, Site.Open(bill & billNo & "&BillDate=26/11/2026").Codes("rptItemSelection"))
    End Sub
End Class
