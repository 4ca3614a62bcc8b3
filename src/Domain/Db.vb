Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Runs parameterised SQL on the site's PostgreSQL database (connection string "EMR" in web.config).
    ''' Values are passed as name, value pairs: Query("... where pt_no = @pt", "pt", ptNo).
    ''' </summary>
    Friend Class Db
        Public Shared Function Open() As NpgsqlConnection
            Dim con As New NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            con.Open()
            Return con
        End Function

        Public Shared Function Command(ByVal con As NpgsqlConnection, ByVal sql As String, ByVal args() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, con)
            For i As Integer = 0 To args.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
            Next
            Return cmd
        End Function

        Public Shared Function Query(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
            Dim dt As New DataTable
            Using con = Open(), adapter As New NpgsqlDataAdapter(Command(con, sql, args))
                adapter.Fill(dt)
            End Using
            Return dt
        End Function

        Public Shared Function Execute(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
            Using con = Open(), cmd = Command(con, sql, args)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' The columns that every diagnosis list binds, for a diagnosis row d (icd_code, icd_version,
        ''' icd_level, icd_type, pa_code, icd_verify) of the patient joined as pt, with the favourites of doctor @do.
        ''' </summary>
        Public Const DiagnosisColumns As String =
            "d.icd_code AS ""ICD_CODE"", m.icd_desc AS ""ICD_DESC"", COALESCE(NULLIF(d.icd_version, ''), m.icd_version) AS ""ICD_VERSION"", " &
            "d.icd_level AS ""ICD_LEVEL"", d.icd_type AS ""ICD_TYPE"", " &
            "CASE WHEN f.icd_code IS NULL THEN 'N' ELSE 'Y' END AS ""Favourite"", " &
            "CASE WHEN x.icd_code IS NULL THEN 'N' ELSE 'Y' END AS ""IcdExcluded"", " &
            "d.icd_verify AS ""OPC_VERIFY"", d.pa_code AS ""PA_CODE"", p.pac_desc AS ""PAC_DESC"" "

        Public Const DiagnosisJoins As String =
            " JOIN icd_master m ON m.icd_code = d.icd_code" &
            " LEFT JOIN doc_favourite f ON f.do_code = @do AND f.icd_code = d.icd_code" &
            " LEFT JOIN plan_excluded_icd x ON x.plan_code = pt.plan_code AND x.icd_code = d.icd_code" &
            " LEFT JOIN poa_master p ON p.pa_code = d.pa_code "
    End Class
End Namespace
