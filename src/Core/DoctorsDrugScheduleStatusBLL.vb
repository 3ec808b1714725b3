Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    Public Class DoctorsDrugScheduleStatusBLL
        ' One row for each drug schedule of the stay, with its doses counted by state. Nothing says
        ' what the second argument selects, so it has no behaviour.
        Public Function GetDrugScheduledStatusForPatient(ByVal IpNo As String, ByVal flag As String) As DataTable
            Return GetDataTable(
                "SELECT s.*, max(d.givondate) FILTER (WHERE d.drggivn = 'Y') AS completeddate," &
                " count(*) FILTER (WHERE d.drggivn = 'Y') AS givencount," &
                " count(*) FILTER (WHERE d.drggivn = 'R') AS rejectedcount," &
                " count(*) FILTER (WHERE d.drggivn = 'N' AND d.omitted = 'Y') AS omitcount," &
                " count(*) FILTER (WHERE d.drggivn = 'N' AND d.omitted = 'N') AS togivecount" &
                " FROM drug_schedule s LEFT JOIN drug_dose d ON d.pdcslno = s.pdcslno" &
                " WHERE s.ipno = @ipno GROUP BY s.pdcslno ORDER BY s.pdcslno",
                New NpgsqlParameter("ipno", IpNo))
        End Function

        ' The schedule's doses in time order.
        Public Function GetPendingDrugStatus(ByVal IpNo As String, ByVal PdcSlno As String) As DataTable
            Return GetDataTable(
                "SELECT d.givondate, d.drggivn, d.omitted FROM drug_dose d JOIN drug_schedule s ON s.pdcslno = d.pdcslno" &
                " WHERE s.ipno = @ipno AND d.pdcslno = @pdcslno ORDER BY d.givondate",
                New NpgsqlParameter("ipno", IpNo), New NpgsqlParameter("pdcslno", PdcSlno))
        End Function
    End Class
End Namespace
