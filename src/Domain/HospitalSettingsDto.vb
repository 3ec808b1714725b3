Namespace Cylaza.Mediware.CAS.Domain
    Public Class HospitalSettingsDto
        Public Property AutoDrugSChedule As String
    End Class
End Namespace
