Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' A browser of the started site (./run.sh start): keeps the session cookie, GETs pages and posts the page's form
''' back as the browser does, with the control that the user clicks as event target.
''' </summary>
Public Class Site
    Public Const Root As String = "http://127.0.0.1:8080"
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})

    ''' <summary>The last page received.</summary>
    Public Property Html As String
    Public Property Url As Uri

    ''' <summary>Signs in through the sign-in stand-in and opens the Diagnosis page with the query.</summary>
    Public Shared Function Open(ByVal query As String, Optional ByVal mrdVerify As String = "N") As Site
        Dim site As New Site
        site.Get("/Login.aspx?UserCode=U01&HoCode=H01&UserName=Admin&MRDVerify=" & mrdVerify & "&ReturnUrl=" & Uri.EscapeDataString("/EMR/Diagnosis.aspx?" & query))
        Return site
    End Function

    Public Function [Get](ByVal path As String) As String
        Return Receive(_client.GetAsync(Root & path).Result)
    End Function

    ''' <summary>Posts the form back: its fields as the browser sends them, changed by the given ones (Nothing leaves a field out).</summary>
    Public Function PostBack(ByVal eventTarget As String, ByVal ParamArray changes() As String) As String
        Dim fields = FormFields()
        fields("__EVENTTARGET") = eventTarget
        For i As Integer = 0 To changes.Length - 2 Step 2
            fields(changes(i)) = changes(i + 1)
        Next
        Dim action = WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=""([^""]*)""").Groups(1).Value)
        Dim content As New FormUrlEncodedContent(fields.Where(Function(f) f.Value IsNot Nothing))
        Return Receive(_client.PostAsync(New Uri(Url, action), content).Result)
    End Function

    ''' <summary>The named fields of the form: inputs (checkboxes when checked), the selected option of each select, textareas.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim name = Attribute(input.Value, "name")
            Dim type = Attribute(input.Value, "type")
            If name Is Nothing OrElse {"button", "submit", "image"}.Contains(type) Then Continue For
            If type = "checkbox" AndAlso Not input.Value.Contains("checked=") Then Continue For
            fields(name) = If(Attribute(input.Value, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each sel As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim options = Regex.Matches(sel.Groups(2).Value, "<option\b[^>]*>")
            Dim chosen = options.Cast(Of Match)().Where(Function(o) o.Value.Contains("selected=")).Concat(options.Cast(Of Match)()).FirstOrDefault()
            If chosen IsNot Nothing Then fields(Attribute(sel.Groups(1).Value, "name")) = Attribute(chosen.Value, "value")
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.Singleline)
            fields(Attribute(area.Groups(1).Value, "name")) = WebUtility.HtmlDecode(area.Groups(2).Value).TrimStart(ControlChars.Cr).TrimStart(ControlChars.Lf)
        Next
        Return fields
    End Function

    ''' <summary>The names of the fields whose name ends with the suffix, in page order.</summary>
    Public Function Names(ByVal suffix As String) As List(Of String)
        Return Regex.Matches(Html, "name=""([^""]*" & Regex.Escape(suffix) & ")""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).Distinct().ToList()
    End Function

    ''' <summary>Fills the entry row (the footer of rptItemSelection, e.g. "rptItemSelection$ctl03$") and clicks its add button.</summary>
    Public Function AddFromEntryRow(ByVal footer As String, ByVal description As String, ByVal code As String, ByVal level As String, ByVal ParamArray more() As String) As String
        Return PostBack("", {footer & "txtDiagnosis", description, footer & "txtICD", code, footer & "cmbLevel", level, footer & "cmbType", "Final",
                             footer & "imgAdd.x", "4", footer & "imgAdd.y", "4"}.Concat(more).ToArray())
    End Function

    ''' <summary>The ICD codes of the rows of the repeater, in page order.</summary>
    Public Function Codes(ByVal repeater As String) As List(Of String)
        Return Regex.Matches(Html, "name=""" & repeater & "\$ctl\d+\$txtICD""[^>]*type=""hidden"" value=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>The value of the select's selected option.</summary>
    Public Function Selected(ByVal name As String) As String
        Return FormFields()(name)
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Dim m = Regex.Match(tag, "\s" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    Private Function Receive(ByVal response As HttpResponseMessage) As String
        Url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function
End Class
