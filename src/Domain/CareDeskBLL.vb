Namespace Cylaza.Sysatro.CAS.Domain
    Public Class CareDeskBLL
        ' The latest nurse assessment note of the patient's visit.
        Public Function GetLastNurseNotes(ByVal ptNo As String, ByVal visitNo As String) As DataTable
            Return Fill("SELECT nac_famhistory FROM nurse_assessment WHERE pt_no = @p0 AND visit_no = @p1 ORDER BY nac_slno DESC LIMIT 1", ptNo, visitNo)
        End Function
    End Class
End Namespace
