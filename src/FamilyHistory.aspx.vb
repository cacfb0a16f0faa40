Imports Cylaza.Sysatro.CAS.Core.HospitalInfoDto
Imports System.Exception

Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports System.Web.UI
Imports System.Web.UI.WebControls
''' <summary>
''' Web page for a patient's family history. It has fields for whether each parent is living or
''' deceased, sibling counts with causes of death, and a repeater of diseases. Each disease row
''' holds a grid of affected relatives. Repeater and grid contents live only in their controls, so
''' every postback that changes them copies all rows back into DataTables, applies the change, and
''' rebinds.
''' </summary>
Public Class EMR_FamilyHistory
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Used only by LoadData, to read the free-text family history from the patient's last nurse
    ''' notes.
    ''' </summary>
    Private _objCaredeskBLL As New CareDeskBLL
    Protected WithEvents ScriptManager1 As System.Web.UI.ScriptManager
    Protected WithEvents updateProgress1 As System.Web.UI.UpdateProgress
    Protected WithEvents chkFatherLiving As System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkFatherDiceased As System.Web.UI.HtmlControls.HtmlInputCheckBox

    Protected WithEvents txtFDicease As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents chkMotherLiving As System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents chkMotherDiceased As System.Web.UI.HtmlControls.HtmlInputCheckBox

    Protected WithEvents txtMDicease As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtBrotherLiving As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtBrotherDiceased As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtBDiceaseCause As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtSisterLiving As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtSisterDiceased As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtSDiceaseCause As System.Web.UI.HtmlControls.HtmlInputText
    ''' <summary>
    ''' Empty when no family history row exists for the patient. LoadData and a successful Create
    ''' set it to "Edit", and btSave_Click uses it to choose between Create and Save.
    ''' </summary>
    Protected WithEvents hidMode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtfamilyHistory As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents Div5 As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivFamHistory As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Set to "1" on every postback and reset to "0" only after the disease rows are saved or
    ''' deleted successfully.
    ''' </summary>
    Protected WithEvents hdnChanged As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtDicease As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents lblFavMessage As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnMangeFav As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtScreenType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtNextUrl As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtPrevUrl As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnFavClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents chkItems As System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents btDiceaseAdd As System.Web.UI.WebControls.Button
    Protected WithEvents rptDicease As System.Web.UI.WebControls.Repeater
    ''' <summary>
    ''' Carries the serial number of the disease item being toggled or added. Both LoadRepeater
    ''' overloads read it and then clear it, so a later postback does not apply the same item again.
    ''' </summary>
    Protected WithEvents hidCheckbox As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btSave As System.Web.UI.WebControls.Button
    Protected WithEvents UpdPanel As System.Web.UI.UpdatePanel
    Protected WithEvents FamilyHistory As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Initial load runs in a fixed order: session check, edit lock, data load, then the item list.
    ''' LoadData binds the disease repeater through LoadRepeaterFromDB before LoadItems runs, and
    ''' LoadItems needs those repeater rows to tick the matching checkboxes.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Not Page.IsPostBack) Then
            Dim objGen As New GenFunction()
            objGen.CheckSession()
            ' Sets the form's encoding type to multipart form data on the first request.
            Me.Page.Form.Enctype = "multipart/form-data"
            DisableControls()

            ' The patient number comes from the request's PT_NO value. LoadRepeaterFromDB reads
            ' the same key again on its own.
            LoadData(Request("PT_NO"))


            LoadItems()

            ' The read-only family history panel is hidden when the last nurse notes gave no text,
            ' including when no nurse-note row or a null value was returned.
            If txtfamilyHistory.InnerText = "" Then
                DivFamHistory.Visible = False
            End If


        Else

            ' Any postback, whatever control caused it, marks the form as changed.
            hdnChanged.Value = "1"
        End If


    End Sub

#Region "LoadData"
    ' This functions loads the values from Database

    Private Function LoadData(ByVal ptNo As String) As Boolean
        ' Fills the form in three steps: nurse-note text, the parent and sibling row, then the
        ' disease repeater. Returns True on success. On any exception it logs the error, registers
        ' a client error message and returns False, so later steps may not have run.
        Dim objBLL As New FamilyHistoryBLL
        Dim dtFamilyHistory As New DataTable
        Dim dtFamilyDiseaseHistory As New DataTable
        Try
            Dim dt As DataTable
            dt = _objCaredeskBLL.GetLastNurseNotes(ptNo, Request("VisitNo"))
            ' Only the first row of the nurse-note result is used, and a database null leaves the
            ' text area as rendered.
            If dt.Rows.Count <> 0 Then
                If IsDBNull(dt.Rows(0).Item("NAC_FAMHISTORY")) = False Then
                    txtfamilyHistory.InnerText = dt.Rows(0).Item("NAC_FAMHISTORY")
                End If

            End If

            dtFamilyHistory = objBLL.LoadFamilyHistory(ptNo)
            dtFamilyDiseaseHistory = objBLL.LoadFamilyDiseaseHistory(ptNo)
            ' With no saved row, hidMode stays empty and the next save creates the record instead
            ' of updating it.
            If dtFamilyHistory.Rows.Count > 0 Then
                hidMode.Value = "Edit"
                ' "L" ticks Living and disables the cause box, while "D" ticks Deceased and
                ' enables it. Any other status leaves both checkboxes and the box as the markup
                ' renders them.
                If dtFamilyHistory.Rows(0).Item("MOTHERSLIVEDICEASESTATUS") = "L" Then
                    chkMotherDiceased.Checked = False
                    chkMotherLiving.Checked = True
                    txtMDicease.Disabled = True
                ElseIf dtFamilyHistory.Rows(0).Item("MOTHERSLIVEDICEASESTATUS") = "D" Then
                    chkMotherDiceased.Checked = True
                    chkMotherLiving.Checked = False
                    txtMDicease.Disabled = False
                End If

                If dtFamilyHistory.Rows(0).Item("FATHERSLIVEDICEASESTATUS") = "L" Then
                    chkFatherDiceased.Checked = False
                    chkFatherLiving.Checked = True
                    txtFDicease.Disabled = True
                ElseIf dtFamilyHistory.Rows(0).Item("FATHERSLIVEDICEASESTATUS") = "D" Then
                    chkFatherDiceased.Checked = True
                    chkFatherLiving.Checked = False
                    txtFDicease.Disabled = False
                End If
                ' Each value is concatenated with an empty string before being assigned to the
                ' text box.
                txtFDicease.Value = dtFamilyHistory.Rows(0).Item("FATHERSDICEASEDREASON") + ""
                txtMDicease.Value = dtFamilyHistory.Rows(0).Item("MOTHERSDICEASEDREASON") + ""
                txtBrotherLiving.Value = dtFamilyHistory.Rows(0).Item("NUMBEROFLIVINGBROS")
                txtBrotherDiceased.Value = dtFamilyHistory.Rows(0).Item("NUMBEROFDICEASEDBROS")
                txtBDiceaseCause.Value = dtFamilyHistory.Rows(0).Item("BROTHERSDICEASEDREASON") + ""

                ' Val reads the leading number of the text, so blank or non-numeric text gives 0.
                ' For example, "2" enables the brothers' cause box, while "0" or "" disables it.
                If Val(txtBrotherDiceased.Value) > 0 Then
                    txtBDiceaseCause.Disabled = False
                Else
                    txtBDiceaseCause.Disabled = True
                End If

                txtSisterLiving.Value = dtFamilyHistory.Rows(0).Item("NUMBEROFLIVINGSRS")
                txtSisterDiceased.Value = dtFamilyHistory.Rows(0).Item("NUMBEROFDICEASEDSRS")
                txtSDiceaseCause.Value = dtFamilyHistory.Rows(0).Item("SISTERSDICEASEDREASON") + ""


                ' Same rule for sisters: the cause box is enabled only when the deceased count is
                ' above zero.
                If Val(txtSisterDiceased.Value) > 0 Then
                    txtSDiceaseCause.Disabled = False
                Else
                    txtSDiceaseCause.Disabled = True
                End If


            End If

            ' Rebinds the disease repeater and its relation grids from the database, replacing
            ' whatever the repeater held before.
            LoadRepeaterFromDB()
            Return True
        Catch ex As Exception
            Dim objGen As New GenFunction()
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Famil History.');")
            Return False

        End Try

    End Function
#End Region

#Region "DisableControls"
    ' This function disables the controls if not editable
    Private Sub DisableControls()
        Try
            Dim objBLL As New Cylaza.Sysatro.CAS.Domain.OpConsultBLL
            If objBLL.IsEditable(Request("VisitNo"), Request("pt_no"), Request("DoCode")) Then
            Else
                RunScript("$(document).ready(function() {    $('input, select,  textarea').attr('disabled','disabled'); });")
            End If

        Catch ex As Exception
            Dim objGen As New GenFunction()
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub
#End Region

#Region "Run Script"
    ''' <summary>
    ''' Registers a script through ScriptManager, so it also runs after partial postbacks. The key
    ''' combines the current time with a random number, so several scripts registered in one request
    ''' get distinct keys; the script manager ignores a repeated key for the same type.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            ' When asked, the script is wrapped in a jQuery document-ready handler. The script
            ' tags themselves are always added by the final True argument.
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Date.Now.ToString("yyyyMMddHHmmss") + CStr(Rnd(1500)), Script, True)
    End Sub
#End Region

#Region "LoadItems"
    ' This function loads the List of items from the Database into the checkbox list control

    Private Function LoadItems() As Boolean
        Dim objBLL As New EMRItemBLL
        Dim dt As New DataTable
        Try
            dt = objBLL.GetEmrFavouriteItems(EMRItemDto.EMRItemType.FamilyHistory, Session("DoCode"), "", "")
            If dt.Rows.Count = 0 Then
                lblFavMessage.InnerText = "No Items in your favourites. Shown all items."
                ' Fallback to the full item list when the doctor has no favourites. If this is
                ' also empty, the label reports that no items exist and the list binds empty.
                dt = objBLL.GetEmrItems(EMRItemDto.EMRItemType.FamilyHistory, "", "", "")
                If dt.Rows.Count = 0 Then
                    lblFavMessage.InnerText = "No Items added."
                End If
            Else
                lblFavMessage.InnerText = "Items shown from your favourites."
            End If
            ' Five columns. Text shows EDC_DESC and the value is EDN_SLNO, the same serial stored
            ' in each repeater row's hidItemSlno.
            chkItems.RepeatColumns = 5
            chkItems.DataSource = dt
            chkItems.DataTextField = "EDC_DESC"
            chkItems.DataValueField = "EDN_SLNO"

            chkItems.DataBind()

            ' Compares each repeater row's serial with every checkbox value and selects each
            ' match. Checkboxes with no repeater row keep the unselected state they have after
            ' DataBind.
            If (rptDicease.Items.Count > 0) Then
                For iRepeaterRow As Integer = 0 To rptDicease.Items.Count - 1


                    Dim hidItemSlno As HtmlControls.HtmlInputHidden = DirectCast(rptDicease.Items(iRepeaterRow).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden)


                    For index As Integer = 0 To chkItems.Items.Count - 1

                        If chkItems.Items(index).Value = hidItemSlno.Value Then
                            chkItems.Items(index).Selected = True
                        End If
                    Next
                Next

            End If

            Return True

        Catch ex As Exception
            Dim objGen As New GenFunction()
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load favourites.');")
            Return False

        End Try

    End Function
#End Region

    ''' <summary>
    ''' A CheckBoxList change event does not say which box changed, so the serial of the changed
    ''' item arrives in hidCheckbox. After the rebuild, the item panel is shown again.
    ''' </summary>
    Protected Sub chkItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkItems.SelectedIndexChanged
        LoadRepeater(hidCheckbox.Value)
        RunScript("$('#divchkDicease').show();")
    End Sub
#Region "value selection"
    ''' <summary>
    ''' Rebuilds the disease repeater after one checkbox changes. Selecting ItemSlno keeps every
    ''' existing disease with its relation rows and appends the new disease with one blank relation
    ''' row. Unselecting it keeps every disease except that one. Row i of datatable and
    ''' dataset.Tables(i) always describe the same repeater item, and the rebinding below depends on
    ''' that pairing.
    ''' </summary>
    Private Function LoadRepeater(ByVal ItemSlno As String) As Boolean
        Dim drow As DataRow
        Dim childrow As DataRow
        Dim datatable As New DataTable()
        Dim dataset As New DataSet
        datatable.Columns.Add("Dicease")
        datatable.Columns.Add("ItemSlno")
        Try
            With rptDicease
                ' Only the checkbox whose value equals ItemSlno triggers any copying. If none
                ' matches, for example because hidCheckbox was empty, nothing is copied and the
                ' rebind leaves the repeater empty.
                For Each checkRow As System.Web.UI.WebControls.ListItem In chkItems.Items
                    If (checkRow.Value = ItemSlno) Then
                        If (checkRow.Selected) Then

                            If rptDicease.Items.Count > 0 Then

                                ' Snapshot of the current repeater, read back from its label,
                                ' hidden field and nested grid before the rebind replaces those
                                ' controls.
                                For i As Integer = 0 To .Items.Count - 1

                                    drow = datatable.NewRow()

                                    drow("Dicease") = DirectCast(.Items(i).FindControl("lblDicease"), System.Web.UI.WebControls.Label).Text()

                                    drow("ItemSlno") = DirectCast(.Items(i).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden).Value
                                    Dim gv As GridView
                                    gv = DirectCast(.Items(i).FindControl("GrdRelation"), GridView)
                                    Dim datatable2 As New DataTable()
                                    datatable2.Columns.Add("Relation")
                                    datatable2.Columns.Add("Death")
                                    datatable2.Columns.Add("Diagonosis")
                                    datatable2.Columns.Add("Remarks")
                                    datatable2.Columns.Add("rowNo")
                                    ' Each grid row keeps its relation text, age at death, age at
                                    ' diagnosis and remarks, and is renumbered from 1 by position.
                                    If gv.Rows.Count > 0 Then
                                        For iGridRow As Integer = 0 To gv.Rows.Count - 1

                                            childrow = datatable2.NewRow()

                                            childrow("Relation") = DirectCast(gv.Rows(iGridRow).FindControl("dpRelation"), DropDownList).SelectedItem.Text
                                            childrow("Death") = DirectCast(gv.Rows(iGridRow).FindControl("txtDeath"), HtmlControls.HtmlInputText).Value
                                            childrow("Diagonosis") = DirectCast(gv.Rows(iGridRow).FindControl("txtDiceaseDiagonosis"), HtmlControls.HtmlInputText).Value
                                            childrow("Remarks") = DirectCast(gv.Rows(iGridRow).FindControl("txtRemarks"), HtmlControls.HtmlInputText).Value
                                            childrow("rowNo") = iGridRow + 1
                                            datatable2.Rows.Add(childrow)

                                        Next
                                        datatable2.AcceptChanges()
                                        dataset.Tables.Add(datatable2)

                                    Else
                                        ' A disease with no relation rows still gets an empty
                                        ' table, so dataset.Tables stays aligned with the rows of
                                        ' datatable.
                                        dataset.Tables.Add(datatable2)
                                    End If

                                    datatable.Rows.Add(drow)
                                Next
                            End If
                            ' The new disease always goes last, with one blank relation row
                            ' numbered 1 ready for input.
                            Dim datatable1 As New DataTable()

                            datatable1.Columns.Add("Relation")
                            datatable1.Columns.Add("Death")
                            datatable1.Columns.Add("Diagonosis")
                            datatable1.Columns.Add("Remarks")
                            datatable1.Columns.Add("rowNo")

                            childrow = datatable1.NewRow()

                            childrow("Relation") = ""
                            childrow("Death") = ""
                            childrow("Diagonosis") = ""
                            childrow("Remarks") = ""
                            childrow("rowNo") = 1
                            datatable1.Rows.Add(childrow)
                            drow = datatable.NewRow()

                            drow("Dicease") = checkRow.Text()


                            drow("ItemSlno") = checkRow.Value
                            dataset.Tables.Add(datatable1)
                            datatable.Rows.Add(drow)
                        Else
                            If rptDicease.Items.Count > 0 Then
                                For i As Integer = 0 To .Items.Count - 1
                                    ' Removal works by omission. For example, with diseases 12, 15
                                    ' and 20 in the repeater, unticking 15 rebinds 12 and 20 with
                                    ' their relation rows.
                                    If Not CType(.Items(i).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden).Value = ItemSlno Then

                                        drow = datatable.NewRow()

                                        drow("Dicease") = DirectCast(.Items(i).FindControl("lblDicease"), System.Web.UI.WebControls.Label).Text()

                                        drow("ItemSlno") = DirectCast(.Items(i).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden).Value
                                        Dim datatable1 As New DataTable()
                                        Dim gv As GridView
                                        gv = DirectCast(.Items(i).FindControl("GrdRelation"), GridView)

                                        datatable1.Columns.Add("Relation")
                                        datatable1.Columns.Add("Death")
                                        datatable1.Columns.Add("Diagonosis")
                                        datatable1.Columns.Add("Remarks")
                                        datatable1.Columns.Add("rowNo")
                                        If gv.Rows.Count > 0 Then
                                            For iGridRow As Integer = 0 To gv.Rows.Count - 1

                                                childrow = datatable1.NewRow()

                                                childrow("Relation") = DirectCast(gv.Rows(iGridRow).FindControl("dpRelation"), DropDownList).SelectedItem.Text
                                                childrow("Death") = DirectCast(gv.Rows(iGridRow).FindControl("txtDeath"), HtmlControls.HtmlInputText).Value
                                                childrow("Diagonosis") = DirectCast(gv.Rows(iGridRow).FindControl("txtDiceaseDiagonosis"), HtmlControls.HtmlInputText).Value
                                                childrow("Remarks") = DirectCast(gv.Rows(iGridRow).FindControl("txtRemarks"), HtmlControls.HtmlInputText).Value
                                                childrow("rowNo") = iGridRow + 1
                                                datatable1.Rows.Add(childrow)
                                            Next
                                            datatable1.AcceptChanges()
                                            dataset.Tables.Add(datatable1)

                                        Else
                                            dataset.Tables.Add(datatable1)
                                        End If
                                        datatable.Rows.Add(drow)

                                    End If

                                Next
                            End If
                        End If

                    End If

                Next
            End With
            ' The repeater is bound to datatable, then each item's controls are set again by index
            ' from the same table. This requires row i to correspond to repeater item i.
            datatable.AcceptChanges()
            rptDicease.DataSource = datatable
            rptDicease.DataBind()

            Dim dpRelation As New DropDownList
            Dim relation As String
            If rptDicease.Items.Count > 0 Then

                For i As Integer = 0 To rptDicease.Items.Count - 1


                    CType(rptDicease.Items(i).FindControl("lblDicease"), System.Web.UI.WebControls.Label).Text() = datatable.Rows(i)("Dicease")
                    CType(rptDicease.Items(i).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden).Value = datatable.Rows(i)("ItemSlno")
                    CType(rptDicease.Items(i).FindControl("imgAdd"), ImageButton).CommandArgument = datatable.Rows(i)("ItemSlno")
                    Dim gv As GridView
                    gv = DirectCast(rptDicease.Items(i).FindControl("GrdRelation"), GridView)
                    If Not IsDBNull(dataset.Tables(i)) Then
                        ' Each disease's grid is bound to its own snapshot table, which restores
                        ' the rows the user had typed.
                        gv.DataSource = dataset.Tables(i)
                        gv.DataBind()
                        If gv.Rows.Count > 0 Then
                            For iGridRow As Integer = 0 To gv.Rows.Count - 1

                                dpRelation = DirectCast(gv.Rows(iGridRow).FindControl("dpRelation"), DropDownList)
                                ' Relation text is mapped to a dropdown position: Mother 1, Father
                                ' 2, Brother 3, Sister 4. A blank or "--Select--" value leaves the
                                ' dropdown at its bound default, which btSave_Click treats as no
                                ' relation when that default is index 0.
                                relation = dataset.Tables(i).Rows(iGridRow)("Relation") + ""
                                If relation = "Mother" Then
                                    dpRelation.SelectedIndex = 1
                                ElseIf relation = "Father" Then
                                    dpRelation.SelectedIndex = 2
                                ElseIf relation = "Brother" Then
                                    dpRelation.SelectedIndex = 3
                                ElseIf relation = "Sister" Then
                                    dpRelation.SelectedIndex = 4
                                End If

                            Next
                        End If
                    End If

                    ' dpRelation still refers to the last grid row handled, so on the final
                    ' repeater item focus goes to that item's last relation dropdown.
                    If gv.Rows.Count > 0 And i + 1 = rptDicease.Items.Count Then
                        dpRelation.Focus()
                    End If


                Next
            End If
            hidCheckbox.Value = ""
            ' Only the local DataSet is emptied here. The bound controls have already taken their
            ' data.
            dataset.Tables.Clear()
            dataset.Clear()
            Return True
        Catch ex As Exception
            Dim objGen As New GenFunction()
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Family History.');")
            Return False

        End Try
    End Function

