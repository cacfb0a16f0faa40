Imports System.Net
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The page's jobs (shared/JOBS.md), each through the running site with rows the test writes itself.
Public Class PageJobTests
    ''' <summary>
    ''' Each test gets fresh keys; tests run one at a time because one test rewrites the type of
    ''' every item.
    ''' </summary>
    Private ReadOnly doCode As String = Unique("D")
    Private ReadOnly ptNo As String = Unique("P")

    Private Function Disease(ByVal page As PageClient) As String
        ' Collects the repeater's disease labels in page order, joined by commas, so ticking A
        ' then B gives "A,B".
        Return String.Join(",", Text.RegularExpressions.Regex.Matches(page.Html, "id=""rptDicease_ctl\d+_lblDicease[^""]*"">([^<]*)<").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value))
    End Function

    ' The page of the patient's open visit with a new favourite disease ticked on it.
    Private Function PageWithTicked(ByVal item As String, Optional ByVal query As String = Nothing) As PageClient
        ' The item is a favourite of doCode, so it appears in the checklist that Tick searches.
        NewItem(item, doCode)
        ' By default this opens visit V1 of ptNo; a caller's own query must already carry an open
        ' visit.
        Dim page As New PageClient(If(query, OpenVisit(ptNo, doCode)), doCode)
        page.Tick(item)
        Return page
    End Function

    <Fact>
    Public Sub OpeningShowsTheSavedFamilyHistoryAndTheFavourites()
        Dim asthma As String = Unique("Asthma"), other As String = Unique("Other")
        Dim item As Integer = NewItem(asthma, doCode)
        NewItem(other, doCode)
        Exec("INSERT INTO family_history (pt_no, mothersLiveDiceaseStatus, fathersLiveDiceaseStatus, fathersDiceasedReason, numberOfLivingBros, numberOfDiceasedBros, brothersDiceasedReason, numberOfLivingSrs, numberOfDiceasedSrs) VALUES (@p0, 'L', 'D', 'Stroke', 1, 2, 'Accident', 3, 0)", ptNo)
        Exec("INSERT INTO nurse_assessment (pt_no, visit_no, nac_famhistory) VALUES (@p0, 'V1', 'Father had asthma.')", ptNo)
        ' Two relation rows of one disease; the second has ages 0, which the page shows as empty
        ' boxes, hence "40," and "60,".
        Exec("INSERT INTO family_disease_history (pt_no, edn_slno, re_code, remarks, diagnosis_age, death_age) VALUES (@p0, @p1, 1, 'm', 40, 60), (@p0, @p1, 2, 'f', 0, 0)", ptNo, item)

        Dim page As New PageClient(OpenVisit(ptNo, doCode), doCode)

        ' Father status D ticks the Deceased box and fills its cause, while mother status L leaves
        ' her cause box disabled.
        Assert.True(page.Element("chkFatherDiceased").ContainsKey("checked"))
        Assert.False(page.Element("chkFatherLiving").ContainsKey("checked"))
        Assert.Equal("Stroke", page.Fields("txtFDicease"))
        Assert.True(page.Element("chkMotherLiving").ContainsKey("checked"))
        Assert.True(page.Element("txtMDicease").ContainsKey("disabled"))
        Assert.Equal("2", page.Fields("txtBrotherDiceased"))
        Assert.Equal("Accident", page.Fields("txtBDiceaseCause"))
        Assert.Equal("3", page.Fields("txtSisterLiving"))
        ' With no deceased sisters, the sisters' cause box stays disabled.
        Assert.True(page.Element("txtSDiceaseCause").ContainsKey("disabled"))
        ' The visit's nurse note appears inside a textarea.
        Assert.Contains(">Father had asthma.</textarea>", page.Html)
        Assert.Equal(asthma, Disease(page))
        Assert.Equal("1,2", page.Values("dpRelation"))
        Assert.Equal("m,f", page.Values("txtRemarks"))
        Assert.Equal("40,", page.Values("txtDiceaseDiagonosis"))
        Assert.Equal("60,", page.Values("txtDeath"))
        Assert.Contains(">Items shown from your favourites.</label>", page.Html)
        Assert.True(page.Checkbox(asthma).ContainsKey("checked"))
        Assert.False(page.Checkbox(other).ContainsKey("checked"))
        ' An open consultation must not emit the script that disables every input.
        Assert.DoesNotContain(".attr('disabled','disabled')", page.Html)
    End Sub

    <Fact>
    Public Sub WithoutFavouritesTheChecklistFallsBackToAllItemsThenToNone()
        Dim item As String = Unique("Gout")
        NewItem(item)
        ' A favourite of type 2 must not count, so the page falls back to all items.
        NewItem(Unique("NotFamily"), doCode, 2)
        Dim page As New PageClient(OpenVisit(ptNo, doCode), doCode)
        Assert.Contains(">No Items in your favourites. Shown all items.</label>", page.Html)
        Assert.True(page.Checkbox(item).ContainsKey("value"))
        Assert.DoesNotContain("DivFamHistory", page.Html)

        ' Hides every family-history item, including other tests' items, by negating its type;
        ' Finally restores them even when the assertion fails.
        Exec("UPDATE emr_item SET edn_itemtype = -3 WHERE edn_itemtype = 3")
        Try
            ' A new patient opens the page while no item of type 3 exists.
            page = New PageClient(OpenVisit(Unique("P"), doCode), doCode)
            Assert.Contains(">No Items added.</label>", page.Html)
        Finally
            Exec("UPDATE emr_item SET edn_itemtype = 3 WHERE edn_itemtype = -3")
        End Try
    End Sub

    <Fact>
    Public Sub WithoutASessionTheBrowserIsSentToSignIn()
        Dim request As HttpWebRequest = WebRequest.Create(PageClient.Site + "/EMR/FamilyHistory.aspx?PT_NO=P1")
        ' With no cookies there is no session, and with redirects off the 302 and its Location
        ' header can be read.
        request.AllowAutoRedirect = False
        Using response As HttpWebResponse = request.GetResponse()
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            ' HttpUtility.UrlEncode writes lower-case hex escapes, so the return URL appears with
            ' %2f and %3f.
            Assert.Equal("/SignIn.axd?ReturnUrl=%2fEMR%2fFamilyHistory.aspx%3fPT_NO%3dP1", response.Headers("Location"))
        End Using
    End Sub

    <Fact>
    Public Sub AClosedConsultationOpensReadOnly()
        Exec("INSERT INTO op_consult VALUES ('V1', @p0, @p1, true)", ptNo, doCode)
        ' The consultation is closed, so IsEditable is false and the page opens read-only.
        Dim page As New PageClient("PT_NO=" + ptNo + "&VisitNo=V1&DoCode=" + doCode, doCode)
        Assert.Contains("$('input, select,  textarea').attr('disabled','disabled');", page.Html)
    End Sub

    <Fact>
    Public Sub TickingAddsADiseaseWithABlankRowAndUntickingRemovesIt()
        Dim first As String = Unique("A"), second As String = Unique("B")
        NewItem(first, doCode)
        NewItem(second, doCode)
        Dim page As New PageClient(OpenVisit(ptNo, doCode), doCode)

        ' Ticking adds the disease with one blank relation row, relation 0.
        page.Tick(first)
        Assert.Equal(first, Disease(page))
        Assert.Equal("0", page.Values("dpRelation"))
        page.Fields(page.Named("txtRemarks")(0)) = "typed in A"
        ' Remarks typed into A's row survive the postback that adds B.
        page.Tick(second)
        Assert.Equal(first + "," + second, Disease(page))
        Assert.Equal("typed in A,", page.Values("txtRemarks"))
        page.Fields(page.Named("txtRemarks")(1)) = "typed in B"
        ' Unticking A drops its rows and keeps B's typed remarks.
        page.Tick(first, False)
        Assert.Equal(second, Disease(page))
        Assert.Equal("typed in B", page.Values("txtRemarks"))
    End Sub

    <Fact>
    Public Sub SearchAddsTheDiseaseOnceAndTicksIt()
        Dim item As String = Unique("Migraine")
        Dim slno As Integer = NewItem(item, doCode)
        Dim page As New PageClient(OpenVisit(ptNo, doCode), doCode)
        For i As Integer = 1 To 2
            ' The search box posts the description, and hidCheckbox carries the serial.
            page.Fields("txtDicease") = item
            page.Fields("hidCheckbox") = slno
            ' A submit button posts its name with an empty value; the second pass adds the same
            ' item again.
            page.Click("btDiceaseAdd", False)
        Next
        Assert.Equal(item, Disease(page))
        Assert.True(page.Checkbox(item).ContainsKey("checked"))
        ' The repeat shows a warning instead of adding the disease twice.
        Assert.Contains("ShowError('Warning','Item Already  Added ');", page.Html)
    End Sub

    <Fact>
    Public Sub ARowIsAddedOnlyWhenEveryRowHasARelation()
        Dim page As PageClient = PageWithTicked(Unique("Asthma"))
        ' While the only row's relation is still 0, Add appends nothing.
        page.Click(page.Named("imgAdd")(0))
        Assert.Equal("0", page.Values("dpRelation"))
        page.Fields(page.Named("dpRelation")(0)) = "1"
        ' Once relation 1 is chosen, Add appends a blank row.
        page.Click(page.Named("imgAdd")(0))
        Assert.Equal("1,0", page.Values("dpRelation"))
    End Sub

    <Fact>
    Public Sub RemovingARowKeepsTheOthersRenumbered()
        Dim page As PageClient = PageWithTicked(Unique("Asthma"))
        ' Builds three rows with relations 1 to 3 and remarks r1 to r3, each Add appending after
        ' the last.
        For row As Integer = 0 To 2
            page.Fields(page.Named("dpRelation")(row)) = row + 1
            page.Fields(page.Named("txtRemarks")(row)) = "r" & row + 1
            If row < 2 Then page.Click(page.Named("imgAdd")(0))
        Next
        ' Removing index 1 drops r2, and the next remove at index 1 then hits r3.
        page.Click(page.Named("imgRemove")(1))
        Assert.Equal("r1,r3", page.Values("txtRemarks"))
        Assert.Equal("1,3", page.Values("dpRelation"))
        page.Click(page.Named("imgRemove")(1))
        Assert.Equal("r1", page.Values("txtRemarks"))
    End Sub

    <Fact>
    Public Sub SaveChecksTheRowsThenCreatesAndUpdatesTheRecord()
        Dim item As String = Unique("Diabetes")
        Dim page As PageClient = PageWithTicked(item)
        ' Saving while the relation is still 0 is refused with a warning.
        page.Post("btSave")
        Assert.Contains("ShowError('Warning','Please Choose Relation ');", page.Html)

        page.Fields(page.Named("dpRelation")(0)) = "3"
        page.Fields(page.Named("txtDiceaseDiagonosis")(0)) = "50"
        page.Fields(page.Named("txtDeath")(0)) = "40"
        page.Post("btSave")
        ' A diagnosis age of 50 over a death age of 40 is refused.
        Assert.Contains("ShowError('Warning','Diagnosis Age should be less than Death Age')", page.Html)

        page.Fields(page.Named("txtDeath")(0)) = "70"
        page.Fields(page.Named("txtRemarks")(0)) = "type 2"
        ' A browser sends no field for an unticked box, so removing chkFatherLiving unticks it.
        page.Fields.Remove("chkFatherLiving")
        page.Fields("chkFatherDiceased") = "on"
        page.Fields("txtFDicease") = "Stroke"
        page.Post("btSave")
        Assert.Contains("ShowSuccess();NextPage();", page.Html)
        ' The save button is enabled again after a success.
        Assert.Contains("$('#btSave').removeAttr('disabled');", page.Html)
        Assert.Equal("D Stroke", Exec("SELECT fathersLiveDiceaseStatus || ' ' || fathersDiceasedReason FROM family_history WHERE pt_no = @p0", ptNo))
        ' Expected values are the serial, relation 3, the remarks and ages 50 and 70, then doctor,
        ' visit and date from the consultation, with the query's VisitDate read day first.
        Assert.Equal(page.Checkbox(item)("value") + " 3 type 2 50 70 " + doCode + " V1 2026-12-15", Exec("SELECT string_agg(concat_ws(' ', edn_slno, re_code, remarks, diagnosis_age, death_age, do_code, visit_no, visit_date), ';') FROM family_disease_history WHERE pt_no = @p0", ptNo))

        page.Click(page.Named("imgRemove")(0))
        ' With the only row removed, saving leaves the patient no disease rows; count(*) comes
        ' back as a Long.
        page.Post("btSave")
        Assert.Contains("ShowSuccess();NextPage();", page.Html)
        Assert.Equal(0L, Exec("SELECT count(*) FROM family_disease_history WHERE pt_no = @p0", ptNo))
    End Sub

    <Fact>
    Public Sub SaveFailsOnABadVisitDateAndClosesASinglePage()
        ' The visit date is given year first instead of day first, which the page rejects, so the
        ' save reports an error.
        Dim page As PageClient = PageWithTicked(Unique("Asthma"), OpenVisit(ptNo, doCode, "&SinglePage=Y").Replace("15/12/2026", "2026-12-15"))
        page.Fields(page.Named("dpRelation")(0)) = "1"
        page.Post("btSave")
        Assert.Contains("ShowError('Error','Failed to Save Family History.');", page.Html)

        ' A new patient with nothing ticked saves, and SinglePage=Y closes the window instead of
        ' calling NextPage.
        page = New PageClient(OpenVisit(Unique("P"), doCode, "&SinglePage=Y"), doCode)
        page.Post("btSave")
        Assert.Contains("ShowSuccess();CloseWindow();", page.Html)
    End Sub

    <Fact>
    Public Sub DoneLoadsTheChecklistAgain()
        Dim page As New PageClient(OpenVisit(ptNo, doCode), doCode)
        Dim item As String = Unique("Added since")
        ' The item is added after the page loaded, so only Done's reload can show it.
        NewItem(item, doCode)
        page.Post("btnFavClose")
        Assert.True(page.Checkbox(item).ContainsKey("value"))
        ' Done also shows the favourites area again, with a Hide Favourites title.
        Assert.Contains("$('#divchkDicease').show(); $('#imgFavourie').attr('title', 'Hide Favourites');", page.Html)
    End Sub
End Class
