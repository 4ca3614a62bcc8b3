''' <summary>The outpatient jobs of the page, through the started site as a doctor uses it.</summary>
Public Class OutpatientJobsTests
    ''' <summary>
    ''' Visit V3 has two stored diagnoses, J06.9 and R50.9, which most tests below build on.
    ''' </summary>
    Private Const Visit3 As String = "pt_no=P1001&VisitNo=V3&DoCode=D001&VisitDate=15/12/2026"
    ''' <summary>
    ''' The two stored rows take ctl01 and ctl02, so the footer entry row of V3 is ctl03.
    ''' </summary>
    Private Const EntryRow As String = "rptItemSelection$ctl03$"

    <Fact>
    Public Sub OpeningAVisitFollowsItsHistory()
        ' V1 opens read-only and shows the last discharge diagnoses as its previous list.
        Dim closed = Site.Open("pt_no=P1001&VisitNo=V1&DoCode=D001&VisitDate=01/10/2026")
        Assert.Contains("$('#DivPrevDiag').html('Last Discharge Diagnosis')", closed.Html)
        Assert.Equal({"N39.0", "R50.9"}, closed.Codes("rptPrevDiagnosis"))
        ' The form is disabled by script, so the test looks for the script text rather than for
        ' disabled controls.
        Assert.Contains("$('input, select,  textarea, #btnRepeatSelected, #btnRepeatAll').attr('disabled','disabled')", closed.Html)
        Assert.Contains("Mild dizziness on standing</textarea>", closed.Html)

        ' An open visit gets neither the discharge heading nor the disabling script, and it shows
        ' the repeat buttons.
        Dim open = Site.Open(Visit3)
        Assert.DoesNotContain("Last Discharge Diagnosis')", open.Html)
        Assert.DoesNotContain("attr('disabled','disabled')", open.Html)
        Assert.Contains("$('.SelButtonDiv').show();", open.Html)

        ' P1002's visit V5 hides the repeat buttons yet still shows its other-diagnosis text.
        Dim first = Site.Open("pt_no=P1002&VisitNo=V5&DoCode=D002&VisitDate=01/12/2026")
        Assert.Contains("$('.SelButtonDiv').hide();", first.Html)
        Assert.Contains("Sleeps poorly</textarea>", first.Html)

        ' Doctor D001 asks for the previous visit's other diagnosis when a visit has none.
        Dim fresh = Site.Open("pt_no=P1002&VisitNo=" & NewVisit("P1002", "D001", New Date(2026, 12, 10)) & "&DoCode=D001&VisitDate=10/12/2026")
        ' The new visit has no text of its own, so the text shown is the one from V5.
        Assert.Contains("Sleeps poorly</textarea>", fresh.Html)
    End Sub

    <Fact>
    Public Sub AddingFromTheEntryRowKeepsTheRules()
        Dim page = Site.Open(Visit3)
        page.AddFromEntryRow(EntryRow, "Essential (primary) hypertension", "I10", "Secondary")
        ' The added row is appended after the two stored rows.
        Assert.Equal({"J06.9", "R50.9", "I10"}, page.Codes("rptItemSelection"))
        Assert.Contains("data-icdcode=""I10"" data-ver="""" data-fav=""1""", page.Html)
        ' Posting the text Secondary leaves the new row's level select on value "2".
        Assert.Equal("2", page.Selected("rptItemSelection$ctl03$cmbLevel"))

        ' After one add, the entry row moves on to ctl04.
        Dim nextEntryRow = "rptItemSelection$ctl04$"
        ' An empty ICD code is refused with the invalid-ICD warning.
        page.AddFromEntryRow(nextEntryRow, "Headache", "", "Secondary")
        Assert.Contains("ShowError('Warning','Invalid ICD. Please enter valid ICD.');", page.Html)
        page.AddFromEntryRow(nextEntryRow, "Fever, unspecified", "R50.9", "Secondary")
        Assert.Contains("ShowError('Warning','Diagnosis already added');", page.Html)
        page.AddFromEntryRow(nextEntryRow, "Headache", "R51", "Principal")
        Assert.Contains("ShowError('Warning','You can choose only one diagnosis as Principal');", page.Html)
        ' None of the three refused adds changes the list.
        Assert.Equal(3, page.Codes("rptItemSelection").Count)
    End Sub

    <Fact>
    Public Sub AnExcludedIcdIsAddedOnlyAfterYes()
        Dim page = Site.Open(Visit3)
        ' L30.9 raises the excluded-ICD prompt, and the row is held back until the confirm posts
        ' back.
        page.AddFromEntryRow(EntryRow, "Dermatitis, unspecified", "L30.9", "Secondary")
        Assert.Contains("ShowExcludedICDValidate('L30.9 : Dermatitis, unspecified')", page.Html)
        Assert.Equal(2, page.Codes("rptItemSelection").Count)
        ' btnAddExcludedMeds is the event target of the confirm; the pending row has to survive
        ' that round trip to be added.
        page.PostBack("btnAddExcludedMeds")
        Assert.Equal({"J06.9", "R50.9", "L30.9"}, page.Codes("rptItemSelection"))
        Assert.Contains("title='Excluded ICD'", page.Html)
    End Sub

    <Fact>
    Public Sub DeletingARowLeavesTheOthers()
        Dim page = Site.Open(Visit3)
        ' An image button posts its click as .x and .y coordinates with an empty event target, so
        ' these two fields alone delete row ctl01, J06.9.
        page.PostBack("", "rptItemSelection$ctl01$imgDelete.x", "3", "rptItemSelection$ctl01$imgDelete.y", "3")
        Assert.Equal({"R50.9"}, page.Codes("rptItemSelection"))
    End Sub

    <Fact>
    Public Sub RepeatingPreviousDiagnoses()
        Dim page = Site.Open(Visit3)
        ' With no previous row ticked, the page warns and adds nothing.
        page.PostBack("btnRepeatSelected")
        Assert.Contains("ShowError('Warning','Please select atleast one item to add')", page.Html)
        ' Row ctl02 of the previous list is E78.5, the second entry of the list checked in the
        ' discharge test.
        page.PostBack("btnRepeatSelected", "rptPrevDiagnosis$ctl02$chkSelect", "on")
        Assert.Equal({"J06.9", "R50.9", "E78.5"}, page.Codes("rptItemSelection"))
        ' Ticking E78.5 again once it is already added gives the duplicate warning.
        page.PostBack("btnRepeatSelected", "rptPrevDiagnosis$ctl02$chkSelect", "on")
        Assert.Contains("ShowError('Warning','Diagnosis already added')", page.Html)
        page.PostBack("btnRepeatAll")
        ' The previous list holds I10 twice, yet Repeat All adds I10 once and skips E78.5, which
        ' is already present.
        Assert.Equal({"J06.9", "R50.9", "E78.5", "I10", "E11.9"}, page.Codes("rptItemSelection"))
    End Sub

    <Fact>
    Public Sub TheDischargeButtonSwitchesThePreviousList()
        Dim page = Site.Open(Visit3)
        ' Each click toggles the previous list between discharge diagnoses and earlier visits, and
        ' the button label names the other list.
        page.PostBack("btnDsDiag")
        Assert.Equal({"N39.0", "R50.9"}, page.Codes("rptPrevDiagnosis"))
        Assert.Contains("Previous Diagnosis</button>", page.Html)
        page.PostBack("btnDsDiag")
        Assert.Equal({"I10", "E78.5", "I10", "E11.9"}, page.Codes("rptPrevDiagnosis"))
    End Sub

    <Fact>
    Public Sub AFreeFollowUpOffersTheLastVisitsDiagnoses()
        Dim page = Site.Open("pt_no=P1002&VisitNo=V6&DoCode=D002&VisitDate=15/12/2026")
        Assert.Contains("LoadFollowupDiagnosis();", page.Html)
        ' The follow-up list offers K21.9 and R51, and row ctl02 is R51.
        Assert.Equal({"K21.9", "R51"}, page.Codes("rptfollowup"))
        page.PostBack("btSelect", "rptfollowup$ctl02$chkSelect", "on")
        Assert.Equal({"R51"}, page.Codes("rptItemSelection"))
    End Sub

    <Fact>
    Public Sub SaveAndContinueStoresTheVisit()
        ' A visit with no diagnoses makes the first save answer "No Data to Save".
        Dim visitNo = NewVisit("P1001", "D001", New Date(2026, 12, 17))
        Dim page = Site.Open("pt_no=P1001&VisitNo=" & visitNo & "&DoCode=D001&VisitDate=17/12/2026")
        page.PostBack("btSave")
        Assert.Contains("ShowError('Warning','No Data to Save')", page.Html)

        page.AddFromEntryRow("rptItemSelection$ctl01$", "Headache", "R51", "Secondary")
        page.PostBack("btSave")
        Assert.Contains("ShowError('Warning','Cannot save without a principal diagnosis selected')", page.Html)

        ' Level 1 makes R51 the principal; ctl02 is now the entry row, so its fields add M54.5
        ' within the same save.
        page.PostBack("btSave", "rptItemSelection$ctl01$cmbLevel", "1", "txtOtherDiagnosis", "Tension type",
                      "rptItemSelection$ctl02$txtDiagnosis", "Low back pain", "rptItemSelection$ctl02$txtICD", "M54.5", "rptItemSelection$ctl02$cmbLevel", "Secondary", "rptItemSelection$ctl02$cmbType", "Provisional")
        Assert.Contains("ShowSuccess();NextPage();", page.Html)
        Dim consult = New OpConsultBLL().GetOpConsultation(visitNo, "P1001", "D001", "N")
        Assert.Equal("Tension type", consult.OtherDiagnosis)
        Dim rows = New DiagnosisBLL().LoadDiagnosis("P1001", consult.OpnKey, "D001", "")
        ' Each row is given as code:level:type, so the posted Secondary and Provisional are stored
        ' as 2 and 1, and R51's "Final" from AddFromEntryRow as type 2.
        Assert.Equal({"R51:1:2", "M54.5:2:1"}, rows.AsEnumerable().Select(Function(r) r("ICD_CODE") & ":" & r("ICD_LEVEL") & ":" & r("ICD_TYPE")))
        ' NewVisit stores the visit with vsc_status 'W'; after the save it reads C with
        ' result_ready Y.
        Assert.Equal("Y:C", TestData.Execute("SELECT result_ready || ':' || vsc_status FROM visit WHERE visit_no = @v", "v", visitNo))

        ' With SinglePage=Y the script after a save closes the window instead of moving to the
        ' next page.
        Dim singlePage = Site.Open("pt_no=P1001&VisitNo=" & visitNo & "&DoCode=D001&VisitDate=17/12/2026&SinglePage=Y")
        singlePage.PostBack("btSave")
        Assert.Contains("ShowSuccess();CloseWindow();", singlePage.Html)
    End Sub

    <Fact>
    Public Sub PreviousOtherDiagnosesAreOfferedForPicking()
        Dim page = Site.Open(Visit3)
        Assert.Contains("Follow-up of lipid profile", page.Html)
        ' Each of the two previous other diagnoses carries its own hidden field.
        Assert.Equal(2, page.Names("$hdnPrevOtherDiag").Count)
        Assert.Contains("id=""chkSaveOtherDiagnosis""", page.Html)
    End Sub
End Class
