Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports Npgsql
Imports Cylaza.Sysatro.CAS.Core

' Drives the running page as a browser does: signs in through the stand-in, opens the page, then
' posts its form back with the fields a browser would send (enabled ones, ticked boxes, chosen options).
Public Class PageClient
    Public Shared ReadOnly Site As String = ConfigurationManager.AppSettings("SiteUrl")
    Private ReadOnly cookies As New CookieContainer
    Private ReadOnly address As String
    Public Html As String
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Sub New(ByVal query As String, ByVal doCode As String)
        address = Site + "/EMR/FamilyHistory.aspx?" + query
        Send(Site + "/SignIn.axd?UserCode=U1&DoCode=" + doCode + "&ReturnUrl=" + Uri.EscapeDataString("/EMR/FamilyHistory.aspx?" + query), Nothing)
    End Sub

    ' A postback raised by the control named eventTarget (a link-style button or an AutoPostBack box).
    Public Sub Post(ByVal eventTarget As String)
        Fields("__EVENTTARGET") = eventTarget
        Send(address, String.Join("&", Fields.Select(Function(f) f.Key + "=" + Uri.EscapeDataString(f.Value))))
    End Sub

    ' A click on an image button or a submit button, which posts its own name.
    Public Sub Click(ByVal name As String, Optional ByVal image As Boolean = True)
        If image Then Fields(name + ".x") = "1" : Fields(name + ".y") = "1" Else Fields(name) = ""
        Post("")
    End Sub

    ' Ticks (or unticks) the checklist box of a disease, as the page's script and the box's postback do.
    Public Sub Tick(ByVal description As String, Optional ByVal ticked As Boolean = True)
        Dim box As Dictionary(Of String, String) = Checkbox(description)
        If ticked Then Fields(box("name")) = box("value") Else Fields.Remove(box("name"))
        Fields("hidCheckbox") = box("value")
        Post(box("name"))
    End Sub

    Public Function Checkbox(ByVal description As String) As Dictionary(Of String, String)
        Return Attributes(Regex.Match(Html, "<input([^>]*)/><label for=""chkItems_\d+"">" + Regex.Escape(description) + "</label>").Groups(1).Value)
    End Function

    ' The names of the fields that end in $suffix, in page order (e.g. each relation row's dpRelation).
    Public Function Named(ByVal suffix As String) As List(Of String)
        Return Regex.Matches(Html, "name=""([^""]*\$" + suffix + ")""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    Public Function Values(ByVal suffix As String) As String
        Return String.Join(",", Named(suffix).Select(Function(n) Fields(n)))
    End Function

    ' The attributes of the element with that id.
    Public Function Element(ByVal id As String) As Dictionary(Of String, String)
        Return Attributes(Regex.Match(Html, "<\w+([^>]* id=""" + id + """[^>]*)>").Groups(1).Value)
    End Function

    Private Sub Send(ByVal url As String, ByVal body As String)
        Dim request As HttpWebRequest = WebRequest.Create(url)
        request.CookieContainer = cookies
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Using writer As New StreamWriter(request.GetRequestStream())
                writer.Write(body)
            End Using
        End If
        Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
            Html = reader.ReadToEnd()
        End Using
        Fields.Clear()
        For Each m As Match In Regex.Matches(Html, "<input([^>]*)>")
            Dim a As Dictionary(Of String, String) = Attributes(m.Groups(1).Value)
            If Not a.ContainsKey("name") OrElse a.ContainsKey("disabled") OrElse {"image", "submit", "button"}.Contains(a("type")) Then Continue For
            If a("type") <> "checkbox" Then
                Fields(a("name")) = If(a.ContainsKey("value"), a("value"), "")
            ElseIf a.ContainsKey("checked") Then
                Fields(a("name")) = If(a.ContainsKey("value"), a("value"), "on")
            End If
        Next
        For Each m As Match In Regex.Matches(Html, "<select([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim chosen As Match = Regex.Match(m.Groups(2).Value, "<option([^>]* selected=""selected""[^>]*)>")
            Fields(Attributes(m.Groups(1).Value)("name")) = If(chosen.Success, Attributes(chosen.Groups(1).Value)("value"), "0")
        Next
    End Sub

    Public Shared Function Attributes(ByVal tag As String) As Dictionary(Of String, String)
        Return Regex.Matches(tag, "([\w-]+)=""([^""]*)""").Cast(Of Match)().GroupBy(Function(m) m.Groups(1).Value).ToDictionary(Function(g) g.Key, Function(g) WebUtility.HtmlDecode(g.First().Groups(2).Value))
    End Function
End Class

' The tests' own rows in the page's PostgreSQL database.
Public Module Db
    Public Function Exec(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            connection.Open()
            Dim command As New NpgsqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return command.ExecuteScalar()
        End Using
    End Function

    Public Function Unique(ByVal prefix As String) As String
        Return prefix + Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    ' A new family-history item (or of another type), its description unique, with the doctor's favourite on it when one is named.
    Public Function NewItem(ByVal description As String, Optional ByVal favouriteOf As String = Nothing, Optional ByVal itemType As Integer = EMRItemDto.EMRItemType.FamilyHistory) As Integer
        Dim slno As Integer = Exec("INSERT INTO emr_item (edn_itemtype, edc_desc) VALUES (@p0, @p1) RETURNING edn_slno", itemType, description)
        If favouriteOf IsNot Nothing Then Exec("INSERT INTO emr_favourite VALUES (@p0, @p1)", favouriteOf, slno)
        Return slno
    End Function

    ' A patient with an open consultation of visit V1 by the doctor; returns the page's query string.
    Public Function OpenVisit(ByVal ptNo As String, ByVal doCode As String, Optional ByVal more As String = "") As String
        Exec("INSERT INTO op_consult VALUES ('V1', @p0, @p1, false)", ptNo, doCode)
        Return "PT_NO=" + ptNo + "&VisitNo=V1&DoCode=" + doCode + "&VisitDate=15/12/2026" + more
    End Function
End Module
