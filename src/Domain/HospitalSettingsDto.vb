Namespace Cylaza.Mediware.CAS.Domain
    Public Class HospitalSettingsDto
        ''' <summary>
        ''' The page copies it unchanged into the hidden field hdnAutoDrugSchedule.
        ''' </summary>
        Public Property AutoDrugSchedule As String
    End Class
End Namespace
