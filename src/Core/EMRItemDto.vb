Namespace Cylaza.Sysatro.CAS.Core
    Public Class EMRItemDto
        Public Enum EMRItemType
            ''' <summary>
            ''' Family-history items are stored with edn_itemtype 3 in emr_item.
            ''' </summary>
            FamilyHistory = 3
        End Enum
    End Class
End Namespace
