Imports System.Text.RegularExpressions

''' <summary>The page's string resource: the script the server calls and the static markup around the controls.</summary>
Public Class ResourceTests

    ''' <summary>
    ''' Runs once as a plain outpatient visit and once through the insurance caller.
    ''' </summary>
    <Theory>
    <InlineData("")>
    <InlineData("&CallFrom=InsuranceDL&Module=OP&ModuleNo=1")>
    Public Sub ThePageHoldsTheScriptTheServerCallsAndItsTablesLineUp(ByVal callFrom As String)
        Dim page = Site.Open("pt_no=P1001&VisitNo=V3&DoCode=D001&VisitDate=15/12/2026" & callFrom)
        ' Each function named here is one that the server's script calls in the other tests, so
        ' the page must define it.
        For Each name In {"pageLoad", "ShowError", "ShowSuccess", "NextPage", "CloseWindow", "load", "LoadFollowupDiagnosis", "ShowExcludedICDValidate", "ApplyMRDRights"}
            Assert.Matches("function " & name & "\(", page.Html)
        Next
        Assert.Contains("src=""../jqueryui/js/jquery-ui.js""", page.Html)
        ' The page has three TblHead tables; only the first two are checked, and in each one every
        ' body row must have as many td cells as the header row has th cells.
        Dim tables = Regex.Matches(page.Html, "<table class='TblHead'.*?</table>", RegexOptions.Singleline).Cast(Of Match)().ToList()
        Assert.Equal(3, tables.Count)
        For Each table In tables.Take(2)
            Dim rows = Regex.Matches(table.Value, "<tr\b.*?</tr>", RegexOptions.Singleline).Cast(Of Match)().ToList()
            Dim headings = Regex.Matches(rows(0).Value, "<th\b").Count
            Assert.All(rows.Skip(1), Sub(row) Assert.Equal(headings, Regex.Matches(row.Value, "<td\b").Count))
        Next
    End Sub
End Class
