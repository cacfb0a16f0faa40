Namespace Cylaza.Sysatro.CAS.Domain
    Public Class EMRItemBLL
        ''' <summary>
        ''' Returns every item of the given type as edn_slno and edc_desc, sorted by description;
        ''' only itemType reaches the query.
        ''' </summary>
        Public Function GetEmrItems(ByVal itemType As Integer, ByVal description As String, ByVal departmentCode As String, ByVal status As String) As DataTable
            Return Fill("SELECT edn_slno, edc_desc FROM emr_item WHERE edn_itemtype = @p0 ORDER BY edc_desc", itemType)
        End Function

        Public Function GetEmrFavouriteItems(ByVal itemType As Integer, ByVal doCode As String, ByVal description As String, ByVal status As String) As DataTable
            ' The join keeps only items that doCode has in emr_favourite, so other doctors'
            ' favourites and other item types drop out.
            Return Fill("SELECT i.edn_slno, i.edc_desc FROM emr_item i JOIN emr_favourite f ON f.edn_slno = i.edn_slno WHERE i.edn_itemtype = @p0 AND f.do_code = @p1 ORDER BY i.edc_desc", itemType, doCode)
        End Function
    End Class
End Namespace
