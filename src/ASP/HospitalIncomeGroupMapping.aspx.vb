' Builds the control tree of the income group marking page. The page has a head with its title and
' stylesheet links, and a server form that holds a script manager, a progress message and an
' update panel. Inside the panel are the filter buttons, a search box, a paged three-column grid
' and the footer buttons. FrameworkInitialize points the page at a shared string resource and then
' calls __BuildControlTree, which calls each builder in document order. Each builder creates a
' control, sets its attributes and hands it to its parent through
' IParserAccessor.AddParsedSubObject, so the order of those calls is the order of the rendered
' HTML. Grid cells are filled by DataBinding handlers that read DM_GRDESC, DM_GRCODE, CACC_DESC
' and NACC_CODE from each row's data item.
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Web.UI
Imports System.Web.Configuration
Imports System.Web.Script.Serialization


Namespace ASP
''' <summary>
''' Derives from FA_HospitalIncomeGroupMapping and assigns that type's control members, such as
''' grdMarking, btnClear and hdnAttrId, so code in the base type works on the same instances that
''' are rendered.
''' </summary>
Public Class fainterface_hospitalincomegroupmapping_aspx
    Inherits Global.FA_HospitalIncomeGroupMapping

    ''' <summary>
    ''' Shared by every instance of the type; once True, later constructors skip reading the string
    ''' resource and building the dependency list.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the page's static markup text, read once by ReadStringResource; each instance points
    ''' at it in FrameworkInitialize so the CreateResourceBasedLiteralControl slices have something
    ''' to read.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Wrapped list of the .aspx and .vb paths, registered by every instance in FrameworkInitialize
    ''' so the page framework tracks changes to either file.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/FAInterface/HospitalIncomeGroupMapping.aspx"
        ' Only the first instance of the type enters this block; every later one reuses the shared
        ' fields filled here.
        If (fainterface_hospitalincomegroupmapping_aspx.__initialized = False) Then
            fainterface_hospitalincomegroupmapping_aspx.__stringResource = Me.ReadStringResource()
            Dim dependencies() As String
            ' ReDim with upper bound 1 gives two slots, indexes 0 and 1, one for the markup file
            ' and one for its code file.
            ReDim dependencies(1)
            dependencies(0) = "~/FAInterface/HospitalIncomeGroupMapping.aspx"
            dependencies(1) = "~/FAInterface/HospitalIncomeGroupMapping.aspx.vb"
            ' Converts the path array into the object form that AddWrappedFileDependencies takes
            ' later in FrameworkInitialize.
            fainterface_hospitalincomegroupmapping_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' Set last, so if either read above throws, the flag stays False and the next instance
            ' tries the load again.
            fainterface_hospitalincomegroupmapping_aspx.__initialized = True
        End If
    End Sub

    ''' <summary>
    ''' False turns off wiring of handlers such as Page_Load by method name. Handlers must then be
    ''' attached explicitly, as the DataBinding handlers below are with AddHandler.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control3() As HtmlTitle
        Dim __ctrl As HtmlTitle
        __ctrl = New HtmlTitle()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl("Hospital Income Group Marking"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control4() As HtmlLink
        Dim __ctrl As HtmlLink
        __ctrl = New HtmlLink()
        __ctrl.Href = "../css/EMRStyle.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control5() As HtmlLink
        Dim __ctrl As HtmlLink
        __ctrl = New HtmlLink()
        __ctrl.Href = "../css/EMRPatientRecord.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control6() As HtmlLink
        Dim __ctrl As HtmlLink
        __ctrl = New HtmlLink()
        ' Unlike the ../ links, this path has no parent step, so it resolves under the page's own
        ' folder: ~/FAInterface/css/FAIStyle.css.
        __ctrl.Href = "css/FAIStyle.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control7() As HtmlLink
        Dim __ctrl As HtmlLink
        __ctrl = New HtmlLink()
        __ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.min.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control8() As HtmlLink
        Dim __ctrl As HtmlLink
        __ctrl = New HtmlLink()
        __ctrl.Href = "../jqueryui/css/listbox.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control9() As HtmlLink
        Dim __ctrl As HtmlLink
        __ctrl = New HtmlLink()
        __ctrl.Href = "../CSS/jquery-DT-pagination.css"
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control2() As HtmlHead
        Dim __ctrl As HtmlHead
        ' The constructor argument is the tag name that the control renders.
        __ctrl = New HtmlHead("head")
        Dim __title As HtmlTitle = Me.__BuildControl__control3()
        Dim __link1, __link2, __link3, __link4, __link5, __link6 As HtmlLink
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(__title)
        __link1 = Me.__BuildControl__control4()
        __parser.AddParsedSubObject(__link1)
        __link2 = Me.__BuildControl__control5()
        __parser.AddParsedSubObject(__link2)
        __link3 = Me.__BuildControl__control6()
        __parser.AddParsedSubObject(__link3)
        ' The page's static markup comes from one shared string resource, read in consecutive
        ' slices: 0+65=65, 65+5=70, 70+2995=3065, then 3065+158=3223, 3223+140=3363,
        ' 3363+91=3454, and 3454+148=3602. A slice whose length changes shifts every offset
        ' after it, so all later calls must change with it.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 65, True))
        __link4 = Me.__BuildControl__control7()
        __parser.AddParsedSubObject(__link4)
        __link5 = Me.__BuildControl__control8()
        __parser.AddParsedSubObject(__link5)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(65, 5, True))
        __link6 = Me.__BuildControl__control9()
        __parser.AddParsedSubObject(__link6)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(70, 2995, True))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim __ctrl As ScriptManager
        __ctrl = New ScriptManager()
        Me.ScriptManager1 = __ctrl
        __ctrl.ID = "ScriptManager1"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control10(ByVal __ctrl As Control)
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divNormalMessage"">" & vbCrLf & "                        Processing.. Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControldivLoadMessage() As UpdateProgress
        Dim __ctrl As UpdateProgress
        __ctrl = New UpdateProgress()
        Me.divLoadMessage = __ctrl
        __ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
        __ctrl.ID = "divLoadMessage"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnMarkPending() As HtmlInputButton
        Dim __ctrl As HtmlInputButton
        __ctrl = New HtmlInputButton()
        Me.btnMarkPending = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnMarkPending"
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Pending List")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewDashButton")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnMarked() As HtmlInputButton
        Dim __ctrl As HtmlInputButton
        __ctrl = New HtmlInputButton()
        Me.btnMarked = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnMarked"
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Marked List")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewDashButton")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnTotal() As HtmlInputButton
        Dim __ctrl As HtmlInputButton
        __ctrl = New HtmlInputButton()
        Me.btnTotal = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnTotal"
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Total List")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewDashButton")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnClear() As HtmlInputButton
        Dim __ctrl As HtmlInputButton
        __ctrl = New HtmlInputButton()
        Me.btnClear = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnClear"
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Clear search[Esc]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "buttonClear")
        __ctrl.Value = "Clear Search"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControltxtSearch() As HtmlInputText
        Dim __ctrl As HtmlInputText
        __ctrl = New HtmlInputText()
        Me.txtSearch = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        __ctrl.ID = "txtSearch"
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Search")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "searchBox")
        CType(__ctrl, IAttributeAccessor).SetAttribute("placeholder", "Search")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnView() As HtmlInputButton
        Dim __ctrl As HtmlInputButton
        __ctrl = New HtmlInputButton()
        Me.btnView = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "visibility: hidden")
        __ctrl.ID = "btnView"
        __ctrl.Value = "View"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control12(ByVal __ctrl As PagerSettings)
        __ctrl.Mode = PagerButtons.NumericFirstLast
        __ctrl.FirstPageText = "First"
        __ctrl.NextPageText = "Next"
        __ctrl.PreviousPageText = "Prev."
        __ctrl.LastPageText = "Last"
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
        __ctrl.CssClass = "pgr"
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control17() As DataBoundLiteralControl
        Dim __ctrl As DataBoundLiteralControl
        ' The arguments (2, 1) size the control for exactly two static strings and one bound
        ' string. The SetStaticString and SetDataBoundString indexes must stay within those
        ' counts.
        __ctrl = New DataBoundLiteralControl(2, 1)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, vbCrLf & "                                            ")
        __ctrl.SetStaticString(1, vbCrLf & "                                        ")
        ' The handler runs each time the row's data binding reaches this literal, which is once
        ' per row for each DataBind call on the grid.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control17
        Return __ctrl
    End Function

    ''' <summary>
    ''' BindingContainer is the grid row that holds the literal; the row implements
    ''' IDataItemContainer, which gives both the data item and its index.
    ''' </summary>
    Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As IDataItemContainer
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, IDataItemContainer)
        ' Under Mono DataItemIndex counts from zero on each page, so the rows of the pages before
        ' are added. With PageSize 15, the first row of page 2 shows 16.
        target.SetDataBoundString(0, System.Convert.ToString(Me.grdMarking.PageIndex * Me.grdMarking.PageSize + Container.DataItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control16(ByVal __ctrl As Control)
        Dim __literal As DataBoundLiteralControl = Me.__BuildControl__control17()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(__literal)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control15() As TemplateField
        Dim __ctrl As TemplateField
        __ctrl = New TemplateField()
        ' Nothing is passed as the extract method, so the template binds one way only and no
        ' values are read back from the row through the grid.
        __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control16), Nothing)
        __ctrl.HeaderText = "<b>Sl#</b>"
        __ctrl.HeaderStyle.CssClass = "grdHeader"
        __ctrl.HeaderStyle.Width = New Unit(5.0R, UnitType.Percentage)
        __ctrl.ItemStyle.Width = New Unit(5.0R, UnitType.Percentage)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control20() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblIncomeGroup"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control20
        Return __ctrl
    End Function

    ''' <summary>
    ''' Reads DM_GRDESC from the row's data item by name, through a late-bound indexer, and writes
    ''' it to both Text and ToolTip. A missing column fails only when the row binds. A DBNull value
    ''' becomes an empty string through Convert.ToString.
    ''' </summary>
    Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As IDataItemContainer
        Dim dataBindingExpressionBuilderTarget As Label = CType(sender, Label)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, IDataItemContainer)
        dataBindingExpressionBuilderTarget.ToolTip = System.Convert.ToString(Container.DataItem("DM_GRDESC"), System.Globalization.CultureInfo.CurrentCulture)
        dataBindingExpressionBuilderTarget.Text = System.Convert.ToString(Container.DataItem("DM_GRDESC"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control21() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnIncomeGrpCode"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control21
        Return __ctrl
    End Function

    ''' <summary>
    ''' Binds DM_GRCODE, the code that goes with the DM_GRDESC shown in the label. DBNull gives an
    ''' empty Value.
    ''' </summary>
    Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As IDataItemContainer
        Dim dataBindingExpressionBuilderTarget As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, IDataItemContainer)
        dataBindingExpressionBuilderTarget.Value = System.Convert.ToString(Container.DataItem("DM_GRCODE"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control19(ByVal __ctrl As Control)
        Dim __label As Label
        Dim __hidden As HtmlInputHidden
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        __label = Me.__BuildControl__control20()
        __parser.AddParsedSubObject(__label)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        __hidden = Me.__BuildControl__control21()
        __parser.AddParsedSubObject(__hidden)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control18() As TemplateField
        Dim __ctrl As TemplateField
        __ctrl = New TemplateField()
        __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control19), Nothing)
        __ctrl.HeaderText = "<b>Income Group</b>"
        __ctrl.HeaderStyle.CssClass = "grdHeader"
        __ctrl.HeaderStyle.Width = New Unit(45.0R, UnitType.Percentage)
        __ctrl.ItemStyle.Width = New Unit(45.0R, UnitType.Percentage)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control24() As HtmlInputText
        Dim __ctrl As HtmlInputText
        __ctrl = New HtmlInputText()
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 70%;")
        __ctrl.ID = "txtAccount"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control24
        Return __ctrl
    End Function

    ''' <summary>
    ''' Prefills the box from CACC_DESC. After render, whatever the user types replaces this value,
    ''' while hdnAccNewDesc still holds the bound text.
    ''' </summary>
    Public Sub __DataBinding__control24(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As IDataItemContainer
        Dim dataBindingExpressionBuilderTarget As HtmlInputText = CType(sender, HtmlInputText)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, IDataItemContainer)
        dataBindingExpressionBuilderTarget.Value = System.Convert.ToString(Container.DataItem("CACC_DESC"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control25() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "hdnAccCode"
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control25
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fills hdnAccCode from NACC_CODE with the current culture. An empty or null code gives an
    ''' empty string.
    ''' </summary>
    Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As IDataItemContainer
        Dim dataBindingExpressionBuilderTarget As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, IDataItemContainer)
        dataBindingExpressionBuilderTarget.Value = System.Convert.ToString(Container.DataItem("NACC_CODE"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control26() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "hdnAccNewDesc"
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control26
        Return __ctrl
    End Function

    ''' <summary>
    ''' Same column as the txtAccount handler, so this hidden field starts as a copy of the text box
    ''' value.
    ''' </summary>
    Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As IDataItemContainer
        Dim dataBindingExpressionBuilderTarget As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, IDataItemContainer)
        dataBindingExpressionBuilderTarget.Value = System.Convert.ToString(Container.DataItem("CACC_DESC"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control27() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        __ctrl.TemplateControl = Me
        __ctrl.ID = "hdnAccNewCode"
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control27
        Return __ctrl
    End Function

    ''' <summary>
    ''' Same column as the hdnAccCode handler, so both hidden code fields render with the same
    ''' value.
    ''' </summary>
    Public Sub __DataBinding__control27(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As IDataItemContainer
        Dim dataBindingExpressionBuilderTarget As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(dataBindingExpressionBuilderTarget.BindingContainer, IDataItemContainer)
        dataBindingExpressionBuilderTarget.Value = System.Convert.ToString(Container.DataItem("NACC_CODE"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control23(ByVal __ctrl As Control)
        Dim __text As HtmlInputText
        Dim __hidden1, __hidden2, __hidden3 As HtmlInputHidden
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        __text = Me.__BuildControl__control24()
        __parser.AddParsedSubObject(__text)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        __hidden1 = Me.__BuildControl__control25()
        __parser.AddParsedSubObject(__hidden1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                            "))
        __hidden2 = Me.__BuildControl__control26()
        __parser.AddParsedSubObject(__hidden2)
        __parser.AddParsedSubObject(New LiteralControl("                                            " & vbCrLf & "                                            "))
        __hidden3 = Me.__BuildControl__control27()
        __parser.AddParsedSubObject(__hidden3)
        __parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                                        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control22() As TemplateField
        Dim __ctrl As TemplateField
        __ctrl = New TemplateField()
        __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control23), Nothing)
        __ctrl.HeaderText = "<b>Account Name</b>"
        __ctrl.HeaderStyle.CssClass = "grdHeader"
        __ctrl.HeaderStyle.Width = New Unit(50.0R, UnitType.Percentage)
        __ctrl.ItemStyle.Width = New Unit(50.0R, UnitType.Percentage)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control14(ByVal __ctrl As DataControlFieldCollection)
        Dim __field1 As TemplateField = Me.__BuildControl__control15()
        __ctrl.Add(__field1)
        Dim __field2 As TemplateField = Me.__BuildControl__control18()
        __ctrl.Add(__field2)
        Dim __field3 As TemplateField = Me.__BuildControl__control22()
        __ctrl.Add(__field3)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlgrdMarking() As GridView
        Dim __ctrl As GridView
        __ctrl = New GridView()
        Me.grdMarking = __ctrl
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "grdMarking"
        __ctrl.BorderStyle = BorderStyle.None
        __ctrl.CellSpacing = 0
        __ctrl.CellPadding = 4
        __ctrl.AllowPaging = True
        __ctrl.AutoGenerateColumns = False
        __ctrl.CssClass = "CommonTable gridMarking RulledTable"
        ' Fifteen rows per page with paging on. For example, 40 data rows give three pages of 15,
        ' 15 and 10, and row 31 is the first row of page 3.
        __ctrl.PageSize = 15
        __ctrl.GridLines = GridLines.None
        __ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        CType(__ctrl, IAttributeAccessor).SetAttribute("header-style", "gridHeader")
        ' Pager settings, pager style and columns are filled through the grid's own sub-objects
        ' instead of being replaced.
        Me.__BuildControl__control12(__ctrl.PagerSettings)
        Me.__BuildControl__control13(__ctrl.PagerStyle)
        Me.__BuildControl__control14(__ctrl.Columns)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtSave() As HtmlInputButton
        Dim __ctrl As HtmlInputButton
        __ctrl = New HtmlInputButton()
        Me.btSave = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btSave"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "s")
        __ctrl.Value = "Save [Alt + S]"
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Save [Alt+S]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-right: 5px; width: 100px;")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlbtnClose() As HtmlInputButton
        Dim __ctrl As HtmlInputButton
        __ctrl = New HtmlInputButton()
        Me.btnClose = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "button")
        __ctrl.ID = "btnClose"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(__ctrl, IAttributeAccessor).SetAttribute("accesskey", "l")
        __ctrl.Value = "Close[Alt + L]"
        CType(__ctrl, IAttributeAccessor).SetAttribute("title", "Close [Alt+L]")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-right: 5px; width: 100px;")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlhdnAttrId() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        Me.hdnAttrId = __ctrl
        __ctrl.TemplateControl = Me
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdnAttrId"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control11(ByVal __ctrl As Control)
        Dim __markPending As HtmlInputButton
        Dim __attrId As HtmlInputHidden
        Dim __marked, __total, __clear As HtmlInputButton
        Dim __search As HtmlInputText
        Dim __view As HtmlInputButton
        Dim __grid As GridView
        Dim __save, __close As HtmlInputButton
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The markup opens the search bar div and the Pending spans, and the closing tags come in
        ' the next literal. Opening and closing tags can sit in different literals and must stay
        ' paired when either is edited.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <div class=""FASearchDiv"" style=""width: 97%"">" & vbCrLf & "                            <span id=""spnPending"">Pending" & vbCrLf & "                            <span>" & vbCrLf & "                                "))
        __markPending = Me.__BuildControlbtnMarkPending()
        __parser.AddParsedSubObject(__markPending)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </span>" & vbCrLf & "                            </span>" & vbCrLf & vbCrLf & "                            <span id=""spnMarked"">Marked" & vbCrLf & "                            <span>" & vbCrLf & "                                "))
        __marked = Me.__BuildControlbtnMarked()
        __parser.AddParsedSubObject(__marked)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </span>" & vbCrLf & "                            </span>" & vbCrLf & vbCrLf & "                            <span id=""spnTotal"">Total" & vbCrLf & "                            <span>" & vbCrLf & "                                "))
        __total = Me.__BuildControlbtnTotal()
        __parser.AddParsedSubObject(__total)
        ' The markup slice between the Total button and the Clear button starts at 3065, where
        ' the head slices end.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3065, 158, True))
        __clear = Me.__BuildControlbtnClear()
        __parser.AddParsedSubObject(__clear)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </span>" & vbCrLf & vbCrLf & "                            <span class=""spnSearch"">" & vbCrLf & "                                <span>" & vbCrLf & "                                    "))
        __search = Me.__BuildControltxtSearch()
        __parser.AddParsedSubObject(__search)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </span>" & vbCrLf & "                            </span>" & vbCrLf & vbCrLf & "                            <span>" & vbCrLf & "                                "))
        __view = Me.__BuildControlbtnView()
        __parser.AddParsedSubObject(__view)
        ' Body slices continue from where the previous slice ended, whichever builder method holds
        ' them, so this one follows the slice before the Clear button.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3223, 140, True))
        __grid = Me.__BuildControlgrdMarking()
        __parser.AddParsedSubObject(__grid)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div id=""divFooterTools"" class=""LGBorder LGShadow"">" & vbCrLf & "                                "))
        __save = Me.__BuildControlbtSave()
        __parser.AddParsedSubObject(__save)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        __close = Me.__BuildControlbtnClose()
        __parser.AddParsedSubObject(__close)
        ' Slice between the Close button and hdnAttrId, read from the same shared resource as the
        ' slices above.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3363, 91, True))
        __attrId = Me.__BuildControlhdnAttrId()
        __parser.AddParsedSubObject(__attrId)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim __ctrl As UpdatePanel
        __ctrl = New UpdatePanel()
        Me.UpdatePanel1 = __ctrl
        __ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control11))
        __ctrl.ID = "UpdatePanel1"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlform1() As HtmlForm
        Dim __ctrl As HtmlForm
        __ctrl = New HtmlForm()
        Me.form1 = __ctrl
        __ctrl.ID = "form1"
        Dim __scriptManager As ScriptManager
        Dim __progress As UpdateProgress
        Dim __panel As UpdatePanel
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        __scriptManager = Me.__BuildControlScriptManager1()
        __parser.AddParsedSubObject(__scriptManager)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div>" & vbCrLf & "            "))
        __progress = Me.__BuildControldivLoadMessage()
        __parser.AddParsedSubObject(__progress)
        ' A 148-character markup slice sits between the progress message and the panel. Its offset
        ' must follow on from the end of the previous slice.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3454, 148, True))
        __panel = Me.__BuildControlUpdatePanel1()
        __parser.AddParsedSubObject(__panel)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        </div>" & vbCrLf & "    "))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControlTree(ByVal __ctrl As fainterface_hospitalincomegroupmapping_aspx)
        ' Called before any control is built, so a culture set there is in place for the whole
        ' tree and for the CurrentCulture used by the binding handlers.
        Me.InitializeCulture()
        Dim __head As HtmlHead
        Dim __form As HtmlForm
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        __head = Me.__BuildControl__control2()
        __parser.AddParsedSubObject(__head)
        ' divErrorMessage sits in the body outside the form and the update panel, so a partial
        ' postback that refreshes UpdatePanel1 does not re-render it.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    <div id=""divErrorMessage"" style="""">" & vbCrLf & "    </div>" & vbCrLf & "    "))
        __form = Me.__BuildControlform1()
        __parser.AddParsedSubObject(__form)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(fainterface_hospitalincomegroupmapping_aspx.__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(fainterface_hospitalincomegroupmapping_aspx.__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1571595944
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class

End Namespace
