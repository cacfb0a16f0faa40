Namespace Cylaza.Sysatro.CAS.Core
    ' One relation row of a family disease.
    Public Class FamilyDiseaseHistoryDto
        Public Property PtNo As String
        Public Property UserCode As String
        ''' <summary>
        ''' The emr_item edn_slno of the disease; SaveDisease writes it to edn_slno.
        ''' </summary>
        Public Property DiseaseSlNo As Integer
        Public Property RelationCode As Integer
        Public Property Remarks As String
        ''' <summary>
        ''' Ages are Integers, so an unset age is 0 and is saved as 0.
        ''' </summary>
        Public Property DiagnosisAge As Integer
        Public Property DeathAge As Integer
    End Class
End Namespace
