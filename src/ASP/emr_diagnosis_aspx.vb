Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class emr_diagnosis_aspx
    Inherits Global.EMR_Diagnosis
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Shared by every instance of this page type, so the setup block in the constructor runs on
    ''' the first construction and is skipped afterwards. Nothing shown resets it, so the values
    ''' read on that first run stay in use for as long as this page type stays loaded.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Kept as Object and passed unchanged to SetStringResourcePointer in FrameworkInitialize on
    ''' every request. Every offset and length given to WriteUTF8ResourceString and
    ''' CreateResourceBasedLiteralControl in this class is measured within this one resource, so all
    ''' spans on the page share a single coordinate system.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Filled once from the two virtual paths in the constructor. AddWrappedFileDependencies
    ''' registers it again on each instance, so every request carries the same dependency set
    ''' without wrapping the paths again.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base page constructor runs before the virtual path and the shared values are set. No
        ' control exists yet at this point, because the control tree is built later, in
        ' FrameworkInitialize.
        MyBase.New()
        ' Relative URLs such as "../css/..." and "../Img/..." resolve against ~/EMR/.
        Me.AppRelativeVirtualPath = "~/EMR/Diagnosis.aspx"
        ' The first instance reads the string resource and the wrapped file dependencies. All
        ' later instances reuse these shared values.
        If Not __initialized Then
            ' This read has to happen before the first FrameworkInitialize call, which passes the
            ' shared value to SetStringResourcePointer. The constructor always runs before
            ' FrameworkInitialize on the same instance, so the pointer is set from a value that
            ' has already been read.
            __stringResource = Me.ReadStringResource()
            Dim dependencies() As String
            ' ReDim with an upper bound of 1 gives a two-slot array with indexes 0 and 1. A third
            ' dependency path would need the bound raised to 2 before it is assigned, or the
            ' assignment throws IndexOutOfRangeException.
            ReDim dependencies(1)
            dependencies(0) = "~/EMR/Diagnosis.aspx"
            ' A change to either the markup file or its code file causes this page type to be
            ' rebuilt.
            dependencies(1) = "~/EMR/Diagnosis.aspx.vb"
            ' The wrapped form is computed from the array once and kept in the shared field. Later
            ' instances skip this call and reuse the stored result through
            ' AddWrappedFileDependencies.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' The flag is set only after both shared fields are assigned. A constructor that finds
            ' it True therefore also finds the resource and the dependency set already stored.
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' False matches AutoEventWireup="false" in Diagnosis.aspx. Handlers in EMR_Diagnosis named
    ''' like Page_Load are not hooked up by name and need Handles clauses.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control3() As HtmlMeta
        Dim __ctrl As HtmlMeta = New HtmlMeta()
        ' The attribute is written by name through IAttributeAccessor, so it renders exactly as
        ' http-equiv="Content-Type" next to the content value assigned on the following line.
        CType(__ctrl, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
        __ctrl.Content = "text/html; charset=utf-8"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As HtmlTitle
        Dim __ctrl As HtmlTitle = New HtmlTitle()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The title text is a child literal of the HtmlTitle, not a property value. It renders
        ' inside the title element when the head's render delegate draws Controls(1).
        __parser.AddParsedSubObject(New LiteralControl("Diagnosis"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control5() As HtmlLink
        ' Each link builder returns a new control that the head builder adds in a fixed sequence.
        ' The head's render delegate reaches these links only by their position in Controls, never
        ' by ID, since none of them is given one.
        Dim __ctrl As HtmlLink = New HtmlLink()
        __ctrl.Href = "../css/EMRPatientRecord.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control6() As HtmlLink
        Dim __ctrl As HtmlLink = New HtmlLink()
        __ctrl.Href = "../css/NSStyle.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control7() As HtmlLink
        Dim __ctrl As HtmlLink = New HtmlLink()
        __ctrl.Href = "../css/EMRStyle.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control8() As HtmlLink
        Dim __ctrl As HtmlLink = New HtmlLink()
        __ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control9() As HtmlLink
        Dim __ctrl As HtmlLink = New HtmlLink()
        __ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As HtmlHead
        ' The head is created under the ID "head", and its children are rendered by
        ' __Render__control2 in the order they are added below.
        Dim __ctrl As HtmlHead = New HtmlHead("head")
        Dim metaCtrl As HtmlMeta = Me.__BuildControl__control3()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(metaCtrl)
        Dim titleCtrl As HtmlTitle = Me.__BuildControl__control4()
        __parser.AddParsedSubObject(titleCtrl)
        Dim link1 As HtmlLink = Me.__BuildControl__control5()
        __parser.AddParsedSubObject(link1)
        Dim link2 As HtmlLink = Me.__BuildControl__control6()
        __parser.AddParsedSubObject(link2)
        Dim link3 As HtmlLink = Me.__BuildControl__control7()
        __parser.AddParsedSubObject(link3)
        Dim link4 As HtmlLink = Me.__BuildControl__control8()
        __parser.AddParsedSubObject(link4)
        Dim link5 As HtmlLink = Me.__BuildControl__control9()
        __parser.AddParsedSubObject(link5)
        ' Once a render delegate is set, the head writes only what __Render__control2 writes,
        ' instead of rendering its children in order. A child added above but not drawn in that
        ' delegate never reaches the page, and text between children exists only inside the
        ' delegate.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control2))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Controls(n) follows the builder at 405: 0 meta, 1 title, 2 to 4 the three site stylesheets,
    ''' 5 and 6 the jQuery UI stylesheet links.
    ''' </summary>
    Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(__w)
        parameterContainer.Controls(1).RenderControl(__w)
        ' jQuery is written here, before the stylesheets and the pageLoad script. The script uses
        ' $, so jQuery has to stay ahead of it.
        __w.Write(vbCrLf & vbCrLf & "    <script type=""text/javascript"" src=""../jqueryui/js/jquery-1.9.0.js""></script>" & vbCrLf & "    ")
        ' The three site stylesheets are written after the jQuery script tag. Their relative order
        ' is the order in which the browser applies them, so a rule in a later sheet overrides an
        ' equal rule in an earlier one.
        parameterContainer.Controls(2).RenderControl(__w)
        parameterContainer.Controls(3).RenderControl(__w)
        parameterContainer.Controls(4).RenderControl(__w)
        ' Each WriteUTF8ResourceString call writes a fixed span of the page's string resource,
        ' given as a start offset and a length. The spans follow one another in render order
        ' across the whole page: 0+443 = 443, 443+294 = 737, 737+2030 = 2767, and so on up to
        ' 54701+303 = 55004. Every offset is absolute, so a wrong start or length misaligns that
        ' span only, but changing the static markup moves every offset after the change.
        Me.WriteUTF8ResourceString(__w, 0, 443, True)
        ' Both jQuery UI links come after the first resource span, so any markup in that span
        ' precedes them in the head. They are Controls 5 and 6, the last two children the head
        ' builder adds.
        parameterContainer.Controls(5).RenderControl(__w)
        parameterContainer.Controls(6).RenderControl(__w)
        ' ASP.NET AJAX calls a global pageLoad after the first load and again after every async
        ' postback. The layout code it contains therefore reruns each time a panel refreshes.
        __w.Write(vbCrLf & "    <script type=""text/javascript"">" & vbCrLf & vbCrLf & "        function pageLoad(sender, args) {" & vbCrLf & "            if ('")
        ' JavaScriptStringEncode escapes quotes, backslashes and line breaks, so the request value
        ' stays inside the surrounding '...' literal. Without it, a value containing a quote would
        ' end the string and change the script. Request(...) looks in QueryString, then Form,
        ' Cookies and ServerVariables. On postbacks the value is still found because the form
        ' posts back to the same URL with its query string.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        ' Each request value is written between two fixed pieces of script. The inline writes
        ' further down show the pattern: the text before a value ends with an opening single
        ' quote, and the text after it begins with the closing one. The value therefore always
        ' sits inside a single-quoted JavaScript string, which the encoding keeps closed.
        Me.WriteUTF8ResourceString(__w, 443, 294, True)
        ' Every CallFrom write in this method reads Request and encodes it again, so all copies in
        ' the script carry the same text for one request.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 737, 2030, True)
        ' When DoCode is absent, Request returns Nothing and JavaScriptStringEncode returns an
        ' empty string. The script then sees the empty literal '' rather than a missing token, so
        ' it still parses.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        ' 2767+4065 = 6832, the offset where the span after the next CallFrom and BillType writes
        ' begins.
        Me.WriteUTF8ResourceString(__w, 2767, 4065, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        ' The script written here has the shape '<CallFrom>' == "InsuranceDL" && '<BillType>'. The
        ' comparison runs in the browser on the encoded text, not on the server. For CallFrom
        ' InsuranceDL and BillType Direct the browser evaluates 'InsuranceDL' == "InsuranceDL" &&
        ' 'Direct' followed by whatever the next span writes.
        __w.Write("' == ""InsuranceDL"" && '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("BillType")))
        ' 6832+2311 = 9143, and the span after the next CallFrom write runs 9143+425 = 9568.
        Me.WriteUTF8ResourceString(__w, 6832, 2311, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 9143, 425, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        __w.Write("' == ""InsuranceDL"" && '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("BillType")))
        ' 9568+3145 = 12713, and the following span runs 12713+3727 = 16440.
        Me.WriteUTF8ResourceString(__w, 9568, 3145, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 12713, 3727, True)
        ' Pt_No, VisitNo and DoCode are joined into a script string of the form '<Pt_No>' +
        ' "&VisitNo=" + '<VisitNo>' + "&DoCode=" + '<DoCode>'. The encoding applied is for
        ' JavaScript string literals only; no URL encoding is applied to these values here.
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Pt_No")))
        __w.Write("' + ""&VisitNo="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        ' 16440+803 = 17243. The same three values are then written a second time in the same
        ' shape, so the script holds two copies of that joined string.
        Me.WriteUTF8ResourceString(__w, 16440, 803, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("Pt_No")))
        __w.Write("' + ""&VisitNo="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        ' 17243+2068 = 19311, where the span after the chain of CallFrom tests starts.
        Me.WriteUTF8ResourceString(__w, 17243, 2068, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        ' For MRDDiagnosis the left panel gets half of Height minus 30 and the right panel half of
        ' Height minus 105, both as outer heights in pixels. With Height 800, that gives 400 - 30
        ' = 370 and 400 - 105 = 295.
        __w.Write("' == ""MRDDiagnosis"") {" & vbCrLf & "                $('#DivLeftSelection').outerHeight((Height / 2 - 30));" & vbCrLf & "                $('#DivRightSelected').outerHeight((Height / 2 - 105));" & vbCrLf & "            }" & vbCrLf & "            else if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        ' For EclaimDL the left panel is fixed at 170px, the summary is centred with an auto
        ' margin, and the footer tools lose their position. Setting position to an empty string
        ' through jQuery removes the inline position: fixed that the form writes on
        ' divFooterTools, so the footer then flows with the page instead of sticking to the
        ' bottom.
        __w.Write("' == ""EclaimDL"") {" & vbCrLf & "                $(""#DivLeftSelection"").css(""height"", ""170px"");" & vbCrLf & "                $(""#SummaryDiv"").css(""margin"", ""auto"");" & vbCrLf & "                $(""#divFooterTools"").css(""position"", """");" & vbCrLf & vbCrLf & "            }" & vbCrLf & "            else if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        ' The else if opened by the literal above is completed at the start of this span, so the
        ' span and that literal have to be edited together. 19311+1493 = 20804 is where the next
        ' span begins.
        Me.WriteUTF8ResourceString(__w, 19311, 1493, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        ' 20804+2715 = 23519, and the long span that follows runs 23519+12320 = 35839.
        Me.WriteUTF8ResourceString(__w, 20804, 2715, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        Me.WriteUTF8ResourceString(__w, 23519, 12320, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        ' 35839+1245 = 37084, the start of the final span in the head.
        Me.WriteUTF8ResourceString(__w, 35839, 1245, True)
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        ' For InsuranceDL, the element with class dataTables_scrollBody is held to 150px. This
        ' write then opens another test on CallFrom, which the final span completes after the
        ' value is written.
        __w.Write("' == ""InsuranceDL"") {" & vbCrLf & "                    $('.dataTables_scrollBody').css({ ""height"": '150px' });" & vbCrLf & "                }" & vbCrLf & "                if ('")
        __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
        ' 37084+5285 = 42369, exactly the start of the first span written by the header template
        ' of rptItemSelection. The head and the form therefore share one continuous run of
        ' offsets.
        Me.WriteUTF8ResourceString(__w, 37084, 5285, True)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim __ctrl As ScriptManager = New ScriptManager()
        ' The new control is stored in the page field ScriptManager1 before it is configured, so
        ' page code can reach it directly without FindControl. The other named builders below
        ' follow the same pattern for their own fields.
        Me.ScriptManager1 = __ctrl
        __ctrl.ID = "ScriptManager1"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control10(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The template is built fresh each time the UpdateProgress instantiates it. The inline
        ' top: 40px sits on the element itself, so it wins over a top value from the divLoadStatus
        ' class unless that rule is marked important.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                    Working...Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlupdateProgress1() As UpdateProgress
        Dim __ctrl As UpdateProgress = New UpdateProgress()
        Me.updateProgress1 = __ctrl
        ' With no AssociatedUpdatePanelID, this progress template shows during every async
        ' postback on the page. The same is true of UpdateProgress2 at 1899.
        __ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
        __ctrl.ID = "updateProgress1"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlchkDispAll() As HtmlInputCheckBox
        Dim __ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        ' Stored in the page field chkDispAll. It lies outside both UpdatePanels, so an async
        ' postback does not redraw it, and the browser keeps whatever state the user last set.
        Me.chkDispAll = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        __ctrl.Name = "chkDispAll"
        __ctrl.ID = "chkDispAll"
        ' The box starts checked on the first render. After that it follows the posted value.
        __ctrl.Checked = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhdnChanged() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        ' Stored in the page field hdnChanged, with no starting value. As part of updPanel1 it is
        ' rewritten from the server's current value whenever that panel refreshes.
        Me.hdnChanged = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnChanged"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhdnDispPrevOtherDiag() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        ' Stored in the page field hdnDispPrevOtherDiag. Like hdnChanged, it starts with no value
        ' and is rewritten from the server's current value whenever updPanel1 refreshes.
        Me.hdnDispPrevOtherDiag = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnDispPrevOtherDiag"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control12(ByVal __ctrl As Control)
        ' The header template holds no child controls. All of its markup comes from
        ' __Render__control12, so its columns are decided at render time from the request and from
        ' hdnverify, not when the template is built.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control12))
    End Sub

    Private Sub __Render__control12(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' 42369+487 = 42856, where the span after the Diagnosis Name heading starts.
        Me.WriteUTF8ResourceString(__w, 42369, 487, True)
        ' Diagnosis Name is narrowed to 42% when the POA column is added and is 59% otherwise.
        ' When CallFrom is missing, Request returns Nothing. VB string "=" treats Nothing as "",
        ' so the test is False rather than an error.
        If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
            __w.Write(vbCrLf & "                                                    <th style='width: 42%;' align=""left"" >Diagnosis Name </th>" & vbCrLf & "                                                 ")
        Else
            __w.Write(vbCrLf & "                                                    <th style='width: 59%;' align=""left"" >Diagnosis Name </th>" & vbCrLf & "                                                 ")
        End If
        ' 42856+569 = 43425, the start of the span that closes the header after the optional POA
        ' and Verify headings.
        Me.WriteUTF8ResourceString(__w, 42856, 569, True)
        ' The POA heading uses the same InsuranceDL or EclaimDL test as the item cell at 913 and
        ' the footer cell at 1167.
        If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
            __w.Write(vbCrLf & "                                                    <th style=""width: 8%;""  align=""left"" >POA" & vbCrLf & "                                                    </th>" & vbCrLf & "                                                    ")
        End If
        ' The Verify heading appears only when hdnverify is "1" at render time. Its default from
        ' 1329 is "0".
        If hdnverify.Value = "1" Then
            __w.Write(vbCrLf & "                                                    <th style='width: 15%' id=""thverify"" align=""left"">Verify" & vbCrLf & "                                                    </th>" & vbCrLf & "                                                    ")
        End If
        ' 43425+302 = 43727, the start of the resource literal that ends updPanel1's content
        ' template.
        Me.WriteUTF8ResourceString(__w, 43425, 302, True)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control14() As DataBoundLiteralControl
        ' Three static strings interleave with two bound strings: s0, b0, s1, b1, s2. The index
        ' passed to SetStaticString must stay below 3, and the index passed to SetDataBoundString
        ' below 2.
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
        __ctrl.TemplateControl = Me
        ' Static string 0 opens the row and the number cell. The row number follows as bound
        ' string 0, then static string 1 closes that cell and opens the description cell for bound
        ' string 1.
        __ctrl.SetStaticString(0, vbCrLf & "                                        <tr class=""TableData"">" & vbCrLf & "                                            <td align=""center"">" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        ' Static string 2 closes the description cell and opens the code cell. The favourite
        ' image, the excluded marker and the code itself then fill that cell.
        __ctrl.SetStaticString(2, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        ' Binding fires when the repeater item is data-bound. The handler fills both bound
        ' strings, and nothing else in this class sets them.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control14
        Return __ctrl
    End Function

    Public Sub __DataBind__control14(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        ' BindingContainer is the RepeaterItem that holds this literal, and DataItem is that row's
        ' source object. The same handlers would find no DataItem in a header or footer item.
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' ItemIndex is zero-based, so +1 shows row numbers starting at 1. Numbering restarts on
        ' every bind.
        target.SetDataBoundString(0, Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture))
        ' Each data item is indexed by column name through late binding. It must therefore support
        ' a string default indexer. The description is HTML-encoded before it is written as
        ' element text.
        target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_DESC"), CultureInfo.CurrentCulture)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control15() As HtmlImage
        Dim __ctrl As HtmlImage = New HtmlImage()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "Favourites")
        ' imgFav repeats in every row. Each row's RepeaterItem is a naming container, so the
        ' rendered client ids differ by the item's prefix while the server ID stays the same.
        __ctrl.ID = "imgFav"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "float: right; cursor: pointer;")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control15
        Return __ctrl
    End Function

    Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlImage = CType(sender, HtmlImage)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' The code and version ride on data attributes, so script working on a clicked favourite
        ' image can read them straight from that element.
        CType(target, IAttributeAccessor).SetAttribute("data-icdcode", Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture))
        CType(target, IAttributeAccessor).SetAttribute("data-ver", Convert.ToString(Container.DataItem("ICD_VERSION"), CultureInfo.CurrentCulture))
        ' Only "Y" counts as a favourite; any other value, including DBNull, shows as not a
        ' favourite. data-fav, src and title all come from the same test, so they always agree.
        CType(target, IAttributeAccessor).SetAttribute("data-fav", Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "1", "0"), CultureInfo.CurrentCulture))
        target.Src = Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "../Img/AddFavorite.png", "../Img/NotInFavorite.png"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("title", Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "Click to Remove from favourites", "Click to Add to favourites"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control16() As DataBoundLiteralControl
        ' Three static strings and two bound strings again: whitespace, the excluded marker,
        ' whitespace, the encoded code, then static text that closes the code cell and opens the
        ' cell for cmbLevel.
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                ")
        __ctrl.SetStaticString(2, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                " & vbCrLf & "                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control16
        Return __ctrl
    End Function

    Public Sub __DataBind__control16(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' For "Y", the fixed img tag is written as markup, unencoded, so it renders as an image.
        ' Any other value writes an empty string. The row's own value only chooses between those
        ' two.
        target.SetDataBoundString(0, Convert.ToString(IIf(Container.DataItem("IcdExcluded") = "Y", "<img src='../Img/minus.png' style='float:right' title='Excluded ICD'>", ""), CultureInfo.CurrentCulture))
        ' The code is HTML-encoded here. The copies in data-icdcode and in the hidden txtICD field
        ' are set as attribute values instead.
        target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture)))
    End Sub

    ''' <summary>
    ''' The row selects use the numbers "1" and "2" as values. The footer select at 982 uses the
    ''' words "Principal" and "Secondary" instead. Code that reads cmbLevel.Value has to know
    ''' whether the row is an item or the footer.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control18() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "1"
        __ctrl.Text = "Principal"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control19() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "2"
        __ctrl.Text = "Secondary"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control17() As HtmlSelect
        Dim __ctrl As HtmlSelect = New HtmlSelect()
        __ctrl.TemplateControl = Me
        ' The select is built with the same ID in every row and in the footer. Only the containing
        ' RepeaterItem keeps the rendered names apart.
        __ctrl.Name = "cmbLevel"
        __ctrl.ID = "cmbLevel"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%")
        ' The two options are added in order, so Principal is first. When no option is marked
        ' selected, the browser shows the first one.
        Dim item1 As ListItem = Me.__BuildControl__control18()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(item1)
        Dim item2 As ListItem = Me.__BuildControl__control19()
        __parser.AddParsedSubObject(item2)
        ' After its items exist, the select is pointed at a list copy of them. Binding the row
        ' then clears Items and rebuilds the same two options from that copy. No selected value is
        ' taken from the row here; the row's ICD_LEVEL goes only into the hidden txtLevel.
        BindOwnItems(__ctrl)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control21() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "1"
        __ctrl.Text = "Provisional"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control22() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "2"
        __ctrl.Text = "Final"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control20() As HtmlSelect
        Dim __ctrl As HtmlSelect = New HtmlSelect()
        __ctrl.TemplateControl = Me
        __ctrl.Name = "cmbType"
        __ctrl.ID = "cmbType"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%")
        Dim item1 As ListItem = Me.__BuildControl__control21()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(item1)
        Dim item2 As ListItem = Me.__BuildControl__control22()
        __parser.AddParsedSubObject(item2)
        ' This select gets the same treatment as cmbLevel: Provisional comes first, and the row's
        ' ICD_TYPE lands only in the hidden txtType, not in this select's selection.
        BindOwnItems(__ctrl)
        Return __ctrl
    End Function

    ' Mono's HtmlSelect drops its options whenever its row is data-bound without a data source (.NET keeps them).
    Private Shared Sub BindOwnItems(ByVal cmb As HtmlSelect)
        ' ToList builds a new list holding the existing ListItem objects. Clearing Items during
        ' binding therefore leaves this source intact, and the rebuild still has two entries to
        ' read.
        cmb.DataSource = cmb.Items.Cast(Of ListItem)().ToList()
        ' DataTextField and DataValueField name ListItem properties that binding reads from each
        ' source entry. Every rebuilt option copies the original Text and Value, for example Text
        ' "Principal" with Value "1".
        cmb.DataTextField = "Text"
        cmb.DataValueField = "Value"
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control23() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.Name = "txtPOA"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "POA...")
        __ctrl.ID = "txtPOA"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 85%")
        ' The class txtPOA is shared with the footer's POA box, so a class selector in script
        ' reaches the row boxes and the entry box together.
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "txtPOA")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control23
        Return __ctrl
    End Function

    Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' PAC_DESCALL is used as is when it is not DBNull. Otherwise, when PA_CODE is present, the
        ' value is the code, then "- ", then the first word of PAC_DESC. For example, "A" and
        ' "Alpha beta" give "A- Alpha". With no space (IndexOf = -1) or a leading space (IndexOf =
        ' 0), the whole description is used: "Alpha" gives "A- Alpha". IIf evaluates every
        ' argument, so the Substring branch runs for every row, even when PAC_DESCALL is set.
        target.Value = Convert.ToString(IIf(IsDBNull(Container.DataItem("PAC_DESCALL")), IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE") & "- " & Container.DataItem("PAC_DESC").ToString.Substring(0, IIf(Container.DataItem("PAC_DESC").ToString.IndexOf(" ") > 0, Container.DataItem("PAC_DESC").ToString.IndexOf(" "), Container.DataItem("PAC_DESC").ToString.Length)), ""), Container.DataItem("PAC_DESCALL")), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control24() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.Name = "hdntxtPOA"
        __ctrl.ID = "hdntxtPOA"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control24
        Return __ctrl
    End Function

    Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' The hidden field keeps the full PAC_DESC, while the visible box at 697 shows only its
        ' first word.
        target.Value = Convert.ToString(Container.DataItem("PAC_DESC"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control25() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.Name = "hdnPACode"
        __ctrl.ID = "hdnPACode"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control25
        Return __ctrl
    End Function

    Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' The hidden field keeps the bare PA_CODE. The "- " prefixed form appears only in the
        ' visible box.
        target.Value = Convert.ToString(Container.DataItem("PA_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control26() As HtmlInputCheckBox
        Dim __ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ' Chkverify has no Name and no starting state. Its checked state comes only from
        ' OPC_VERIFY at bind time, and after that from what the browser posts while the Verify
        ' cell is shown.
        __ctrl.ID = "Chkverify"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control26
        Return __ctrl
    End Function

    Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputCheckBox = CType(sender, HtmlInputCheckBox)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' The box is checked only when OPC_VERIFY is exactly "Y".
        target.Checked = IIf(Container.DataItem("OPC_VERIFY") = "Y", True, False)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control27() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtDiagnosis"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control27
        Return __ctrl
    End Function

    ''' <summary>
    ''' The row's bound values are copied into hidden inputs, so they post back with the form and
    ''' can be read from the row on postback.
    ''' </summary>
    Public Sub __DataBinding__control27(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Convert.ToString turns a DBNull description into an empty string, so a row without
        ' ICD_DESC posts back an empty value.
        target.Value = Convert.ToString(Container.DataItem("ICD_DESC"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control28() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtICD"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control28
        Return __ctrl
    End Function

    Public Sub __DataBinding__control28(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' This hidden copy holds the raw code. The visible code cell shows the HTML-encoded form,
        ' and the delete button's argument carries the same raw code.
        target.Value = Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control29() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtLevel"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control29
        Return __ctrl
    End Function

    Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_LEVEL"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control30() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtType"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control30
        Return __ctrl
    End Function

    Public Sub __DataBinding__control30(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_TYPE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control31() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtIcdVersion"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control31
        Return __ctrl
    End Function

    Public Sub __DataBinding__control31(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' ICD_VERSION also feeds data-ver on the row's favourite image, so both copies come from
        ' the same column during one bind.
        target.Value = Convert.ToString(Container.DataItem("ICD_VERSION"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control32() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' hdnICDExcluded is always written in the last cell, so the excluded flag posts with every
        ' row whether or not the marker image is shown.
        __ctrl.ID = "hdnICDExcluded"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control32
        Return __ctrl
    End Function

    Public Sub __DataBinding__control32(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' The raw IcdExcluded value is kept. The visible marker at 613 appears only for "Y".
        target.Value = Convert.ToString(Container.DataItem("IcdExcluded"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control33() As ImageButton
        Dim __ctrl As ImageButton = New ImageButton()
        __ctrl.TemplateControl = Me
        ' The skin is applied before the properties below, so they take precedence over it.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "imgDelete"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px; ")
        __ctrl.CssClass = "NewButton MrdRights MRdel"
        __ctrl.ImageUrl = "../Img/boxclose.png"
        __ctrl.ToolTip = "Delete Row"
        ' The command bubbles to rptItemSelection.ItemCommand as "DeleteRow". The argument is the
        ' row's ICD_CODE, not its index, so two rows with the same code carry the same argument.
        __ctrl.CommandName = "DeleteRow"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control33
        Return __ctrl
    End Function

    Public Sub __DataBinding__control33(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As ImageButton = CType(sender, ImageButton)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' A DBNull ICD_CODE gives an empty argument, because Convert.ToString of DBNull is an
        ' empty string.
        target.CommandArgument = Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control13(ByVal __ctrl As Control)
        ' The Repeater calls this builder once per item, each time with a fresh container, so
        ' every row gets its own set of sixteen controls.
        Dim rowStart As DataBoundLiteralControl = Me.__BuildControl__control14()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(rowStart)
        Dim imgFav As HtmlImage = Me.__BuildControl__control15()
        __parser.AddParsedSubObject(imgFav)
        Dim codeLiteral As DataBoundLiteralControl = Me.__BuildControl__control16()
        __parser.AddParsedSubObject(codeLiteral)
        Dim cmbLevel As HtmlSelect = Me.__BuildControl__control17()
        __parser.AddParsedSubObject(cmbLevel)
        Dim cmbType As HtmlSelect = Me.__BuildControl__control20()
        __parser.AddParsedSubObject(cmbType)
        Dim txtPOA As HtmlInputText = Me.__BuildControl__control23()
        __parser.AddParsedSubObject(txtPOA)
        Dim hdntxtPOA As HtmlInputHidden = Me.__BuildControl__control24()
        __parser.AddParsedSubObject(hdntxtPOA)
        Dim hdnPACode As HtmlInputHidden = Me.__BuildControl__control25()
        __parser.AddParsedSubObject(hdnPACode)
        Dim chkVerify As HtmlInputCheckBox = Me.__BuildControl__control26()
        __parser.AddParsedSubObject(chkVerify)
        Dim txtDiagnosis As HtmlInputHidden = Me.__BuildControl__control27()
        __parser.AddParsedSubObject(txtDiagnosis)
        Dim txtICD As HtmlInputHidden = Me.__BuildControl__control28()
        __parser.AddParsedSubObject(txtICD)
        Dim txtLevel As HtmlInputHidden = Me.__BuildControl__control29()
        __parser.AddParsedSubObject(txtLevel)
        Dim txtType As HtmlInputHidden = Me.__BuildControl__control30()
        __parser.AddParsedSubObject(txtType)
        Dim txtIcdVersion As HtmlInputHidden = Me.__BuildControl__control31()
        __parser.AddParsedSubObject(txtIcdVersion)
        Dim hdnICDExcluded As HtmlInputHidden = Me.__BuildControl__control32()
        __parser.AddParsedSubObject(hdnICDExcluded)
        Dim imgDelete As ImageButton = Me.__BuildControl__control33()
        __parser.AddParsedSubObject(imgDelete)
        ' With a render delegate in place, the item writes only the children that
        ' __Render__control13 draws and the text that delegate writes between them. No whitespace
        ' literals are added here, which is why Controls holds exactly sixteen entries.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control13))
    End Sub

    ''' <summary>
    ''' Controls(n) follows the order of the AddParsedSubObject calls in __BuildControl__control13.
    ''' The indices are: 0 row-start literal, 1 imgFav, 2 code literal, 3 cmbLevel, 4 cmbType, 5
    ''' txtPOA, 6 hdntxtPOA, 7 hdnPACode, 8 Chkverify, 9 txtDiagnosis, 10 txtICD, 11 txtLevel, 12
    ''' txtType, 13 txtIcdVersion, 14 hdnICDExcluded, 15 imgDelete. Inserting or removing a control
    ''' in the builder shifts every later index here.
    ''' </summary>
    Private Sub __Render__control13(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' The row-start literal, the favourite image and the code literal run back to back.
        ' Together they write the number, description and code cells, and the code literal's last
        ' static string closes the code cell and opens the one cmbLevel is drawn into.
        parameterContainer.Controls(0).RenderControl(__w)
        parameterContainer.Controls(1).RenderControl(__w)
        parameterContainer.Controls(2).RenderControl(__w)
        parameterContainer.Controls(3).RenderControl(__w)
        ' This text closes the level cell and opens the type cell for cmbType.
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                " & vbCrLf & "                                                ")
        parameterContainer.Controls(4).RenderControl(__w)
        ' This closes the type cell. The optional POA and Verify cells follow, and then the fixed
        ' last cell.
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & vbCrLf & "                                            ")
        ' This test must stay identical to the header test at 551 and the footer test at 1167, or
        ' the POA column will not line up with its heading. When the test fails, Controls 5 to 7
        ' are still created and data-bound but are never written. Because they are not written,
        ' the browser posts nothing for them.
        If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
            __w.Write(vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & "                                                ")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "                                                ")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            ")
        End If
        ' The Verify cell depends on hdnverify.Value at render time, just as the header column at
        ' 554 and the footer cell at 1176 do. hdnverify sits outside updPanel1. A server-side
        ' change to it during an async postback redraws the Verify columns in this panel, but it
        ' does not redraw the hidden field itself. The browser therefore keeps posting the old
        ' value.
        If hdnverify.Value = "1" Then
            __w.Write(vbCrLf & "                                            <td id=""tdverify"">" & vbCrLf & "                                                ")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            ")
        End If
        ' The last cell holds the row's hidden copies and the delete button, centred. It is
        ' written for every row, whatever CallFrom or hdnverify hold.
        __w.Write(vbCrLf & "                                            <td style=""text-align:center;"">" & vbCrLf & "                                                ")
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write(vbCrLf & "                                                " & vbCrLf & "                                                ")
        parameterContainer.Controls(15).RenderControl(__w)
        ' Closing the row here leaves the table open, so the next item or the footer row continues
        ' the same table.
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control35() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' Unlike the row copies, this txtDiagnosis is a visible text box with the search
        ' placeholder. The description for a new row is entered here before imgAdd posts it.
        __ctrl.Name = "txtDiagnosis"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Search ICD Description...")
        __ctrl.ID = "txtDiagnosis"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 96%")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory MrdRights MRtxtICD")
        CType(__ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control36() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' This footer field has no binding handler. It starts with no value each time the footer
        ' is built and gets a value only from what the browser posts.
        __ctrl.ID = "txtIcdVersion"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control37() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.Name = "txtICD"
        ' The footer's txtICD is also a text box, while the rows keep the code in a hidden field
        ' with the same ID.
        __ctrl.ID = "txtICD"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width:90%;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory MrdRights MRtxtICD")
        CType(__ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control39() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "Principal"
        __ctrl.Text = "Principal"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control40() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "Secondary"
        __ctrl.Text = "Secondary"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control38() As HtmlSelect
        Dim __ctrl As HtmlSelect = New HtmlSelect()
        __ctrl.TemplateControl = Me
        __ctrl.Name = "cmbLevel"
        __ctrl.ID = "cmbLevel"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "MROpt")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%")
        ' The footer posts the words as values. The item rows post "1" and "2" under the same
        ' control ID.
        Dim item1 As ListItem = Me.__BuildControl__control39()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(item1)
        Dim item2 As ListItem = Me.__BuildControl__control40()
        __parser.AddParsedSubObject(item2)
        BindOwnItems(__ctrl)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control42() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "Provisional"
        __ctrl.Text = "Provisional"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control43() As ListItem
        Dim __ctrl As ListItem = New ListItem()
        __ctrl.Value = "Final"
        __ctrl.Text = "Final"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control41() As HtmlSelect
        Dim __ctrl As HtmlSelect = New HtmlSelect()
        __ctrl.TemplateControl = Me
        __ctrl.Name = "cmbType"
        __ctrl.ID = "cmbType"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "MROpt")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%")
        ' The footer posts "Provisional" or "Final". The item rows at 648 post "1" or "2" under
        ' the same cmbType ID.
        Dim item1 As ListItem = Me.__BuildControl__control42()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(item1)
        Dim item2 As ListItem = Me.__BuildControl__control43()
        __parser.AddParsedSubObject(item2)
        BindOwnItems(__ctrl)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control44() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidDiagnosis"
        ' The empty starting value renders as value="" and is replaced by whatever the browser
        ' posts.
        __ctrl.Value = ""
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control45() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' Like hidDiagnosis, hidICD starts empty and exists only in the footer. Item rows have no
        ' field with this ID.
        __ctrl.ID = "hidICD"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control46() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ' This box has the same class and placeholder as the row POA boxes, but no binding, so the
        ' footer box starts empty.
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "txtPOA")
        __ctrl.Name = "txtPOA"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "POA...")
        __ctrl.ID = "txtPOA"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 85%")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control47() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' The footer's hdnPACode and hdntxtPOA have no binding handlers. They start empty and
        ' carry only what the browser posts.
        __ctrl.ID = "hdnPACode"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control48() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdntxtPOA"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control49() As HtmlInputCheckBox
        Dim __ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ' The footer Chkverify starts unchecked. With no binding, it reflects only the posted
        ' state when the footer is rebuilt on a postback.
        __ctrl.ID = "Chkverify"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control50() As ImageButton
        Dim __ctrl As ImageButton = New ImageButton()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ImageUrl = "../Img/OK.png"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px; margin-top: 3px")
        ' The command bubbles to rptItemSelection.ItemCommand as "AddRow". e.Item is then the
        ' footer item, whose controls are the entry fields built at 1123 to 1146.
        __ctrl.CommandName = "AddRow"
        __ctrl.CssClass = "NewButton MrdRights MRadd"
        ' imgAdd exists only in the footer item. FindControl("imgAdd") on an item row returns
        ' Nothing, just as FindControl("imgDelete") does on the footer.
        __ctrl.ID = "imgAdd"
        __ctrl.ToolTip = "Add Item"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control34(ByVal __ctrl As Control)
        ' In the footer, txtDiagnosis and txtICD are HtmlInputText boxes. In item rows they are
        ' HtmlInputHidden. The repeated IDs are allowed because each RepeaterItem is its own
        ' naming container. A FindControl result should be cast to HtmlInputControl if the same
        ' code handles both kinds of row.
        Dim txtDiagnosis As HtmlInputText = Me.__BuildControl__control35()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(txtDiagnosis)
        Dim txtIcdVersion As HtmlInputHidden = Me.__BuildControl__control36()
        __parser.AddParsedSubObject(txtIcdVersion)
        Dim txtICD As HtmlInputText = Me.__BuildControl__control37()
        __parser.AddParsedSubObject(txtICD)
        Dim cmbLevel As HtmlSelect = Me.__BuildControl__control38()
        __parser.AddParsedSubObject(cmbLevel)
        Dim cmbType As HtmlSelect = Me.__BuildControl__control41()
        __parser.AddParsedSubObject(cmbType)
        Dim hidDiagnosis As HtmlInputHidden = Me.__BuildControl__control44()
        __parser.AddParsedSubObject(hidDiagnosis)
        Dim hidICD As HtmlInputHidden = Me.__BuildControl__control45()
        __parser.AddParsedSubObject(hidICD)
        Dim txtPOA As HtmlInputText = Me.__BuildControl__control46()
        __parser.AddParsedSubObject(txtPOA)
        Dim hdnPACode As HtmlInputHidden = Me.__BuildControl__control47()
        __parser.AddParsedSubObject(hdnPACode)
        Dim hdntxtPOA As HtmlInputHidden = Me.__BuildControl__control48()
        __parser.AddParsedSubObject(hdntxtPOA)
        Dim chkVerify As HtmlInputCheckBox = Me.__BuildControl__control49()
        __parser.AddParsedSubObject(chkVerify)
        Dim imgAdd As ImageButton = Me.__BuildControl__control50()
        __parser.AddParsedSubObject(imgAdd)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control34))
    End Sub

    ''' <summary>
    ''' Controls(n) follows the builder order in __BuildControl__control34. The indices are: 0
    ''' txtDiagnosis text box, 1 txtIcdVersion, 2 txtICD, 3 cmbLevel, 4 cmbType, 5 hidDiagnosis, 6
    ''' hidICD, 7 txtPOA, 8 hdnPACode, 9 hdntxtPOA, 10 Chkverify, 11 imgAdd.
    ''' </summary>
    Private Sub __Render__control34(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' The first cell is empty because the entry row has no item number. The cells after it
        ' line up with an item row: description, code, level, type, then the optional POA and
        ' Verify cells, and finally the button cell.
        __w.Write(vbCrLf & "                                        <tr class=""TableData"">" & vbCrLf & "                                            <td></td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(6).RenderControl(__w)
        ' This closes the type cell, which also carries the two hidden footer fields, hidDiagnosis
        ' and hidICD.
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & vbCrLf & "                                            ")
        ' This test must match 551 and 913 so the footer entry row has as many cells as the
        ' heading.
        If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
            __w.Write(vbCrLf & "                                            <td style=""text-align: left;"">" & vbCrLf & "                                                ")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & "                                                ")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write(vbCrLf & "                                                ")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            ")
        End If
        ' Same hdnverify test as the header and item rows. The footer's Chkverify is not written
        ' when the test fails.
        If hdnverify.Value = "1" Then
            __w.Write(vbCrLf & "                                            <td  id=""tdverify"">" & vbCrLf & "                                                ")
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            ")
        End If
        __w.Write(vbCrLf & "                                            <td style=""text-align:center;"">" & vbCrLf & "                                                ")
        ' The add button is drawn last in the centred cell, in the same column as each row's
        ' delete button.
        parameterContainer.Controls(11).RenderControl(__w)
        ' This footer closes the table that the header template opens, so the header and footer
        ' must stay paired.
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                        </table>" & vbCrLf & "                                    ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlrptItemSelection() As Repeater
        Dim __ctrl As Repeater = New Repeater()
        ' Page code binds this list through the field rptItemSelection. On postback the Repeater
        ' can rebuild its items from saved state without running the binding handlers, which run
        ' only when the list is data-bound.
        Me.rptItemSelection = __ctrl
        __ctrl.TemplateControl = Me
        ' The header writes the start of the table, and the footer at 1183 writes </table>.
        __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control12))
        ' One copy of the item template is built for each data item, between the single header and
        ' the single footer.
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
        ' A Repeater creates its header and footer whenever it is bound, even with zero items. The
        ' add row is therefore still shown for an empty list.
        __ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control34))
        __ctrl.ID = "rptItemSelection"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidDiagCount() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidDiagCount = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidDiagCount"
        ' The starting value is "0". The field is inside updPanel1, so it is redrawn whenever that
        ' panel refreshes.
        __ctrl.Value = "0"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhidOtherDiagExist() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidOtherDiagExist = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hidOtherDiagExist"
        ' The starting value is "N", and this field is also redrawn with updPanel1.
        __ctrl.Value = "N"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnAddExcludedMeds() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnAddExcludedMeds = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ' The button is hidden but still rendered with its id, so script can find it by that id.
        ' It sits inside updPanel1, so a postback it starts comes from a control in that panel.
        __ctrl.ID = "btnAddExcludedMeds"
        ' Hidden with display: none, so a user cannot click it on the page.
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhdnExclueICDVerified() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnExclueICDVerified = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' Stored in the page field hdnExclueICDVerified, with no starting value. It sits inside
        ' updPanel1 and is rewritten from the server's value whenever that panel refreshes.
        __ctrl.ID = "hdnExclueICDVerified"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control11(ByVal __ctrl As Control)
        ' This content template uses ordinary child controls and whitespace literals instead of a
        ' render delegate, so its children render in the order they are added here.
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim hdnChangedCtrl As HtmlInputHidden = Me.__BuildControlhdnChanged()
        __parser.AddParsedSubObject(hdnChangedCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim hdnDispPrevOtherDiagCtrl As HtmlInputHidden = Me.__BuildControlhdnDispPrevOtherDiag()
        __parser.AddParsedSubObject(hdnDispPrevOtherDiagCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim rptItemSelectionCtrl As Repeater = Me.__BuildControlrptItemSelection()
        __parser.AddParsedSubObject(rptItemSelectionCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim hidDiagCountCtrl As HtmlInputHidden = Me.__BuildControlhidDiagCount()
        __parser.AddParsedSubObject(hidDiagCountCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim hidOtherDiagExistCtrl As HtmlInputHidden = Me.__BuildControlhidOtherDiagExist()
        __parser.AddParsedSubObject(hidOtherDiagExistCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim btnAddExcludedMedsCtrl As HtmlInputButton = Me.__BuildControlbtnAddExcludedMeds()
        __parser.AddParsedSubObject(btnAddExcludedMedsCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim hdnExclueICDVerifiedCtrl As HtmlInputHidden = Me.__BuildControlhdnExclueICDVerified()
        __parser.AddParsedSubObject(hdnExclueICDVerifiedCtrl)
        ' This literal span ends at 43727+1726 = 45453, which is where the next span at 1389
        ' starts.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(43727, 1726, True))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control52() As AsyncPostBackTrigger
        Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        __ctrl.ControlID = "btnRepeatSelected"
        __ctrl.EventName = "ServerClick"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control53() As AsyncPostBackTrigger
        Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        ' Naming ServerClick here makes clicks on btnRepeatAll, like those on btnRepeatSelected,
        ' async postbacks that redraw updPanel1 without reloading the page.
        __ctrl.ControlID = "btnRepeatAll"
        __ctrl.EventName = "ServerClick"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control54() As AsyncPostBackTrigger
        Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        __ctrl.ControlID = "btSave"
        __ctrl.EventName = "Click"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control55() As AsyncPostBackTrigger
        Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        ' btSelect sits in the follow-up popup, outside updPanel1. Being listed here is what turns
        ' its click into an async postback that redraws the current list.
        __ctrl.ControlID = "btSelect"
        __ctrl.EventName = "ServerClick"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control51(ByVal __ctrl As UpdatePanelTriggerCollection)
        ' Trigger ControlIDs name controls outside the panel. Renaming one of these buttons
        ' without updating its trigger makes the page throw when the trigger cannot find it.
        ' EventName must be an event of that control: ServerClick for the HTML buttons, Click for
        ' btSave.
        Dim trigger1 As AsyncPostBackTrigger = Me.__BuildControl__control52()
        __ctrl.Add(trigger1)
        Dim trigger2 As AsyncPostBackTrigger = Me.__BuildControl__control53()
        __ctrl.Add(trigger2)
        ' btSave is a trigger of both panels. One Save therefore redraws the current list and the
        ' previous-diagnosis list in a single async postback.
        Dim trigger3 As AsyncPostBackTrigger = Me.__BuildControl__control54()
        __ctrl.Add(trigger3)
        Dim trigger4 As AsyncPostBackTrigger = Me.__BuildControl__control55()
        __ctrl.Add(trigger4)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlupdPanel1() As UpdatePanel
        Dim __ctrl As UpdatePanel = New UpdatePanel()
        Me.updPanel1 = __ctrl
        ' The content template is instantiated into the panel's content container when the panel
        ' initializes, so the controls inside it exist by the time page code runs in Load.
        __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control11))
        __ctrl.ID = "updPanel1"
        ' With Conditional mode, this panel is redrawn in an async postback only when one of its
        ' triggers fires, one of its own controls posts back, or Update() is called. Otherwise it
        ' keeps its current markup.
        __ctrl.UpdateMode = UpdatePanelUpdateMode.Conditional
        ' The triggers are added to this panel's own collection before the panel is returned to
        ' the form builder.
        Me.__BuildControl__control51(__ctrl.Triggers)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhdnverify() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnverify = __ctrl
        ' Stored in the page field hdnverify. It is added after updPanel1 in the form, but the
        ' header, item and footer rows of rptItemSelection read its Value while they render.
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnverify"
        ' The starting value is "0", so the Verify columns are hidden until the value is "1".
        __ctrl.Value = "0"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDivInsOption() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivInsOption = __ctrl
        ' Stored in the page field DivInsOption. Its caption and arrow image are one static
        ' literal, so only the div's own attributes can be changed from server code.
        __ctrl.ID = "DivInsOption"
        ' The bar starts hidden with display: none.
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "float: left; padding: 7px; color: white; width: 99%; background-color: rgb(92, 97, 99); margin-top: 4px; cursor: pointer; display: none; margin-bottom: -5px;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    Previous Diagnosis<img id=""imgPrevDiag"" alt="""" src=""../img/down.png"" style=""margin-left: 5px; margin-bottom: 1px; width: 10px; height: 5px;"" class=""Img180"" />" & vbCrLf & "                "))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnDsDiag() As HtmlButton
        Dim __ctrl As HtmlButton = New HtmlButton()
        Me.btnDsDiag = __ctrl
        ' type=button keeps the element from submitting the form by default. Its postback is the
        ' ServerClick event that UpdatePanel2 lists as a trigger.
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton MrdRights MRrptbtn")
        __ctrl.ID = "btnDsDiag"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: 100; margin-top: 2px; line-height: 11px;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            Discharge Diagnosis"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnRepeatSelected() As HtmlButton
        Dim __ctrl As HtmlButton = New HtmlButton()
        Me.btnRepeatSelected = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ' SelButtonDiv is shared by this button and btnRepeatAll but not by btnDsDiag. Both repeat
        ' buttons are triggers of updPanel1, not of UpdatePanel2.
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton MrdRights MRrptbtn SelButtonDiv")
        __ctrl.ID = "btnRepeatSelected"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: 100; margin-top: 2px; line-height: 11px;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            Repeat Selected"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtnRepeatAll() As HtmlButton
        Dim __ctrl As HtmlButton = New HtmlButton()
        Me.btnRepeatAll = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton MrdRights MRrptbtn SelButtonDiv")
        __ctrl.ID = "btnRepeatAll"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: 100; margin-top: 2px; line-height: 11px;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            Repeat All"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control57(ByVal __ctrl As Control)
        ' Like the header of rptItemSelection, this header has no children. Its markup comes only
        ' from __Render__control57.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control57))
    End Sub

    Private Sub __Render__control57(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' 45453+697 = 46150, where the span after the Doctor heading starts.
        Me.WriteUTF8ResourceString(__w, 45453, 697, True)
        ' Both branches write a Doctor heading, so the number of columns does not depend on
        ' BillType. For "Direct", it is hidden with the matching item cell at 1707.
        If Request("BillType") = "Direct" Then
            __w.Write(vbCrLf & "                                                <th style='width: 15%; display:none;' align=""left"">Doctor              " & vbCrLf & "                                                </th>" & vbCrLf & "                                                ")
        Else
            __w.Write(vbCrLf & "                                                <th  style='width: 15%;' align=""left"">Doctor" & vbCrLf & "                                                </th>" & vbCrLf & "                                                ")
        End If
        ' 46150+696 = 46846, the start of the span that closes this header.
        Me.WriteUTF8ResourceString(__w, 46150, 696, True)
        ' This list adds POA only for InsuranceDL, not for EclaimDL as rptItemSelection does. The
        ' test must match 1714.
        If Request("CallFrom") = "InsuranceDL" Then
            __w.Write(vbCrLf & "                                                <th style='width: 8%;' align=""left"" >POA" & vbCrLf & "                                                </th>" & vbCrLf & "                                                ")
        End If
        ' 46846+405 = 47251, the start of the first span in rptfollowup's header.
        Me.WriteUTF8ResourceString(__w, 46846, 405, True)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control59() As DataBoundLiteralControl
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
        __ctrl.TemplateControl = Me
        ' Static string 0 opens the row and the number cell. Bound 0 is the row number and bound 1
        ' is the visit date in a nowrap cell. Static string 2 closes that cell before the doctor
        ' cells.
        __ctrl.SetStaticString(0, vbCrLf & "                                        <tr class=""TableData"">" & vbCrLf & "                                            <td align=""center"">" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td nowrap>" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(2, vbCrLf & "                                            </td>" & vbCrLf & vbCrLf & "                                              " & vbCrLf & "                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control59
        Return __ctrl
    End Function

    Public Sub __DataBind__control59(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture))
        ' DirectCast requires VSD_DATE to be a DateTime. A DBNull in that column throws
        ' InvalidCastException. InvariantCulture keeps the "/" literal. Under a culture with
        ' another date separator, "/" in a custom format would be replaced by that separator. The
        ' result is a two-digit day, a two-digit month, then a four-digit year.
        target.SetDataBoundString(1, Convert.ToString(DirectCast(Container.DataItem("VSD_DATE"), DateTime).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control60() As DataBoundLiteralControl
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' The hidden doctor cell wraps the encoded name in a td with display: none. In the Direct
        ' case a row therefore still has a doctor cell, matching the hidden heading.
        __ctrl.SetStaticString(0, " " & vbCrLf & "                                            <td nowrap style=""display:none;"">" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, "                          " & vbCrLf & "                                            </td>" & vbCrLf & "                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control60
        Return __ctrl
    End Function

    Public Sub __DataBind__control60(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("DoctorName"), CultureInfo.CurrentCulture)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control61() As DataBoundLiteralControl
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' The shown doctor cell uses the same binding as the hidden one. The render delegate
        ' chooses between them from BillType.
        __ctrl.SetStaticString(0, vbCrLf & "                                            <td >" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control61
        Return __ctrl
    End Function

    Public Sub __DataBind__control61(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("DoctorName"), CultureInfo.CurrentCulture)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control62() As DataBoundLiteralControl
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        ' This opens the description cell for the encoded ICD_DESC, then closes it and opens the
        ' code cell that the favourite image and the code literal fill.
        __ctrl.SetStaticString(0, vbCrLf & "                                            " & vbCrLf & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control62
        Return __ctrl
    End Function

    Public Sub __DataBind__control62(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_DESC"), CultureInfo.CurrentCulture)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control63() As HtmlImage
        Dim __ctrl As HtmlImage = New HtmlImage()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "Favourites")
        __ctrl.ID = "imgFav"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "float: right; cursor: pointer;")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control63
        Return __ctrl
    End Function

    Public Sub __DataBinding__control63(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlImage = CType(sender, HtmlImage)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        CType(target, IAttributeAccessor).SetAttribute("data-icdcode", Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture))
        CType(target, IAttributeAccessor).SetAttribute("data-ver", Convert.ToString(Container.DataItem("ICD_VERSION"), CultureInfo.CurrentCulture))
        CType(target, IAttributeAccessor).SetAttribute("data-fav", Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "1", "0"), CultureInfo.CurrentCulture))
        target.Src = Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "../Img/AddFavorite.png", "../Img/NotInFavorite.png"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("title", Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "Click to Remove from favourites", "Click to Add to favourites"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control64() As DataBoundLiteralControl
        ' Five static strings interleave with four bound strings: s0, b0, s1, b1, s2, b2, s3, b3,
        ' s4. Bound index 0 is the excluded marker, 1 the code, 2 the level and 3 the type.
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(5, 4)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                                ")
        __ctrl.SetStaticString(1, vbCrLf & "                                                ")
        __ctrl.SetStaticString(2, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        __ctrl.SetStaticString(3, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        ' Static string 4 closes the type cell. The render delegate then writes the optional POA
        ' cell and the hidden-copy cell.
        __ctrl.SetStaticString(4, vbCrLf & "                                            </td>" & vbCrLf & "                                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control64
        Return __ctrl
    End Function

    Public Sub __DataBind__control64(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(IIf(Container.DataItem("IcdExcluded") = "Y", "<img src='../Img/minus.png' style='float:right' title='Excluded ICD'>", ""), CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture)))
        ' Level 1 shows "Principal" and every other value shows "Secondary". Type 1 shows
        ' "Provisional" and every other value shows "Final". These are the same numeric codes as
        ' the item-row selects at 617 to 660.
        target.SetDataBoundString(2, Convert.ToString(IIf(Container.DataItem("ICD_LEVEL") = 1, "Principal", "Secondary"), CultureInfo.CurrentCulture))
        ' The comparison with 1 is late-bound, so ICD_TYPE may arrive as a number or as a numeric
        ' string. The string "1" and the number 1 both give "Provisional".
        target.SetDataBoundString(3, Convert.ToString(IIf(Container.DataItem("ICD_TYPE") = 1, "Provisional", "Final"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control65() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "border: none")
        ' readonly stops the user from editing the box but still lets it post its value. A
        ' disabled box would post nothing.
        CType(__ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        __ctrl.ID = "txtPADESCALL"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control65
        Return __ctrl
    End Function

    Public Sub __DataBinding__control65(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' This is the same shortening as in the current-diagnosis row but without PAC_DESCALL. A
        ' DBNull PA_CODE leaves the box empty. For example, "A" and "Alpha beta" show "A- Alpha".
        ' IIf still evaluates the concatenation branch for rows without a code.
        target.Value = Convert.ToString(IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE") & "- " & Container.DataItem("PAC_DESC").ToString.Substring(0, IIf(Container.DataItem("PAC_DESC").ToString.IndexOf(" ") > 0, Container.DataItem("PAC_DESC").ToString.IndexOf(" "), Container.DataItem("PAC_DESC").ToString.Length)), ""), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control66() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' The previous-diagnosis rows use hdnPADESC and hdnPACODE where the current rows use
        ' hdntxtPOA and hdnPACode. Anything that moves values between the two lists has to map
        ' these IDs.
        __ctrl.ID = "hdnPADESC"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control66
        Return __ctrl
    End Function

    Public Sub __DataBinding__control66(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' DBNull becomes "", so the field always posts a string.
        target.Value = Convert.ToString(IIf(Not IsDBNull(Container.DataItem("PAC_DESC")), Container.DataItem("PAC_DESC"), ""), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control67() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnPACODE"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control67
        Return __ctrl
    End Function

    Public Sub __DataBinding__control67(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE"), ""), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control68() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtDiagnosis"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control68
        Return __ctrl
    End Function

    Public Sub __DataBinding__control68(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_DESC"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control69() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtICD"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control69
        Return __ctrl
    End Function

    Public Sub __DataBinding__control69(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control70() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtLevel"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control70
        Return __ctrl
    End Function

    Public Sub __DataBinding__control70(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_LEVEL"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control71() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtType"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control71
        Return __ctrl
    End Function

    Public Sub __DataBinding__control71(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_TYPE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control72() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtIcdVersion"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control72
        Return __ctrl
    End Function

    Public Sub __DataBinding__control72(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_VERSION"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control73() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' txtPA_CODE appears only in the previous-diagnosis and follow-up rows. The current rows
        ' keep the code in hdnPACode instead.
        __ctrl.ID = "txtPA_CODE"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control73
        Return __ctrl
    End Function

    Public Sub __DataBinding__control73(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' This uses no IsDBNull test. Convert.ToString of DBNull returns "", so it ends the same
        ' as hdnPACODE at 1558.
        target.Value = Convert.ToString(Container.DataItem("PA_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control74() As HtmlInputCheckBox
        Dim __ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ' chkSelect has no binding and no stored value. On postback, the selected rows are found
        ' only by locating this box in each RepeaterItem and reading Checked next to that row's
        ' hidden copies.
        __ctrl.ID = "chkSelect"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control58(ByVal __ctrl As Control)
        ' The Repeater runs this once per previous diagnosis. The order of the additions fixes the
        ' sixteen indices that __Render__control58 reads.
        Dim rowStart As DataBoundLiteralControl = Me.__BuildControl__control59()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(rowStart)
        Dim hiddenDoctor As DataBoundLiteralControl = Me.__BuildControl__control60()
        __parser.AddParsedSubObject(hiddenDoctor)
        Dim shownDoctor As DataBoundLiteralControl = Me.__BuildControl__control61()
        __parser.AddParsedSubObject(shownDoctor)
        Dim descLiteral As DataBoundLiteralControl = Me.__BuildControl__control62()
        __parser.AddParsedSubObject(descLiteral)
        Dim imgFav As HtmlImage = Me.__BuildControl__control63()
        __parser.AddParsedSubObject(imgFav)
        Dim codeLiteral As DataBoundLiteralControl = Me.__BuildControl__control64()
        __parser.AddParsedSubObject(codeLiteral)
        Dim txtPADESCALL As HtmlInputText = Me.__BuildControl__control65()
        __parser.AddParsedSubObject(txtPADESCALL)
        Dim hdnPADESC As HtmlInputHidden = Me.__BuildControl__control66()
        __parser.AddParsedSubObject(hdnPADESC)
        Dim hdnPACODE As HtmlInputHidden = Me.__BuildControl__control67()
        __parser.AddParsedSubObject(hdnPACODE)
        Dim txtDiagnosis As HtmlInputHidden = Me.__BuildControl__control68()
        __parser.AddParsedSubObject(txtDiagnosis)
        Dim txtICD As HtmlInputHidden = Me.__BuildControl__control69()
        __parser.AddParsedSubObject(txtICD)
        Dim txtLevel As HtmlInputHidden = Me.__BuildControl__control70()
        __parser.AddParsedSubObject(txtLevel)
        Dim txtType As HtmlInputHidden = Me.__BuildControl__control71()
        __parser.AddParsedSubObject(txtType)
        Dim txtIcdVersion As HtmlInputHidden = Me.__BuildControl__control72()
        __parser.AddParsedSubObject(txtIcdVersion)
        Dim txtPA_CODE As HtmlInputHidden = Me.__BuildControl__control73()
        __parser.AddParsedSubObject(txtPA_CODE)
        Dim chkSelect As HtmlInputCheckBox = Me.__BuildControl__control74()
        __parser.AddParsedSubObject(chkSelect)
        ' Text between the controls is written by the render delegate, which is why Controls holds
        ' only the sixteen controls and no literals.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control58))
    End Sub

    ''' <summary>
    ''' Controls(n) follows __BuildControl__control58. The indices are: 0 row start, 1 hidden doctor
    ''' cell, 2 shown doctor cell, 3 description literal, 4 imgFav, 5 code, level and type literal,
    ''' 6 txtPADESCALL, 7 hdnPADESC, 8 hdnPACODE, 9 txtDiagnosis, 10 txtICD, 11 txtLevel, 12
    ''' txtType, 13 txtIcdVersion, 14 txtPA_CODE, 15 chkSelect.
    ''' </summary>
    Private Sub __Render__control58(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(__w)
        ' Both doctor cells are bound. Exactly one is written, so every row keeps one doctor
        ' column.
        If Request("BillType") = "Direct" Then
            parameterContainer.Controls(1).RenderControl(__w)
        Else
            parameterContainer.Controls(2).RenderControl(__w)
        End If
        ' The description literal, the favourite image and the code, level and type literal run
        ' back to back. The last static string of that literal closes the type cell.
        parameterContainer.Controls(3).RenderControl(__w)
        parameterContainer.Controls(4).RenderControl(__w)
        parameterContainer.Controls(5).RenderControl(__w)
        ' Controls 6 to 8 are written only for InsuranceDL, matching the heading test at 1396.
        If Request("CallFrom") = "InsuranceDL" Then
            __w.Write(vbCrLf & "                                            <td>" & vbCrLf & "                                                " & vbCrLf & vbCrLf & "                                                ")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "                                                ")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & "                                                ")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            ")
        End If
        ' For every row, the hidden copies sit in a right-aligned cell and the checkbox sits in
        ' the last cell.
        __w.Write(vbCrLf & "                                            <td align=""right"">" & vbCrLf & "                                                ")
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & "                                                ")
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
        parameterContainer.Controls(15).RenderControl(__w)
        __w.Write(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control75(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The footer writes only the closing table tag. Unlike rptItemSelection, this list has no
        ' entry row.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlrptPrevDiagnosis() As Repeater
        Dim __ctrl As Repeater = New Repeater()
        ' Stored in the page field rptPrevDiagnosis. It lives in UpdatePanel2's content, so it is
        ' redrawn only when that panel updates.
        Me.rptPrevDiagnosis = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control57))
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control58))
        ' The footer writes only </table>, closing the table started in the header at 1389.
        __ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control75))
        __ctrl.ID = "rptPrevDiagnosis"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control56(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' UpdatePanel2's content is only the previous-diagnosis repeater, between two whitespace
        ' literals.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim rptPrevDiagnosisCtrl As Repeater = Me.__BuildControlrptPrevDiagnosis()
        __parser.AddParsedSubObject(rptPrevDiagnosisCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control77() As AsyncPostBackTrigger
        Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        __ctrl.ControlID = "btSave"
        __ctrl.EventName = "Click"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control78() As AsyncPostBackTrigger
        Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        __ctrl.ControlID = "btnDsDiag"
        __ctrl.EventName = "ServerClick"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control76(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim trigger1 As AsyncPostBackTrigger = Me.__BuildControl__control77()
        __ctrl.Add(trigger1)
        ' btnDsDiag is a trigger only of UpdatePanel2, so it does not redraw the current diagnosis
        ' list in updPanel1.
        Dim trigger2 As AsyncPostBackTrigger = Me.__BuildControl__control78()
        __ctrl.Add(trigger2)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlUpdatePanel2() As UpdatePanel
        Dim __ctrl As UpdatePanel = New UpdatePanel()
        Me.UpdatePanel2 = __ctrl
        __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control56))
        __ctrl.ID = "UpdatePanel2"
        ' This uses the same Conditional mode as updPanel1. btSave is the only trigger the two
        ' panels share, so it is the one event that redraws both lists together.
        __ctrl.UpdateMode = UpdatePanelUpdateMode.Conditional
        Me.__BuildControl__control76(__ctrl.Triggers)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDivTemp() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivTemp = __ctrl
        __ctrl.ID = "DivTemp"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder")
        ' DivTemp starts hidden and absolutely positioned at 40% width. It sits outside both
        ' UpdatePanels, so async postbacks do not redraw it.
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute;width: 40%; display: none;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <h4 style='margin-top: 8px;'>Template Selection</h4>" & vbCrLf & "                                "))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtOtherDiagnosis() As HtmlTextArea
        Dim __ctrl As HtmlTextArea = New HtmlTextArea()
        Me.txtOtherDiagnosis = __ctrl
        __ctrl.Name = "txtOtherDiagnosis"
        ' maxlength is enforced only by the browser. The server receives whatever text is posted.
        CType(__ctrl, IAttributeAccessor).SetAttribute("maxlength", "3990")
        ' Rows=3 sets the textarea's rows attribute, but the inline height of 48px decides the
        ' displayed height in the browser.
        __ctrl.Rows = 3
        __ctrl.ID = "txtOtherDiagnosis"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "MrdRights")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 48px; max-height: 48px;resize: none;")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlchkSaveComplaints() As HtmlInputCheckBox
        Dim __ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        Me.chkSaveComplaints = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        __ctrl.Name = "chkSaveComplaints"
        __ctrl.ID = "chkSaveComplaints"
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Save Complaints")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control79() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        ' The label's for value matches the checkbox id because the checkbox sits in plain divs
        ' outside any naming container. Its client id therefore renders as chkSaveComplaints
        ' unchanged.
        CType(__ctrl, IAttributeAccessor).SetAttribute("for", "chkSaveComplaints")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The bold text is a literal inside the label, so clicking the text toggles the checkbox
        ' it points to.
        __parser.AddParsedSubObject(New LiteralControl("<b>Save Complaints</b>"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlhdnChkSaveComplaints() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnChkSaveComplaints = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnChkSaveComplaints"
        ' The starting value is "0". This field sits outside both UpdatePanels, so an async
        ' postback does not redraw it.
        __ctrl.Value = "0"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDivSaveComplaints() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivSaveComplaints = __ctrl
        __ctrl.ID = "DivSaveComplaints"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "float: right; margin-right: 10px;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim chkSaveComplaintsCtrl As HtmlInputCheckBox = Me.__BuildControlchkSaveComplaints()
        __parser.AddParsedSubObject(chkSaveComplaintsCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim labelCtrl As HtmlGenericControl = Me.__BuildControl__control79()
        __parser.AddParsedSubObject(labelCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim hdnChkSaveComplaintsCtrl As HtmlInputHidden = Me.__BuildControlhdnChkSaveComplaints()
        __parser.AddParsedSubObject(hdnChkSaveComplaintsCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControltxtComplaintsEntry() As HtmlTextArea
        Dim __ctrl As HtmlTextArea = New HtmlTextArea()
        Me.txtComplaintsEntry = __ctrl
        __ctrl.Name = "txtComplaintsEntry"
        __ctrl.Rows = 3
        __ctrl.ID = "txtComplaintsEntry"
        ' The 2000-character limit is also applied only in the browser.
        CType(__ctrl, IAttributeAccessor).SetAttribute("maxlength", "2000")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 99.5%; height: 55px; max-width: 1120px; max-height: 65px; margin-left: 5px;")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control80(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divNormalMessage"">" & vbCrLf & "                        Processing.. Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlUpdateProgress2() As UpdateProgress
        Dim __ctrl As UpdateProgress = New UpdateProgress()
        Me.UpdateProgress2 = __ctrl
        __ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control80))
        __ctrl.ID = "UpdateProgress2"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control81(ByVal __ctrl As Control)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control81))
    End Sub

    Private Sub __Render__control81(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' 47251+977 = 48228, which is where the header span of rptPrevOtherDiag begins.
        Me.WriteUTF8ResourceString(__w, 47251, 977, True)
        ' POA is added only for InsuranceDL. The item rows at 2173 use the same test.
        If Request("CallFrom") = "InsuranceDL" Then
            __w.Write(vbCrLf & "                            <th style='width: 8%' align=""left"" nowrap>POA" & vbCrLf & "                            </th>" & vbCrLf & "                            ")
        End If
        ' Two empty headings end the heading row, one above the hidden-copy cell and one above the
        ' checkbox cell.
        __w.Write(vbCrLf & "                            <th align=""center"" nowrap>&nbsp;" & vbCrLf & "                            </th>" & vbCrLf & "                            <th align=""center"" nowrap>&nbsp;" & vbCrLf & "                            </th>" & vbCrLf & "                        </tr>" & vbCrLf & "                ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control83() As DataBoundLiteralControl
        ' Five static and four bound strings give the row number, visit date, encoded doctor name
        ' and encoded description, each in its own cell. Static string 4 opens the code cell.
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(5, 4)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                    <tr class=""TableData"">" & vbCrLf & "                        <td nowrap align=""center"">" & vbCrLf & "                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                        </td>" & vbCrLf & "                        <td nowrap>" & vbCrLf & "                            ")
        __ctrl.SetStaticString(2, vbCrLf & "                        </td>" & vbCrLf & "                        <td nowrap>" & vbCrLf & "                            ")
        __ctrl.SetStaticString(3, vbCrLf & "                        </td>" & vbCrLf & "                        <td>" & vbCrLf & "                            ")
        __ctrl.SetStaticString(4, vbCrLf & "                        </td>" & vbCrLf & "                        <td nowrap>" & vbCrLf & "                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control83
        Return __ctrl
    End Function

    Public Sub __DataBind__control83(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture))
        ' Same date rule as the previous-diagnosis list: VSD_DATE must be a DateTime, and the
        ' format is day/month/year with invariant separators.
        target.SetDataBoundString(1, Convert.ToString(DirectCast(Container.DataItem("VSD_DATE"), DateTime).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), CultureInfo.CurrentCulture))
        ' This list writes DoctorName in a visible cell with no BillType test, so every row here
        ' shows the doctor, including in the Direct case.
        target.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("DoctorName"), CultureInfo.CurrentCulture)))
        target.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_DESC"), CultureInfo.CurrentCulture)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control84() As HtmlImage
        Dim __ctrl As HtmlImage = New HtmlImage()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "Favourites")
        __ctrl.ID = "imgFav"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "float: right; cursor: pointer;")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control84
        Return __ctrl
    End Function

    Public Sub __DataBinding__control84(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlImage = CType(sender, HtmlImage)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        CType(target, IAttributeAccessor).SetAttribute("data-icdcode", Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture))
        CType(target, IAttributeAccessor).SetAttribute("data-ver", Convert.ToString(Container.DataItem("ICD_VERSION"), CultureInfo.CurrentCulture))
        CType(target, IAttributeAccessor).SetAttribute("data-fav", Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "1", "0"), CultureInfo.CurrentCulture))
        target.Src = Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "../Img/AddFavorite.png", "../Img/NotInFavorite.png"), CultureInfo.CurrentCulture)
        CType(target, IAttributeAccessor).SetAttribute("title", Convert.ToString(IIf(Container.DataItem("Favourite") = "Y", "Click to Remove from favourites", "Click to Add to favourites"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control85() As DataBoundLiteralControl
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(5, 4)
        __ctrl.TemplateControl = Me
        ' Static strings 0 and 1 are whitespace inside the code cell around the excluded marker.
        ' Strings 2 to 4 close the code, level and type cells in turn.
        __ctrl.SetStaticString(0, vbCrLf & "                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                            ")
        __ctrl.SetStaticString(2, vbCrLf & "                        </td>" & vbCrLf & "                        <td nowrap>" & vbCrLf & "                            ")
        __ctrl.SetStaticString(3, vbCrLf & "                        </td>" & vbCrLf & "                        <td nowrap>" & vbCrLf & "                            ")
        __ctrl.SetStaticString(4, vbCrLf & "                        </td>" & vbCrLf & "                        ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control85
        Return __ctrl
    End Function

    Public Sub __DataBind__control85(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(IIf(Container.DataItem("IcdExcluded") = "Y", "<img src='../Img/minus.png' style='float:right' title='Excluded ICD'>", ""), CultureInfo.CurrentCulture))
        target.SetDataBoundString(1, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture)))
        ' Same mapping as 1507: 1 gives "Principal" or "Provisional", and any other value gives
        ' "Secondary" or "Final".
        target.SetDataBoundString(2, Convert.ToString(IIf(Container.DataItem("ICD_LEVEL") = 1, "Principal", "Secondary"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(3, Convert.ToString(IIf(Container.DataItem("ICD_TYPE") = 1, "Provisional", "Final"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control86() As HtmlInputText
        Dim __ctrl As HtmlInputText = New HtmlInputText()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "border: none")
        CType(__ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        __ctrl.ID = "txtPADESCALL"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control86
        Return __ctrl
    End Function

    Public Sub __DataBinding__control86(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' Same rule as in the previous-diagnosis list: code, "- ", then the first word of
        ' PAC_DESC, or an empty box when PA_CODE is DBNull. IIf evaluates both branches on every
        ' row.
        target.Value = Convert.ToString(IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE") & "- " & Container.DataItem("PAC_DESC").ToString.Substring(0, IIf(Container.DataItem("PAC_DESC").ToString.IndexOf(" ") > 0, Container.DataItem("PAC_DESC").ToString.IndexOf(" "), Container.DataItem("PAC_DESC").ToString.Length)), ""), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control87() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnPADESC"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control87
        Return __ctrl
    End Function

    Public Sub __DataBinding__control87(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(IIf(Not IsDBNull(Container.DataItem("PAC_DESC")), Container.DataItem("PAC_DESC"), ""), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control88() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnPACODE"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control88
        Return __ctrl
    End Function

    Public Sub __DataBinding__control88(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE"), ""), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control89() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtDiagnosis"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control89
        Return __ctrl
    End Function

    Public Sub __DataBinding__control89(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_DESC"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control90() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtICD"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control90
        Return __ctrl
    End Function

    Public Sub __DataBinding__control90(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control91() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtLevel"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control91
        Return __ctrl
    End Function

    Public Sub __DataBinding__control91(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_LEVEL"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control92() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtType"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control92
        Return __ctrl
    End Function

    Public Sub __DataBinding__control92(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_TYPE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control93() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtIcdVersion"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control93
        Return __ctrl
    End Function

    Public Sub __DataBinding__control93(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("ICD_VERSION"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control94() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "txtPA_CODE"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control94
        Return __ctrl
    End Function

    Public Sub __DataBinding__control94(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(Container.DataItem("PA_CODE"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control95() As HtmlInputCheckBox
        Dim __ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        __ctrl.ID = "chkSelect"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control82(ByVal __ctrl As Control)
        ' This is built once per follow-up item. The thirteen additions give the indices that
        ' __Render__control82 reads.
        Dim rowStart As DataBoundLiteralControl = Me.__BuildControl__control83()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(rowStart)
        Dim imgFav As HtmlImage = Me.__BuildControl__control84()
        __parser.AddParsedSubObject(imgFav)
        Dim codeLiteral As DataBoundLiteralControl = Me.__BuildControl__control85()
        __parser.AddParsedSubObject(codeLiteral)
        Dim txtPADESCALL As HtmlInputText = Me.__BuildControl__control86()
        __parser.AddParsedSubObject(txtPADESCALL)
        Dim hdnPADESC As HtmlInputHidden = Me.__BuildControl__control87()
        __parser.AddParsedSubObject(hdnPADESC)
        Dim hdnPACODE As HtmlInputHidden = Me.__BuildControl__control88()
        __parser.AddParsedSubObject(hdnPACODE)
        Dim txtDiagnosis As HtmlInputHidden = Me.__BuildControl__control89()
        __parser.AddParsedSubObject(txtDiagnosis)
        Dim txtICD As HtmlInputHidden = Me.__BuildControl__control90()
        __parser.AddParsedSubObject(txtICD)
        Dim txtLevel As HtmlInputHidden = Me.__BuildControl__control91()
        __parser.AddParsedSubObject(txtLevel)
        Dim txtType As HtmlInputHidden = Me.__BuildControl__control92()
        __parser.AddParsedSubObject(txtType)
        Dim txtIcdVersion As HtmlInputHidden = Me.__BuildControl__control93()
        __parser.AddParsedSubObject(txtIcdVersion)
        Dim txtPA_CODE As HtmlInputHidden = Me.__BuildControl__control94()
        __parser.AddParsedSubObject(txtPA_CODE)
        Dim chkSelect As HtmlInputCheckBox = Me.__BuildControl__control95()
        __parser.AddParsedSubObject(chkSelect)
        ' The delegate replaces child rendering, so the text between these controls comes only
        ' from __Render__control82.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control82))
    End Sub

    ''' <summary>
    ''' Controls(n) follows __BuildControl__control82. The indices are: 0 row start, 1 imgFav, 2
    ''' code, level and type literal, 3 txtPADESCALL, 4 hdnPADESC, 5 hdnPACODE, 6 txtDiagnosis, 7
    ''' txtICD, 8 txtLevel, 9 txtType, 10 txtIcdVersion, 11 txtPA_CODE, 12 chkSelect.
    ''' </summary>
    Private Sub __Render__control82(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(__w)
        parameterContainer.Controls(1).RenderControl(__w)
        parameterContainer.Controls(2).RenderControl(__w)
        ' This test must match the POA heading test at 1911.
        If Request("CallFrom") = "InsuranceDL" Then
            ' The POA cell is written for InsuranceDL only and holds the read-only display box and
            ' its two hidden copies.
            __w.Write(vbCrLf & "                        <td nowrap>" & vbCrLf & "                            " & vbCrLf & vbCrLf & "                            ")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & "                            ")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & "                            ")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & "                        </td>" & vbCrLf & "                        ")
        End If
        ' The hidden copies go in a right-aligned nowrap cell, and the selection checkbox goes in
        ' the last cell.
        __w.Write(vbCrLf & "                        <td align=""right"" nowrap>" & vbCrLf & "                            ")
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & "                            ")
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write(vbCrLf & "                        </td>" & vbCrLf & "                        <td nowrap>" & vbCrLf & "                            ")
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control96(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The footer closes the follow-up table. The header's render delegate writes its opening
        ' and heading row.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </table>" & vbCrLf & "                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlrptfollowup() As Repeater
        Dim __ctrl As Repeater = New Repeater()
        Me.rptfollowup = __ctrl
        ' rptfollowup and rptPrevOtherDiag sit in DivFollowupDiagnosis, outside both UpdatePanels.
        ' An async postback does not redraw them; only a full postback does.
        __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control81))
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control82))
        __ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control96))
        __ctrl.ID = "rptfollowup"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control97(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' 48228+821 = 49049, where the resource literal after the previous-other-diagnosis popup
        ' starts.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(48228, 821, True))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control99() As DataBoundLiteralControl
        Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(5, 4)
        __ctrl.TemplateControl = Me
        ' The first three static strings open the row, then the number, visit date and doctor
        ' cells, each marked nowrap.
        __ctrl.SetStaticString(0, vbCrLf & "                    <tr class=""TableData"">" & vbCrLf & "                        <td nowrap align=""center"">" & vbCrLf & "                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                        </td>" & vbCrLf & "                        <td nowrap>" & vbCrLf & "                            ")
        __ctrl.SetStaticString(2, vbCrLf & "                        </td>" & vbCrLf & "                        <td nowrap>" & vbCrLf & "                            ")
        ' The bound text sits directly between the opening tag and </td>, with no whitespace
        ' around it. The cell uses white-space: pre-wrap, so any indentation or line break added
        ' here would be displayed. Line breaks inside OPC_DIAGN are kept as written.
        __ctrl.SetStaticString(3, vbCrLf & "                        </td>" & vbCrLf & "                        <td style=""white-space: pre-wrap;"">")
        ' Static string 4 closes the diagnosis cell with no whitespace before </td>, then opens
        ' the last cell for the hidden copy and the checkbox.
        __ctrl.SetStaticString(4, "</td>                        " & vbCrLf & "                        <td nowrap>" & vbCrLf & "                            ")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control99
        Return __ctrl
    End Function

    Public Sub __DataBind__control99(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, Convert.ToString(Container.ItemIndex + 1, CultureInfo.CurrentCulture))
        ' Same date rule: a DBNull VSD_DATE throws during binding.
        target.SetDataBoundString(1, Convert.ToString(DirectCast(Container.DataItem("VSD_DATE"), DateTime).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), CultureInfo.CurrentCulture))
        ' This list binds DOC_NAME, while the other lists bind DoctorName. Its data source must
        ' supply VSD_DATE, DOC_NAME and OPC_DIAGN.
        target.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("DOC_NAME"), CultureInfo.CurrentCulture)))
        ' The text is HTML-encoded for display. The hidden copy at 2257 is set as an attribute
        ' value.
        target.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("OPC_DIAGN"), CultureInfo.CurrentCulture)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control100() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnPrevOtherDiag"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control100
        Return __ctrl
    End Function

    Public Sub __DataBinding__control100(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Dim Container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
        ' The raw OPC_DIAGN text sits beside the row's checkbox and posts back with it.
        target.Value = Convert.ToString(Container.DataItem("OPC_DIAGN"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control101() As HtmlInputCheckBox
        Dim __ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ' This uses the same chkSelect ID as the other two lists. Each box sits in its own
        ' RepeaterItem, so rows never collide.
        __ctrl.ID = "chkSelect"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control98(ByVal __ctrl As Control)
        ' This item template has no render delegate. Its children, including the literal that
        ' closes the row, render in the order they are added.
        Dim rowStart As DataBoundLiteralControl = Me.__BuildControl__control99()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(rowStart)
        Dim hdnPrevOtherDiag As HtmlInputHidden = Me.__BuildControl__control100()
        __parser.AddParsedSubObject(hdnPrevOtherDiag)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim chkSelect As HtmlInputCheckBox = Me.__BuildControl__control101()
        __parser.AddParsedSubObject(chkSelect)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control102(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </table>" & vbCrLf & "                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlrptPrevOtherDiag() As Repeater
        Dim __ctrl As Repeater = New Repeater()
        Me.rptPrevOtherDiag = __ctrl
        ' Stored in the page field rptPrevOtherDiag. Its header is a single resource literal, and
        ' its footer only closes the table.
        __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control97))
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control98))
        __ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control102))
        __ctrl.ID = "rptPrevOtherDiag"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivPrevOtherDiag() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        ' Stored in the page field divPrevOtherDiag. It starts hidden and sits inside
        ' DivFollowupDiagnosis, which also starts hidden, so both must be shown for this list to
        ' appear.
        Me.divPrevOtherDiag = __ctrl
        __ctrl.ID = "divPrevOtherDiag"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder LGShadow Popup")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim rptPrevOtherDiagCtrl As Repeater = Me.__BuildControlrptPrevOtherDiag()
        __parser.AddParsedSubObject(rptPrevOtherDiagCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtSelect() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btSelect = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btSelect"
        __ctrl.Value = "OK"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ui-button ui-widget ui-state-default ui-corner-all ui-button-text-only")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "padding: 0.4em 1em;")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtncancel() As HtmlInputButton
        Dim __ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btncancel = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btncancel"
        __ctrl.Value = "Cancel"
        ' btncancel is not a trigger of either UpdatePanel and has no CommandName.
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ui-button ui-widget ui-state-default ui-corner-all ui-button-text-only")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDivFollowupDiagnosis() As HtmlGenericControl
        Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.DivFollowupDiagnosis = __ctrl
        __ctrl.ID = "DivFollowupDiagnosis"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder LGShadow Popup")
        ' The popup starts hidden with display: none. Its contents are written on every render
        ' even while hidden.
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        ' The second progress indicator is the first child of this popup, ahead of the message div
        ' and the follow-up list.
        Dim updateProgress2Ctrl As UpdateProgress = Me.__BuildControlUpdateProgress2()
        __parser.AddParsedSubObject(updateProgress2Ctrl)
        ' divmessg starts hidden and has no server control behind it, so only script can fill or
        ' show it.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""divmessg"" class=""divNormalMessage"" style=""display: none"">" & vbCrLf & "            </div>" & vbCrLf & "            " & vbCrLf & "            "))
        Dim rptfollowupCtrl As Repeater = Me.__BuildControlrptfollowup()
        __parser.AddParsedSubObject(rptfollowupCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            " & vbCrLf & "            "))
        Dim divPrevOtherDiagCtrl As HtmlGenericControl = Me.__BuildControldivPrevOtherDiag()
        __parser.AddParsedSubObject(divPrevOtherDiagCtrl)
        ' This span, 49049+308 = 49357, sits between the previous-other-diagnosis popup and
        ' btSelect. The form's first span at 2424 starts at 49357.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(49049, 308, True))
        ' btSelect lives in the follow-up popup and is a trigger of updPanel1. Its ServerClick
        ' redraws the current list, not this popup.
        Dim btSelectCtrl As HtmlInputButton = Me.__BuildControlbtSelect()
        __parser.AddParsedSubObject(btSelectCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Dim btncancelCtrl As HtmlInputButton = Me.__BuildControlbtncancel()
        __parser.AddParsedSubObject(btncancelCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "            " & vbCrLf & "        "))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlbtSave() As Button
        Dim __ctrl As Button = New Button()
        Me.btSave = __ctrl
        ' The stylesheet skin is applied first, so CssClass, Text and the other properties set
        ' below take precedence over the skin.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "btSave"
        __ctrl.CssClass = "NewButton MrdRights"
        ' The & in the text is encoded when the button renders its value attribute, so the caption
        ' shows a plain ampersand. "[Alt+S]" is only caption text, since no AccessKey is set here.
        __ctrl.Text = "Save & Continue [Alt+S]"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "min-width: 90px;height:30px;")
        ' With UseSubmitBehavior off, the button renders as type="button" and posts back through a
        ' __doPostBack call. Because btSave is registered as a trigger, that postback is
        ' asynchronous.
        __ctrl.UseSubmitBehavior = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDiagnosis() As HtmlForm
        Dim __ctrl As HtmlForm = New HtmlForm()
        Me.Diagnosis = __ctrl
        __ctrl.ID = "Diagnosis"
        Dim scriptManagerCtrl As ScriptManager = Me.__BuildControlScriptManager1()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' ScriptManager1 must come before every UpdatePanel and UpdateProgress in the form,
        ' because those controls look for it when they initialize.
        __parser.AddParsedSubObject(scriptManagerCtrl)
        Dim updateProgress1Ctrl As UpdateProgress = Me.__BuildControlupdateProgress1()
        ' updateProgress1 comes straight after the ScriptManager, ahead of both panels and ahead
        ' of every trigger button.
        __parser.AddParsedSubObject(updateProgress1Ctrl)
        Dim chkDispAllCtrl As HtmlInputCheckBox = Me.__BuildControlchkDispAll()
        __parser.AddParsedSubObject(chkDispAllCtrl)
        Dim updPanel1Ctrl As UpdatePanel = Me.__BuildControlupdPanel1()
        ' updPanel1 holds the current list. The checkbox chkDispAll before it and hdnverify after
        ' it are outside the panel.
        __parser.AddParsedSubObject(updPanel1Ctrl)
        Dim hdnverifyCtrl As HtmlInputHidden = Me.__BuildControlhdnverify()
        __parser.AddParsedSubObject(hdnverifyCtrl)
        Dim divInsOptionCtrl As HtmlGenericControl = Me.__BuildControlDivInsOption()
        __parser.AddParsedSubObject(divInsOptionCtrl)
        Dim btnDsDiagCtrl As HtmlButton = Me.__BuildControlbtnDsDiag()
        __parser.AddParsedSubObject(btnDsDiagCtrl)
        Dim btnRepeatSelectedCtrl As HtmlButton = Me.__BuildControlbtnRepeatSelected()
        __parser.AddParsedSubObject(btnRepeatSelectedCtrl)
        Dim btnRepeatAllCtrl As HtmlButton = Me.__BuildControlbtnRepeatAll()
        __parser.AddParsedSubObject(btnRepeatAllCtrl)
        Dim updatePanel2Ctrl As UpdatePanel = Me.__BuildControlUpdatePanel2()
        ' UpdatePanel2 follows the three buttons written above the previous list.
        __parser.AddParsedSubObject(updatePanel2Ctrl)
        Dim divTempCtrl As HtmlGenericControl = Me.__BuildControlDivTemp()
        __parser.AddParsedSubObject(divTempCtrl)
        Dim txtOtherDiagnosisCtrl As HtmlTextArea = Me.__BuildControltxtOtherDiagnosis()
        __parser.AddParsedSubObject(txtOtherDiagnosisCtrl)
        Dim divSaveComplaintsCtrl As HtmlGenericControl = Me.__BuildControlDivSaveComplaints()
        __parser.AddParsedSubObject(divSaveComplaintsCtrl)
        Dim txtComplaintsEntryCtrl As HtmlTextArea = Me.__BuildControltxtComplaintsEntry()
        __parser.AddParsedSubObject(txtComplaintsEntryCtrl)
        Dim divFollowupDiagnosisCtrl As HtmlGenericControl = Me.__BuildControlDivFollowupDiagnosis()
        __parser.AddParsedSubObject(divFollowupDiagnosisCtrl)
        Dim btSaveCtrl As Button = Me.__BuildControlbtSave()
        ' btSave is added last and drawn last, inside the fixed footer.
        __parser.AddParsedSubObject(btSaveCtrl)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderDiagnosis))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Controls(n) follows __BuildControlDiagnosis. The indices are: 0 ScriptManager1, 1
    ''' updateProgress1, 2 chkDispAll, 3 updPanel1, 4 hdnverify, 5 DivInsOption, 6 btnDsDiag, 7
    ''' btnRepeatSelected, 8 btnRepeatAll, 9 UpdatePanel2, 10 DivTemp, 11 txtOtherDiagnosis, 12
    ''' DivSaveComplaints, 13 txtComplaintsEntry, 14 DivFollowupDiagnosis, 15 btSave.
    ''' </summary>
    Private Sub __RenderDiagnosis(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' The form's markup is written by this delegate, which interleaves resource spans with the
        ' sixteen children in index order.
        __w.Write(vbCrLf & "        &nbsp;&nbsp;&nbsp;" & vbCrLf & "    ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "        ")
        parameterContainer.Controls(1).RenderControl(__w)
        ' This span is written between updateProgress1 and chkDispAll. 49357+1705 = 51062 is where
        ' the next span starts.
        Me.WriteUTF8ResourceString(__w, 49357, 1705, True)
        parameterContainer.Controls(2).RenderControl(__w)
        ' Written between chkDispAll and updPanel1. 51062+442 = 51504.
        Me.WriteUTF8ResourceString(__w, 51062, 442, True)
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "                ")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & vbCrLf & "                ")
        parameterContainer.Controls(5).RenderControl(__w)
        ' Written between DivInsOption and btnDsDiag. 51504+1044 = 52548.
        Me.WriteUTF8ResourceString(__w, 51504, 1044, True)
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write(" " & vbCrLf & "                                        ")
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write(vbCrLf & "                                        ")
        parameterContainer.Controls(8).RenderControl(__w)
        ' Written between btnRepeatAll and UpdatePanel2. 52548+282 = 52830.
        Me.WriteUTF8ResourceString(__w, 52548, 282, True)
        parameterContainer.Controls(9).RenderControl(__w)
        ' Written between UpdatePanel2 and DivTemp. 52830+702 = 53532.
        Me.WriteUTF8ResourceString(__w, 52830, 702, True)
        parameterContainer.Controls(10).RenderControl(__w)
        ' Written between DivTemp and txtOtherDiagnosis. 53532+261 = 53793.
        Me.WriteUTF8ResourceString(__w, 53532, 261, True)
        parameterContainer.Controls(11).RenderControl(__w)
        ' Written between txtOtherDiagnosis and DivSaveComplaints. 53793+284 = 54077.
        Me.WriteUTF8ResourceString(__w, 53793, 284, True)
        parameterContainer.Controls(12).RenderControl(__w)
        ' Written between DivSaveComplaints and txtComplaintsEntry. 54077+355 = 54432.
        Me.WriteUTF8ResourceString(__w, 54077, 355, True)
        parameterContainer.Controls(13).RenderControl(__w)
        ' Written between txtComplaintsEntry and the follow-up popup. 54432+269 = 54701 starts the
        ' optional footer span, which ends at 54701+303 = 55004.
        Me.WriteUTF8ResourceString(__w, 54432, 269, True)
        parameterContainer.Controls(14).RenderControl(__w)
        ' divFooterTools is written inline with position: fixed at the bottom edge. It holds the
        ' optional checkboxes and btSave.
        __w.Write(vbCrLf & "        <div id=""divFooterTools"" class=""LGBorder LGShadow"" style=""position: fixed; bottom: -8px; left: 0px; background-color: #f1f1f1; width: 100%; padding: 10px; text-align: right;box-sizing: border-box;"">" & vbCrLf & "             ")
        ' The Other Diagnosis and Save Diagnosis checkboxes are written only outside InsuranceDL.
        ' They are plain inputs, not server controls, so the server sees them only through
        ' Request.Form. An unchecked box posts nothing. Skipping this span does not disturb later
        ' spans because offsets are absolute.
        If Request("CallFrom") <> "InsuranceDL" Then
            Me.WriteUTF8ResourceString(__w, 54701, 303, True)
        End If
        ' btSave renders after the optional span, so it stays at the right end of the footer
        ' whether or not the checkboxes are written.
        parameterContainer.Controls(15).RenderControl(__w)
        __w.Write(vbCrLf & "        </div>" & vbCrLf & "    ")
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As emr_diagnosis_aspx)
        ' Culture setup runs before any control is created, so the CurrentCulture conversions in
        ' the binding handlers use it.
        Me.InitializeCulture()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The doctype and html opening tag come first, so everything after them renders inside
        ' this document.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        ' The head is built and added before the body literal, so it renders between the html tag
        ' and the body.
        Dim headCtrl As HtmlHead = Me.__BuildControl__control2()
        __parser.AddParsedSubObject(headCtrl)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        ' The form is the only server control in the body, and every visible part of the page sits
        ' inside it.
        Dim formCtrl As HtmlForm = Me.__BuildControlDiagnosis()
        __parser.AddParsedSubObject(formCtrl)
        ' The closing body and html tags are added last, after the form.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        ' The base initialization runs first. The resource pointer, the event validation setting
        ' and the control tree follow in that order.
        MyBase.FrameworkInitialize()
        ' The resource pointer must be set before the tree is built.
        ' CreateResourceBasedLiteralControl reads from it during building, and
        ' WriteUTF8ResourceString reads from it during rendering.
        Me.SetStringResourcePointer(__stringResource, 0)
        ' EnableEventValidation="false" in Diagnosis.aspx: Mono asks for the data of POA boxes that are not rendered.
        Me.EnableEventValidation = False
        Me.__BuildControlTree(Me)
        ' The shared dependency set is added to this instance after its tree exists.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' This switches on request validation for the request collections. The check happens when
        ' a collection is first read, not here. A form or query value containing markup therefore
        ' throws HttpRequestValidationException at the first read, such as Request("CallFrom")
        ' during rendering.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        ' This constant identifies the page type in view state handling. A different value would
        ' stop view state posted from pages already open from matching.
        Return -942233814
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' The override only forwards to the base, which runs the whole page lifecycle for the
        ' request.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
