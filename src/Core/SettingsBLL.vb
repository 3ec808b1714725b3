Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The page reads one setting from this class, and only at the first request, since Page_Load
    ''' skips it on postback.
    ''' </summary>
    Public Class SettingsBLL
        ' The hospital's settings: the one row of hospital_settings.
        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim dto As New HospitalSettingsDto
            ' Only the first row returned is read; with no row Rows(0) throws, and a null value
            ' makes CStr throw.
            dto.AutoDrugSchedule = CStr(GetDataTable("SELECT autodrugschedule FROM hospital_settings").Rows(0)("autodrugschedule"))
            Return dto
        End Function
    End Class
End Namespace
