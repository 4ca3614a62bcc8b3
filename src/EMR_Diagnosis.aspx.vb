Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Linq
Imports Cylaza.Mediware.CAS.Domain

Partial Class EMR_Diagnosis
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shared helper used by Page_Load, the save button, the rights checks and the excluded-ICD
    ''' replay for session checks, logging and date parsing; several other methods create their own
    ''' GenFunction instead of using this one.
    ''' </summary>
    Private _genFun As New GenFunction

    ''' <summary>
    ''' Sets the page up on the first request and only marks the page as changed on postbacks. It
    ''' also applies the MRD mode styling and rights on every request, because the CSS classes are
    ''' applied through registered client scripts rather than kept in view state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Runs before anything reads the query string or session, so every request, postback
            ' or not, passes the session check first.
            _genFun.CheckSession()
            If Not IsPostBack Then
                ' The insurance and e-claim callers show this page embedded, so the margin and
                ' left panel scrolling are adjusted only for them.
                If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
                    RunScript("$('#Diagnosis').css('margin-top','-1.5%');", True)
                    RunScript("$('#DivLeftSelection').css('overflow-y','hidden');", True)
                End If
                Dim oDoctorSettingsDto = New Cylaza.Mediware.CAS.Core.DoctorSettingsDto
                Dim oSettingsBLL = New Cylaza.Mediware.CAS.Domain.SettingsBLL
                ' Doctor settings are read for the doctor in the DoCode query value;
                ' ShowAllDiagnosis seeds the checkbox and DisplayPrevOthDiag later decides whether
                ' LoadDiagnosis pre-fills Other Diagnosis from an earlier consultation.
                oDoctorSettingsDto = oSettingsBLL.GetDoctorSettings(Request("DoCode"))
                chkDispAll.Checked = oDoctorSettingsDto.ShowAllDiagnosis
                hdnDispPrevOtherDiag.Value = oDoctorSettingsDto.DisplayPrevOthDiag
                ' DisableControls, which can lock the whole form when the visit is not editable,
                ' runs only for callers other than MRDDiagnosis, InsuranceDL and EclaimDL. The
                ' empty Then branch is what leaves the two insurance callers out.
                If Request("CallFrom") <> "MRDDiagnosis" Then
                    If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
                    Else
                        DisableControls()
                    End If
                End If
                ' Binds the current, previous, follow-up and previous-other-diagnosis repeaters.
                ' It runs after the settings are loaded because it reads hdnDispPrevOtherDiag,
                ' which was set just above.
                LoadDiagnosis()
                ' Resetting to "N" on first load means the first excluded ICD added in the footer
                ' always triggers the client confirmation in rptItemSelection_ItemCommand before
                ' it can be added.
                hdnExclueICDVerified.Value = "N"
                ' For MRD the Showall query value overrides the doctor setting applied above, so
                ' the checkbox follows the caller rather than the doctor's preference.
                If Request("CallFrom") = "MRDDiagnosis" Then
                    If Request("Showall") = "Y" Then
                        chkDispAll.Checked = True
                    Else
                        chkDispAll.Checked = False
                    End If

                End If
            Else
                ' Any postback sets the changed flag to "1". A successful MRD save in
                ' SaveDiagnosis puts it back to "0".
                hdnChanged.Value = "1"
            End If
            ' The verify column starts hidden by the MRDVF class in markup. Here it is shown
            ' unless the page is in MRD mode with the MRDVerify session flag set to "Y".
            If Request("CallFrom") <> "MRDDiagnosis" Or Session("MRDVerify") <> "Y" Then
                RunScript("$('#tdverify,#thverify').removeClass('MRDVF');", True)
            End If
            ' In MRD mode the navigation and bottom save controls are hidden and the verify column
            ' is hidden again. Checkrightsverify is called after the hide script is registered, so
            ' its show script is registered later and can re-show the column for users who hold
            ' the MRDVF menu right.
            If Request("CallFrom") = "MRDDiagnosis" Then
                btSave.Text = "Save[Alt+S]"
                RunScript("$('#btnPrev,#btnSkip,#DivBottomSave').addClass('MRDVF');", True)
                RunScript("$('#tdverify,#thverify').addClass('MRDVF');", True)
                Checkrightsverify()
                ' CheckMRDRights may register ApplyMRDRights to restrict add, edit or delete on
                ' the client, based on the current user's MRD rights for the MenuId query value.
                CheckMRDRights()
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#Region "Add Diagnosis"

    ''' <summary>
    ''' Copies diagnoses into the current-diagnosis grid. It rebuilds the grid's rows from the
    ''' hidden fields of each existing item, then appends selected rows from either the follow-up
    ''' repeater (followupRepeat) or the previous-diagnosis repeater (all of them when bAllItems is
    ''' set). Any code already present is skipped. It returns True after rebinding. It returns False
    ''' on an exception or when an existing row has an invalid POA, and in that case the grid is not
    ''' rebound.
    ''' </summary>
    Private Function RepeatItems(ByVal bAllItems As Boolean, Optional ByVal followupRepeat As Boolean = False) As Boolean
        Try
            Dim oGen As New GenFunction
            Dim dt = New DataTable
            Dim oDiagBLL As New Cylaza.Mediware.CAS.Domain.DiagnosisBLL
            Dim row As DataRow
            Dim j, SlNo As Integer
            SlNo = 0
            dt.Columns.Add("SlNo")
            dt.Columns.Add("ICD_DESC")
            dt.Columns.Add("ICD_CODE")
            dt.Columns.Add("ICD_VERSION")
            dt.Columns.Add("ICD_LEVEL")
            dt.Columns.Add("ICD_TYPE")
            dt.Columns.Add("Favourite")
            dt.Columns.Add("OPC_VERIFY")
            dt.Columns.Add("IcdExcluded")
            dt.Columns.Add("PA_CODE")
            dt.Columns.Add("PAC_DESC")
            dt.Columns.Add("PAC_DESCALL")


            ' Existing rows are re-read from the hidden inputs (txtLevel and txtType rather than
            ' the visible selects), so level or type edits made on screen before repeating are
            ' replaced by the last bound values.
            For j = 0 To rptItemSelection.Items.Count - 1
                row = dt.NewRow
                SlNo = SlNo + 1
                row("SlNo") = SlNo
                row("ICD_DESC") = CType(rptItemSelection.Items(j).FindControl("txtDiagnosis"), HtmlInputHidden).Value
                row("ICD_CODE") = CType(rptItemSelection.Items(j).FindControl("txtICD"), HtmlInputHidden).Value
                row("ICD_LEVEL") = CType(rptItemSelection.Items(j).FindControl("txtLevel"), HtmlInputHidden).Value
                row("ICD_TYPE") = CType(rptItemSelection.Items(j).FindControl("txtType"), HtmlInputHidden).Value
                row("ICD_VERSION") = CType(rptItemSelection.Items(j).FindControl("txtIcdVersion"), HtmlInputHidden).Value
                'Added favorites flag
                Dim oImgFav = CType(rptItemSelection.Items(j).FindControl("imgFav"), HtmlImage)
                ' An image without a data-fav attribute, or with any value other than "1" after
                ' trimming, yields a favourite flag of "N".
                If Not IsNothing(oImgFav.Attributes("data-fav")) And oImgFav.Attributes("data-fav").Trim = "1" Then
                    row("Favourite") = "Y"
                Else
                    row("Favourite") = "N"
                End If
                row("OPC_VERIFY") = "N"
                ' The excluded flag of an existing row is carried over from its hidden field and
                ' not rechecked. Rows imported below are checked again through CheckIfExcludedICD.
                row("IcdExcluded") = CType(rptItemSelection.Items(j).FindControl("hdnICDExcluded"), HtmlInputHidden).Value

                ' The POA text is expected as "code - description" and is split on every hyphen.
                ' For example, "Y - Present" gives the parts "Y " and " Present", which are
                ' trimmed to "Y" and "Present" for the lookup. A description that itself contains
                ' a hyphen supplies only the text before that hyphen.
                If CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Value <> "" Then
                    Dim oDTPOA = New DataTable
                    Dim oPOA As New POAMasterBLL

                    Dim POACODEVALID As String = ""
                    Dim POADescVALID As String = ""
                    Dim strPOASplit() As String = CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Value.Split("-")
                    If strPOASplit.Count > 0 Then
                        POACODEVALID = strPOASplit(0).Trim("-")
                        POACODEVALID = POACODEVALID.Trim
                    End If
                    If strPOASplit.Count > 1 Then
                        POADescVALID = strPOASplit(1).Trim("-")
                        POADescVALID = POADescVALID.Trim
                    End If
                    ' If the code and description pair is not found, the warning is shown, focus
                    ' moves to that POA box and the function leaves before rebinding. The Boolean
                    ' return is then its default, False.
                    oDTPOA = oPOA.POARetrieveAsDt(POACODEVALID, POADescVALID)
                    If oDTPOA.Rows.Count > 0 Then
                        row("PA_CODE") = CType(rptItemSelection.Items(j).FindControl("hdnPACode"), HtmlInputHidden).Value
                        row("PAC_DESCALL") = CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Value
                        row("PAC_DESC") = CType(rptItemSelection.Items(j).FindControl("hdntxtPOA"), HtmlInputHidden).Value
                    Else
                        RunScript("ShowError('Warning','Invalid POA. Please select valid POA.');", False)
                        CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Focus()
                        Exit Function
                    End If
                End If

                dt.Rows.Add(row)
            Next
            Dim bItemAdded = False
            Dim itemToAdd = 0

            ' The follow-up path reads only checked rows from the follow-up dialog and closes that
            ' dialog afterwards. The bAllItems argument does not apply to this path.
            If followupRepeat Then
                For j = 0 To rptfollowup.Items.Count - 1
                    If CType(rptfollowup.Items(j).FindControl("chkSelect"), HtmlInputCheckBox).Checked Then

                        ' itemToAdd counts every selected candidate, including duplicates. This
                        ' lets the warnings below tell "nothing selected" apart from "everything
                        ' selected was already present".
                        itemToAdd += 1
                        ' A row is appended only when no row already in the table has the same
                        ' ICD_CODE. The check covers both the existing rows and rows appended
                        ' earlier in this loop, so a code selected twice is added once.
                        If dt.Select("ICD_CODE='" & CType(rptfollowup.Items(j).FindControl("txtICD"), HtmlInputHidden).Value & "'").Count = 0 Then
                            row = dt.NewRow
                            SlNo = SlNo + 1
                            row("SlNo") = SlNo
                            row("ICD_DESC") = CType(rptfollowup.Items(j).FindControl("txtDiagnosis"), HtmlInputHidden).Value
                            row("ICD_CODE") = CType(rptfollowup.Items(j).FindControl("txtICD"), HtmlInputHidden).Value
                            row("ICD_LEVEL") = CType(rptfollowup.Items(j).FindControl("txtLevel"), HtmlInputHidden).Value
                            row("ICD_TYPE") = CType(rptfollowup.Items(j).FindControl("txtType"), HtmlInputHidden).Value
                            row("ICD_VERSION") = CType(rptfollowup.Items(j).FindControl("txtIcdVersion"), HtmlInputHidden).Value
                            row("ICD_VERSION") = CType(rptfollowup.Items(j).FindControl("txtIcdVersion"), HtmlInputHidden).Value

                            'Added favorites flag
                            Dim oImgFav = CType(rptfollowup.Items(j).FindControl("imgFav"), HtmlImage)
                            If Not IsNothing(oImgFav.Attributes("data-fav")) And oImgFav.Attributes("data-fav").Trim = "1" Then
                                row("Favourite") = "Y"
                            Else
                                row("Favourite") = "N"
                            End If
                            row("OPC_VERIFY") = "N"
                            ' The exclusion status is looked up again for the patient, visit and
                            ' doctor with the "OP" context, instead of trusting the source row.
                            If oDiagBLL.CheckIfExcludedICD(CType(rptfollowup.Items(j).FindControl("txtICD"), HtmlInputHidden).Value, Request("pt_no"), Request("VisitNo"), Request("DoCode"), "OP") Then
                                row("IcdExcluded") = "Y"
                            Else
                                row("IcdExcluded") = "N"
                            End If
                            row("PAC_DESCALL") = CType(rptfollowup.Items(j).FindControl("txtPADESCALL"), HtmlInputText).Value
                            row("PAC_DESC") = CType(rptfollowup.Items(j).FindControl("hdnPADESC"), HtmlInputHidden).Value
                            row("PA_CODE") = CType(rptfollowup.Items(j).FindControl("hdnPACODE"), HtmlInputHidden).Value
                            dt.Rows.Add(row)
                            bItemAdded = True
                        End If
                    End If

                Next
                ' Both dialog-closing scripts are registered even when nothing was added.
                RunScript("$('#DivFollowupDiagnosis').dialog('close');", False)
                RunScript("$('#divOverlayAdvice').attr('style', 'display: none');", True)

            Else
                For j = 0 To rptPrevDiagnosis.Items.Count - 1
                    ' When bAllItems is set, the checkboxes are ignored and every
                    ' previous-diagnosis row is a candidate.
                    If bAllItems Or CType(rptPrevDiagnosis.Items(j).FindControl("chkSelect"), HtmlInputCheckBox).Checked Then
                        itemToAdd += 1

                        If dt.Select("ICD_CODE='" & CType(rptPrevDiagnosis.Items(j).FindControl("txtICD"), HtmlInputHidden).Value & "'").Count = 0 Then
                            row = dt.NewRow
                            SlNo = SlNo + 1
                            row("SlNo") = SlNo
                            row("ICD_DESC") = CType(rptPrevDiagnosis.Items(j).FindControl("txtDiagnosis"), HtmlInputHidden).Value
                            row("ICD_CODE") = CType(rptPrevDiagnosis.Items(j).FindControl("txtICD"), HtmlInputHidden).Value
                            row("ICD_LEVEL") = CType(rptPrevDiagnosis.Items(j).FindControl("txtLevel"), HtmlInputHidden).Value
                            row("ICD_TYPE") = CType(rptPrevDiagnosis.Items(j).FindControl("txtType"), HtmlInputHidden).Value
                            row("ICD_VERSION") = CType(rptPrevDiagnosis.Items(j).FindControl("txtIcdVersion"), HtmlInputHidden).Value
                            row("ICD_VERSION") = CType(rptPrevDiagnosis.Items(j).FindControl("txtIcdVersion"), HtmlInputHidden).Value

                            'Added favorites flag
                            Dim oImgFav = CType(rptPrevDiagnosis.Items(j).FindControl("imgFav"), HtmlImage)
                            If Not IsNothing(oImgFav.Attributes("data-fav")) And oImgFav.Attributes("data-fav").Trim = "1" Then
                                row("Favourite") = "Y"
                            Else
                                row("Favourite") = "N"
                            End If
                            row("OPC_VERIFY") = "N"
                            If oDiagBLL.CheckIfExcludedICD(CType(rptPrevDiagnosis.Items(j).FindControl("txtICD"), HtmlInputHidden).Value, Request("pt_no"), Request("VisitNo"), Request("DoCode"), "OP") Then
                                row("IcdExcluded") = "Y"
                            Else
                                row("IcdExcluded") = "N"
                            End If
                            row("PAC_DESCALL") = CType(rptPrevDiagnosis.Items(j).FindControl("txtPADESCALL"), HtmlInputText).Value
                            row("PAC_DESC") = CType(rptPrevDiagnosis.Items(j).FindControl("hdnPADESC"), HtmlInputHidden).Value
                            row("PA_CODE") = CType(rptPrevDiagnosis.Items(j).FindControl("hdnPACODE"), HtmlInputHidden).Value
                            dt.Rows.Add(row)
                            bItemAdded = True
                        End If
                    End If
                Next
            End If
            ' Example: the grid holds A and B, and the user ticks previous rows A and C. itemToAdd
            ' becomes 2, C is appended and bItemAdded is True, so no warning appears. Ticking only
            ' A gives itemToAdd 1 with nothing added, which shows "Diagnosis already added".
            ' Ticking nothing shows the select-at-least-one warning, except on the follow-up path.
            dt.AcceptChanges()
            If bAllItems = False Then
                If bItemAdded = False Then
                    If itemToAdd > 0 Then
                        oGen.RunScript(Me, "ShowError('Warning','Diagnosis already added')", False)
                    End If
                End If
            End If
            If bAllItems = False Then
                If bItemAdded = False Then
                    If itemToAdd = 0 Then
                        If Not followupRepeat Then
                            oGen.RunScript(Me, "ShowError('Warning','Please select atleast one item to add')", False)
                        End If

                    End If

                End If
            End If
            ' Rebinding renumbers SlNo from 1 in table order, with existing rows first and then
            ' appended rows in repeater order. Row count and serial numbers therefore always
            ' match.
            rptItemSelection.DataSource = dt
            rptItemSelection.DataBind()
            Return True
        Catch ex As Exception
            Dim oGen As New GenFunction
            oGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Add Diagnosis.');", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the screen for the current patient, doctor and visit. It looks up the consultation,
    ''' whose OpnKey separates this consultation's diagnoses (current grid) from all other rows
    ''' (previous grid). It chooses between the direct-bill and visit-based data sources, and may
    ''' open the free-visit follow-up dialog. It then sets Other Diagnosis, insurance complaints and
    ''' the footer level default. It returns False only when an exception was logged and reported.
    ''' </summary>
    Private Function LoadDiagnosis() As Boolean
        Dim dt = New DataTable
        Dim oDiagBLL As New Cylaza.Mediware.CAS.Domain.DiagnosisBLL
        Dim oDischargeDiagnosis = New Cylaza.Mediware.CAS.Domain.DischargeDiagnosisBLL
        Try
            Dim dtPrevDiag = New DataTable
            Dim dtDiagnosis = New DataTable
            Dim dtComplaintsinDiagnosis As New DataTable
            Dim dtlastdischarge As New DataTable
            Dim visitDate As Date
            Dim oOpConsultDto = New Cylaza.Mediware.CAS.Core.OpConsultDto
            Dim oBLL = New Cylaza.Mediware.CAS.Domain.OpConsultBLL
            Dim oGen = New GenFunction
            Dim PDCount As Integer = 0
            Dim CallFrom As String = ""
            Dim ModifiedDate As String = ""
            Dim dtLastDischargeDiagnosis As New DataTable
            Dim itemSlno As Integer = 0
            Dim slno As Integer = 0
            Dim ComparingDate As Date
            Dim DischargedDate As Date
            Try
                ' Direct bills need no visit date. For every other bill type, a VisitDate not in
                ' dd/MM/yyyy form aborts the load through the catch below.
                If Request("BillType") = "Direct" Then
                ElseIf Not oGen.ConvertToDate(Request("VisitDate"), visitDate, "dd/MM/yyyy") Then
                    Throw New Exception("Invalid Visit Date")
                End If

                ' Direct bills look up the consultation without a visit number. Its OpnKey is
                ' still used to exclude the current consultation's rows from the previous list.
                If Request("BillType") = "Direct" Then
                    oOpConsultDto = oBLL.GetOpConsultation("", Request("pt_no"), Request("DoCode"), "N")
                Else
                    oOpConsultDto = oBLL.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")
                End If

                loadPrevOtherDiagnosis(oOpConsultDto.OpnKey)

                Dim module1 As String
                Dim moduleNumber As String
                Dim BillNo As String

                ' Direct-bill branch: current rows come from LoadDirectICD for the module, module
                ' number and bill number. Previous rows come from the previous direct ICDs merged
                ' with other consultations' diagnoses.
                If Request("BillType") = "Direct" Then
                    module1 = Request("Module").ToString()
                    moduleNumber = Request("ModuleNo").ToString()
                    BillNo = Request("BillNo").ToString()
                    dtDiagnosis = oDiagBLL.LoadDirectICD(Request("pt_no"), Request("DoCode"), module1, moduleNumber, BillNo)
                    dtDiagnosis.Columns.Add("Slno")
                    dtDiagnosis.Columns.Add("PAC_DESCALL")


                    ' Rows are numbered in the order returned, and level-1 rows are counted so the
                    ' footer default can be set at the end of the method.
                    For Each drICDLevel In dtDiagnosis.Rows
                        itemSlno = itemSlno + 1
                        drICDLevel("Slno") = itemSlno

                        If drICDLevel("ICD_LEVEL") = 1 Then
                            PDCount = PDCount + 1
                        End If
                    Next

                    rptItemSelection.DataSource = dtDiagnosis
                    rptItemSelection.DataBind()

                    dtPrevDiag = oDiagBLL.LoadPreviousDirectICD(Request("pt_no"), Request("DoCode"), moduleNumber, BillNo)

                    dtPrevDiag.Columns.Add("DoctorName")
                    dtPrevDiag.Columns.Add("Slno")
                    dtPrevDiag.Columns.Add("PAC_DESCALL")


                    If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
                        CallFrom = Request("CallFrom").ToString()
                    End If
                    ' LoadDiagnosis is passed the caller name only for the insurance and e-claim
                    ' callers. Every other caller passes an empty string.
                    dtComplaintsinDiagnosis = oDiagBLL.LoadDiagnosis(Request("pt_no"), 0, Request("DoCode"), CallFrom)
                    dtComplaintsinDiagnosis.Columns.Add("Slno")
                    dtComplaintsinDiagnosis.Columns.Add("PAC_DESCALL")
                    ' Rows of other consultations are ordered by newest consultation key, then
                    ' level, then date. When there are none, only the previous direct ICDs are
                    ' shown.
                    If dtComplaintsinDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey, "OPN_KEY desc,ICD_LEVEL asc,VSD_DATE desc").Count > 0 Then
                        dtlastdischarge = dtComplaintsinDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey, "OPN_KEY desc,ICD_LEVEL asc,VSD_DATE desc").CopyToDataTable
                        ' Merging both sources into a new table keeps the direct ICDs and the
                        ' consultation rows in one grid. Their columns are joined by name by
                        ' DataTable.Merge.
                        dtLastDischargeDiagnosis.Merge(dtPrevDiag)
                        dtLastDischargeDiagnosis.Merge(dtlastdischarge)
                        rptPrevDiagnosis.DataSource = dtLastDischargeDiagnosis
                        rptPrevDiagnosis.DataBind()
                    Else
                        rptPrevDiagnosis.DataSource = dtPrevDiag
                        rptPrevDiagnosis.DataBind()
                    End If
                Else

                    If (Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL") And Request("BillType") <> "Direct" Then
                        CallFrom = Request("CallFrom").ToString()
                    End If
                    ' Visit branch: LoadDiagnosis returns rows for all of the patient's
                    ' consultations with this doctor. Each use below filters by OPN_KEY equal to
                    ' or different from the current consultation.
                    dtDiagnosis = oDiagBLL.LoadDiagnosis(Request("pt_no"), 0, Request("DoCode"), CallFrom)
                    dtDiagnosis.Columns.Add("Slno")
                    dtDiagnosis.Columns.Add("PAC_DESCALL")

                    ' Numbering and principal counting run only when a consultation exists. With
                    ' an OpnKey of 0 the grid below is bound from a filter on OPN_KEY=0.
                    If oOpConsultDto.OpnKey > 0 Then
                        For Each drICDLevel In dtDiagnosis.Select("OPN_KEY=" + CStr(oOpConsultDto.OpnKey), "ICD_LEVEL asc")
                            itemSlno = itemSlno + 1
                            drICDLevel("Slno") = itemSlno

                            If drICDLevel("ICD_LEVEL") = 1 Then
                                PDCount = PDCount + 1
                            End If
                        Next
                    End If

                    ' The current grid is bound directly from the filtered DataRow array, ordered
                    ' so level 1 comes first.
                    rptItemSelection.DataSource = dtDiagnosis.Select("OPN_KEY=" + CStr(oOpConsultDto.OpnKey), "ICD_LEVEL asc")
                    rptItemSelection.DataBind()

                    ' When this consultation has no diagnoses yet and CareDeskBLL reports a free
                    ' visit ("Y"), the diagnoses of the latest earlier visit are offered in the
                    ' follow-up dialog.
                    If dtDiagnosis.Select("OPN_KEY=" + CStr(oOpConsultDto.OpnKey), "ICD_LEVEL asc").Count <= 0 Then
                        Dim oCareDeskBLL As New Cylaza.Mediware.CAS.Domain.CareDeskBLL
                        Dim freeVisit As String = oCareDeskBLL.LoadFreeVisitStatus(Request("VisitNo").ToString().Trim, Request("DoCode").ToString().Trim)
                        If freeVisit = "Y" Then
                            Dim visitdateafterupdate As Date
                            Dim dtlastvisit As New DataTable
                            If dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey, "VSD_DATE desc").Length > 0 Then
                                dtlastvisit = dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey, "VSD_DATE desc").CopyToDataTable

                            End If
                            If dtlastvisit.Rows.Count > 0 Then
                                ' Example: if other consultations are dated 05/03 and 20/02, the
                                ' rows sorted by VSD_DATE descending start with 05/03. Every row
                                ' of that date is copied into dtFreevisit, and
                                ' LoadFollowupDiagnosis opens the dialog on the client.
                                visitdateafterupdate = dtlastvisit.Rows(0).Item("VSD_DATE")
                                Dim dtFreevisit As New DataTable
                                If dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey & " AND " & "VSD_DATE ='" & visitdateafterupdate & "' ", "VSD_DATE desc").Length > 0 Then
                                    dtFreevisit = dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey & " AND " & "VSD_DATE ='" & visitdateafterupdate & "' ", "VSD_DATE desc").CopyToDataTable

                                End If
                                If dtFreevisit.Rows.Count > 0 Then
                                    rptfollowup.DataSource = dtFreevisit
                                    rptfollowup.DataBind()
                                    oGen.RunScript(Me, "LoadFollowupDiagnosis();", True)
                                End If
                            End If
                        End If
                    End If
                    ' Serial numbers for the previous rows are written into dtDiagnosis itself.
                    ' The DataRow arrays bound below therefore carry them, and a count of zero
                    ' hides the repeat-selection buttons.
                    slno = 0
                    For Each DrPDiag In dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey, "VSD_DATE desc")
                        slno = slno + 1
                        DrPDiag("Slno") = slno
                    Next
                    If slno = 0 Then
                        RunScript("$('.SelButtonDiv').hide();", True)
                    Else
                        RunScript("$('.SelButtonDiv').show();", True)
                    End If
                    ' MRD mode limits previous rows to a window ending at the visit date. Example:
                    ' a visit on 10/05 with MRDView 30 keeps rows dated from 10/04 to 10/05.
                    If Request("CallFrom") = "MRDDiagnosis" Then
                        Dim oMRDSettings As New MRDSettingsBLL
                        Dim oMRDSettingsDto As New Cylaza.Mediware.CAS.Core.MRDSettingsDto
                        oMRDSettingsDto = oMRDSettings.GetMRDSettngs()
                        Dim ModDate As Date
                        ModDate = visitDate.AddDays(-oMRDSettingsDto.MRDView)
                        rptPrevDiagnosis.DataSource = dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey & " And VSD_DATE <= '" & visitDate & "' And VSD_DATE>='" & ModDate & "'", "OPN_KEY desc,ICD_LEVEL asc,VSD_DATE desc")
                        rptPrevDiagnosis.DataBind()
                    ElseIf Request("HideDSDiag") = "Y" Then
                        rptPrevDiagnosis.DataSource = dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey & " and VSD_DATE <= '" & visitDate & "'", "VSD_DATE desc,ICD_LEVEL asc,OPN_KEY desc")
                        rptPrevDiagnosis.DataBind()
                    Else
                        ' Otherwise the patient's last discharge is compared with the most recent
                        ' visit before this one, and the discharge diagnoses are shown if the
                        ' discharge is newer.
                        dtlastdischarge = oDischargeDiagnosis.GetLastDischargeDate(Request("Pt_No"))
                        If dtlastdischarge.Rows.Count > 0 Then
                            Dim dtLastDischargeDateDiagnosis As New DataTable
                            ' ModifiedDate is the latest VSD_DATE strictly before the visit date,
                            ' formatted with the invariant culture as dd/MM/yyyy so ConvertToDate
                            ' can parse it back.
                            ModifiedDate = dtDiagnosis.Select("VSD_DATE < '" & visitDate & "'", "VSD_DATE desc").Select(Function(_vsddate) CDate(_vsddate("VSD_DATE")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)).FirstOrDefault
                            oGen.ConvertToDate(ModifiedDate, ComparingDate, "dd/MM/yyyy")
                            oGen.ConvertToDate(dtlastdischarge.Rows(0).Item("DischargeDate"), DischargedDate, "dd/MM/yyyy")
                            ' Example: the last earlier visit was 02/03 and the discharge was
                            ' 15/03. The discharge is later, so the last discharge diagnoses are
                            ' shown under the "Last Discharge Diagnosis" heading with the
                            ' selection buttons visible. A discharge on 01/03 would keep the
                            ' ordinary previous list.
                            If DischargedDate > ComparingDate Then
                                dtLastDischargeDateDiagnosis = oDischargeDiagnosis.LoadPrevDischargeDiagnosis(dtlastdischarge.Rows(0)("ip_no"), "", "")

                                If dtLastDischargeDateDiagnosis.Rows.Count > 0 Then
                                    rptPrevDiagnosis.DataSource = dtLastDischargeDateDiagnosis
                                    rptPrevDiagnosis.DataBind()
                                    RunScript("$('#DivPrevDiag').html('Last Discharge Diagnosis');", True)
                                    RunScript("$('.SelButtonDiv').show();", True)
                                Else
                                    rptPrevDiagnosis.DataSource = dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey & " and VSD_DATE <= '" & visitDate & "'", "VSD_DATE desc,ICD_LEVEL asc,OPN_KEY desc")
                                    rptPrevDiagnosis.DataBind()
                                End If
                            Else
                                rptPrevDiagnosis.DataSource = dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey & " and VSD_DATE <= '" & visitDate & "'", "VSD_DATE desc,ICD_LEVEL asc,OPN_KEY desc")
                                rptPrevDiagnosis.DataBind()
                            End If
                        Else
                            rptPrevDiagnosis.DataSource = dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey & " and VSD_DATE <= '" & visitDate & "'", "VSD_DATE desc,ICD_LEVEL asc,OPN_KEY desc")
                            rptPrevDiagnosis.DataBind()
                        End If
                    End If

                End If
                ' hidDiagCount records how many rows were loaded. SaveDiagnosis still saves when
                ' the grid is emptied but this count shows that rows existed before.
                hidDiagCount.Value = CStr(rptItemSelection.Items.Count)
                ' Stored Other Diagnosis text wins, and hidOtherDiagExist records that it existed.
                ' Only when there is none, the doctor setting is "Y" and the current grid is empty
                ' is the text pre-filled from a consultation fetched with the final argument "Y".
                If oOpConsultDto.OtherDiagnosis <> "" Then
                    hidOtherDiagExist.Value = "Y"
                    txtOtherDiagnosis.Value = oOpConsultDto.OtherDiagnosis
                ElseIf (hdnDispPrevOtherDiag.Value = "Y" And rptItemSelection.Items.Count = 0) Then
                    Dim oPrevOpConsultDto = New Cylaza.Mediware.CAS.Core.OpConsultDto
                    oPrevOpConsultDto = oBLL.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "Y")
                    txtOtherDiagnosis.Value = oPrevOpConsultDto.OtherDiagnosis
                End If

                ' For visit-based insurance and e-claim calls, the complaints box takes the
                ' Complaints value of the first current row (lowest level). When that is null or
                ' empty it falls back to the EMR complaints for the consultation, and otherwise it
                ' is cleared.
                If (Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL") And Request("BillType") <> "Direct" Then
                    If dtDiagnosis.Rows.Count > 0 Then
                        Dim dtICDLevel As New DataTable
                        If dtDiagnosis.Select("OPN_KEY" + "=" + CStr(oOpConsultDto.OpnKey), "ICD_LEVEL asc").Length > 0 Then
                            dtICDLevel = dtDiagnosis.Select("OPN_KEY" + "=" + CStr(oOpConsultDto.OpnKey), "ICD_LEVEL asc").CopyToDataTable
                        End If

                        If dtICDLevel.Rows.Count > 0 Then
                            If IsDBNull(dtICDLevel.Rows(0).Item("Complaints")) Or dtICDLevel.Rows(0).Item("Complaints").ToString() = "" Then
                                Dim oEmrItm As New EMRItemBLL
                                Dim dtComplaints = New DataTable
                                dtComplaints = oEmrItm.GetEMRDiagnosisComplaints(CStr(oOpConsultDto.OpnKey))
                                If dtComplaints.Rows.Count > 0 Then
                                    txtComplaintsEntry.Value = IIf(IsDBNull(dtComplaints.Rows(0)("COMPLAINTS")), "", dtComplaints.Rows(0)("COMPLAINTS"))
                                Else
                                    txtComplaintsEntry.Value = ""
                                End If
                            Else
                                txtComplaintsEntry.Value = IIf(IsDBNull(dtICDLevel.Rows(0).Item("Complaints")), "", dtICDLevel.Rows(0).Item("Complaints"))
                            End If
                        Else
                            txtComplaintsEntry.Value = ""
                        End If

                    Else
                        txtComplaintsEntry.Value = ""
                    End If
                End If

                ' When a principal already exists, the footer level select is moved to its second
                ' option. New rows store SelectedIndex + 1 as their level, so they default to
                ' level 2 rather than 1.
                If PDCount >= 1 Then
                    Dim cmbFooterLevel As HtmlSelect = rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("cmbLevel")
                    cmbFooterLevel.SelectedIndex = 1

                End If
            Catch ex As Exception
                oGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
                RunScript("ShowError('Error','Failed to Load Diagnosis.');", False)
                Return False
            End Try
        Finally
            ' The Finally covers both the normal return and the Return False from the inner catch.
            dt.Dispose()
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Handles the grid's commands. "AddRow" rebuilds the table from every current item, validates
    ''' it, and appends the footer entry after the excluded-ICD, duplicate, POA, principal and empty
    ''' checks. "DeleteRow" rebuilds the table without the rows whose code equals the command
    ''' argument. Any failed check leaves the grid unbound so the user's input stays on screen.
    ''' ViewState "Added" is set to "Y" only after a successful add.
    ''' </summary>
    Protected Sub rptItemSelection_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptItemSelection.ItemCommand

        Try

            Dim dt As New DataTable
            Dim SlNo As Integer = 0
            Dim principalCount As Integer = 0
            Dim oGen = New GenFunction()
            Dim oIpDiagnosisBLL = New IpDiagnosisBLL
            Dim row As DataRow
            Dim oDiagBLL As New Cylaza.Mediware.CAS.Domain.DiagnosisBLL
            ' Cleared at the start of every command, so btnSave_ServerClick saves only when this
            ' command completes an add.
            Me.ViewState("Added") = ""
            Select Case e.CommandName
                Case "AddRow"               'Add a blank row
                    dt.Columns.Add("SlNo")
                    dt.Columns.Add("ICD_DESC")
                    dt.Columns.Add("ICD_CODE")
                    dt.Columns.Add("ICD_VERSION")
                    dt.Columns.Add("ICD_LEVEL")
                    dt.Columns.Add("ICD_TYPE")
                    dt.Columns.Add("Favourite")
                    dt.Columns.Add("OPC_VERIFY")
                    dt.Columns.Add("IcdExcluded")
                    dt.Columns.Add("PA_CODE")
                    dt.Columns.Add("PAC_DESC")
                    dt.Columns.Add("PAC_DESCALL")

                    For j As Integer = 0 To rptItemSelection.Items.Count - 1
                        row = dt.NewRow
                        SlNo = SlNo + 1
                        row("SlNo") = SlNo
                        row("ICD_DESC") = CType(rptItemSelection.Items(j).FindControl("txtDiagnosis"), HtmlInputHidden).Value
                        row("ICD_CODE") = CType(rptItemSelection.Items(j).FindControl("txtICD"), HtmlInputHidden).Value
                        ' Unlike DeleteRow and RepeatItems, AddRow reads level and type from the
                        ' visible selects, so on-screen edits to existing rows survive the rebind.
                        row("ICD_LEVEL") = CType(rptItemSelection.Items(j).FindControl("cmbLevel"), HtmlSelect).Value
                        row("ICD_TYPE") = CType(rptItemSelection.Items(j).FindControl("cmbType"), HtmlSelect).Value
                        row("ICD_VERSION") = CType(rptItemSelection.Items(j).FindControl("txtIcdVersion"), HtmlInputHidden).Value
                        row("IcdExcluded") = CType(rptItemSelection.Items(j).FindControl("hdnICDExcluded"), HtmlInputHidden).Value
                        'Added favorites flag
                        Dim oImgFav = CType(rptItemSelection.Items(j).FindControl("imgFav"), HtmlImage)
                        If Not IsNothing(oImgFav.Attributes("data-fav")) And oImgFav.Attributes("data-fav").Trim = "1" Then
                            row("Favourite") = "Y"
                        Else
                            row("Favourite") = "N"
                        End If
                        If row("ICD_LEVEL") = 1 Then
                            principalCount = principalCount + 1
                        End If
                        If CType(rptItemSelection.Items(j).FindControl("Chkverify"), HtmlInputCheckBox).Checked = True Then
                            row("OPC_VERIFY") = "Y"
                        Else
                            row("OPC_VERIFY") = "N"
                        End If
                        ' The principal check runs inside the loop, so the first row that raises
                        ' the count of level-1 rows above 1 gets the focus and the add is
                        ' abandoned.
                        If principalCount > 1 Then
                            RunScript("ShowError('Warning','You can choose only one diagnosis as Principal');", False)
                            CType(rptItemSelection.Items(j).FindControl("cmbLevel"), HtmlSelect).Focus()
                            Exit Sub
                        End If
                        If CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Value <> "" Then
                            Dim oDTPOA = New DataTable
                            Dim oPOA As New POAMasterBLL
                            ' Existing rows are validated by their hidden POA code through
                            ' GetPOAByPACODE. The footer entry and the save are validated through
                            ' the split code and description text instead.
                            oDTPOA = oPOA.GetPOAByPACODE(CType(rptItemSelection.Items(j).FindControl("hdnPACode"), HtmlInputHidden).Value)
                            If oDTPOA.Rows.Count > 0 Then
                                row("PA_CODE") = CType(rptItemSelection.Items(j).FindControl("hdnPACode"), HtmlInputHidden).Value
                                row("PAC_DESCALL") = CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Value
                                row("PAC_DESC") = CType(rptItemSelection.Items(j).FindControl("hdntxtPOA"), HtmlInputHidden).Value
                            Else
                                RunScript("ShowError('Warning','Invalid POA. Please select valid POA.');", False)
                                CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Focus()
                                Exit Sub
                            End If
                        End If

                        dt.Rows.Add(row)
                    Next
                    Dim LastOne As System.Web.UI.Control
                    ' The footer is the last control of the repeater. Its inputs are
                    ' HtmlInputText, while item rows hold HtmlInputHidden.
                    LastOne = rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0)
                    ' An excluded ICD needs client confirmation. The source and arguments are kept
                    ' in Session and ShowExcludedICDValidate is shown.
                    ' btnAddExcludedMeds_ServerClick later replays this command with
                    ' hdnExclueICDVerified set to "Y", and this branch resets it to "N" so the
                    ' next excluded code asks again.
                    If oDiagBLL.CheckIfExcludedICD(CType(LastOne.FindControl("txtICD"), HtmlInputText).Value, Request("pt_no"), Request("VisitNo"), Request("DoCode"), "OP") Then
                        If hdnExclueICDVerified.Value = "N" Then
                            Session("RptrItemSel_ExcICDAdd_Source") = source
                            Session("RptrItemSel_ExcICDAdd_EventArg") = e
                            oGen.RunScript(Me, "ShowExcludedICDValidate('" & HttpUtility.JavaScriptStringEncode(CType(LastOne.FindControl("txtICD"), HtmlInputText).Value & " : " & CType(LastOne.FindControl("txtDiagnosis"), HtmlInputText).Value) & "')", False)
                            Exit Sub
                        Else
                            hdnExclueICDVerified.Value = "N"
                        End If
                    End If
                    ' The footer code is compared against the rebuilt rows. A match shows
                    ' "Diagnosis already added" and leaves the grid as it was.
                    If dt.Select("ICD_CODE='" & CType(LastOne.FindControl("txtICD"), HtmlInputText).Value & "'").Count = 0 Then
                        row = dt.NewRow
                        SlNo = SlNo + 1
                        row("SlNo") = SlNo
                        row("ICD_DESC") = CType(LastOne.FindControl("txtDiagnosis"), HtmlInputText).Value
                        row("ICD_CODE") = CType(LastOne.FindControl("txtICD"), HtmlInputText).Value
                        ' The level and type of a new row come from option positions, not values.
                        ' For example, the second option selected gives SelectedIndex 1, which is
                        ' stored as level 2.
                        row("ICD_LEVEL") = CType(LastOne.FindControl("cmbLevel"), HtmlSelect).SelectedIndex + 1
                        row("ICD_TYPE") = CType(LastOne.FindControl("cmbType"), HtmlSelect).SelectedIndex + 1
                        row("ICD_VERSION") = CType(LastOne.FindControl("txtIcdVersion"), HtmlInputHidden).Value
                        Dim oData As New DataTable
                        ' The favourite flag is looked up in the doctor's favourites for this
                        ' code. A null or empty result gives "N".
                        oData = oIpDiagnosisBLL.GetDocFavoriteDiagnosis(Request("DoCode").Trim(), CType(LastOne.FindControl("txtICD"), HtmlInputText).Value, "")

                        If Not IsNothing(oData) Then
                            If oData.Rows.Count > 0 Then
                                row("Favourite") = "Y"
                            Else
                                row("Favourite") = "N"
                            End If
                        Else
                            row("Favourite") = "N"
                        End If

                        If row("ICD_LEVEL") = 1 Then
                            principalCount = principalCount + 1
                        End If

                        If CType(LastOne.FindControl("Chkverify"), HtmlInputCheckBox).Checked = True Then
                            row("OPC_VERIFY") = "Y"
                        Else
                            row("OPC_VERIFY") = "N"
                        End If

                        row("PA_CODE") = CType(LastOne.FindControl("hdnPACode"), HtmlInputHidden).Value
                        row("PAC_DESC") = CType(LastOne.FindControl("hdntxtPOA"), HtmlInputHidden).Value
                        row("PAC_DESCALL") = CType(LastOne.FindControl("txtPOA"), HtmlInputText).Value

                        ' Only the insurance and e-claim callers validate the footer POA text
                        ' here. Other callers keep whatever was typed until SaveDiagnosis checks
                        ' it.
                        If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
                            Dim oDTPOA = New DataTable
                            Dim oPOA As New POAMasterBLL
                            Dim POACODEVALID As String = ""
                            Dim POADescVALID As String = ""
                            Dim strPOASplit() As String = CType(LastOne.FindControl("txtPOA"), HtmlInputText).Value.Split("-")
                            If strPOASplit.Count > 0 Then
                                POACODEVALID = strPOASplit(0).Trim("-")
                                POACODEVALID = POACODEVALID.Trim
                            End If
                            If strPOASplit.Count > 1 Then
                                POADescVALID = strPOASplit(1).Trim("-")
                                POADescVALID = POADescVALID.Trim
                            End If
                            oDTPOA = oPOA.POARetrieveAsDt(POACODEVALID, POADescVALID)
                            If oDTPOA.Rows.Count > 0 Then
                            Else
                                RunScript("ShowError('Warning','Invalid POA. Please enter valid POA.');", False)
                                CType(LastOne.FindControl("txtPOA"), HtmlInputText).Focus()
                                Exit Sub
                            End If
                        End If

                        If principalCount > 1 Then
                            RunScript("ShowError('Warning','You can choose only one diagnosis as Principal');", False)
                            CType(LastOne.FindControl("cmbLevel"), HtmlSelect).Focus()
                            Exit Sub
                        End If

                        ' A new row needs both a description and a code. On failure, focus goes to
                        ' the description box, or to the footer itself for the ER caller.
                        If row("ICD_DESC").ToString() <> String.Empty And row("ICD_CODE").ToString() <> String.Empty Then
                            dt.Rows.Add(row)
                        Else
                            RunScript("ShowError('Warning','Invalid ICD. Please enter valid ICD.');", False)
                            If Request("CallFrom") <> "ER" Then
                                CType(LastOne.FindControl("txtDiagnosis"), HtmlInputText).Focus()
                            Else
                                rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Focus()
                            End If
                            Exit Sub
                        End If
                        ' The row is already in the table, and writing IcdExcluded to the same
                        ' DataRow object updates the table row before binding.
                        If oDiagBLL.CheckIfExcludedICD(CType(LastOne.FindControl("txtICD"), HtmlInputText).Value, Request("pt_no"), Request("VisitNo"), Request("DoCode"), "OP") Then
                            row("IcdExcluded") = "Y"
                        Else
                            row("IcdExcluded") = "N"
                        End If
                    Else
                        RunScript("ShowError('Warning','Diagnosis already added');", False)
                        If Request("CallFrom") <> "ER" Then
                            CType(LastOne.FindControl("txtDiagnosis"), HtmlInputText).Focus()
                        Else
                            rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Focus()
                        End If
                        Exit Sub
                    End If
                    LastOne = Nothing
                    dt.AcceptChanges()
                    rptItemSelection.DataSource = dt
                    rptItemSelection.DataBind()
                    If Request("CallFrom") <> "ER" Then
                        rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("txtDiagnosis").Focus()
                    Else
                        rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Focus()
                    End If
                    ' Same footer default as in LoadDiagnosis. Once any principal exists, the next
                    ' entry starts at level 2.
                    If principalCount >= 1 Then
                        Dim cmbFooterLevel As HtmlSelect = rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("cmbLevel")
                        cmbFooterLevel.SelectedIndex = 1

                    End If
                    ' Signals btnSave_ServerClick that the footer entry was added, so it can go on
                    ' to save.
                    Me.ViewState("Added") = "Y"
                    hidDiagCount.Value = CStr(rptItemSelection.Items.Count)
                ' The command argument is compared with each row's code, so every row with that
                ' code is dropped. The rest are renumbered from 1 and their levels are read from
                ' the hidden txtLevel values.
                Case "DeleteRow"            'Delete a row

                    dt.Columns.Add("SlNo")
                    dt.Columns.Add("ICD_DESC")
                    dt.Columns.Add("ICD_CODE")
                    dt.Columns.Add("ICD_VERSION")
                    dt.Columns.Add("ICD_LEVEL")
                    dt.Columns.Add("ICD_TYPE")
                    dt.Columns.Add("Favourite")
                    dt.Columns.Add("OPC_VERIFY")
                    dt.Columns.Add("IcdExcluded")
                    dt.Columns.Add("PA_CODE")
                    dt.Columns.Add("PAC_DESC")
                    dt.Columns.Add("PAC_DESCALL")
                    For j As Integer = 0 To rptItemSelection.Items.Count - 1
                        If e.CommandArgument <> CType(rptItemSelection.Items(j).FindControl("txtICD"), HtmlInputHidden).Value Then
                            row = dt.NewRow
                            SlNo = SlNo + 1
                            row("SlNo") = SlNo
                            row("ICD_DESC") = CType(rptItemSelection.Items(j).FindControl("txtDiagnosis"), HtmlInputHidden).Value
                            row("ICD_CODE") = CType(rptItemSelection.Items(j).FindControl("txtICD"), HtmlInputHidden).Value
                            row("ICD_LEVEL") = CType(rptItemSelection.Items(j).FindControl("txtLevel"), HtmlInputHidden).Value
                            If row("ICD_LEVEL") = 1 Then
                                principalCount = principalCount + 1
                            End If
                            row("ICD_TYPE") = CType(rptItemSelection.Items(j).FindControl("txtType"), HtmlInputHidden).Value
                            row("ICD_VERSION") = CType(rptItemSelection.Items(j).FindControl("txtIcdVersion"), HtmlInputHidden).Value
                            Dim oImgFav = CType(rptItemSelection.Items(j).FindControl("imgFav"), HtmlImage)
                            If Not IsNothing(oImgFav.Attributes("data-fav")) And oImgFav.Attributes("data-fav").Trim = "1" Then
                                row("Favourite") = "Y"
                            Else
                                row("Favourite") = "N"
                            End If
                            If CType(rptItemSelection.Items(j).FindControl("Chkverify"), HtmlInputCheckBox).Checked = True Then
                                row("OPC_VERIFY") = "Y"
                            Else
                                row("OPC_VERIFY") = "N"
                            End If
                            row("IcdExcluded") = CType(rptItemSelection.Items(j).FindControl("hdnICDExcluded"), HtmlInputHidden).Value
                            row("PA_CODE") = CType(rptItemSelection.Items(j).FindControl("hdnPACode"), HtmlInputHidden).Value
                            row("PAC_DESCALL") = CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Value
                            row("PAC_DESC") = CType(rptItemSelection.Items(j).FindControl("hdntxtPOA"), HtmlInputHidden).Value
                            dt.Rows.Add(row)
                        End If
                    Next
                    dt.AcceptChanges()
                    rptItemSelection.DataSource = dt
                    rptItemSelection.DataBind()
                    If principalCount >= 1 Then
                        Dim cmbFooterLevel As HtmlSelect = rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("cmbLevel")
                        cmbFooterLevel.SelectedIndex = 1

                    End If
                    If Request("CallFrom") <> "ER" Then
                        rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0).FindControl("txtDiagnosis").Focus()
                    Else
                        rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Focus()
                    End If
            End Select
        Catch ex As Exception
            Dim oGen As New GenFunction
            oGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Add/Remove Diagnosis.');", False)
        End Try
    End Sub
    'Load two dropdowns to repeater 
    Protected Sub rptItemSelection_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles rptItemSelection.ItemDataBound
        ' Get the item object by using the argument  
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            ' Get the Values from the objects Could use postback data here to get values also  
            CType(e.Item.FindControl("cmbLevel"), Global.System.Web.UI.HtmlControls.HtmlSelect).Value = CType(e.Item.FindControl("txtLevel"), Global.System.Web.UI.HtmlControls.HtmlInputHidden).Value
            ' Only data items get this, so header and footer selects keep their own defaults.
            ' Without it, the level and type selects of bound rows would not show their stored
            ' values, and SaveDiagnosis, which reads the selects, would save the wrong values.
            CType(e.Item.FindControl("cmbType"), Global.System.Web.UI.HtmlControls.HtmlSelect).Value = CType(e.Item.FindControl("txtType"), Global.System.Web.UI.HtmlControls.HtmlInputHidden).Value
        End If
    End Sub
#End Region

#Region "Save Diagnosis"

    ''' <summary>
    ''' Builds one DiagnosisDto per grid row and validates the principal and POA. It then saves
    ''' either as a direct-bill ICD set or against the visit's consultation. After a visit save it
    ''' updates the result-ready and reconsult status. The return value is False on validation
    ''' failure, a failed visit save or an exception, and True otherwise, including when there was
    ''' nothing to save.
    ''' </summary>
    Private Function SaveDiagnosis() As Boolean
        Try
            Dim CallFromICD = ""
            Dim ICDList As New List(Of Cylaza.Mediware.CAS.Core.DiagnosisDto)
            Dim oDiagBLL As New Cylaza.Mediware.CAS.Domain.DiagnosisBLL
            Dim oOpConsultDto = New Cylaza.Mediware.CAS.Core.OpConsultDto
            Dim oBLL = New Cylaza.Mediware.CAS.Domain.OpConsultBLL
            Dim oGen = New GenFunction
            Dim Dtage As New DataTable
            Dim VisitDate As Date
            Dim moduleNumber As String = ""
            Dim Module1 As String = ""
            Dim CallFrom As String = ""
            Dim ComplaintsEntry As String = ""
            Dim Bdate As String = ""
            Dim BillNo As String = ""
            Dim principalCount As Integer = 0
            ' The mandatory-principal rule applies only when rows exist. An empty grid passes here
            ' and is handled by the "No Data" check below.
            If rptItemSelection.Items.Count <> 0 AndAlso Not PrincipleDiagnosisIfDoctorSettingsDiagnosisMandatory() Then
                RunScript("ShowError('Warning','Cannot save without a principal diagnosis selected');", False)
                Return False
            End If
            Dim oDiagnosisDto As Cylaza.Mediware.CAS.Core.DiagnosisDto
            For j As Integer = 0 To rptItemSelection.Items.Count - 1

                oDiagnosisDto = New Cylaza.Mediware.CAS.Core.DiagnosisDto

                oDiagnosisDto.ICD_Code = CType(rptItemSelection.Items(j).FindControl("txtICD"), HtmlInputHidden).Value
                oDiagnosisDto.ICD_Version = CType(rptItemSelection.Items(j).FindControl("txtIcdVersion"), HtmlInputHidden).Value
                ' Type and level are converted from the select values to integers. A non-numeric
                ' value throws and ends in the generic save failure message.
                oDiagnosisDto.Type = CType(CType(rptItemSelection.Items(j).FindControl("cmbType"), HtmlSelect).Value, Integer)
                oDiagnosisDto.Level = CType(CType(rptItemSelection.Items(j).FindControl("cmbLevel"), HtmlSelect).Value, Integer)
                If CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Value <> "" Then
                    Dim oDTPOA = New DataTable
                    Dim oPOA As New POAMasterBLL

                    Dim POACODEVALID As String = ""
                    Dim POADescVALID As String = ""
                    Dim strPOASplit() As String = CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Value.Split("-")
                    If strPOASplit.Count > 0 Then
                        POACODEVALID = strPOASplit(0).Trim("-")
                        POACODEVALID = POACODEVALID.Trim
                    End If
                    If strPOASplit.Count > 1 Then
                        POADescVALID = strPOASplit(1).Trim("-")
                        POADescVALID = POADescVALID.Trim
                    End If

                    oDTPOA = oPOA.POARetrieveAsDt(POACODEVALID, POADescVALID)
                    If oDTPOA.Rows.Count > 0 Then
                        oDiagnosisDto.PA_CODE = CType(rptItemSelection.Items(j).FindControl("hdnPACode"), HtmlInputHidden).Value
                    Else
                        RunScript("ShowError('Warning','Invalid POA. Please select valid POA.');", False)
                        CType(rptItemSelection.Items(j).FindControl("txtPOA"), HtmlInputText).Focus()
                        Return False
                    End If
                End If
                oDiagnosisDto.Do_Code = Request("DoCode")
                ' UserCode and HoCode come from Session. A missing HoCode makes ToString throw,
                ' which is reported as a save failure.
                oDiagnosisDto.UserCode = Session("UserCode")
                oDiagnosisDto.MultiHospitalCode = Session("HoCode").ToString
                If oDiagnosisDto.Level = 1 Then
                    principalCount = principalCount + 1
                End If
                ' A verified row gets "Y". Only MRD mode also records the verifying user and
                ' today's date, which is formatted in dd/MM/yyyy and parsed back to drop the time.
                ' Unverified rows clear the date.
                If CType(rptItemSelection.Items(j).FindControl("Chkverify"), HtmlInputCheckBox).Checked = True Then
                    oDiagnosisDto.ICD_Verify = "Y"
                    If Request("CallFrom") = "MRDDiagnosis" Then
                        oDiagnosisDto.verifyuscode = Session("UserCode")
                        oGen.ConvertToDate(DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture), oDiagnosisDto.verifydate, "dd/MM/yyyy")
                    End If
                Else
                    oDiagnosisDto.ICD_Verify = "N"
                    oDiagnosisDto.verifydate = Nothing
                End If
                ' Checked per row, so the second level-1 row stops the save and receives the
                ' focus.
                If principalCount > 1 Then
                    RunScript("ShowError('Warning','You can choose only one diagnosis as Principal');", False)
                    CType(rptItemSelection.Items(j).FindControl("cmbLevel"), HtmlSelect).Focus()
                    Return False
                End If
                ICDList.Add(oDiagnosisDto)
            Next
            ' Direct-bill save uses the module, module number, bill number and bill date from the
            ' query. The patient's day, month and year age are copied only when GetPatAge returns
            ' a row.
            If Request("BillType") = "Direct" Then
                Module1 = Request("Module").ToString()
                moduleNumber = Request("ModuleNo").ToString()
                BillNo = Request("BillNo").ToString()
                Bdate = Request("BillDate").ToString()
                oOpConsultDto.DoctorCode = Request("DoCode")
                oOpConsultDto.PatientNo = Request("pt_no")
                oOpConsultDto.UserCode = Session("UserCode")
                oOpConsultDto.MultiHospitalCode = Session("HoCode").ToString
                Dtage = oDiagBLL.GetPatAge(Request("pt_no"))
                If Dtage.Rows.Count > 0 Then
                    oOpConsultDto.DayAge = Dtage.Rows(0).Item("PTN_DAYAGE")
                    oOpConsultDto.MonthAge = Dtage.Rows(0).Item("PTN_MONTHAGE")
                    oOpConsultDto.YearAge = Dtage.Rows(0).Item("PTN_YEARAGE")
                End If
                ' A False from SaveDirectICD shows no message here, and the function still returns
                ' True at the end.
                If oDiagBLL.SaveDirectICD(ICDList, oOpConsultDto, Module1, moduleNumber, BillNo, Bdate) Then
                    If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
                        RunScript("ShowError('Info','Data Saved');", False)
                        RunScript("load();", True)
                    Else
                        RunScript("ShowError('Info','Data Saved');", False)
                    End If
                End If
            Else
                If Not oGen.ConvertToDate(Request("VisitDate"), VisitDate, "dd/MM/yyyy") Then
                    Throw New Exception("Invalid Visit Date")
                End If
                oOpConsultDto.DoctorCode = Request("DoCode")
                oOpConsultDto.VisitSlNo = Request("VisitNo")
                oOpConsultDto.PatientNo = Request("pt_no")
                oOpConsultDto.VisitDate = VisitDate
                oOpConsultDto.UserCode = Session("UserCode")
                oOpConsultDto.OtherDiagnosis = txtOtherDiagnosis.Value
                oOpConsultDto.MultiHospitalCode = Session("HoCode").ToString
                Dtage = oDiagBLL.GetPatAge(Request("pt_no"))
                If Dtage.Rows.Count > 0 Then
                    oOpConsultDto.DayAge = Dtage.Rows(0).Item("PTN_DAYAGE")
                    oOpConsultDto.MonthAge = Dtage.Rows(0).Item("PTN_MONTHAGE")
                    oOpConsultDto.YearAge = Dtage.Rows(0).Item("PTN_YEARAGE")
                End If


                ' Saves when there are rows, when rows existed at load or last save
                ' (hidDiagCount), or when Other Diagnosis text exists now or existed before. This
                ' lets a user clear all diagnoses and save that cleared state. hidDiagCount.Value
                ' is compared as a number.
                If ICDList.Count > 0 Or hidDiagCount.Value > 0 Or txtOtherDiagnosis.Value <> "" Or hidOtherDiagExist.Value = "Y" Then

                    ' The code passed to Save is "W" for MRD, "I" for the insurance and e-claim
                    ' callers, and empty otherwise. Module values and complaints are sent only for
                    ' the insurance callers.
                    If Request("CallFrom") = "MRDDiagnosis" Then
                        CallFromICD = "W"
                    End If

                    If (Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL") Then
                        CallFromICD = "I"
                    End If

                    If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
                        Module1 = Request("Module").ToString()
                        moduleNumber = Request("ModuleNo").ToString()
                        CallFrom = Request("CallFrom").ToString()
                        ComplaintsEntry = txtComplaintsEntry.Value
                    End If

                    ' On success the client reaction depends on the caller: MRD resets the changed
                    ' flag, insurance reloads, a single page closes its window, and others go to
                    ' the next page.
                    If oDiagBLL.Save(ICDList, oOpConsultDto, CallFromICD, Module1, moduleNumber, CallFrom, ComplaintsEntry, CInt(hdnChkSaveComplaints.Value)) Then
                        If Request("CallFrom") = "MRDDiagnosis" Then
                            hdnChanged.Value = "0"
                            RunScript("ShowSuccess();", False)
                        ElseIf Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
                            RunScript("ShowError('Info','Data Saved');", False)
                            RunScript("load();", True)
                        ElseIf Request("SinglePage") = "Y" Then
                            RunScript("ShowSuccess();" & "CloseWindow();", False)
                        Else
                            RunScript("ShowSuccess();NextPage();", False)

                        End If
                        hidDiagCount.Value = CStr(rptItemSelection.Items.Count)

                        Dim oOpConsultBLL As New Cylaza.Mediware.CAS.Domain.OpConsultBLL
                        Dim dt As New DataTable
                        ' After a visit save the result-ready status is updated for the visit and
                        ' doctor. The reconsult status is then read to decide whether the visit
                        ' status needs changing.
                        oOpConsultBLL.UpdateRsltReadyStatus(Request("VisitNo"), Request("DoCode"))

                        dt = oOpConsultBLL.GetReconsultstatus(Request("VisitNo"), Request("DoCode"))
                        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                            ' ChangeReconsultStatus is skipped only when both VSC_STATUS and
                            ' RECONSULT are non-null and equal "C" and "Y". A null in either
                            ' column still leads to the call.
                            If Not ((Not IsDBNull(dt.Rows(0).Item("VSC_STATUS")) And Not IsDBNull(dt.Rows(0).Item("RECONSULT"))) AndAlso ((dt.Rows(0).Item("VSC_STATUS") = "C") AndAlso (dt.Rows(0).Item("RECONSULT") = "Y"))) Then

                                If Not oOpConsultBLL.ChangeReconsultStatus(Request("VisitNo"), Request("Docode")) Then
                                    RunScript("ShowError('Error','Unable to update visit status');", False)
                                End If
                            End If
                        End If
                        Return True
                    Else
                        Return False
                    End If
                Else
                    RunScript("ShowError('Warning','No Data to Save')", False)
                End If
            End If
            ' Reached after a direct-bill save, whatever its result, and after the "No Data to
            ' Save" warning.
            Return True
        Catch ex As Exception
            Dim oGen As New GenFunction
            oGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Diagnosis.');", False)
            Return False
        Finally
            ' Re-enables the save button on every exit path, including validation returns and
            ' exceptions.
            RunScript("$('#btSave').removeAttr('disabled');", False)
        End Try
    End Function

#End Region

#Region "Repeaters"

    ''' <summary>
    ''' If the footer holds both a description and a code, the save first runs the grid's AddRow
    ''' command with arguments built from the footer's add button. It saves only when that add
    ''' succeeded, as signalled by ViewState "Added". With an empty footer it saves directly.
    ''' </summary>
    Protected Sub btnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click
        Try
            Dim LastOne As System.Web.UI.Control
            LastOne = rptItemSelection.Controls(rptItemSelection.Controls.Count - 1).Controls(0)

            If CType(LastOne.FindControl("txtDiagnosis"), HtmlInputText).Value <> "" And CType(LastOne.FindControl("txtICD"), HtmlInputText).Value <> "" Then
                Dim imgAdd As ImageButton = CType(LastOne.FindControl("imgAdd"), ImageButton)
                Dim CmndArgs As New CommandEventArgs(imgAdd.CommandName, imgAdd.CommandArgument)
                ' The footer item is passed as the command's item, matching what the repeater
                ' itself would supply when imgAdd is clicked.
                Dim RptrItmCmndEvntArgs As New RepeaterCommandEventArgs(rptItemSelection.Controls(rptItemSelection.Controls.Count - 1), imgAdd, CmndArgs)
                Call rptItemSelection_ItemCommand(imgAdd, RptrItmCmndEvntArgs)
                ' If the add stopped for the excluded-ICD confirmation or a validation warning,
                ' nothing is saved. The later replay from btnAddExcludedMeds_ServerClick runs only
                ' the add.
                If Me.ViewState("Added") = "Y" Then
                    SaveDiagnosis()
                    Me.ViewState("Added") = ""
                End If
            Else
                SaveDiagnosis()
            End If
            LastOne = Nothing
            ' Registered whatever happened above, so the parent page's medication button is
            ' clicked even after a failed save.
            RunScript("$('#btSave').removeAttr('disabled');", False)
            RunScript("window.parent.$('#btnMedicationData').click();", False)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Repeats only the ticked previous diagnoses.
    ''' </summary>
    Protected Sub btnRepeatSelected_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRepeatSelected.ServerClick
        RepeatItems(False)
    End Sub

    ''' <summary>
    ''' Repeats every previous diagnosis, ignoring the checkboxes.
    ''' </summary>
    Protected Sub btnRepeatAll_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRepeatAll.ServerClick
        RepeatItems(True)
    End Sub

    ''' <summary>
    ''' Adds the ticked rows from the free-visit follow-up dialog.
    ''' </summary>
    Protected Sub btSelect_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSelect.ServerClick
        RepeatItems(False, True)
    End Sub
    ''' <summary>
    ''' When addScriptTag is True, the script is wrapped in a jQuery ready handler so it runs only
    ''' after the page's elements exist.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() { " & "  " & Script & "});"
        End If
        ' The key joins the current second with a random number, so several blocks registered in
        ' one request normally get distinct keys. ScriptManager ignores a block whose type and key
        ' were already registered.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), Script, True)

    End Sub


#End Region

    ''' <summary>
    ''' When OpConsultBLL reports the visit as not editable, every input, select and textarea plus
    ''' both repeat buttons are disabled on the client. Failures are only logged, leaving the form
    ''' enabled.
    ''' </summary>
    Private Sub DisableControls()
        Try
            Dim oOper As New Cylaza.Mediware.CAS.Domain.OpConsultBLL
            If Not oOper.IsEditable(Request("VisitNo"), Request("pt_no"), Request("DoCode")) Then
                RunScript("$(document).ready(function() { " & _
                      "   $('input, select,  textarea, #btnRepeatSelected, #btnRepeatAll').attr('disabled','disabled'); });", False)
            End If
        Catch ex As Exception
            Dim oGen As New GenFunction
            oGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when no principal is required or one is present, and False when the rule
    ''' applies but no row's level select has the value "1". Insurance and e-claim callers use the
    ''' INC_DIAGMANDATORY flag from DiagnoLinkBLL, where a missing row or a null flag counts as not
    ''' required. Other callers use the doctor's DoctorDiagMandatory setting. An exception is logged
    ''' and returns False, which blocks the save.
    ''' </summary>
    Private Function PrincipleDiagnosisIfDoctorSettingsDiagnosisMandatory() As Boolean
        Dim PrincipleDiagnosisMandatory = False
        Dim oSettingBll As New Cylaza.Mediware.CAS.Domain.SettingsBLL
        Dim oDiaglink As New Cylaza.Mediware.CAS.Domain.DiagnoLinkBLL
        Dim Dt As New DataTable
        Dim oDoctorSettingsDto As New Cylaza.Mediware.CAS.Core.DoctorSettingsDto
        Try
            oDoctorSettingsDto = oSettingBll.GetDoctorSettings(Request("DoCode"))

            If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then
                Dt = oDiaglink.GetICDMandatoryDL()
                If Dt.Rows.Count > 0 Then
                    If Not IsDBNull(Dt.Rows(0).Item("INC_DIAGMANDATORY")) Then
                        If Dt.Rows(0).Item("INC_DIAGMANDATORY").ToString() = "Y" Then
                            For PDCount = 0 To rptItemSelection.Items.Count - 1
                                If CType(rptItemSelection.Items(PDCount).FindControl("cmbLevel"), HtmlSelect).Value = "1" Then
                                    PrincipleDiagnosisMandatory = True
                                    Return PrincipleDiagnosisMandatory
                                End If
                            Next
                            Return PrincipleDiagnosisMandatory
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                If oDoctorSettingsDto.DoctorDiagMandatory = "Y" Then
                    For PDCount = 0 To rptItemSelection.Items.Count - 1
                        If CType(rptItemSelection.Items(PDCount).FindControl("cmbLevel"), HtmlSelect).Value = "1" Then
                            PrincipleDiagnosisMandatory = True
                            Return PrincipleDiagnosisMandatory
                        End If
                    Next
                    Return PrincipleDiagnosisMandatory
                Else
                    Return True
                End If
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try

    End Function
    'Disabling the controls if no Add, Edit and Delete rights
    Private Sub CheckMRDRights()
        Dim oDT As New DataTable
        Dim oMRD As New MRDBLL
        Dim nAdd, nDelete, nEdit As Integer
        Dim script As String
        script = ""

        Try
            nAdd = 0
            nEdit = 0
            nDelete = 0
            ' Rights are read for the hospital and user in Session, the "MD" module and the MenuId
            ' query value. No row means no restriction is applied.
            oDT = oMRD.CheckMRDRights(Session("HoCode"), Session("UserCode"), "MD", Request("MenuId"))
            If oDT.Rows.Count > 0 Then
                nAdd = Convert.ToInt32(oDT.Rows(0)("NADD"))
                nEdit = Convert.ToInt32(oDT.Rows(0)("NEDIT"))
                nDelete = Convert.ToInt32(oDT.Rows(0)("NDELETE"))
                ' Example: NADD 1, NEDIT 0, NDELETE 1 registers ApplyMRDRights(1,0,1). When all
                ' three are non-zero no script is sent.
                If nAdd = 0 Or nEdit = 0 Or nDelete = 0 Then
                    script = "ApplyMRDRights(" & nAdd & "," & nEdit & "," & nDelete & ")"
                    RunScript(script, True)
                End If

            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the verify column and sets hdnverify to "1" when the user's menu data for "MD"
    ''' includes an entry whose unique id is MRDVF.
    ''' </summary>
    Private Sub Checkrightsverify()
        Dim oDT As New DataTable
        Dim oRow As DataRow
        Dim oMenuBLL As MenuBLL
        oMenuBLL = New MenuBLL()
        Dim oGen As New GenFunction
        Try


            oDT = oMenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "MD", "S", "MM")

            If oDT.Rows.Count > 0 Then
                ' Every row is checked, so one matching entry anywhere in the menu data is enough.
                For Each oRow In oDT.Select()
                    If oRow("CMENU_UNIQUEID") = "MRDVF" Then
                        oGen.RunScript(Me, "$('#tdverify,#thverify').removeClass('MRDVF');", True)
                        hdnverify.Value = "1"
                    End If
                Next
            End If


        Catch ex As Exception
            oGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the client confirms an excluded ICD. It sets the verified flag to "Y" and replays
    ''' the AddRow command with the source and arguments stored in Session by
    ''' rptItemSelection_ItemCommand.
    ''' </summary>
    Protected Sub btnAddExcludedMeds_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddExcludedMeds.ServerClick
        Try
            Dim ParmSource = Session("RptrItemSel_ExcICDAdd_Source")
            Dim ParmEventArg = Session("RptrItemSel_ExcICDAdd_EventArg")
            hdnExclueICDVerified.Value = "Y"
            rptItemSelection_ItemCommand(ParmSource, ParmEventArg)
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Private Sub EnableControls()
        Try
            Dim oOper As New Cylaza.Mediware.CAS.Domain.OpConsultBLL
            ' Uses the same IsEditable check as DisableControls, and its script targets the same
            ' selectors.
            If Not oOper.IsEditable(Request("VisitNo"), Request("pt_no"), Request("DoCode")) Then
                RunScript("$(document).ready(function() { " & _
                      "   $('input, select,  textarea, #btnRepeatSelected, #btnRepeatAll').attr('enabled','enabled'); });", False)
            End If
        Catch ex As Exception
            Dim oGen As New GenFunction
            oGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Binds the previous Other Diagnosis entries for the patient, excluding the given consultation
    ''' key. Both branches bind, so an empty result also clears the repeater.
    ''' </summary>
    Sub loadPrevOtherDiagnosis(ByVal nOpnKey As Int64)
        Try
            Dim dtPrevotherDiagList = New DataTable
            Dim oDiagBLL As New Cylaza.Mediware.CAS.Domain.DiagnosisBLL
            dtPrevotherDiagList = oDiagBLL.LoadPreviousOtherDiag(Request("Pt_no"), nOpnKey)
            If dtPrevotherDiagList.Rows.Count > 0 Then
                rptPrevOtherDiag.DataSource = dtPrevotherDiagList
                rptPrevOtherDiag.DataBind()
            Else
                rptPrevOtherDiag.DataSource = dtPrevotherDiagList
                rptPrevOtherDiag.DataBind()
            End If
        Catch ex As Exception
            Dim oGen As New GenFunction
            oGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the previous-diagnosis panel. The button's current text decides what to load:
    ''' "Previous Diagnosis" loads other consultations up to the visit date and relabels the button,
    ''' and any other text loads the last discharge diagnosis. The label is set on the server
    ''' control and by script, so both agree after the postback.
    ''' </summary>
    Protected Sub btnDsDiag_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnDsDiag.ServerClick
        Try
            If btnDsDiag.InnerText.ToString.Trim = "Previous Diagnosis" Then
                btnDsDiag.InnerText = "Discharge Diagnosis"
                RunScript("$('#btnDsDiag').text('Discharge Diagnosis');", False)
                RunScript("$('#DivPrevDiag').text('Previous Diagnosis');", False)

                Dim oBLL = New Cylaza.Mediware.CAS.Domain.OpConsultBLL
                Dim oOpConsultDto = New Cylaza.Mediware.CAS.Core.OpConsultDto
                Dim oDiagBLL As New Cylaza.Mediware.CAS.Domain.DiagnosisBLL
                Dim dtDiagnosis = New DataTable
                Dim visitDate As Date
                If Not _genFun.ConvertToDate(Request("VisitDate"), visitDate, "dd/MM/yyyy") Then
                    Throw New Exception("Invalid Visit Date")
                End If
                oOpConsultDto = oBLL.GetOpConsultation(Request("VisitNo"), Request("pt_no"), Request("DoCode"), "N")
                ' This reload passes an empty caller name and ignores the MRD window and the
                ' free-visit logic used in LoadDiagnosis. It shows every other consultation's row
                ' up to the visit date.
                dtDiagnosis = oDiagBLL.LoadDiagnosis(Request("pt_no"), 0, Request("DoCode"), "")
                rptPrevDiagnosis.DataSource = dtDiagnosis.Select("OPN_KEY" & "<>" & oOpConsultDto.OpnKey & " and VSD_DATE <= '" & visitDate & "'", "VSD_DATE desc,ICD_LEVEL asc,OPN_KEY desc")
                rptPrevDiagnosis.DataBind()
            Else
                btnDsDiag.InnerText = "Previous Diagnosis"
                RunScript("$('#btnDsDiag').text('Previous Diagnosis');", False)
                RunScript("$('#DivPrevDiag').text('Discharge Diagnosis');", False)
                Dim dtlastdischarge As New DataTable
                Dim oDischargeDiagnosis = New Cylaza.Mediware.CAS.Domain.DischargeDiagnosisBLL
                dtlastdischarge = oDischargeDiagnosis.GetLastDischargeDate(Request("Pt_No"))

                ' With no recorded discharge, the panel is bound to an empty table. With a
                ' discharge but no diagnoses, the empty result is bound and the heading is left as
                ' set above.
                If dtlastdischarge.Rows.Count > 0 Then
                    Dim ComparingDate As Date
                    Dim dtDiagnosisDischarge As New DataTable
                    _genFun.ConvertToDate(dtlastdischarge.Rows(0).Item("DischargeDate"), ComparingDate, "dd/MM/yyyy")
                    dtDiagnosisDischarge = oDischargeDiagnosis.LoadPrevDischargeDiagnosis(dtlastdischarge.Rows(0)("ip_no"), "", "")

                    If dtDiagnosisDischarge.Rows.Count > 0 Then
                        rptPrevDiagnosis.DataSource = dtDiagnosisDischarge
                        rptPrevDiagnosis.DataBind()
                        RunScript("$('#DivPrevDiag').html('Last Discharge Diagnosis');", True)
                        RunScript("$('.SelButtonDiv').show();", True)
                    Else
                        rptPrevDiagnosis.DataSource = dtDiagnosisDischarge
                        rptPrevDiagnosis.DataBind()
                    End If
                Else
                    rptPrevDiagnosis.DataSource = New DataTable
                    rptPrevDiagnosis.DataBind()
                End If
            End If

        Catch ex As Exception
            Dim oGen As New GenFunction
            oGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

End Class