#End Region

#Region "New Dicease"
    ''' <summary>
    ''' Adds the disease typed in txtDicease under the serial in hidCheckbox, keeping every existing
    ''' disease and relation row. If the serial is already in the repeater, the rows are rebound
    ''' unchanged and a warning is shown. Returns True or False converted to the declared String
    ''' type. btDiceaseAdd_Click ignores the result.
    ''' </summary>
    Public Function LoadRepeater() As String
        Dim drow As DataRow
        Dim childrow As DataRow
        Dim datatable As New DataTable()
        Dim dataset As New DataSet
        Dim check As Boolean = True
        datatable.Columns.Add("Dicease")
        datatable.Columns.Add("ItemSlno")
        Try
            With rptDicease
                If rptDicease.Items.Count > 0 Then
                    For i As Integer = 0 To .Items.Count - 1
                        drow = datatable.NewRow()

                        drow("Dicease") = DirectCast(.Items(i).FindControl("lblDicease"), System.Web.UI.WebControls.Label).Text()

                        drow("ItemSlno") = DirectCast(.Items(i).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden).Value
                        ' Duplicates are detected by serial number only. The typed text plays no
                        ' part in the check.
                        If drow("ItemSlno") = hidCheckbox.Value Then
                            check = False
                        End If

                        Dim gv As GridView
                        gv = DirectCast(.Items(i).FindControl("GrdRelation"), GridView)
                        Dim datatable2 As New DataTable()
                        datatable2.Columns.Add("Relation")
                        datatable2.Columns.Add("Death")
                        datatable2.Columns.Add("Diagonosis")
                        datatable2.Columns.Add("Remarks")
                        datatable2.Columns.Add("rowNo")
                        If gv.Rows.Count > 0 Then
                            For iGridRow As Integer = 0 To gv.Rows.Count - 1

                                childrow = datatable2.NewRow()

                                childrow("Relation") = DirectCast(gv.Rows(iGridRow).FindControl("dpRelation"), DropDownList).SelectedItem.Text
                                childrow("Death") = DirectCast(gv.Rows(iGridRow).FindControl("txtDeath"), HtmlControls.HtmlInputText).Value
                                childrow("Diagonosis") = DirectCast(gv.Rows(iGridRow).FindControl("txtDiceaseDiagonosis"), HtmlControls.HtmlInputText).Value
                                childrow("Remarks") = DirectCast(gv.Rows(iGridRow).FindControl("txtRemarks"), HtmlControls.HtmlInputText).Value
                                childrow("rowNo") = iGridRow + 1
                                datatable2.Rows.Add(childrow)

                            Next
                            datatable2.AcceptChanges()
                            dataset.Tables.Add(datatable2)

                        Else
                            dataset.Tables.Add(datatable2)
                        End If

                        datatable.Rows.Add(drow)
                    Next
                End If
                Dim datatable1 As New DataTable()

                datatable1.Columns.Add("Relation")
                datatable1.Columns.Add("Death")
                datatable1.Columns.Add("Diagonosis")
                datatable1.Columns.Add("Remarks")
                datatable1.Columns.Add("rowNo")

                childrow = datatable1.NewRow()

                childrow("Relation") = ""
                childrow("Death") = ""
                childrow("Diagonosis") = ""
                childrow("Remarks") = ""
                childrow("rowNo") = 1
                datatable1.Rows.Add(childrow)
                drow = datatable.NewRow()

                drow("Dicease") = txtDicease.Value
                drow("ItemSlno") = hidCheckbox.Value
                ' Ticks the checkbox with the same serial, stopping at the first match. This
                ' happens even when the item turns out to be a duplicate.
                For Each checkRow As System.Web.UI.WebControls.ListItem In chkItems.Items
                    If (checkRow.Value = hidCheckbox.Value) Then
                        checkRow.Selected = True
                        Exit For
                    End If
                Next


                ' A new disease is appended with one blank relation row only when no existing row
                ' has its serial. Otherwise only the warning is registered.
                If check Then

                    dataset.Tables.Add(datatable1)
                    datatable.Rows.Add(drow)

                Else
                    RunScript("ShowError('Warning','Item Already  Added ');")
                End If
            End With


            datatable.AcceptChanges()
            rptDicease.DataSource = datatable
            rptDicease.DataBind()

            Dim dpRelation As New DropDownList
            Dim relation As String
            If rptDicease.Items.Count > 0 Then

                For i As Integer = 0 To rptDicease.Items.Count - 1


                    CType(rptDicease.Items(i).FindControl("lblDicease"), System.Web.UI.WebControls.Label).Text() = datatable.Rows(i)("Dicease")
                    CType(rptDicease.Items(i).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden).Value = datatable.Rows(i)("ItemSlno")
                    CType(rptDicease.Items(i).FindControl("imgAdd"), ImageButton).CommandArgument = datatable.Rows(i)("ItemSlno")
                    Dim gv As GridView
                    gv = DirectCast(rptDicease.Items(i).FindControl("GrdRelation"), GridView)
                    If Not IsDBNull(dataset.Tables(i)) Then
                        gv.DataSource = dataset.Tables(i)
                        gv.DataBind()
                        gv.DataSource = dataset.Tables(i)
                        gv.DataBind()
                        If gv.Rows.Count > 0 Then
                            For iGridRow As Integer = 0 To gv.Rows.Count - 1

                                dpRelation = DirectCast(gv.Rows(iGridRow).FindControl("dpRelation"), DropDownList)
                                relation = dataset.Tables(i).Rows(iGridRow)("Relation") + ""
                                If relation = "Mother" Then
                                    dpRelation.SelectedIndex = 1
                                ElseIf relation = "Father" Then
                                    dpRelation.SelectedIndex = 2
                                ElseIf relation = "Brother" Then
                                    dpRelation.SelectedIndex = 3
                                ElseIf relation = "Sister" Then
                                    dpRelation.SelectedIndex = 4
                                End If

                            Next
                            ' Focus moves to the last relation dropdown of each disease that has
                            ' rows.
                            dpRelation.Focus()
                        End If
                    End If

                Next
            End If
            hidCheckbox.Value = ""
            dataset.Tables.Clear()
            dataset.Clear()
            ' Clears the typed name so the next add starts blank.
            txtDicease.Value = String.Empty

            Return True

        Catch ex As Exception
            Dim objGen As New GenFunction()
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Family History.');")
            Return False

        End Try
    End Function

