Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Insurance-link settings.</summary>
    Public Class DiagnoLinkBLL
        ''' <summary>INC_DIAGMANDATORY: "Y" when a principal diagnosis is required in the insurance modes.</summary>
        Public Function GetICDMandatoryDL() As DataTable
            Return Db.Query("SELECT inc_diagmandatory AS ""INC_DIAGMANDATORY"" FROM ins_link_settings")
        End Function
    End Class

    Public Class CareDeskBLL
        ''' <summary>"Y" for a free follow-up visit, else "N".</summary>
        Public Function LoadFreeVisitStatus(ByVal visitNo As String, ByVal doCode As String) As String
            Dim dt = Db.Query("SELECT free_visit FROM visit WHERE visit_no = @visit AND do_code = @do", "visit", visitNo, "do", doCode)
            Return If(dt.Rows.Count > 0 AndAlso dt.Rows(0)("free_visit") = "Y", "Y", "N")
        End Function
    End Class

    Public Class EMRItemBLL
        Public Function GetEMRDiagnosisComplaints(ByVal opnKey As String) As DataTable
            Return Db.Query("SELECT complaints AS ""COMPLAINTS"" FROM emr_complaints WHERE opn_key = @key", "key", CLng(opnKey))
        End Function
    End Class

    ''' <summary>Present-on-admission codes.</summary>
    Public Class POAMasterBLL
        ''' <summary>The POA of that code whose description starts with the word (as the box shows "CODE- FirstWord").</summary>
        Public Function POARetrieveAsDt(ByVal paCode As String, ByVal descWord As String) As DataTable
            Return Db.Query("SELECT pa_code AS ""PA_CODE"", pac_desc AS ""PAC_DESC"" FROM poa_master WHERE pa_code = @code AND pac_desc ILIKE @word || '%'",
                            "code", paCode, "word", descWord)
        End Function

        Public Function GetPOAByPACODE(ByVal paCode As String) As DataTable
            Return Db.Query("SELECT pa_code AS ""PA_CODE"", pac_desc AS ""PAC_DESC"" FROM poa_master WHERE pa_code = @code", "code", paCode)
        End Function
    End Class

    Public Class IpDiagnosisBLL
        ''' <summary>The doctor's favourite row for the ICD code, none when it is not a favourite.</summary>
        Public Function GetDocFavoriteDiagnosis(ByVal doCode As String, ByVal icdCode As String, ByVal icdDesc As String) As DataTable
            Return Db.Query("SELECT do_code AS ""DO_CODE"", icd_code AS ""ICD_CODE"" FROM doc_favourite WHERE do_code = @do AND icd_code = @icd", "do", doCode, "icd", icdCode)
        End Function
    End Class

    ''' <summary>A user's medical-records rights.</summary>
    Public Class MRDBLL
        Public Function CheckMRDRights(ByVal hoCode As String, ByVal userCode As String, ByVal moduleName As String, ByVal menuId As String) As DataTable
            Return Db.Query("SELECT nadd AS ""NADD"", nedit AS ""NEDIT"", ndelete AS ""NDELETE"" FROM mrd_rights" &
                            " WHERE ho_code = @ho AND user_code = @user AND module = @module AND menu_id = @menu",
                            "ho", hoCode, "user", userCode, "module", moduleName, "menu", If(menuId, ""))
        End Function
    End Class

    Public Class MenuBLL
        ''' <summary>The user's menu rights in the module, CMENU_UNIQUEID each.</summary>
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String, ByVal moduleName As String,
                                        ByVal menuType As String, ByVal menuLevel As String) As DataTable
            Return Db.Query("SELECT cmenu_uniqueid AS ""CMENU_UNIQUEID"" FROM user_menu WHERE ho_code = @ho AND user_code = @user AND module = @module",
                            "ho", hoCode, "user", userCode, "module", moduleName)
        End Function
    End Class
End Namespace
