Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain
    Public Class MRDSettingsBLL
        Public Function GetMRDSettngs() As MRDSettingsDto
            Dim dt = Db.Query("SELECT mrd_view FROM mrd_settings")
            ' Only the first row of mrd_settings is read; an empty table gives MRDView 0.
            Return New MRDSettingsDto With {.MRDView = If(dt.Rows.Count > 0, dt.Rows(0)("mrd_view"), 0)}
        End Function
    End Class
End Namespace
