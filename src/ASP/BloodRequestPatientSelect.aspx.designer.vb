Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class bloodbank_bloodrequestpatientselect_aspx
        Inherits Global.BloodBank_BloodRequestPatientSelect
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/BloodBank/BloodRequestPatientSelect.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/BloodBank/BloodRequestPatientSelect.aspx"
                dependencies(1) = "~/BloodBank/BloodRequestPatientSelect.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControldivPatientTitle() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divPatientTitle = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TitleDisplay")
            ctrl.ID = "divPatientTitle"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        Blood Bank - Blood Requesting Form" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager2() As ScriptManager
            Dim ctrl As ScriptManager = New ScriptManager()
            Me.ScriptManager2 = ctrl
            ctrl.ID = "ScriptManager2"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchPatientID() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchPatientID = ctrl
            ctrl.TemplateControl = Me
            ctrl.Name = "txtPatientID"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchPatientID"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return ValidAlphabet(event);")
            ctrl.MaxLength = 10
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "PatientID")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText EnableSelection")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:20%")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchMobile() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchMobile = ctrl
            ctrl.TemplateControl = Me
            ctrl.Name = "txtSearchMobile"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchMobile"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numPlusOnly(event);")
            ctrl.MaxLength = 25
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Give Mobile")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Mobile")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:20%")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchFullName() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchFullName = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchFullName"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return ValidAlphabet(event);")
            ctrl.MaxLength = 40
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Patient Name")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:30% !important;margin-top:3px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchGender() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchGender = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchGender"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return ValidAlphabet(event);")
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "M/F")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            ctrl.MaxLength = 1
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:5%;margin-top:3px; text-transform:uppercase;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchDOB() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchDOB = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchDOB"
            ctrl.MaxLength = 10
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "DOB [dd/mm/yyyy]")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:20%;margin-top:3px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchEmail() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchEmail = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchEmail"
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Email")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            ctrl.MaxLength = 70
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:20%;margin-top:3px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtSearchNationality() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtSearchNationality = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtSearchNationality"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return alphabetOnly(event);")
            ctrl.MaxLength = 20
            CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Nationality")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:30% !important;margin-top:3px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As HtmlButton
            Dim ctrl As HtmlButton = New HtmlButton()
            Me.btnSearch = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "submit")
            ctrl.ID = "btnSearch"
            CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "R")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click to search")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", " NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float:right;margin-top: -28px; width: 104px;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("Search [Alt+R]"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClear() As HtmlButton
            Dim ctrl As HtmlButton = New HtmlButton()
            Me.btnClear = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnClear"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click to clear search")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "right: 8px;position: absolute;padding: 2px 10px 2px 10px;width: 104px;height: 25px;margin-top: 3px;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("Clear Search"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPtno() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnPtno = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnPtno"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnIpno() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnIpno = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnIpno"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnVisitno() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnVisitno = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnVisitno"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnIpOp() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnIpOp = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnIpOp"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDocode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnDocode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDocode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "        "))
            parser.AddParsedSubObject(Me.__BuildControltxtSearchPatientID())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(Me.__BuildControltxtSearchMobile())
            parser.AddParsedSubObject(New LiteralControl("      " & vbCrLf & "        " & vbCrLf & "        " & vbCrLf & "        " & vbCrLf & "            " & vbCrLf & "            " & vbCrLf & "             "))
            parser.AddParsedSubObject(Me.__BuildControltxtSearchFullName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             "))
            parser.AddParsedSubObject(Me.__BuildControltxtSearchGender())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             <br />" & vbCrLf & "             "))
            parser.AddParsedSubObject(Me.__BuildControltxtSearchDOB())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             "))
            parser.AddParsedSubObject(Me.__BuildControltxtSearchEmail())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             "))
            parser.AddParsedSubObject(Me.__BuildControltxtSearchNationality())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              "))
            parser.AddParsedSubObject(Me.__BuildControlbtnSearch())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              "))
            parser.AddParsedSubObject(Me.__BuildControlbtnClear())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "              "))
            parser.AddParsedSubObject(Me.__BuildControlhdnPtno())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              "))
            parser.AddParsedSubObject(Me.__BuildControlhdnIpno())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "              "))
            parser.AddParsedSubObject(Me.__BuildControlhdnVisitno())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "               "))
            parser.AddParsedSubObject(Me.__BuildControlhdnIpOp())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "                "))
            parser.AddParsedSubObject(Me.__BuildControlhdnDocode())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As UpdatePanel = New UpdatePanel()
            Me.UpdatePanel1 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ctrl.ID = "UpdatePanel1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlAppSearch() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.AppSearch = ctrl
            ctrl.ID = "AppSearch"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "background-color: rgb(240,240,240) !important; background: none; height: 50px !important")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
            parser.AddParsedSubObject(Me.__BuildControlUpdatePanel1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "      "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divNormalMessage"" style=""width:70%"">Processing.. Please Wait...</div>" & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As UpdateProgress = New UpdateProgress()
            Me.divLoadMessage = ctrl
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "grdAltItemStyle DocRow"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "grdItemStyle DocRow"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "grdHeader"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As PagerSettings)
            __ctrl.Mode = PagerButtons.NumericFirstLast
            __ctrl.FirstPageText = "First"
            __ctrl.NextPageText = "Next"
            __ctrl.PreviousPageText = "Prev."
            __ctrl.LastPageText = "Last"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "pgr"
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As ImageButton
            Dim ctrl As ImageButton = New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "imgEdit"
            ctrl.ToolTip = "Select"
            ctrl.ImageUrl = "../img/Select.png"
            ctrl.Width = New Unit(12.0, UnitType.Pixel)
            ctrl.Height = New Unit(12.0, UnitType.Pixel)
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "border: none;")
            ctrl.CommandName = "SelectItem"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control13
            Return ctrl
        End Function

        Public Sub __DataBinding__control13(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
            target.CommandArgument = Convert.ToString(DataBinder.Eval(container, "DataItem.PtNo"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(Me.__BuildControl__control13())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(12.0, UnitType.Pixel)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As TemplateField
            Dim field As TemplateField = New TemplateField()
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control12), Nothing)
            Me.__BuildControl__control14(field.HeaderStyle)
            Me.__BuildControl__control15(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "PtNo"
            field.HeaderText = "Patient ID"
            field.ItemStyle.CssClass = "EnableSelection"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "PtFullName"
            field.HeaderText = " Patient Name"
            field.ItemStyle.Wrap = True
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "PtGender"
            field.HeaderText = "Gender"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "PtAge"
            field.HeaderText = "Age"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.Wrap = False
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "PtMobile"
            field.HeaderText = "Mobile No"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "PtEmail"
            field.HeaderText = "Email"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "PtNationality"
            field.HeaderText = "Nationality"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As DataControlFieldCollection)
            __ctrl.Add(Me.__BuildControl__control11())
            __ctrl.Add(Me.__BuildControl__control16())
            __ctrl.Add(Me.__BuildControl__control17())
            __ctrl.Add(Me.__BuildControl__control18())
            __ctrl.Add(Me.__BuildControl__control19())
            __ctrl.Add(Me.__BuildControl__control20())
            __ctrl.Add(Me.__BuildControl__control21())
            __ctrl.Add(Me.__BuildControl__control22())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlgrdPatients() As GridView
            Dim ctrl As GridView = New GridView()
            Me.grdPatients = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "grdPatients"
            ctrl.CssClass = " grdDetails"
            ctrl.AutoGenerateColumns = False
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            ctrl.BorderStyle = BorderStyle.None
            ctrl.CellSpacing = 0
            ctrl.AllowPaging = True
            ctrl.PageSize = 15
            Me.__BuildControl__control5(ctrl.AlternatingRowStyle)
            Me.__BuildControl__control6(ctrl.RowStyle)
            Me.__BuildControl__control7(ctrl.HeaderStyle)
            Me.__BuildControl__control8(ctrl.PagerSettings)
            Me.__BuildControl__control9(ctrl.PagerStyle)
            Me.__BuildControl__control10(ctrl.Columns)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSearchListDiv() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.SearchListDiv = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "SearchListDiv"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none; width : 100%; height : 100%; box-sizing: border-box;")
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 265, True))
            parser.AddParsedSubObject(Me.__BuildControlgrdPatients())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             </div>                                                                       " & vbCrLf & "        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control23(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "grdAltItemStyle DocRow"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control24(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "grdItemStyle DocRow"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control25(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "grdHeader"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control26(ByVal __ctrl As PagerSettings)
            __ctrl.Mode = PagerButtons.NumericFirstLast
            __ctrl.FirstPageText = "First"
            __ctrl.NextPageText = "Next"
            __ctrl.PreviousPageText = "Prev."
            __ctrl.LastPageText = "Last"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control27(ByVal __ctrl As TableItemStyle)
            __ctrl.CssClass = "pgr"
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "Ptd_datetime"
            field.DataFormatString = "{0:dd/MM/yyyy hh:mm:ss tt}"
            field.HeaderText = "Appointment Date"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "DOC_NAME"
            field.HeaderText = "Doctor Name"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "Status"
            field.HeaderText = "Current Status"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "ptc_remarks"
            field.HeaderText = "Remarks"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "val"
            field.HeaderText = "ReturnValue"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            field.Visible = False
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As BoundField
            Dim field As BoundField = New BoundField()
            field.DataField = "AppStatus"
            field.HeaderText = "Status"
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control28(ByVal __ctrl As DataControlFieldCollection)
            __ctrl.Add(Me.__BuildControl__control29())
            __ctrl.Add(Me.__BuildControl__control30())
            __ctrl.Add(Me.__BuildControl__control31())
            __ctrl.Add(Me.__BuildControl__control32())
            __ctrl.Add(Me.__BuildControl__control33())
            __ctrl.Add(Me.__BuildControl__control34())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlAppHistoryGrid() As GridView
            Dim ctrl As GridView = New GridView()
            Me.AppHistoryGrid = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "AppHistoryGrid"
            ctrl.CssClass = "grdDetails2"
            ctrl.AutoGenerateColumns = False
            ctrl.BorderStyle = BorderStyle.None
            ctrl.CellSpacing = 1
            ctrl.AllowPaging = False
            ctrl.PageSize = 10
            Me.__BuildControl__control23(ctrl.AlternatingRowStyle)
            Me.__BuildControl__control24(ctrl.RowStyle)
            Me.__BuildControl__control25(ctrl.HeaderStyle)
            Me.__BuildControl__control26(ctrl.PagerSettings)
            Me.__BuildControl__control27(ctrl.PagerStyle)
            Me.__BuildControl__control28(ctrl.Columns)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlAppHistoryDiv() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.AppHistoryDiv = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "AppHistoryDiv"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "WIDTH: 98%; HEIGHT: 114px;padding:5px;")
            ctrl.Visible = False
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(265, 582, True))
            parser.AddParsedSubObject(Me.__BuildControlAppHistoryGrid())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                  </div>   " & vbCrLf & "                             "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidHeight() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidHeight = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidHeight"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "    " & vbTab & "    "))
            parser.AddParsedSubObject(Me.__BuildControlSearchListDiv())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       " & vbCrLf & "          " & vbCrLf & "         "))
            parser.AddParsedSubObject(Me.__BuildControlAppHistoryDiv())
            parser.AddParsedSubObject(New LiteralControl("                              " & vbCrLf & vbCrLf & "                       <!--To load the DynForm-->" & vbCrLf & "              " & vbCrLf & "             " & vbCrLf & "     " & vbCrLf & vbCrLf & "                     "))
            parser.AddParsedSubObject(Me.__BuildControlhidHeight())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As AsyncPostBackTrigger
            Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
            trigger.ControlID = "btnSearch"
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As AsyncPostBackTrigger
            Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
            trigger.ControlID = "btnClear"
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control35(ByVal __ctrl As UpdatePanelTriggerCollection)
            __ctrl.Add(Me.__BuildControl__control36())
            __ctrl.Add(Me.__BuildControl__control37())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel2() As UpdatePanel
            Dim ctrl As UpdatePanel = New UpdatePanel()
            Me.UpdatePanel2 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control4))
            ctrl.ID = "UpdatePanel2"
            If TypeOf ctrl Is IAttributeAccessor Then CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 100% ;  box-sizing : border-box;")
            Me.__BuildControl__control35(ctrl.Triggers)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPatientSelect() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            Me.PatientSelect = ctrl
            ctrl.ID = "PatientSelect"
            ctrl.Name = "PatientSelect"
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(Me.__BuildControlScriptManager2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "   " & vbCrLf & vbTab & "<div style=""width: 100%;height: 91%;box-sizing: border-box;margin-top: 40px;top: 0px;left: 0px; "" id=""AppLeftDiv"">" & vbCrLf & vbCrLf & "    " & vbTab))
            parser.AddParsedSubObject(Me.__BuildControlAppSearch())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     " & vbCrLf & "     "))
            parser.AddParsedSubObject(Me.__BuildControldivLoadMessage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "      <div id=""divMessage"" class=""divNormalMessage"" style=""display:none; width: 80%; position: absolute;""></div>" & vbCrLf & "        <div id=""divDetail"" style=""width : 100%; box-sizing: border-box ; height: 86%; margin-top: 5px;"">" & vbCrLf & "        "))
            parser.AddParsedSubObject(Me.__BuildControlUpdatePanel2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "   " & vbCrLf & "    </div>" & vbCrLf & "   " & vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As bloodbank_bloodrequestpatientselect_aspx)
            Me.InitializeCulture()
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(847, 15777, False))
            parser.AddParsedSubObject(Me.__BuildControldivPatientTitle())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<div id=""PGBorder"">" & vbCrLf))
            parser.AddParsedSubObject(Me.__BuildControlPatientSelect())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16624, 453, True))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 547949074
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
