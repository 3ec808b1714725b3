Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientBLL
        ' The patient's row, found by the patient number alone; the other keys callers pass have no
        ' behaviour. PTAGE is the age in whole years, null without a date of birth.
        Public Function GetPatientById(ByVal PtNo As String, ByVal ParamArray otherKeys() As String) As DataTable
            Return GetDataTable("SELECT *, date_part('year', age(ptd_dob))::int AS ptage FROM patient WHERE ptc_ptno = @ptno",
                                New NpgsqlParameter("ptno", PtNo))
        End Function
    End Class
End Namespace
