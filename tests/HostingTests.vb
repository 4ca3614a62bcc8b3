''' <summary>The page as the started site serves it.</summary>
Public Class HostingTests
    ''' <summary>
    ''' Query shared by both tests: patient, visit, doctor and visit date in day/month/year order,
    ''' appended to the Diagnosis page path.
    ''' </summary>
    Private Const SampleVisit As String = "pt_no=P1001&VisitNo=V3&DoCode=D001&VisitDate=15/12/2026"

    <Fact>
    Public Sub ASignedInDoctorSeesTheVisitsDiagnosesAndThePreviousOnes()
        ' Site.Open signs in before it asks for the page, so the HTML comes back already showing
        ' this visit's stored rows.
        Dim page = Site.Open(SampleVisit)
        Assert.Contains("Acute upper respiratory infection", page.Html)
        Dim levels = page.Names("$cmbLevel")
        Assert.Equal(3, levels.Count)
        ' Selected reads from FormFields, so a select with no selected option reports its first
        ' option's value.
        Assert.Equal({"1", "2", "Secondary"}, levels.Select(Function(n) page.Selected(n)))
        Assert.Equal({"1", "2"}, page.Names("$cmbType").Take(2).Select(Function(n) page.Selected(n)))
        Assert.Equal(4, page.Names("$chkSelect").Where(Function(n) n.StartsWith("rptPrevDiagnosis")).Count())
        Assert.Contains("Hyperlipidaemia, unspecified", page.Html)
    End Sub

    <Fact>
    Public Sub AVisitorWithoutASessionSignsInAndComesBackToThePage()
        Dim page As New Site
        page.Get("/EMR/Diagnosis.aspx?" & SampleVisit)
        Assert.EndsWith("/Login.aspx", page.Url.AbsolutePath)
        ' Passing Nothing as the event target leaves __EVENTTARGET out of the post; the sign-in
        ' fields alone must bring the browser back to the page first asked for.
        page.PostBack(Nothing, "UserCode", "U01", "HoCode", "H01", "UserName", "Admin", "MRDVerify", "N")
        Assert.Equal("/EMR/Diagnosis.aspx", page.Url.AbsolutePath)
        Assert.Contains("Acute upper respiratory infection", page.Html)
    End Sub
End Class
