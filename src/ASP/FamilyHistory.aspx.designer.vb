Option Explicit On

Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class emr_familyhistory_aspx
    Inherits Global.EMR_FamilyHistory
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/EMR/FamilyHistory.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(1) As String
            dependencies(0) = "~/EMR/FamilyHistory.aspx"
            dependencies(1) = "~/EMR/FamilyHistory.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As New ScriptManager()
        ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"" style=""top: 4px"">" & vbCrLf & "                    Working...Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlupdateProgress1() As UpdateProgress
        Dim ctrl As New UpdateProgress()
        updateProgress1 = ctrl
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
        ctrl.ID = "updateProgress1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkFatherLiving() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkFatherLiving = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Checked = True
        ctrl.Name = "chkFatherLiving"
        ctrl.ID = "chkFatherLiving"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkFatherDiceased() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkFatherDiceased = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "chkFatherDiceased"
        ctrl.ID = "chkFatherDiceased"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtFDicease() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtFDicease = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Name = "txtFDicease"
        ctrl.ID = "txtFDicease"
        ctrl.Disabled = True
        ctrl.MaxLength = 148
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkMotherLiving() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkMotherLiving = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "chkMotherLiving"
        ctrl.Checked = True
        ctrl.ID = "chkMotherLiving"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkMotherDiceased() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkMotherDiceased = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.Name = "chkMotherLiving"
        ctrl.ID = "chkMotherDiceased"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtMDicease() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtMDicease = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Name = "txtMDicease"
        ctrl.ID = "txtMDicease"
        ctrl.Disabled = True
        ctrl.MaxLength = 148
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBrotherLiving() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtBrotherLiving = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Name = "txtBrotherLiving"
        ctrl.ID = "txtBrotherLiving"
        ctrl.MaxLength = 2
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20px; float: left")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBrotherDiceased() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtBrotherDiceased = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Name = "txtBrotherDiceased"
        ctrl.ID = "txtBrotherDiceased"
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        ctrl.MaxLength = 2
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20px; float: left")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBDiceaseCause() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtBDiceaseCause = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Name = "txtBDiceaseCause"
        ctrl.ID = "txtBDiceaseCause"
        ctrl.Disabled = True
        ctrl.MaxLength = 148
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtSisterLiving() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtSisterLiving = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Name = "txtSisterLiving"
        ctrl.ID = "txtSisterLiving"
        ctrl.MaxLength = 2
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20px; float: left")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtSisterDiceased() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtSisterDiceased = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Name = "txtSisterDiceased"
        ctrl.ID = "txtSisterDiceased"
        ctrl.MaxLength = 2
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20px; float: left")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtSDiceaseCause() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtSDiceaseCause = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.Name = "txtSDiceaseCause"
        ctrl.ID = "txtSDiceaseCause"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        ctrl.MaxLength = 148
        ctrl.Disabled = True
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidMode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidMode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidMode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtfamilyHistory() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtfamilyHistory = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "multy")
        ctrl.Name = "message"
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "1900")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 340px; height: 86px; margin-top: 3px; resize: none;")
        ctrl.ID = "txtfamilyHistory"
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Family History")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv5() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        Div5 = ctrl
        ctrl.ID = "Div5"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim textArea As HtmlTextArea = __BuildControltxtfamilyHistory()
        parser.AddParsedSubObject(textArea)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDivFamHistory() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivFamHistory = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivFamHistory"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; box-sizing: border-box;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""TDisplay"" style=""width: 340px; padding: 5px; margin-top: 3px;"">" & vbCrLf & "                            Remarks" & vbCrLf & "                        </div>" & vbCrLf & "                        "))
        Dim innerDiv As HtmlGenericControl = __BuildControlDiv5()
        parser.AddParsedSubObject(innerDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnChanged() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnChanged = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnChanged"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDicease() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtDicease = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtDicease"
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Search Disease")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 5px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblFavMessage() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("label")
        lblFavMessage = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblFavMessage"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "infoTip")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: black;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnMangeFav() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnMangeFav = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnMangeFav"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: normal; margin-top: -5px; margin-right: 0px; font-size: 11px;")
        ctrl.Value = "Manage Favourites"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtScreenType() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        txtScreenType = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtScreenType"
        ctrl.Value = "0"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtNextUrl() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        txtNextUrl = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtNextUrl"
        ctrl.Value = ""
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtPrevUrl() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        txtPrevUrl = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "txtPrevUrl"
        ctrl.Value = ""
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnFavClose() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnFavClose = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnFavClose"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.Value = "Done"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlchkItems() As CheckBoxList
        Dim ctrl As New CheckBoxList()
        chkItems = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "chkItems"
        ctrl.CssClass = "TableData FS11 nowrap"
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        ctrl.AutoPostBack = True
        ctrl.RepeatDirection = RepeatDirection.Vertical
        ctrl.RepeatLayout = RepeatLayout.Table
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtDiceaseAdd() As Button
        Dim ctrl As New Button()
        btDiceaseAdd = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btDiceaseAdd"
        ctrl.CssClass = "btDisplay"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control4(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <table width=""100%"" border=""0"" cellspacing=""0"" cellpadding=""0"">" & vbCrLf & "                                    <tbody>" & vbCrLf & "                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As Label
        Dim ctrl As New Label()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "lblDicease"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As ImageButton
        Dim ctrl As New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgAdd"
        ctrl.ImageUrl = "../img/AddMaster.png"
        ctrl.Width = New Unit(12.0, UnitType.Pixel)
        ctrl.Height = New Unit(12.0, UnitType.Pixel)
        ctrl.BorderStyle = BorderStyle.None
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "vertical-align: text-bottom; margin-bottom: -2px;")
        ctrl.ToolTip = "Add Disease Details"
        ctrl.CommandName = "Add"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidItemSlno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control12(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        Relation&nbsp;" & vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As ListItem
        Dim item As New ListItem()
        item.Value = "0"
        item.Text = "--Select--"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As ListItem
        Dim item As New ListItem()
        item.Value = "1"
        item.Text = "Mother"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As ListItem
        Dim item As New ListItem()
        item.Value = "2"
        item.Text = "Father"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As ListItem
        Dim item As New ListItem()
        item.Value = "3"
        item.Text = "Brother"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As ListItem
        Dim item As New ListItem()
        item.Value = "4"
        item.Text = "Sister"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control15(__ctrl As ListItemCollection)
        __ctrl.Add(__BuildControl__control16())
        __ctrl.Add(__BuildControl__control17())
        __ctrl.Add(__BuildControl__control18())
        __ctrl.Add(__BuildControl__control19())
        __ctrl.Add(__BuildControl__control20())
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As DropDownList
        Dim ctrl As New DropDownList()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "dpRelation"
        ctrl.Width = New Unit(90.0, UnitType.Percentage)
        ctrl.CssClass = "Mandatory"
        __BuildControl__control15(ctrl.Items)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        Dim relationList As DropDownList = __BuildControl__control14()
        parser.AddParsedSubObject(relationList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control21(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(10.0, UnitType.Percentage)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.CssClass = ""
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control22(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(10.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control12))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control13), Nothing)
        __BuildControl__control21(field.HeaderStyle)
        __BuildControl__control22(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control24(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        Remarks&nbsp;" & vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        ctrl.ID = "txtRemarks"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.MaxLength = 148
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control26
        Return ctrl
    End Function

    Public Sub __DataBinding__control26(sender As Object, e As EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(container.DataItem("Remarks"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control25(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        Dim remarksText As HtmlInputText = __BuildControl__control26()
        parser.AddParsedSubObject(remarksText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control27(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(20.0, UnitType.Percentage)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.CssClass = ""
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control28(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(20.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control24))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control25), Nothing)
        __BuildControl__control27(field.HeaderStyle)
        __BuildControl__control28(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control30(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        Age@Diagnosis&nbsp;" & vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        ctrl.ID = "txtDiceaseDiagonosis"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20%")
        ctrl.MaxLength = 3
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control32
        Return ctrl
    End Function

    Public Sub __DataBinding__control32(sender As Object, e As EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(IIf(Val(container.DataItem("Diagonosis")) = 0, "", container.DataItem("Diagonosis")), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control31(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        Dim diagnosisText As HtmlInputText = __BuildControl__control32()
        parser.AddParsedSubObject(diagnosisText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control33(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(8.0, UnitType.Percentage)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.CssClass = ""
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control34(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(8.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control30))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control31), Nothing)
        __BuildControl__control33(field.HeaderStyle)
        __BuildControl__control34(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control36(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        Age@Death&nbsp;" & vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        ctrl.ID = "txtDeath"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 20%")
        ctrl.MaxLength = 3
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control38
        Return ctrl
    End Function

    Public Sub __DataBinding__control38(sender As Object, e As EventArgs)
        Dim target As HtmlInputText = CType(sender, HtmlInputText)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Value = Convert.ToString(IIf(Val(container.DataItem("Death")) = 0, "", container.DataItem("Death")), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control37(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        Dim deathText As HtmlInputText = __BuildControl__control38()
        parser.AddParsedSubObject(deathText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control39(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(8.0, UnitType.Percentage)
        __ctrl.HorizontalAlign = HorizontalAlign.Left
        __ctrl.CssClass = ""
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control40(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(8.0, UnitType.Percentage)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control36))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control37), Nothing)
        __BuildControl__control39(field.HeaderStyle)
        __BuildControl__control40(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control42(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        Remove&nbsp;" & vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As ImageButton
        Dim ctrl As New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "imgRemove"
        ctrl.CssClass = "NewButton"
        ctrl.ToolTip = "Delete Row"
        ctrl.CommandName = "Remove"
        ctrl.Height = New Unit(16.0, UnitType.Pixel)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-top: 0px;padding: 1px;")
        ctrl.ImageUrl = "../Img/boxclose.png"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control44
        Return ctrl
    End Function

    Public Sub __DataBinding__control44(sender As Object, e As EventArgs)
        Dim target As ImageButton = CType(sender, ImageButton)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.CommandArgument = Convert.ToString(container.DataItem("rowNo"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control43(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        Dim removeButton As ImageButton = __BuildControl__control44()
        parser.AddParsedSubObject(removeButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control45(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(2.0, UnitType.Percentage)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
        __ctrl.CssClass = ""
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control46(__ctrl As TableItemStyle)
        __ctrl.Width = New Unit(2.0, UnitType.Percentage)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control41() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control42))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control43), Nothing)
        __BuildControl__control45(field.HeaderStyle)
        __BuildControl__control46(field.ItemStyle)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(__ctrl As DataControlFieldCollection)
        __ctrl.Add(__BuildControl__control11())
        __ctrl.Add(__BuildControl__control23())
        __ctrl.Add(__BuildControl__control29())
        __ctrl.Add(__BuildControl__control35())
        __ctrl.Add(__BuildControl__control41())
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As GridView
        Dim ctrl As New GridView()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "GrdRelation"
        ctrl.Width = New Unit(100.0, UnitType.Percentage)
        CType(ctrl, IAttributeAccessor).SetAttribute("border", "0")
        ctrl.CellSpacing = 0
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-bottom: 5px;")
        ctrl.CssClass = "CommonTable RelationTable LGBorder"
        ctrl.CellPadding = 0
        ctrl.AutoGenerateColumns = False
        __BuildControl__control10(ctrl.Columns)
        AddHandler ctrl.RowCommand, Sub(sender As Object, e As GridViewCommandEventArgs) rptDicease_ItemCommand(rptDicease, New RepeaterCommandEventArgs(CType(ctrl.NamingContainer, RepeaterItem), e.CommandSource, e))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control5(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 262, True))
        Dim diseaseLabel As Label = __BuildControl__control6()
        parser.AddParsedSubObject(diseaseLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Dim addButton As ImageButton = __BuildControl__control7()
        parser.AddParsedSubObject(addButton)
        parser.AddParsedSubObject(New LiteralControl("</b>" & vbCrLf & "                                            "))
        Dim itemSlnoHidden As HtmlInputHidden = __BuildControl__control8()
        parser.AddParsedSubObject(itemSlnoHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(262, 270, True))
        Dim relationGrid As GridView = __BuildControl__control9()
        parser.AddParsedSubObject(relationGrid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control47(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody> </table>" & vbCrLf & "                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlrptDicease() As Repeater
        Dim ctrl As New Repeater()
        rptDicease = ctrl
        ctrl.TemplateControl = Me
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control4))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control47))
        ctrl.ID = "rptDicease"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidCheckbox() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hidCheckbox = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.Value = ""
        ctrl.ID = "hidCheckbox"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtSave() As Button
        Dim ctrl As New Button()
        btSave = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btSave"
        ctrl.CssClass = "NewButton"
        ctrl.Text = "Save & Continue [Alt+S]"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "height: 30px; width: 150px;")
        ctrl.UseSubmitBehavior = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control3(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(532, 2025, True))
        Dim fatherLiving As HtmlInputCheckBox = __BuildControlchkFatherLiving()
        parser.AddParsedSubObject(fatherLiving)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2557, 375, True))
        Dim fatherDiceased As HtmlInputCheckBox = __BuildControlchkFatherDiceased()
        parser.AddParsedSubObject(fatherDiceased)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2932, 366, True))
        Dim fatherDicease As HtmlInputText = __BuildControltxtFDicease()
        parser.AddParsedSubObject(fatherDicease)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3298, 607, True))
        Dim motherLiving As HtmlInputCheckBox = __BuildControlchkMotherLiving()
        parser.AddParsedSubObject(motherLiving)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3905, 400, True))
        Dim motherDiceased As HtmlInputCheckBox = __BuildControlchkMotherDiceased()
        parser.AddParsedSubObject(motherDiceased)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4305, 474, True))
        Dim motherDicease As HtmlInputText = __BuildControltxtMDicease()
        parser.AddParsedSubObject(motherDicease)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4779, 593, True))
        Dim brotherLiving As HtmlInputText = __BuildControltxtBrotherLiving()
        parser.AddParsedSubObject(brotherLiving)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5372, 362, True))
        Dim brotherDiceased As HtmlInputText = __BuildControltxtBrotherDiceased()
        parser.AddParsedSubObject(brotherDiceased)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5734, 351, True))
        Dim brotherCause As HtmlInputText = __BuildControltxtBDiceaseCause()
        parser.AddParsedSubObject(brotherCause)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6085, 569, True))
        Dim sisterLiving As HtmlInputText = __BuildControltxtSisterLiving()
        parser.AddParsedSubObject(sisterLiving)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6654, 258, True))
        Dim sisterDiceased As HtmlInputText = __BuildControltxtSisterDiceased()
        parser.AddParsedSubObject(sisterDiceased)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6912, 380, True))
        Dim sisterCause As HtmlInputText = __BuildControltxtSDiceaseCause()
        parser.AddParsedSubObject(sisterCause)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7292, 339, True))
        Dim modeHidden As HtmlInputHidden = __BuildControlhidMode()
        parser.AddParsedSubObject(modeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim famHistoryDiv As HtmlGenericControl = __BuildControlDivFamHistory()
        parser.AddParsedSubObject(famHistoryDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    " & vbCrLf & vbCrLf & "                    "))
        Dim changedHidden As HtmlInputHidden = __BuildControlhdnChanged()
        parser.AddParsedSubObject(changedHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    <h1 class="" TDisplay"" style=""padding: 3px; margin-top: 3px; height: 28px; margin-bottom: 0px; box-sizing: border-box;"">Family Disease" & vbCrLf & "                                                   "))
        Dim diceaseSearch As HtmlInputText = __BuildControltxtDicease()
        parser.AddParsedSubObject(diceaseSearch)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7631, 582, True))
        Dim favMessage As HtmlGenericControl = __BuildControllblFavMessage()
        parser.AddParsedSubObject(favMessage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div style=""float: right; margin-top: -8px"">" & vbCrLf & "                                "))
        Dim manageFavButton As HtmlInputButton = __BuildControlbtnMangeFav()
        parser.AddParsedSubObject(manageFavButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                            "))
        Dim screenType As HtmlInputHidden = __BuildControltxtScreenType()
        parser.AddParsedSubObject(screenType)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim nextUrl As HtmlInputHidden = __BuildControltxtNextUrl()
        parser.AddParsedSubObject(nextUrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim prevUrl As HtmlInputHidden = __BuildControltxtPrevUrl()
        parser.AddParsedSubObject(prevUrl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8213, 881, True))
        Dim favCloseButton As HtmlInputButton = __BuildControlbtnFavClose()
        parser.AddParsedSubObject(favCloseButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9094, 503, True))
        Dim itemsList As CheckBoxList = __BuildControlchkItems()
        parser.AddParsedSubObject(itemsList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & "                    "))
        Dim diceaseAddButton As Button = __BuildControlbtDiceaseAdd()
        parser.AddParsedSubObject(diceaseAddButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div style=""margin-top: 3px;box-sizing: border-box;"" id=""divBottomData"">" & vbCrLf & "                        "))
        Dim diceaseRepeater As Repeater = __BuildControlrptDicease()
        parser.AddParsedSubObject(diceaseRepeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    "))
        Dim checkboxHidden As HtmlInputHidden = __BuildControlhidCheckbox()
        parser.AddParsedSubObject(checkboxHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9597, 634, True))
        Dim saveButton As Button = __BuildControlbtSave()
        parser.AddParsedSubObject(saveButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "chkItems"
        trigger.EventName = "SelectedIndexChanged"
        Return trigger
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control50() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btDiceaseAdd"
        trigger.EventName = "Click"
        Return trigger
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control51() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btnFavClose"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control48(__ctrl As UpdatePanelTriggerCollection)
        __ctrl.Add(__BuildControl__control49())
        __ctrl.Add(__BuildControl__control50())
        __ctrl.Add(__BuildControl__control51())
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdPanel() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        UpdPanel = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
        ctrl.ID = "UpdPanel"
        ctrl.UpdateMode = UpdatePanelUpdateMode.Conditional
        __BuildControl__control48(ctrl.Triggers)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlFamilyHistory() As HtmlForm
        Dim ctrl As New HtmlForm()
        FamilyHistory = ctrl
        ctrl.ID = "FamilyHistory"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim scriptManager As ScriptManager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim progress As UpdateProgress = __BuildControlupdateProgress1()
        parser.AddParsedSubObject(progress)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Dim panel As UpdatePanel = __BuildControlUpdPanel()
        parser.AddParsedSubObject(panel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(__ctrl As emr_familyhistory_aspx)
        InitializeCulture()
        Dim form As HtmlForm = __BuildControlFamilyHistory()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(form)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
    End Sub

    Private Sub __Render__control1(__w As HtmlTextWriter, parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 10231, 26399, True)
        __w.Write(HttpUtility.HtmlEncode(Request("SinglePage")))
        Me.WriteUTF8ResourceString(__w, 36630, 547, True)
        __w.Write(HttpUtility.HtmlEncode(Request("Popup")))
        Me.WriteUTF8ResourceString(__w, 37177, 3644, True)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -480191533
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
