Namespace Cylaza.Sysatro.CAS.Domain
    Public Class OpConsultBLL
        ' True while the doctor's consultation of that visit of the patient is open.
        Public Function IsEditable(ByVal visitNo As String, ByVal ptNo As String, ByVal doCode As String) As Boolean
            Return Fill("SELECT 1 FROM op_consult WHERE visit_no = @p0 AND pt_no = @p1 AND do_code = @p2 AND NOT closed", visitNo, ptNo, doCode).Rows.Count > 0
        End Function
    End Class
End Namespace