#End Region

#Region "Repeater Item Command"
    ''' <summary>
    ''' Handles the buttons inside one repeater item and works only on that item's relation grid.
    ''' "Add" appends a blank relation row, and "Remove" deletes one row and renumbers the rest.
    ''' Both rebuild the grid from its current controls and re-select each dropdown from its stored
    ''' text.
    ''' </summary>
    Protected Sub rptDicease_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles rptDicease.ItemCommand
        Dim childrow As DataRow
        Dim datatable2 As New DataTable()
        Try
            If e.CommandName = "Add" Then


                Dim gridchild As GridView
                Dim chek As Boolean
                chek = True
                gridchild = DirectCast(e.Item.FindControl("GrdRelation"), GridView)
                With gridchild

                    datatable2.Columns.Add("Relation")
                    datatable2.Columns.Add("Death")
                    datatable2.Columns.Add("Diagonosis")
                    datatable2.Columns.Add("Remarks")
                    datatable2.Columns.Add("rowNo")
                    ' Snapshot of the grid as typed, numbered from 1 by position.
                    If gridchild.Rows.Count > 0 Then
                        For iGridRow As Integer = 0 To .Rows.Count - 1

                            childrow = datatable2.NewRow()

                            childrow("Relation") = DirectCast(.Rows(iGridRow).FindControl("dpRelation"), DropDownList).SelectedItem.Text
                            childrow("Death") = DirectCast(.Rows(iGridRow).FindControl("txtDeath"), HtmlControls.HtmlInputText).Value
                            childrow("Diagonosis") = DirectCast(.Rows(iGridRow).FindControl("txtDiceaseDiagonosis"), HtmlControls.HtmlInputText).Value
                            childrow("Remarks") = DirectCast(.Rows(iGridRow).FindControl("txtRemarks"), HtmlControls.HtmlInputText).Value
                            childrow("rowNo") = iGridRow + 1
                            datatable2.Rows.Add(childrow)
                        Next
                    End If

                    If gridchild.Rows.Count > 0 Then
                        For iGridRow As Integer = 0 To .Rows.Count - 1

                            ' A new row is refused while any row still shows "--Select--". For
                            ' example, with rows Mother and --Select--, the same two rows are
                            ' rebound and focus does not move.
                            If DirectCast(.Rows(iGridRow).FindControl("dpRelation"), DropDownList).SelectedItem.Text = "--Select--" Then
                                chek = False
                                Exit For
                            End If
                        Next
                    End If
                    If chek Then

                        childrow = datatable2.NewRow()

                        childrow("Relation") = ""
                        childrow("Death") = ""
                        childrow("Diagonosis") = ""
                        childrow("Remarks") = ""
                        ' The new row's number is one past the current count. For example, with
                        ' three rows the new one is 4.
                        childrow("rowNo") = gridchild.Rows.Count + 1
                        datatable2.Rows.Add(childrow)
                        datatable2.AcceptChanges()
                    End If
                End With

                gridchild.DataSource = datatable2
                gridchild.DataBind()

                Dim dpRelation As New DropDownList
                Dim relation As String
                If gridchild.Rows.Count > 0 Then
                    For iGridRow As Integer = 0 To gridchild.Rows.Count - 1

                        dpRelation = DirectCast(gridchild.Rows(iGridRow).FindControl("dpRelation"), DropDownList)
                        ' Indexing the DataTable directly uses its Rows collection, so this reads
                        ' the snapshot row at the same position as the grid row.
                        relation = datatable2(iGridRow)("Relation") + ""
                        If relation = "Mother" Then
                            dpRelation.SelectedIndex = 1
                        ElseIf relation = "Father" Then
                            dpRelation.SelectedIndex = 2
                        ElseIf relation = "Brother" Then
                            dpRelation.SelectedIndex = 3
                        ElseIf relation = "Sister" Then
                            dpRelation.SelectedIndex = 4
                        End If

                    Next
                    ' Focus goes to the last row's dropdown, which is the new blank row, only when
                    ' a row was added.
                    If chek Then
                        dpRelation.Focus()
                    End If
                End If
            ElseIf e.CommandName = "Remove" Then
                ' The command argument is the 1-based position of the row to drop and is compared
                ' numerically with each grid position.
                Dim itemslno As String
                itemslno = e.CommandArgument

                Dim gridchild As GridView
                gridchild = DirectCast(e.Item.FindControl("GrdRelation"), GridView)
                With gridchild
                    Dim rowno As Integer
                    datatable2.Columns.Add("Relation")
                    datatable2.Columns.Add("Death")
                    datatable2.Columns.Add("Diagonosis")
                    datatable2.Columns.Add("Remarks")
                    datatable2.Columns.Add("rowNo")
                    If gridchild.Rows.Count > 0 Then
                        rowno = 0

                        For iGridRow As Integer = 0 To .Rows.Count - 1


                            ' Rows that are kept are renumbered consecutively. For example,
                            ' removing row 2 of three makes the former rows 1 and 3 become 1 and
                            ' 2. With an empty grid the table stays empty and nothing gets focus.
                            If itemslno <> iGridRow + 1 Then

                                childrow = datatable2.NewRow()

                                childrow("Relation") = DirectCast(.Rows(iGridRow).FindControl("dpRelation"), DropDownList).SelectedItem.Text
                                childrow("Death") = DirectCast(.Rows(iGridRow).FindControl("txtDeath"), HtmlControls.HtmlInputText).Value
                                childrow("Diagonosis") = DirectCast(.Rows(iGridRow).FindControl("txtDiceaseDiagonosis"), HtmlControls.HtmlInputText).Value
                                childrow("Remarks") = DirectCast(.Rows(iGridRow).FindControl("txtRemarks"), HtmlControls.HtmlInputText).Value
                                childrow("rowNo") = rowno + 1

                                datatable2.Rows.Add(childrow)
                                rowno = rowno + 1

                            End If
                        Next


                    End If
                    datatable2.AcceptChanges()
                End With

                gridchild.DataSource = datatable2
                gridchild.DataBind()

                Dim dpRelation As New DropDownList
                Dim relation As String
                If gridchild.Rows.Count > 0 Then
                    For iGridRow As Integer = 0 To gridchild.Rows.Count - 1

                        dpRelation = DirectCast(gridchild.Rows(iGridRow).FindControl("dpRelation"), DropDownList)
                        relation = datatable2(iGridRow)("Relation") + ""
                        If relation = "Mother" Then
                            dpRelation.SelectedIndex = 1
                        ElseIf relation = "Father" Then
                            dpRelation.SelectedIndex = 2
                        ElseIf relation = "Brother" Then
                            dpRelation.SelectedIndex = 3
                        ElseIf relation = "Sister" Then
                            dpRelation.SelectedIndex = 4
                        End If

                    Next
                    dpRelation.Focus()
                End If

            End If
        Catch ex As Exception
            Dim objGen As New GenFunction()
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Add/Remove Disease.');")
        End Try
    End Sub

