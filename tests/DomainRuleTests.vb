Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports Xunit

' The rules of the Domain classes that the page's jobs rest on, against the real database.
Public Class DomainRuleTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own patient and doctor keys
    ''' and sees only its own rows.
    ''' </summary>
    Private ReadOnly bll As New FamilyHistoryBLL
    Private ReadOnly ptNo As String = Unique("P")
    Private ReadOnly doCode As String = Unique("D")

    Private Function Row(ByVal item As Integer, ByVal relation As Integer) As FamilyDiseaseHistoryDto
        ' Remarks and ages stay unset, so they are saved as NULL and 0.
        Return New FamilyDiseaseHistoryDto With {.PtNo = ptNo, .DiseaseSlNo = item, .RelationCode = relation, .UserCode = "U1"}
    End Function

    Private Function Consult() As OpConsultDto
        Return New OpConsultDto With {.PatientNo = ptNo, .DoctorCode = doCode, .VisitSlNo = "V1", .VisitDate = #12/15/2026#}
    End Function

    <Fact>
    Public Sub CreateThenSaveRoundTripThroughLoadFamilyHistory()
        ' Create records the father as deceased and one deceased brother; the next Save omits
        ' both, so the check below expects the brother count back as 0.
        Assert.True(bll.Create(New FamilyHistoryDto With {.PtNo = ptNo, .MothersLiveDiceaseStatus = "L", .FathersLiveDiceaseStatus = "D", .FathersDiceasedReason = "Stroke", .NumberOfDiceasedBros = 1}))
        Assert.True(bll.Save(New FamilyHistoryDto With {.PtNo = ptNo, .MothersLiveDiceaseStatus = "D", .MothersDiceasedReason = "Cancer", .FathersLiveDiceaseStatus = "L", .NumberOfLivingSrs = 2}))
        Dim saved As DataRow = bll.LoadFamilyHistory(ptNo).Rows(0)
        Assert.Equal("D Cancer L 2 0", String.Join(" ", saved("MOTHERSLIVEDICEASESTATUS"), saved("MOTHERSDICEASEDREASON"), saved("FATHERSLIVEDICEASESTATUS"), saved("NUMBEROFLIVINGSRS"), saved("NUMBEROFDICEASEDBROS")))
        ' An unknown patient yields zero rows rather than an error.
        Assert.Equal(0, bll.LoadFamilyHistory(Unique("P")).Rows.Count)
    End Sub

    <Fact>
    Public Sub SaveDiseaseReplacesTheRowsAndDetailNumbersThem()
        Dim first As Integer = NewItem(Unique("A")), second As Integer = NewItem(Unique("B"))
        Assert.True(bll.SaveDisease(New List(Of FamilyDiseaseHistoryDto) From {Row(first, 1), Row(first, 2)}, Consult()))
        ' The second save replaces the first: the two earlier rows go, and three new rows are
        ' written with the second disease first.
        Assert.True(bll.SaveDisease(New List(Of FamilyDiseaseHistoryDto) From {Row(second, 3), Row(first, 4), Row(first, 1)}, Consult()))
        ' The second disease comes first because it holds the lowest fd_slno after the replace.
        Assert.Equal({second, first}, bll.LoadFamilyDiseaseHistory(ptNo).AsEnumerable().Select(Function(r) CInt(r("EDN_SLNO"))))
        Dim detail As DataTable = bll.LoadFamilyDiseaseHistoryDetl(ptNo, first)
        ' Only the first disease's rows come back, relations 4 then 1, numbered 1 and 2; rowNo
        ' finds the rowno column because DataRow lookup ignores case.
        Assert.Equal({"4 1", "1 2"}, detail.AsEnumerable().Select(Function(r) r("RE_CODE") & " " & r("rowNo")))
    End Sub

    <Fact>
    Public Sub DeleteDiseaseDeletesThePatientsRows()
        bll.SaveDisease(New List(Of FamilyDiseaseHistoryDto) From {Row(NewItem(Unique("A")), 1)}, Consult())
        bll.DeleteDisease(ptNo)
        Assert.Equal(0, bll.LoadFamilyDiseaseHistory(ptNo).Rows.Count)
    End Sub

    <Fact>
    Public Sub FavouritesAreTheDoctorsOwnOfThatType()
        Dim own As String = Unique("Own")
        NewItem(own, doCode)
        ' This item has the same doctor but item type 2, which the favourites query must drop.
        NewItem(Unique("OtherType"), doCode, 2)
        ' A family-history item that only another doctor has as a favourite.
        NewItem(Unique("OtherDoctor"), Unique("D"))
        Dim items As DataTable = New EMRItemBLL().GetEmrFavouriteItems(EMRItemDto.EMRItemType.FamilyHistory, doCode, "", "")
        Assert.Equal({own}, items.AsEnumerable().Select(Function(r) CStr(r("EDC_DESC"))))
    End Sub

    <Fact>
    Public Sub IsEditableOnlyWhileTheDoctorsConsultationIsOpen()
        ' Values are positional (visit, patient, doctor, closed flag), with V1 open and V2 closed.
        Exec("INSERT INTO op_consult VALUES ('V1', @p0, @p1, false), ('V2', @p0, @p1, true)", ptNo, doCode)
        Dim consult As New OpConsultBLL
        Assert.True(consult.IsEditable("V1", ptNo, doCode))
        Assert.False(consult.IsEditable("V2", ptNo, doCode))
        ' The open visit under another doctor is not editable.
        Assert.False(consult.IsEditable("V1", ptNo, Unique("D")))
    End Sub

    <Fact>
    Public Sub GetLastNurseNotesTakesTheVisitsLatestNote()
        ' The test relies on the later insert getting the higher nac_slno, which GetLastNurseNotes
        ' sorts descending.
        Exec("INSERT INTO nurse_assessment (pt_no, visit_no, nac_famhistory) VALUES (@p0, 'V1', 'older'), (@p0, 'V1', 'latest'), (@p0, 'V2', 'other visit')", ptNo)
        Dim notes As DataTable = New CareDeskBLL().GetLastNurseNotes(ptNo, "V1")
        ' Single also confirms that LIMIT 1 left exactly one row.
        Assert.Equal("latest", notes.Rows.Cast(Of DataRow)().Single()("NAC_FAMHISTORY"))
    End Sub
End Class
