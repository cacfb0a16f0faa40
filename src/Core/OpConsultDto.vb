Namespace Cylaza.Sysatro.CAS.Core
    ' The OP consultation that a save is made in.
    Public Class OpConsultDto
        Public Property DoctorCode As String
        Public Property VisitSlNo As String
        Public Property PatientNo As String
        Public Property VisitDate As Date
        Public Property UserCode As String
    End Class
End Namespace