#End Region

#Region "Add Button Click"
    ''' <summary>
    ''' Adds the typed disease through the parameterless LoadRepeater overload.
    ''' </summary>
    Protected Sub btDiceaseAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDiceaseAdd.Click
        LoadRepeater()
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' Saves in two stages. First it checks every relation row and collects one
    ''' FamilyDiseaseHistoryDto per row, stopping at the first invalid row before anything is
    ''' written. Then it creates or updates the parent and sibling record, and finally saves or
    ''' deletes the disease rows tied to the visit. The Finally block re-enables the save button on
    ''' every path, early returns included.
    ''' </summary>
    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim objBLL As New FamilyHistoryBLL
        Dim objFdh As New FamilyHistoryDto
        Dim lobjFdhList As New List(Of FamilyDiseaseHistoryDto)
        Dim objFDDto As New FamilyDiseaseHistoryDto
        Dim objopdto As New OpConsultDto
        Dim objGen As New GenFunction()
        Dim visitdate As Date
        Try
            Try
                ' An unticked Living box is saved as "D", even when Deceased is not ticked either.
                If chkMotherLiving.Checked Then

                    objFdh.MothersLiveDiceaseStatus = "L"
                Else
                    objFdh.MothersLiveDiceaseStatus = "D"
                End If
                If chkFatherLiving.Checked Then

                    objFdh.FathersLiveDiceaseStatus = "L"
                Else
                    objFdh.FathersLiveDiceaseStatus = "D"
                End If


                ' Blank sibling counts are saved as 0. Any other text is passed on to the DTO
                ' unchanged.
                objFdh.NumberOfLivingBros = IIf(txtBrotherLiving.Value = "", 0, txtBrotherLiving.Value)
                objFdh.NumberOfDiceasedBros = IIf(txtBrotherDiceased.Value = "", 0, txtBrotherDiceased.Value)
                objFdh.NumberOfLivingSrs = IIf(txtSisterLiving.Value = "", 0, txtSisterLiving.Value)
                objFdh.NumberOfDiceasedSrs = IIf(txtSisterDiceased.Value = "", 0, txtSisterDiceased.Value)
                objFdh.MothersDiceasedReason = txtMDicease.Value
                objFdh.FathersDiceasedReason = txtFDicease.Value
                objFdh.BrothersDiceasedReason = txtBDiceaseCause.Value
                objFdh.SistersDiceasedReason = txtSDiceaseCause.Value

                objFdh.PtNo = Request("PT_NO")
                objFdh.UserCode = Session("UserCode")

                With rptDicease
                    ' Validation and collection run before any database call, so an invalid row
                    ' leaves every stored record untouched.
                    If (.Items.Count > 0) Then
                        Dim gridchild As GridView
                        For iRepeaterRow As Integer = 0 To .Items.Count - 1

                            gridchild = DirectCast(.Items(iRepeaterRow).FindControl("GrdRelation"), GridView)
                            If gridchild.Rows.Count > 0 Then
                                For iGridRow As Integer = 0 To gridchild.Rows.Count - 1

                                    objFDDto = New FamilyDiseaseHistoryDto
                                    objFDDto.DiseaseSlNo = Val(DirectCast(.Items(iRepeaterRow).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden).Value)
                                    objFDDto.PtNo = Request("PT_NO")
                                    objFDDto.UserCode = Session("UserCode")
                                    ' Index 0 means no relation was chosen, and such a row stops
                                    ' the save with a warning and focuses its dropdown.
                                    If DirectCast(gridchild.Rows(iGridRow).FindControl("dpRelation"), DropDownList).SelectedIndex <> 0 Then
                                        objFDDto.DeathAge = Val(DirectCast(gridchild.Rows(iGridRow).FindControl("txtDeath"), HtmlControls.HtmlInputText).Value)
                                        objFDDto.DiagnosisAge = Val(DirectCast(gridchild.Rows(iGridRow).FindControl("txtDiceaseDiagonosis"), HtmlControls.HtmlInputText).Value)
                                        ' The age comparison runs only when both age boxes hold
                                        ' text, and equal ages pass. For example, death 40 with
                                        ' diagnosis 55 stops the save and focuses the diagnosis
                                        ' box.
                                        If DirectCast(gridchild.Rows(iGridRow).FindControl("txtDeath"), HtmlControls.HtmlInputText).Value.Trim().Length > 0 And DirectCast(gridchild.Rows(iGridRow).FindControl("txtDiceaseDiagonosis"), HtmlControls.HtmlInputText).Value.Trim().Length > 0 Then
                                            If objFDDto.DeathAge < objFDDto.DiagnosisAge Then
                                                RunScript("ShowError('Warning','Diagnosis Age should be less than Death Age')", True)
                                                DirectCast(gridchild.Rows(iGridRow).FindControl("txtDiceaseDiagonosis"), HtmlControls.HtmlInputText).Focus()
                                                Return
                                            End If
                                        End If
                                        objFDDto.Remarks = DirectCast(gridchild.Rows(iGridRow).FindControl("txtRemarks"), HtmlControls.HtmlInputText).Value
                                        objFDDto.RelationCode = DirectCast(gridchild.Rows(iGridRow).FindControl("dpRelation"), DropDownList).SelectedValue
                                        objFDDto.DiseaseSlNo = Val(DirectCast(.Items(iRepeaterRow).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden).Value)

                                        lobjFdhList.Add(objFDDto)
                                    Else
                                        RunScript("ShowError('Warning','Please Choose Relation ');")
                                        DirectCast(gridchild.Rows(iGridRow).FindControl("dpRelation"), DropDownList).Focus()
                                        Return
                                    End If
                                Next
                            End If

                        Next
                    End If

                End With

                ' An empty hidMode means no saved record, so Create is called and the mode
                ' switches to "Edit", making a second save on the same page an update. A False
                ' result from Create or Save is turned into an exception and reported by the catch
                ' below.
                If hidMode.Value = "" Then
                    If objBLL.Create(objFdh) Then
                        hidMode.Value = "Edit"
                        ' With no diseases in the repeater, the save ends after the parent and
                        ' sibling record. Neither SaveDisease nor DeleteDisease runs.
                        If (rptDicease.Items.Count = 0) Then
                            If Request("SinglePage") = "Y" Then
                                RunScript("ShowSuccess();CloseWindow();")
                            Else
                                RunScript("ShowSuccess();NextPage();")
                            End If
                            Return
                        End If
                    Else
                        Throw New Exception("Failed to Create Family History")
                    End If
                Else
                    If objBLL.Save(objFdh) Then
                        If (rptDicease.Items.Count = 0) Then
                            If Request("SinglePage") = "Y" Then
                                RunScript("ShowSuccess();CloseWindow();")
                            Else
                                RunScript("ShowSuccess();NextPage();")
                            End If
                            Return
                        End If
                    Else
                        Throw New Exception("Failed to Save Family History")
                    End If
                End If

                ' VisitDate must parse as dd/MM/yyyy. A failure here is logged and shown as an
                ' error after the parent and sibling record has already been written.
                If Not objGen.ConvertToDate(Request("VisitDate"), visitdate, "dd/MM/yyyy") Then Throw New Exception("Invalid Visit Date")
                objopdto.DoctorCode = Request("DoCode")
                objopdto.VisitSlNo = Request("VisitNo")
                objopdto.PatientNo = Request("pt_no")
                objopdto.VisitDate = visitdate
                objopdto.UserCode = Session("UserCode")


                ' DeleteDisease is reached only when the repeater holds diseases but none of them
                ' has a relation row.
                If (lobjFdhList.Count > 0) Then

                    ' If SaveDisease returns False, no message is registered and hdnChanged stays
                    ' "1".
                    If objBLL.SaveDisease(lobjFdhList, objopdto) Then
                        hdnChanged.Value = "0"

                        If Request("SinglePage") = "Y" Then
                            RunScript("ShowSuccess();CloseWindow();")
                        Else
                            RunScript("ShowSuccess();NextPage();")
                        End If
                    End If
                Else

                    objBLL.DeleteDisease(Request("PT_NO"))
                    hdnChanged.Value = "0"
                    If Request("SinglePage") = "Y" Then
                        RunScript("ShowSuccess();CloseWindow();")
                    Else
                        RunScript("ShowSuccess();NextPage();")
                    End If

                End If

            Catch ex As Exception
                objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
                RunScript("ShowError('Error','Failed to Save Family History.');")

            End Try
        Finally
            ' Runs after success, validation returns and caught errors alike, so the save button
            ' is always enabled again.
            RunScript("$('#btSave').removeAttr('disabled');")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the item checkbox list, for example after the favourites were managed, re-ticks the
    ''' diseases already in the repeater, and keeps the item panel open with its toggle titled for
    ''' hiding.
    ''' </summary>
    Protected Sub btnFavClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFavClose.ServerClick
        LoadItems()
        RunScript("$('#divchkDicease').show(); $('#imgFavourie').attr('title', 'Hide Favourites');")
    End Sub

    ''' <summary>
    ''' Binds the disease repeater to the patient's saved diseases, then loads and binds each
    ''' disease's relation rows with a separate query. Returns True on success, or False after
    ''' logging and showing an error.
    ''' </summary>
    Private Function LoadRepeaterFromDB() As Boolean
        Dim objBLL As New FamilyHistoryBLL
        Dim dt, dt1 As New DataTable
        Dim isSuccess As Boolean = False
        Try
            dt1 = objBLL.LoadFamilyDiseaseHistory(Request("PT_NO"))




            rptDicease.DataSource = dt1
            rptDicease.DataBind()

            Dim grdRelation As GridView
            Dim dpRelation As New DropDownList
            Dim relationCode As Integer

            If rptDicease.Items.Count > 0 Then

                For i As Integer = 0 To rptDicease.Items.Count - 1

                    ' EDC_DESC and EDN_SLNO are also the checkbox list's text and value fields,
                    ' which is how LoadItems and the later rebuilds match repeater rows to
                    ' checkboxes.
                    CType(rptDicease.Items(i).FindControl("lblDicease"), System.Web.UI.WebControls.Label).Text() = dt1.Rows(i)("EDC_DESC")
                    CType(rptDicease.Items(i).FindControl("hidItemSlno"), HtmlControls.HtmlInputHidden).Value = dt1.Rows(i)("EDN_SLNO")
                    CType(rptDicease.Items(i).FindControl("imgAdd"), ImageButton).CommandArgument = dt1.Rows(i)("EDN_SLNO")

                    grdRelation = DirectCast(rptDicease.Items(i).FindControl("GrdRelation"), GridView)
                    dt = objBLL.LoadFamilyDiseaseHistoryDetl(Request("PT_NO"), dt1.Rows(i)("EDN_SLNO"))
                    grdRelation.DataSource = dt
                    grdRelation.DataBind()

                    If grdRelation.Rows.Count > 0 Then
                        For iGridRow As Integer = 0 To grdRelation.Rows.Count - 1

                            dpRelation = DirectCast(grdRelation.Rows(iGridRow).FindControl("dpRelation"), DropDownList)
                            ' RE_CODE values 1 to 4 select the dropdown position with the same
                            ' number. Any other code leaves the dropdown at its bound default.
                            relationCode = dt.Rows(iGridRow)("RE_CODE")
                            If relationCode = 1 Then
                                dpRelation.SelectedIndex = 1
                            ElseIf relationCode = 2 Then
                                dpRelation.SelectedIndex = 2
                            ElseIf relationCode = 3 Then
                                dpRelation.SelectedIndex = 3
                            ElseIf relationCode = 4 Then
                                dpRelation.SelectedIndex = 4
                            End If

                        Next
                    End If
                Next
            End If
            isSuccess = True

        Catch ex As Exception
            Dim objGen As New GenFunction()
            objGen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Family History.');")
            isSuccess = False
        End Try
        Return isSuccess
    End Function
End Class
