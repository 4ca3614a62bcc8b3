<%@ Page Language="VB" AutoEventWireup="false" CodeFile="Diagnosis.aspx.vb" Inherits="EMR_Diagnosis" EnableEventValidation="false" %>

<!DOCTYPE HTML PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>Diagnosis</title>

    <script type="text/javascript" src="../jqueryui/js/jquery-1.9.0.js"></script>
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../css/NSStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet"
        type="text/css" />
    <script type="text/javascript">

        function pageLoad(sender, args) {
            if ('<%=HttpUtility.JavaScriptStringEncode(Request("CallFrom"))%>' == "InsuranceDL" && '<%=HttpUtility.JavaScriptStringEncode(Request("BillType"))%>' == "Direct") {
                $('#DivLeftSelection').outerHeight((Height / 2 - 30));
                $('#DivRightSelected').outerHeight((Height / 2 - 105));
            }
            else if ('<%=HttpUtility.JavaScriptStringEncode(Request("CallFrom"))%>' == "InsuranceDL" && '<%=HttpUtility.JavaScriptStringEncode(Request("BillType"))%>' == "TPA") {
                $('#DivLeftSelection').outerHeight((Height / 2 - 30));
                $('#DivRightSelected').outerHeight((Height / 2 - 105));
            } else if ('<%=HttpUtility.JavaScriptStringEncode(Request("CallFrom"))%>' == "MRDDiagnosis") {
                $('#DivLeftSelection').outerHeight((Height / 2 - 30));
                $('#DivRightSelected').outerHeight((Height / 2 - 105));
            }
            else if ('<%=HttpUtility.JavaScriptStringEncode(Request("CallFrom"))%>' == "EclaimDL") {
                $("#DivLeftSelection").css("height", "170px");
                $("#SummaryDiv").css("margin", "auto");
                $("#divFooterTools").css("position", "");

            }
            else if ('<%=HttpUtility.JavaScriptStringEncode(Request("CallFrom"))%>' == "MRDIPFORM") {
                $('#tblMRCVisit tr td').each(function () {
                    $(this).css('width', $('#tblMRCVisit_H td[audi=' + $(this).attr('audi') + ']').css('width'));
                });

                $('#tblMRCVisitDiag tr td').each(function () {
                    $(this).css('width', $('#tblMRCVisit_H td[audi=' + $(this).attr('audi') + ']').css('width'));
                });

                $('.VisitPresHead tr td').each(function () {
                    $(this).css('width', $('#tblMRCVisit_H td[audi=' + $(this).attr('audi') + ']').css('width'));
                });

                $('#RightSummary').niceScroll({ cursorcolor: "#cccc66" });

            }
            if ('<%=HttpUtility.JavaScriptStringEncode(Request("CallFrom"))%>' == "InsuranceDL") {
                    $('.dataTables_scrollBody').css({ "height": '150px' });
                }
                if ('<%=HttpUtility.JavaScriptStringEncode(Request("CallFrom"))%>' == "IPFORM") {
                $(".CurrentDiag").css("display", "block");

            }
        }
    </script>

