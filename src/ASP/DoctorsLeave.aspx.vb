Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page class for ~/FrontDesk/DoctorsLeave.aspx. It builds the control tree on top of
    ''' FrontDesk_Doctors_Leave, which declares the control fields (ScriptManger1, cmbDoctor,
    ''' grdDoctorsLeaveSearch and the rest) and runs the page logic.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class frontdesk_doctorsleave_aspx
        Inherits Global.FrontDesk_Doctors_Leave

        ''' <summary>
        ''' These shared fields are filled once, by the first instance in the AppDomain, and then
        ''' used by every later request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the string resource for this page type, read once. Every
        ''' CreateResourceBasedLiteralControl call slices its markup out of this object by offset
        ''' and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped list of the two source paths. FrameworkInitialize attaches it to each
        ''' new instance, so the shared list is built only once.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Builds ScriptManger1. The form builder adds it first, ahead of divLoadMessage and
        ''' UpdatePanel1, because ScriptManager has to come before the AJAX controls that depend on
        ''' it on the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, so each request knows its own virtual path.
            Me.AppRelativeVirtualPath = "~/FrontDesk/DoctorsLeave.aspx"
            ' The shared resource and the file dependencies are loaded on first construction only.
            ' Later instances skip this block.
            If Not __initialized Then
                ' Reads the resource attached to this page type. All resource-based literals built
                ' later read from it, through the pointer that FrameworkInitialize sets.
                __stringResource = Me.ReadStringResource()
                ' Both the markup and the code-behind are listed, so that a change to either file
                ' makes ASP.NET rebuild the page.
                Dim dependencies(1) As String
                ' Dim dependencies(1) sets an upper bound of 1, so the array has exactly two
                ' slots, indexes 0 and 1. A third path would need the bound raised first.
                dependencies(0) = "~/FrontDesk/DoctorsLeave.aspx"
                dependencies(1) = "~/FrontDesk/DoctorsLeave.aspx.vb"
                ' The wrapped result is stored in the shared field, so later instances reuse it
                ' and never rebuild the array.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both shared fields are assigned, so a later instance
                ' that skips the block finds both already filled.
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is about 347 days. It is set per request,
            ' outside the one-time block. ASP.NET only enforces it when debug compilation is off.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' With this False, methods named Page_Load and the like are not hooked up by name. The
        ''' base class has to attach its own handlers, for example through Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManger1() As ScriptManager
            Dim __ctrl As ScriptManager = New ScriptManager()
            ' The new control is stored in the base class field before it is returned. The base
            ' class logic can therefore reach it once the tree is built.
            Me.ScriptManger1 = __ctrl
            __ctrl.ID = "ScriptManger1"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Fills the progress template with one static block of markup. UpdateProgress shows this
        ''' block while an asynchronous postback is running.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"">" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' No AssociatedUpdatePanelID is set here, so this progress display is not tied to
        ''' UpdatePanel1 alone and reacts to asynchronous postbacks in general.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim __ctrl As UpdateProgress = New UpdateProgress()
            Me.divLoadMessage = __ctrl
            ' The template method is passed as a delegate. Its markup is therefore created when
            ' the UpdateProgress instantiates the template, not at this point.
            __ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            __ctrl.ID = "divLoadMessage"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Hidden input that travels with each form post. Nothing in this builder gives it a value,
        ''' so its content comes from the client or from the base class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidHeight() As HtmlInputHidden
            Dim __ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidHeight = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidHeight"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Doctor dropdown. No options are added here, so it renders empty unless the base class
        ''' fills its items. The same ID and Name keep the posted form key equal to the control ID.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbDoctor() As HtmlSelect
            Dim __ctrl As HtmlSelect = New HtmlSelect()
            Me.cmbDoctor = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "input_single2 W93")
            __ctrl.ID = "cmbDoctor"
            __ctrl.Name = "cmbDoctor"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Leave-from text box. The placeholder is only a client hint. The posted value is free
        ''' text with no date format enforced by this builder.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtLeaveFrom() As HtmlInputText
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtLeaveFrom = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "input_single")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Leave From")
            __ctrl.Name = "txtLeaveFrom"
            __ctrl.ID = "txtLeaveFrom"
            ' Starts empty, so a first request shows only the placeholder until the user types or
            ' the base class assigns a value.
            __ctrl.Value = ""
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtLeaveTo() As HtmlInputText
            ' Leave-to text box, built the same way as txtLeaveFrom, with the "Leave To"
            ' placeholder and an empty starting value.
            Dim __ctrl As HtmlInputText = New HtmlInputText()
            Me.txtLeaveTo = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "input_single")
            CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Leave To")
            __ctrl.Name = "txtLeaveTo"
            __ctrl.ID = "txtLeaveTo"
            __ctrl.Value = ""
            Return __ctrl
        End Function

        ''' <summary>
        ''' Department dropdown. Like cmbDoctor it is given no items here, and ID and Name match so
        ''' the posted key matches the control.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcmbDepartment() As HtmlSelect
            Dim __ctrl As HtmlSelect = New HtmlSelect()
            Me.cmbDepartment = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "input_single2 W93")
            __ctrl.Name = "cmbDepartment"
            __ctrl.ID = "cmbDepartment"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnDocLeaveSearch() As Button
            Dim __ctrl As Button = New Button()
            Me.btnDocLeaveSearch = __ctrl
            ' The theme skin is applied before any property is set, so the explicit CssClass, Text
            ' and size set below override whatever the skin supplies.
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btnDocLeaveSearch"
            __ctrl.CssClass = "NewButton"
            __ctrl.Text = "Search[Alt+R]"
            ' UseSubmitBehavior True renders a real submit input. Its Click is registered further
            ' down as an asynchronous trigger of UpdatePanel1.
            __ctrl.UseSubmitBehavior = True
            CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px; height: 30px;")
            ' The access key R matches the "Alt+R" shown in the button text. If one is changed,
            ' the other should change with it.
            __ctrl.AccessKey = "R"
            __ctrl.ToolTip = "Search Leave"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Clear button, a plain HTML input of type "button". The browser does not submit the form
        ''' with it on its own. The panel trigger further down refers to its ServerClick event.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClear() As HtmlInputButton
            Dim __ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnClear = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnClear"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;" & vbCrLf & "                                                height: 30px;")
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Clear")
            ' The accesskey C matches the "Clear[Alt+C]" caption.
            CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "C")
            __ctrl.Value = "Clear[Alt+C]"
            Return __ctrl
        End Function

        ''' <summary>
        ''' Builds the search area. Each AddParsedSubObject call appends a child, so the call order
        ''' here is the order the markup and input controls render in.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPatientSearch() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.PatientSearch = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "PatientSearch"
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; box-sizing: border-box;" & vbCrLf & "                    height: 70px; padding: 8px; margin-top: -6px;")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div id=""DivLeftSelection"" class=""LGBorder"" style=""width: 100%; background-color: #f2f2f2;" & vbCrLf & "                        height: 100%; color: #000;"">" & vbCrLf & "                        "))
            ' The hidden height field is placed inside the search area, ahead of the doctor
            ' selector.
            __parser.AddParsedSubObject(Me.__BuildControlhidHeight())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""input_div marginp"">" & vbCrLf & "                            <p>" & vbCrLf & "                                Doctor</p>" & vbCrLf & "                            "))
            __parser.AddParsedSubObject(Me.__BuildControlcmbDoctor())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""input_div"">" & vbCrLf & "                            <p>" & vbCrLf & "                                Leave From</p>" & vbCrLf & "                            "))
            __parser.AddParsedSubObject(Me.__BuildControltxtLeaveFrom())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""input_div"">" & vbCrLf & "                            <p>" & vbCrLf & "                                Leave To</p>" & vbCrLf & "                            "))
            __parser.AddParsedSubObject(Me.__BuildControltxtLeaveTo())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                        <div class=""input_div"">" & vbCrLf & "                            <p>" & vbCrLf & "                                Department</p>" & vbCrLf & "                            "))
            __parser.AddParsedSubObject(Me.__BuildControlcmbDepartment())
            ' Static markup comes from the shared string resource by offset and length. The slices
            ' run back to back: 0+325=325, 325+438=763, 763+323=1086, 1086+587=1673. Moving any
            ' markup changes every offset after it.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 325, True))
            ' The search button is placed between the first resource slice and an inline literal
            ' that closes one table cell and opens the next one for btnClear.
            __parser.AddParsedSubObject(Me.__BuildControlbtnDocLeaveSearch())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td>" & vbCrLf & "                                            "))
            __parser.AddParsedSubObject(Me.__BuildControlbtnClear())
            ' Second slice, starting at offset 325 with length 438, so it ends at 763, where the
            ' slice in the panel content builder begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(325, 438, True))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As TableItemStyle)
            ' Fixes each data row at 25 pixels. It is applied to the grid's RowStyle from the grid
            ' builder.
            __ctrl.Height = New Unit(25.0R, UnitType.Pixel)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As PagerSettings)
            ' NumericFirstLast shows page numbers plus First and Last links.
            __ctrl.Mode = PagerButtons.NumericFirstLast
            ' With NumericFirstLast, the first and last pages get these text links, and the pages
            ' in between are shown as numbers.
            __ctrl.FirstPageText = "First"
            __ctrl.NextPageText = "Next"
            __ctrl.PreviousPageText = "Prev."
            __ctrl.LastPageText = "Last"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As TableItemStyle)
            ' pgr is the CSS class for the pager row. It is applied to the grid's PagerStyle.
            __ctrl.CssClass = "pgr"
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As DataBoundLiteralControl
            ' Two static strings around one bound slot. The output order is static 0, bound 0,
            ' static 1.
            Dim __ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
            ' TemplateControl is set to the page so that binding inside the row template is
            ' resolved against this page.
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                        ")
            __ctrl.SetStaticString(1, vbCrLf & "                                    ")
            ' The serial number is filled in at DataBinding time, once for each row, not when the
            ' control is built.
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control10
            Return __ctrl
        End Function

        ''' <summary>
        ''' Serial number for a row. With built-in paging, DataItemIndex counts across the whole
        ''' data source, not just the page. With PageSize 10, the first row of page 2 has
        ''' DataItemIndex 10 and shows 11.
        ''' </summary>
        Public Sub __DataBind__control10(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            ' BindingContainer is the row holding this literal. DirectCast throws
            ' InvalidCastException if the control is ever bound outside a data item container.
            Dim container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            ' DataItemIndex starts at zero, so +1 gives numbers from 1. For example, index 24 on
            ' page 3 shows 25.
            target.SetDataBoundString(0, System.Convert.ToString(container.DataItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As Control)
            ' Runs each time the item template is instantiated, so every row gets its own
            ' serial-number literal.
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(Me.__BuildControl__control10())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As TemplateField
            ' The serial-number column. The field builder adds it first, so it is the leftmost
            ' column.
            Dim __ctrl As TemplateField = New TemplateField()
            ' The Nothing extractor means this template gives no two-way bound values back on
            ' update.
            __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control9), Nothing)
            ' Header text for the serial-number column.
            __ctrl.HeaderText = "Sl#"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As BoundField
            ' Because AutoGenerateColumns is False, only the declared columns appear. Each
            ' DataField must exist in the bound source, or BoundField throws while binding.
            Dim __ctrl As BoundField = New BoundField()
            __ctrl.DataField = "DEPARTMENT"
            __ctrl.HeaderText = "Department"
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As BoundField
            Dim __ctrl As BoundField = New BoundField()
            ' Speciality column. Like the others, its header and cells are left-aligned to match
            ' the text columns around it.
            __ctrl.DataField = "SPECIALITY"
            __ctrl.HeaderText = "Speciality"
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As BoundField
            Dim __ctrl As BoundField = New BoundField()
            ' Doctor column, bound to the DOCTOR field of each data item.
            __ctrl.DataField = "DOCTOR"
            __ctrl.HeaderText = "Doctor"
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As BoundField
            Dim __ctrl As BoundField = New BoundField()
            ' No DataFormatString is set, so a value here appears in its default text form. A
            ' DateTime value includes its time part.
            __ctrl.DataField = "LEAVEFROM"
            __ctrl.HeaderText = "From Date"
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As BoundField
            Dim __ctrl As BoundField = New BoundField()
            ' To-date column, formatted the same way as the from-date column.
            __ctrl.DataField = "LEAVETO"
            __ctrl.HeaderText = "To Date"
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As BoundField
            Dim __ctrl As BoundField = New BoundField()
            ' ConsultSession is written in mixed case, unlike the upper-case field names above.
            ' The string is used exactly as it stands to look up the field.
            __ctrl.DataField = "ConsultSession"
            __ctrl.HeaderText = "Consulting Session"
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As Label
            ' Remarks label. The ID lblRemarks repeats in every row, which is allowed because each
            ' GridView row is its own naming container.
            Dim __ctrl As Label = New Label()
            __ctrl.TemplateControl = Me
            ' Skin first, then the explicit class attribute, so the attribute is applied on top of
            ' any skin settings.
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblRemarks"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "spnPatientName")
            ' Text and tooltip are filled in when the row binds, not when the label is created.
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control19
            Return __ctrl
        End Function

        ''' <summary>
        ''' Page.Eval reads the data item currently being bound, which is this row's item.
        ''' Convert.ToString turns Nothing or DBNull into an empty string, so a missing remark gives
        ''' a blank cell and a blank tooltip.
        ''' </summary>
        Public Sub __DataBinding__control19(ByVal sender As Object, ByVal e As System.EventArgs)
            ' DirectCast is valid because this handler is attached only to the Label built just
            ' above.
            Dim target As Label = DirectCast(sender, Label)
            ' The tooltip repeats the full remark text, which stays readable when the cell's CSS
            ' class limits what is shown.
            target.ToolTip = System.Convert.ToString(Me.Eval("remarks"), System.Globalization.CultureInfo.CurrentCulture)
            ' Eval runs a second time for the text, so both properties get the same converted
            ' remark.
            target.Text = System.Convert.ToString(Me.Eval("remarks"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            ' Whitespace literals surround the label. They affect only the rendered source, not
            ' the cell content.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            __parser.AddParsedSubObject(Me.__BuildControl__control19())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(ByVal __ctrl As TableItemStyle)
            ' Left-aligns the Remarks header to match the bound columns.
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control21(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
            ' The PInfoTd and wrapcontent classes control how long remarks are laid out in this
            ' cell.
            __ctrl.CssClass = "PInfoTd wrapcontent"
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As TemplateField
            Dim __ctrl As TemplateField = New TemplateField()
            ' A separate template builder from the Sl# column. It likewise has no extractor, so it
            ' gives back no bound values.
            __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control18), Nothing)
            __ctrl.HeaderText = "Remarks"
            ' The two style builders receive the field's own HeaderStyle and ItemStyle objects and
            ' change them in place.
            Me.__BuildControl__control20(__ctrl.HeaderStyle)
            Me.__BuildControl__control21(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As DataControlFieldCollection)
            ' The column order follows the Add order: Sl#, Department, Speciality, Doctor, From
            ' Date, To Date, Consulting Session, Remarks. That is eight columns in total.
            __ctrl.Add(Me.__BuildControl__control8())
            __ctrl.Add(Me.__BuildControl__control11())
            __ctrl.Add(Me.__BuildControl__control12())
            __ctrl.Add(Me.__BuildControl__control13())
            __ctrl.Add(Me.__BuildControl__control14())
            __ctrl.Add(Me.__BuildControl__control15())
            __ctrl.Add(Me.__BuildControl__control16())
            __ctrl.Add(Me.__BuildControl__control17())
        End Sub

        ''' <summary>
        ''' Builds the results grid and stores it in the base class field. The base class binds data
        ''' to it and handles its paging.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlgrdDoctorsLeaveSearch() As GridView
            Dim __ctrl As GridView = New GridView()
            Me.grdDoctorsLeaveSearch = __ctrl
            __ctrl.TemplateControl = Me
            ' The skin is applied before the explicit settings below, so those settings win over
            ' the skin.
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "grdDoctorsLeaveSearch"
            __ctrl.CssClass = "CommonTable dataTable grdPatient"
            __ctrl.BorderStyle = BorderStyle.None
            __ctrl.CellSpacing = 0
            ' CellSpacing 0 and CellPadding 4 are written onto the rendered table. CSS from
            ' CommonTable and the other classes can still change the final look.
            __ctrl.CellPadding = 4
            ' PageSize 10 sets both the paging and the serial-number arithmetic in the Sl# column.
            __ctrl.AllowPaging = True
            __ctrl.AutoGenerateColumns = False
            __ctrl.PageSize = 10
            __ctrl.GridLines = GridLines.None
            ' 100 percent of the enclosing element's width.
            __ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            Me.__BuildControl__control4(__ctrl.RowStyle)
            Me.__BuildControl__control5(__ctrl.PagerSettings)
            Me.__BuildControl__control6(__ctrl.PagerStyle)
            ' Columns must be filled here because AutoGenerateColumns is False. An empty
            ' collection would render no data columns at all.
            Me.__BuildControl__control7(__ctrl.Columns)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            __parser.AddParsedSubObject(Me.__BuildControlPatientSearch())
            ' Third slice: 763 plus 323 gives 1086, where the form builder's slice begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(763, 323, True))
            __parser.AddParsedSubObject(Me.__BuildControlgrdDoctorsLeaveSearch())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As AsyncPostBackTrigger
            Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
            ' Triggers find controls by ID. Renaming btnDocLeaveSearch or btnClear means changing
            ' these strings too, or the page fails when the panel loads.
            __ctrl.ControlID = "btnDocLeaveSearch"
            ' Click is the server event of the asp:Button, so a search posts back asynchronously
            ' instead of reloading the whole page.
            __ctrl.EventName = "Click"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As AsyncPostBackTrigger
            Dim __ctrl As AsyncPostBackTrigger = New AsyncPostBackTrigger()
            __ctrl.ControlID = "btnClear"
            ' ServerClick, not Click: HtmlInputButton has no Click event.
            __ctrl.EventName = "ServerClick"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(ByVal __ctrl As UpdatePanelTriggerCollection)
            ' Both triggers are added to the collection of the panel that owns it. That panel then
            ' refreshes on a search click and on a clear click.
            __ctrl.Add(Me.__BuildControl__control23())
            __ctrl.Add(Me.__BuildControl__control24())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim __ctrl As UpdatePanel = New UpdatePanel()
            ' The panel is stored in the base class field before its template runs. The controls
            ' in the template are created later, when the panel initializes.
            Me.UpdatePanel1 = __ctrl
            ' The template is instantiated when the panel initializes, so the fields set inside it
            ' exist only after that point.
            __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            __ctrl.ID = "UpdatePanel1"
            ' The triggers are added after the ID is set, into the panel's own Triggers
            ' collection.
            Me.__BuildControl__control22(__ctrl.Triggers)
            Return __ctrl
        End Function

        ''' <summary>
        ''' Export button in the footer. It sits outside UpdatePanel1 and is not one of its
        ''' triggers.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnExportExcel() As HtmlInputButton
            Dim __ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnExportExcel = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnExportExcel"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            __ctrl.Value = "Export to Excel"
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Click to Download as Excel")
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnExit() As HtmlInputButton
            ' Close button, also in the footer list next to the export button.
            Dim __ctrl As HtmlInputButton = New HtmlInputButton()
            Me.btnExit = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnExit"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            __ctrl.Value = "Close"
            CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Clear Search Data")
            Return __ctrl
        End Function

        ''' <summary>
        ''' Footer list. Each button sits in its own li, in the order export first, close second.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnDiv() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("ul")
            Me.btnDiv = __ctrl
            __ctrl.ID = "btnDiv"
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "ftr_btn")
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "border-top: 0px; text-align: right;" & vbCrLf & "                padding: 8px; background-color: #e4e4e4;")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <li>" & vbCrLf & "                    "))
            __parser.AddParsedSubObject(Me.__BuildControlbtnExportExcel())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </li>" & vbCrLf & "                <li>" & vbCrLf & "                    "))
            __parser.AddParsedSubObject(Me.__BuildControlbtnExit())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </li>" & vbCrLf & "            "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivdemmy() As HtmlGenericControl
            Dim __ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divdemmy = __ctrl
            __ctrl.ID = "divdemmy"
            ' The footer starts hidden through display:none. It stays hidden until something
            ' changes this inline style on the client.
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "height: 20px; position: fixed; bottom: 23px;" & vbCrLf & "            text-align: center; width: 100%; display: none;")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            __parser.AddParsedSubObject(Me.__BuildControlbtnDiv())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return __ctrl
        End Function

        ''' <summary>
        ''' Server form. ScriptManger1 is its first child, then the slice from 1086 to 1673, the
        ''' progress display, UpdatePanel1 and the footer, in that order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlfrmDoctorSearch() As HtmlForm
            Dim __ctrl As HtmlForm = New HtmlForm()
            Me.frmDoctorSearch = __ctrl
            __ctrl.ID = "frmDoctorSearch"
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            __parser.AddParsedSubObject(Me.__BuildControlScriptManger1())
            ' Fourth slice: 1086 plus 587 gives 1673, where the page-level slice in the tree
            ' builder begins.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1086, 587, True))
            __parser.AddParsedSubObject(Me.__BuildControldivLoadMessage())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            __parser.AddParsedSubObject(Me.__BuildControlUpdatePanel1())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            __parser.AddParsedSubObject(Me.__BuildControldivdemmy())
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As frontdesk_doctorsleave_aspx)
            ' Culture is set before the tree is built, so an InitializeCulture override in the
            ' base class takes effect before any control is created.
            Me.InitializeCulture()
            Dim __parser As IParserAccessor = __ctrl
            ' Last slice: 1673 plus 5481 gives 7154. It renders before the form, so the resource
            ' must reach at least offset 7154.
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1673, 5481, True))
            __parser.AddParsedSubObject(Me.__BuildControlfrmDoctorSearch())
            ' After the form, only the closing body and html tags follow. The form is the last
            ' control in the page tree.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' Called by ASP.NET before the page's Init stage. The whole control tree exists before any
        ''' Init or Load handler in the base class runs.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The string resource pointer has to be set before the control tree is built, because
            ' the resource-based literals read from it.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            ' Builds the full tree. The control fields of the base class are set here, except
            ' those inside templates, which are set only when the templates are instantiated.
            Me.__BuildControlTree(Me)
            ' Attaches the shared dependency list to this instance, so both source files are
            ' tracked for every request.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' This turns on request validation for form, query string and cookie values. Input
            ' flagged as dangerous throws HttpRequestValidationException when the collection is
            ' first read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Fixed value for this page type, returned the same on every call and never computed
            ' from instance state.
            Return -2029958453
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds no behavior of its own and passes the request straight to the base class.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
