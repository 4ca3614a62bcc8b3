Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>Medical records settings.</summary>
    Public Class MRDSettingsDto
        ''' <summary>How many days before the visit the previous diagnoses reach in MRD coding.</summary>
        Public Property MRDView As Integer
    End Class
End Namespace
