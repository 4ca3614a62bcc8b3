Imports Npgsql

''' <summary>Rows that a test makes for itself in the site's database, under names no other test uses.</summary>
Public Module TestData
    ''' <summary>
    ''' Arguments come as name/value pairs, and a Nothing value is sent as DBNull; the loop bound
    ''' skips an odd trailing argument, and ExecuteScalar returns the first column of the first row.
    ''' </summary>
    Public Function Execute(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        ' Each call opens its own connection from the EMR connection string in the configuration
        ' file.
        Using con As New NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            con.Open()
            Using cmd As New NpgsqlCommand(sql, con)
                For i As Integer = 0 To args.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A new visit of the patient with the doctor, not yet consulted; returns its number.</summary>
    Public Function NewVisit(ByVal ptNo As String, ByVal doCode As String, ByVal visitDate As Date, Optional ByVal freeVisit As String = "N") As String
        ' "T" plus 12 hex digits of a new Guid gives a 13-character number that no other test
        ' uses.
        Dim visitNo = "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
        ' The visit starts with status 'W', and free_visit defaults to "N" unless the caller
        ' passes another value.
        Execute("INSERT INTO visit (visit_no, pt_no, do_code, visit_date, free_visit, vsc_status) VALUES (@v, @pt, @do, @date, @free, 'W')",
                "v", visitNo, "pt", ptNo, "do", doCode, "date", visitDate, "free", freeVisit)
        Return visitNo
    End Function

    ''' <summary>
    ''' Only the code, level, type, POA and verify flag vary; the ICD version, verifier, verify
    ''' date, doctor, user and hospital codes are fixed.
    ''' </summary>
    Public Function Diagnosis(ByVal icd As String, ByVal level As Integer, ByVal type As Integer, Optional ByVal poa As String = "", Optional ByVal verify As String = "N") As DiagnosisDto
        Return New DiagnosisDto With {.ICD_Code = icd, .ICD_Version = "ICD10", .Level = level, .Type = type, .PA_CODE = poa, .ICD_Verify = verify,
                                      .verifyuscode = "U01", .verifydate = New Date(2026, 12, 15), .Do_Code = "D001", .UserCode = "U01", .MultiHospitalCode = "H01"}
    End Function
End Module