</head>
<body>
    <form id="Diagnosis" runat="server">
        &nbsp;&nbsp;&nbsp;
    <asp:ScriptManager ID="ScriptManager1" runat="server">
    </asp:ScriptManager>
        <asp:UpdateProgress ID="updateProgress1" runat="server">
            <ProgressTemplate>
                <div class="divLoadStatus" style="top: 40px">
                    Working...Please Wait...
                </div>
            </ProgressTemplate>
        </asp:UpdateProgress>
    <input type="checkbox" name="chkDispAll" id="chkDispAll" checked="checked" runat="server" />
    <div style="overflow-x: hidden; display: block; height: auto; margin-top: 5px; margin-right: 2px;">
        <div>
        <asp:UpdatePanel ID="updPanel1" runat="server" UpdateMode="Conditional">
            <ContentTemplate>
                                <input type="hidden" id="hdnChanged" runat="server" />
                                <input type="hidden" id="hdnDispPrevOtherDiag" runat="server" />
                                <asp:Repeater ID="rptItemSelection" runat="server">
                                    <HeaderTemplate>
                <table class='TblHead' style='width: 98%; padding: 0px; margin: 0px 0px 0px 8px;'>
                    <tr>
                        <th style='width: 5%' align="left" nowrap>#
                        </th>
                         <th style='width: 8%' align="left" nowrap>ICD Code
                        </th>
                        <%If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then%>
                                                    <th style='width: 42%;' align="left" >Diagnosis Name </th>
                                                 <%Else%>
                                                    <th style='width: 59%;' align="left" >Diagnosis Name </th>
                                                 <%End If%>
                        <th style="width: 2%; text-align: center;">Files </th>
                        <th style='width: 2%; text-align: center;' nowrap>Preferences
                        </th>
                        <%If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then%>
                                                    <th style="width: 8%;"  align="left" >POA
                                                    </th>
                                                    <%End If%>
                        <%If hdnverify.Value = "1" Then%>
                                                    <th style='width: 15%' id="thverify" align="left">Verify
                                                    </th>
                                                    <%End If%>
                        <th style='width: 4%; text-align: center;'>Select
                        </th>
                    </tr>
                                    </HeaderTemplate>
                                    <ItemTemplate>
                                        <tr class="TableData">
                                            <td align="center">
                                                <%#Container.ItemIndex + 1%>
                                            </td>
                                            <td>
                                                <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_DESC")))%>
                                            </td>
                                            <td>
                                                <img class="Favourites" id="imgFav" style='float: right; cursor: pointer;' runat="server"
                                                    data-icdcode='<%#Container.DataItem("ICD_CODE")%>'
                                                    data-ver='<%#Container.DataItem("ICD_VERSION")%>'
                                                    data-fav='<%# IIf(Container.DataItem("Favourite") = "Y", "1", "0")%>'
                                                    src='<%# IIf(Container.DataItem("Favourite") = "Y", "../Img/AddFavorite.png", "../Img/NotInFavorite.png")%>'
                                                    title='<%# IIf(Container.DataItem("Favourite") = "Y", "Click to Remove from favourites", "Click to Add to favourites")%>' />
                                                <%#IIf(Container.DataItem("IcdExcluded") = "Y", "<img src='../Img/minus.png' style='float:right' title='Excluded ICD'>", "")%>
                                                <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_CODE")))%>
                                            </td>
                                            <td>
                                                
                                                <select name="cmbLevel" id="cmbLevel" style="width: 98%" runat="server">
                                                    <option value="1">Principal</option>
                                                    <option value="2">Secondary</option>
                                                </select>
                                            </td>
                                            <td>
                                                
                                                <select name="cmbType" id="cmbType" style="width: 98%" runat="server">
                                                    <option value="1">Provisional</option>
                                                    <option value="2">Final</option>
                                                </select>
                                            </td>

                                            <%If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then%>
                                            <td>
                                                <input type="text" name="txtPOA" autocomplete="off" placeholder="POA..." id="txtPOA" style="width: 85%" class="txtPOA" runat="server"
                                                    value='<%#IIf(IsDBNull(Container.DataItem("PAC_DESCALL")), IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE") & "- " & Container.DataItem("PAC_DESC").ToString.Substring(0, IIf(Container.DataItem("PAC_DESC").ToString.IndexOf(" ") > 0, Container.DataItem("PAC_DESC").ToString.IndexOf(" "), Container.DataItem("PAC_DESC").ToString.Length)), ""), Container.DataItem("PAC_DESCALL"))%>' />
                                                <input type="hidden" name="hdntxtPOA" id="hdntxtPOA" runat="server" value='<%#Container.DataItem("PAC_DESC")%>' />
                                                <input type="hidden" name="hdnPACode" id="hdnPACode" runat="server" value='<%#Container.DataItem("PA_CODE")%>' />
                                            </td>
                                            <%End If%>
                                            <%If hdnverify.Value = "1" Then%>
                                            <td id="tdverify">
                                                <input type="checkbox" id="Chkverify" runat="server" checked='<%#IIf(Container.DataItem("OPC_VERIFY") = "Y", True, False)%>' />
                                            </td>
                                            <%End If%>
                                            <td style="text-align:center;">
                                                <input type="hidden" id="txtDiagnosis" runat="server" value='<%#Container.DataItem("ICD_DESC")%>' />
                                                <input type="hidden" id="txtICD" runat="server" value='<%#Container.DataItem("ICD_CODE")%>' />
                                                <input type="hidden" id="txtLevel" runat="server" value='<%#Container.DataItem("ICD_LEVEL")%>' />
                                                <input type="hidden" id="txtType" runat="server" value='<%#Container.DataItem("ICD_TYPE")%>' />
                                                <input type="hidden" id="txtIcdVersion" runat="server" value='<%#Container.DataItem("ICD_VERSION")%>' />
                                                <input type="hidden" id="hdnICDExcluded" runat="server" value='<%#Container.DataItem("IcdExcluded")%>' />
                                                
                                                <asp:ImageButton ID="imgDelete" Style="padding: 0px; " CssClass="NewButton MrdRights MRdel"
                                                    ImageUrl="../Img/boxclose.png" ToolTip="Delete Row" CommandName="DeleteRow"
                                                    runat="server" CommandArgument='<%#Container.DataItem("ICD_CODE")%>' />
                                            </td>
                                        </tr>
                                    </ItemTemplate>
                                    <FooterTemplate>
                                        <tr class="TableData">
                                            <td></td>
                                            <td>
                                                <input type="text" name="txtDiagnosis" autocomplete="off" placeholder="Search ICD Description..." id="txtDiagnosis" style="width: 96%" class="Mandatory MrdRights MRtxtICD" pasteable="" runat="server" />
                                                <input type="hidden" id="txtIcdVersion" runat="server" />
                                            </td>
                                            <td>
                                                <input type="text" name="txtICD" id="txtICD" autocomplete="off" style="width:90%;" class="Mandatory MrdRights MRtxtICD" pasteable="" runat="server" />
                                            </td>
                                            <td>
                                                <select name="cmbLevel" id="cmbLevel" class="MROpt" style="width: 98%" runat="server">
                                                    <option value="Principal">Principal</option>
                                                    <option value="Secondary">Secondary</option>
                                                </select>
                                            </td>
                                            <td>
                                                <select name="cmbType" id="cmbType" class="MROpt" style="width: 98%" runat="server">
                                                    <option value="Provisional">Provisional</option>
                                                    <option value="Final">Final</option>
                                                </select>
                                                <input type="hidden" id="hidDiagnosis" value="" runat="server" />
                                                <input type="hidden" id="hidICD" value="" runat="server" />
                                            </td>

                                            <%If Request("CallFrom") = "InsuranceDL" Or Request("CallFrom") = "EclaimDL" Then%>
                                            <td style="text-align: left;">
                                                <input type="text" class="txtPOA" name="txtPOA" autocomplete="off" placeholder="POA..." id="txtPOA"
                                                    style="width: 85%" runat="server" />
                                                <input type="hidden" id="hdnPACode" runat="server" />
                                                <input type="hidden" id="hdntxtPOA" runat="server" />
                                            </td>
                                            <%End If%>
                                            <%If hdnverify.Value = "1" Then%>
                                            <td  id="tdverify">
                                                <input type="checkbox" id="Chkverify" runat="server" />
                                            </td>
                                            <%End If%>
                                            <td style="text-align:center;">
                                                <asp:ImageButton ImageUrl="../Img/OK.png" Style="padding: 2px; margin-top: 3px" CommandName="AddRow"
                                                    CssClass="NewButton MrdRights MRadd" ID="imgAdd" runat="server" ToolTip="Add Item" />
                                            </td>
                                        </tr>
                                        </table>
                                    </FooterTemplate>
                                </asp:Repeater>
                                <input type="hidden" id="hidDiagCount" value="0" runat="server" />
                                <input type="hidden" id="hidOtherDiagExist" value="N" runat="server" />
                                <input type="button" id="btnAddExcludedMeds" style="display: none" runat="server" />
                                <input type="hidden" id="hdnExclueICDVerified" runat="server" />
            </ContentTemplate>
            <Triggers>
                <asp:AsyncPostBackTrigger ControlID="btnRepeatSelected" EventName="ServerClick" />
                <asp:AsyncPostBackTrigger ControlID="btnRepeatAll" EventName="ServerClick" />
                <asp:AsyncPostBackTrigger ControlID="btSave" EventName="Click" />
                <asp:AsyncPostBackTrigger ControlID="btSelect" EventName="ServerClick" />
            </Triggers>
        </asp:UpdatePanel>
                    </div>
                </div>
                <input type="hidden" id="hdnverify" value="0" runat="server" />

                <div id="DivInsOption" style="float: left; padding: 7px; color: white; width: 99%; background-color: rgb(92, 97, 99); margin-top: 4px; cursor: pointer; display: none; margin-bottom: -5px;" runat="server">
                    Previous Diagnosis<img id="imgPrevDiag" alt="" src="../img/down.png" style="margin-left: 5px; margin-bottom: 1px; width: 10px; height: 5px;" class="Img180" />
                </div>
        <div style="float: right; margin-right: 0px; margin-top: 6px">
            <button type="button" class="NewButton MrdRights MRrptbtn" id="btnDsDiag" style="font-weight: 100; margin-top: 2px; line-height: 11px;" runat="server">
                                            Discharge Diagnosis</button> 
                                        <button type="button" class="NewButton MrdRights MRrptbtn SelButtonDiv" id="btnRepeatSelected" style="font-weight: 100; margin-top: 2px; line-height: 11px;" runat="server">
                                            Repeat Selected</button>
                                        <button type="button" class="NewButton MrdRights MRrptbtn SelButtonDiv" id="btnRepeatAll" style="font-weight: 100; margin-top: 2px; line-height: 11px;" runat="server">
                                            Repeat All</button>
        </div>
        <div id="SummaryDiv" style="width: 99%; height: 210px; min-height: 210px; margin: auto">
            <asp:UpdatePanel ID="UpdatePanel2" runat="server" UpdateMode="Conditional">
                <ContentTemplate>
                                <asp:Repeater ID="rptPrevDiagnosis" runat="server">
                                    <HeaderTemplate>
                                                <%If Request("BillType") = "Direct" Then%>
                                                <th style='width: 15%;' align="left" style="display:none;">Doctor              
                                                </th>
                                                <%Else%>
                                                <th  style='width: 15%;' align="left">Doctor
                                                </th>
                                                <%End If%>
                                                <%If Request("CallFrom") = "InsuranceDL" Then%>
                                                <th style='width: 8%;' align="left" >POA
                                                </th>
                                                <%End If%>
                                    </HeaderTemplate>
                                    <ItemTemplate>
                                        <tr class="TableData">
                                            <td align="center">
                                                <%#Container.ItemIndex + 1%>
                                            </td>
                                            <td nowrap>
                                                <%#DirectCast(Container.DataItem("VSD_DATE"), DateTime).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)%>
                                            </td>

                                              
                                            <%If Request("BillType") = "Direct" Then%> 
                                            <td nowrap style="display:none;">
                                                <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("DoctorName")))%>                          
                                            </td>
                                            <%Else%>
                                            <td >
                                                <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("DoctorName")))%>
                                            </td>
                                            <%End If%>
                                            

                                            <td>
                                                <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_DESC")))%>
                                            </td>
                                            <td>
                                                <img class="Favourites" id="imgFav" style='float: right; cursor: pointer;' runat="server"
                                                    data-icdcode='<%#Container.DataItem("ICD_CODE")%>'
                                                    data-ver='<%#Container.DataItem("ICD_VERSION")%>'
                                                    data-fav='<%# IIf(Container.DataItem("Favourite") = "Y", "1", "0")%>'
                                                    src='<%# IIf(Container.DataItem("Favourite") = "Y", "../Img/AddFavorite.png", "../Img/NotInFavorite.png")%>'
                                                    title='<%# IIf(Container.DataItem("Favourite") = "Y", "Click to Remove from favourites", "Click to Add to favourites")%>' />
                                                <%#IIf(Container.DataItem("IcdExcluded") = "Y", "<img src='../Img/minus.png' style='float:right' title='Excluded ICD'>", "")%>
                                                <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_CODE")))%>
                                            </td>
                                            <td>
                                                <%#IIf(Container.DataItem("ICD_LEVEL") = 1, "Principal", "Secondary")%>
                                            </td>
                                            <td>
                                                <%#IIf(Container.DataItem("ICD_TYPE") = 1, "Provisional", "Final")%>
                                            </td>
                                            <%If Request("CallFrom") = "InsuranceDL" Then%>
                                            <td>
                                                

                                                <input type="text" style="border: none" readonly="readonly" id="txtPADESCALL" runat="server"
                                                    value='<%#IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE") & "- " & Container.DataItem("PAC_DESC").ToString.Substring(0, IIf(Container.DataItem("PAC_DESC").ToString.IndexOf(" ") > 0, Container.DataItem("PAC_DESC").ToString.IndexOf(" "), Container.DataItem("PAC_DESC").ToString.Length)), "")%>' />
                                                <input type="hidden" id="hdnPADESC" runat="server" value='<%#IIf(Not IsDBNull(Container.DataItem("PAC_DESC")), Container.DataItem("PAC_DESC"), "")%>' />
                                                <input type="hidden" id="hdnPACODE" runat="server" value='<%#IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE"), "")%>' />
                                            </td>
                                            <%End If%>
                                            <td align="right">
                                                <input type="hidden" id="txtDiagnosis" runat="server" value='<%#Container.DataItem("ICD_DESC")%>' />
                                                <input type="hidden" id="txtICD" runat="server" value='<%#Container.DataItem("ICD_CODE")%>' />
                                                <input type="hidden" id="txtLevel" runat="server" value='<%#Container.DataItem("ICD_LEVEL")%>' />
                                                <input type="hidden" id="txtType" runat="server" value='<%#Container.DataItem("ICD_TYPE")%>' />
                                                <input type="hidden" id="txtIcdVersion" runat="server" value='<%#Container.DataItem("ICD_VERSION")%>' />
                                                <input type="hidden" id="txtPA_CODE" runat="server" value='<%#Container.DataItem("PA_CODE")%>' />
                                            </td>
                                            <td>
                                                <input type="checkbox" id="chkSelect" runat="server" />
                                            </td>
                                        </tr>
                                    </ItemTemplate>
                                    <FooterTemplate>
                                        </table>
                                    </FooterTemplate>
                                </asp:Repeater>
                            </ContentTemplate>
                <Triggers>
                    <asp:AsyncPostBackTrigger ControlID="btSave" EventName="Click" />
                    <asp:AsyncPostBackTrigger ControlID="btnDsDiag" EventName="ServerClick" />
                </Triggers>
            </asp:UpdatePanel>
            <div id="DivTemp" class="LGShadow LGBorder" style="position: absolute;width: 40%; display: none;" runat="server">
                                    <h4 style='margin-top: 8px;'>Template Selection</h4>
                                </div>
             
            <div style="margin-left:0px; padding-left:5px; margin-top:5px; clear:both; height:50px; min-height:20px;" id="DiagnosisTemplateDisp">
                <div style="float: left; display: block; width: 100%; vertical-align: top; margin-top: 0px;
                    margin-bottom: 5px;">
                    <textarea name="txtOtherDiagnosis" maxlength="3990" rows="3" id="txtOtherDiagnosis" class="MrdRights"
                        style="width: 100%; height: 48px; max-height: 48px;resize: none;" runat="server"></textarea>
                </div>
                <div id="DivSaveComplaints" style="float: right; margin-right: 10px;" runat="server">
                        <input type="checkbox" name="chkSaveComplaints" id="chkSaveComplaints" title="Save Complaints" runat="server" />
                        <label for="chkSaveComplaints" runat="server"><b>Save Complaints</b></label>
                        <input type="hidden" id="hdnChkSaveComplaints" value="0" runat="server" />
                    </div>
                <div style="float: right; width: 99.5%; margin-right: 3px; margin-left: 6px;">
                    <textarea name="txtComplaintsEntry" rows="3" id="txtComplaintsEntry" maxlength="2000"
                        style="width: 99.5%; height: 55px; max-width: 1120px; max-height: 65px; margin-left: 5px;" runat="server"></textarea>
                </div>
            </div>
            
        </div>
        <div id="DivFollowupDiagnosis" class="LGBorder LGShadow Popup" style="display: none;" runat="server">
            <asp:UpdateProgress ID="UpdateProgress2" runat="server">
                <ProgressTemplate>
                    <div class="divNormalMessage">
                        Processing.. Please Wait...
                    </div>
                </ProgressTemplate>
            </asp:UpdateProgress>
            <div id="divmessg" class="divNormalMessage" style="display: none">
            </div>
            
            <asp:Repeater ID="rptfollowup" runat="server">
            <HeaderTemplate>
               <table class='TblHead' style='width: 95%;'>
                        <tr>
                            <th style='width: 5%;' align="center" nowrap>#
                            </th>
                            <th style='width: 8%' align="left" nowrap>Date
                            </th>
                            <th style='width: 20%' align="left" nowrap>Doctor Name
                            </th>
                            <th style='width: 20%' align="left" nowrap>Diagnosis
                            </th>
                            <%If Request("CallFrom") = "InsuranceDL" Then%>
                            <th style='width: 8%' align="left" nowrap>POA
                            </th>
                            <%End If%>
                            <th align="center" nowrap>&nbsp;
                            </th>
                            <th align="center" nowrap>&nbsp;
                            </th>
                        </tr>
                </HeaderTemplate>
                <ItemTemplate>
                    <tr class="TableData">
                        <td nowrap align="center">
                            <%#Container.ItemIndex + 1%>
                        </td>
                        <td nowrap>
                            <%#DirectCast(Container.DataItem("VSD_DATE"), DateTime).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)%>
                        </td>
                        <td nowrap>
                            <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("DoctorName")))%>
                        </td>
                        <td>
                            <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_DESC")))%>
                        </td>
                        <td nowrap>
                            <img class="Favourites" id="imgFav" style='float: right; cursor: pointer;' runat="server"
                                data-icdcode='<%#Container.DataItem("ICD_CODE")%>'
                                data-ver='<%#Container.DataItem("ICD_VERSION")%>'
                                data-fav='<%# IIf(Container.DataItem("Favourite") = "Y", "1", "0")%>'
                                src='<%# IIf(Container.DataItem("Favourite") = "Y", "../Img/AddFavorite.png", "../Img/NotInFavorite.png")%>'
                                title='<%# IIf(Container.DataItem("Favourite") = "Y", "Click to Remove from favourites", "Click to Add to favourites")%>' />
                            <%#IIf(Container.DataItem("IcdExcluded") = "Y", "<img src='../Img/minus.png' style='float:right' title='Excluded ICD'>", "")%>
                            <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("ICD_CODE")))%>
                        </td>
                        <td nowrap>
                            <%#IIf(Container.DataItem("ICD_LEVEL") = 1, "Principal", "Secondary")%>
                        </td>
                        <td nowrap>
                            <%#IIf(Container.DataItem("ICD_TYPE") = 1, "Provisional", "Final")%>
                        </td>
                        <%If Request("CallFrom") = "InsuranceDL" Then%>
                        <td nowrap>
                            

                            <input type="text" style="border: none" readonly="readonly" id="txtPADESCALL" runat="server"
                                value='<%#IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE") & "- " & Container.DataItem("PAC_DESC").ToString.Substring(0, IIf(Container.DataItem("PAC_DESC").ToString.IndexOf(" ") > 0, Container.DataItem("PAC_DESC").ToString.IndexOf(" "), Container.DataItem("PAC_DESC").ToString.Length)), "")%>' />
                            <input type="hidden" id="hdnPADESC" runat="server" value='<%#IIf(Not IsDBNull(Container.DataItem("PAC_DESC")), Container.DataItem("PAC_DESC"), "")%>' />
                            <input type="hidden" id="hdnPACODE" runat="server" value='<%#IIf(Not IsDBNull(Container.DataItem("PA_CODE")), Container.DataItem("PA_CODE"), "")%>' />
                        </td>
                        <%End If%>
                        <td align="right" nowrap>
                            <input type="hidden" id="txtDiagnosis" runat="server" value='<%#Container.DataItem("ICD_DESC")%>' />
                            <input type="hidden" id="txtICD" runat="server" value='<%#Container.DataItem("ICD_CODE")%>' />
                            <input type="hidden" id="txtLevel" runat="server" value='<%#Container.DataItem("ICD_LEVEL")%>' />
                            <input type="hidden" id="txtType" runat="server" value='<%#Container.DataItem("ICD_TYPE")%>' />
                            <input type="hidden" id="txtIcdVersion" runat="server" value='<%#Container.DataItem("ICD_VERSION")%>' />
                            <input type="hidden" id="txtPA_CODE" runat="server" value='<%#Container.DataItem("PA_CODE")%>' />
                        </td>
                        <td nowrap>
                            <input type="checkbox" id="chkSelect" runat="server" />
                        </td>
                    </tr>
                </ItemTemplate>
                <FooterTemplate>
                    </table>
                </FooterTemplate>
            </asp:Repeater>

            <%--Previous Other Diagnosis Modal Popup--%>
            <div id="divPrevOtherDiag" class="LGBorder LGShadow Popup" style="display: none;" runat="server">
            <asp:Repeater ID="rptPrevOtherDiag" runat="server">
                <HeaderTemplate>
                    <table class='TblHead' style='width: 98%;'>
                        <tr>
                            <th style='width: 5%;' align="center" nowrap>#
                            </th>
                            <th style='width: 8%' align="left" nowrap>Date
                            </th>
                            <th style='width: 20%' align="left" nowrap>Doctor Name
                            </th>
                            <th style='width: 28%' align="left" nowrap>Diagnosis
                            </th>
                            <th align="center" nowrap>&nbsp;
                            </th>
                        </tr>
                </HeaderTemplate>
                <ItemTemplate>
                    <tr class="TableData">
                        <td nowrap align="center">
                            <%#Container.ItemIndex + 1%>
                        </td>
                        <td nowrap>
                            <%#DirectCast(Container.DataItem("VSD_DATE"), DateTime).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)%>
                        </td>
                        <td nowrap>
                            <%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("DOC_NAME")))%>
                        </td>
                        <td style="white-space: pre-wrap;"><%#HttpUtility.HtmlEncode(Convert.ToString(Container.DataItem("OPC_DIAGN")))%></td>                        
                        <td nowrap>
                            <input type="hidden" id="hdnPrevOtherDiag" runat="server" value='<%#Container.DataItem("OPC_DIAGN")%>' />
                            <input type="checkbox" id="chkSelect" runat="server" />
                        </td>
                    </tr>
                </ItemTemplate>
                <FooterTemplate>
                    </table>
                </FooterTemplate>
            </asp:Repeater>
            </div>
            <div>
                <input type="button" id="btSelect" value="OK" class="ui-button ui-widget ui-state-default ui-corner-all ui-button-text-only"
                    style="padding: 0.4em 1em;" runat="server" />
                <input type="button" id="btncancel" value="Cancel" class="ui-button ui-widget ui-state-default ui-corner-all ui-button-text-only" runat="server" />
            </div>
            
        </div>
        <div id="divFooterTools" class="LGBorder LGShadow" style="position: fixed; bottom: -8px; left: 0px; background-color: #f1f1f1; width: 100%; padding: 10px; text-align: right;box-sizing: border-box;">
             <%If Request("CallFrom") <> "InsuranceDL" Then%>
                    <label for="chkSaveOtherDiagnosis">
                        <input type="checkbox" title="Previous Other Diagnosis" name="chkSaveOtherDiagnosis"
                            id="chkSaveOtherDiagnosis">
                        <b>Other Diagnosis</b>
                    </label>
                    <input type="checkbox" name="chkSaveDiagnosis" value=""   id="chkSaveDiagnosis"/>
                        <label for="chkSaveDiagnosis">
                            <b id="spanTitleLabel">Save Diagnosis</b>
                        </label>
         <%End If%>
        <asp:Button ID="btSave" runat="server" CssClass="NewButton MrdRights" Text="Save & Continue [Alt+S]"
            Style="min-width: 90px;height:30px;" UseSubmitBehavior="false" />
        </div>
    </form>
</body>
</html>
