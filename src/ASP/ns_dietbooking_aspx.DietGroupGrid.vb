' Builds the diet-group grid of the diet booking page in code: a bordered, scrollable div holding
' a Repeater whose header, item and footer templates are build methods wrapped in
' CompiledTemplateBuilder. When the repeater binds, each data row instantiates the item template.
' Per-control DataBinding handlers then copy that row's ItemSlno, DbSerialNo, PersonType, DgCode,
' DgOrder, DgDesc and ItemCancel columns into hidden inputs and into one literal that renders the
' visible cells. The footer template renders an entry row with fixed starting values, a
' Patient/By-Stander select, a diet text box and Add and Clear buttons. Every button raises a
' repeater command by CommandName, and the row buttons carry the row's ItemSlno as argument.
' Children are added through IParserAccessor in call order, which is also the order their HTML
' renders.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports Cylaza.Mediware.CAS.Core
Namespace ASP
Partial Public Class ns_dietbooking_aspx
    Inherits Global.NS_DietBooking


    ''' <summary>
    ''' Creates the diet-group repeater, stores it in the page's RptDietGroup field and attaches
    ''' three templates. A Repeater renders no wrapper markup of its own, so every tag of the grid,
    ''' table and rows included, comes from those templates.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlRptDietGroup() As System.Web.UI.WebControls.Repeater
        Dim t As System.Web.UI.WebControls.Repeater
        t = New System.Web.UI.WebControls.Repeater

        ' The field gives page code access to this exact instance, the one the div below adds to
        ' the control tree.
        Me.RptDietGroup = t

        Dim pc As System.Web.UI.ITemplate
        ' Each CompiledTemplateBuilder calls its build method once per instantiation with a fresh
        ' container. The header and footer therefore get one set of controls each, and the item
        ' template gets a new set for every bound row.
        pc = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control42))
        t.HeaderTemplate = pc

        Dim pc1 As System.Web.UI.ITemplate
        pc1 = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control43))
        t.ItemTemplate = pc1

        Dim pc2 As System.Web.UI.ITemplate
        ' The footer's markup ends with </table>, so this must remain the footer template for the
        ' table to close after the last item row.
        pc2 = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control54))
        t.FooterTemplate = pc2
        ''# ID 
        t.ID = "RptDietGroup"

        Return t
    End Function

    'div Start DietGroup
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControldivDietGroup() As System.Web.UI.HtmlControls.HtmlGenericControl
        ' Builds the outer bordered div. overflow-y: auto adds a vertical scrollbar only when the
        ' rows are taller than the space the div is given, and display: block keeps it shown on
        ' load.
        Dim divDietGroup As System.Web.UI.HtmlControls.HtmlGenericControl
        divDietGroup = New System.Web.UI.HtmlControls.HtmlGenericControl("div")

        ' Stored in the page's field so page code can reach this container instance.
        Me.divDietGroup = divDietGroup

        ' TemplateControl ties the div to this page, which is what relative paths and event wiring
        ' resolve against.
        divDietGroup.TemplateControl = Me
        ''# ID 
        divDietGroup.ID = "divDietGroup"

        ' class 
        divDietGroup.Attributes("class") = "LGBorder"

        ' div Style 
        divDietGroup.Attributes("style") = "display: block; padding: 2px; overflow-y: auto;"

        ' Children render in the order they are appended here: whitespace, then the repeater, then
        ' whitespace, which keeps the HTML indentation of the markup.
        Dim __parser As System.Web.UI.IParserAccessor
        __parser = CType(divDietGroup, System.Web.UI.IParserAccessor)

        'Ctrl Created Start for DietGroup
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                            "))
        Dim ctrl As System.Web.UI.WebControls.Repeater
        ctrl = __BuildControlRptDietGroup()

        __parser.AddParsedSubObject(ctrl)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                        "))

        ' ctrl add End

        Return divDietGroup
    End Function

    ''' <summary>
    ''' Binding handler for the item row's ItemSlno hidden input. It copies the same value that the
    ''' edit and delete buttons carry as CommandArgument, so the row's key also reaches the server
    ''' as posted form data.
    ''' </summary>
    Public Sub __DataBinding__control44(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        ' BindingContainer is the RepeaterItem that holds this control, so the cast works only
        ' while the control sits in the item template. DataItem is set only while the repeater is
        ' binding, which is when this event fires.
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' DataItem("ItemSlno") is a late-bound lookup by column name, so the bound rows must
        ' expose that column. Convert.ToString formats numbers with the current culture and turns
        ' DBNull into an empty string.
        target.Value = System.Convert.ToString(Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    ''' <summary>
    ''' Creates the hdnDGSerialNo hidden input of an item row and hooks its binding handler. Every
    ''' hidden field in the item template follows this create-then-hook pattern. Each row gets a new
    ''' instance inside its own RepeaterItem naming container, so the repeated IDs still give unique
    ''' client IDs.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control45() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hdnDGSerialNo"

        ' Without this hook the field renders with no value; the handler fills it from DbSerialNo
        ' each time the repeater binds.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control45

        Return __ctrl
    End Function
    Public Sub __DataBinding__control45(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Like every column read here, this value goes through the current culture. If the column
        ' held 1234.5, a culture with a comma decimal separator would render 1234,5, which matters
        ' to anything that parses the posted value back.
        target.Value = System.Convert.ToString(Container.DataItem("DbSerialNo"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    ''' <summary>
    ''' Hidden person-type field. It keeps the raw code such as P, while the visible cell shows the
    ''' label chosen in __DataBind__control51.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control46() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hdnDGPersonType"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control46

        Return __ctrl
    End Function
    Public Sub __DataBinding__control46(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("PersonType"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control47() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hdnDGCode"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control47

        Return __ctrl
    End Function
    Public Sub __DataBinding__control47(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("DgCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    ''' <summary>
    ''' Hidden DgOrder field of the row; it has no visible counterpart in the rendered cells.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control48() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hdnDGOrder"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control48

        Return __ctrl
    End Function
    Public Sub __DataBinding__control48(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("DgOrder"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    ''' <summary>
    ''' DgDesc is stored here and also rendered as text in the third cell. Literal cell text is
    ''' never posted, so this field is how the description travels with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control49() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hdnDGDesc"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control49

        Return __ctrl
    End Function
    Public Sub __DataBinding__control49(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("DgDesc"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    ''' <summary>
    ''' ItemCancel is copied as it stands, with no mapping; the footer's own cancel field starts at
    ''' I.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control50() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hdnDGItemCancel"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control50

        Return __ctrl
    End Function
    Public Sub __DataBinding__control50(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.HtmlControls.HtmlInputHidden
        target = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("ItemCancel"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    ''' <summary>
    ''' Renders the visible cells of an item row as one literal. Four static strings are interleaved
    ''' with three bound strings in the order static 0, bound 0, static 1, bound 1, static 2, bound
    ''' 2, static 3.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control51() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl
        ' (4, 3) must match the SetStaticString indexes 0 to 3 and the SetDataBoundString indexes
        ' 0 to 2; an index outside those counts fails.
        __ctrl = New System.Web.UI.DataBoundLiteralControl(4, 3)

        __ctrl.TemplateControl = Me

        __ctrl.SetStaticString(0, "" + vbCrLf + "                                            ")
        ' Static strings 1 and 2 each close one cell and open the next, so the three bound values
        ' land in the first, second and third cells. Static 3 opens the narrow cell that the edit
        ' button fills.
        __ctrl.SetStaticString(1, "" + vbCrLf + "                                        </td>" + vbCrLf + "                                        <td class=''>" + vbCrLf + "                                            ")
        __ctrl.SetStaticString(2, "" + vbCrLf + "                                        </td>" + vbCrLf + "                                        <td class=''>" + vbCrLf + "                                            ")
        __ctrl.SetStaticString(3, "" + vbCrLf + "                                        </td>" + vbCrLf + "                                        <td class='' style=""width: 10px"">" + vbCrLf + "                                            ")

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control51

        Return __ctrl
    End Function
    ''' <summary>
    ''' Supplies the three bound strings each time the repeater binds this row.
    ''' </summary>
    Public Sub __DataBind__control51(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.DataBoundLiteralControl
        target = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' ItemIndex is zero-based, so the first row shows 1 and the fourth shows 4. The number is
        ' positional, not a data column, so it follows the order of the bound rows.
        target.SetDataBoundString(0, System.Convert.ToString(Container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
        ' A PersonType equal to P shows Patient, and B or any other value shows By-Stander. IIf
        ' evaluates both branches, which costs nothing here because both are constant strings.
        target.SetDataBoundString(1, System.Convert.ToString(IIf(Container.DataItem("PersonType") = "P", "Patient", "By-Stander"), System.Globalization.CultureInfo.CurrentCulture))
        target.SetDataBoundString(2, System.Convert.ToString(Container.DataItem("DgDesc"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub
    ''' <summary>
    ''' Edit button of a row. The page's stylesheet skin is applied first, so the image, style and
    ''' class set afterwards override any skin values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control52() As System.Web.UI.WebControls.ImageButton
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton

        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)

        ' Image 
        __ctrl.ImageUrl = "../Img/Edit.png"

        ' StyleSheet 
        __ctrl.Attributes("Style") = "padding: 2px"

        ' A click bubbles a command named EditRow up through the RepeaterItem to the repeater's
        ' ItemCommand event, where the name tells edit apart from DeleteRow, AddRow and ClearTxt.
        __ctrl.CommandName = "EditRow"

        __ctrl.CssClass = "NewButton clsaddButton"

        ' ID 
        __ctrl.ID = "DGimgEdit"

        __ctrl.ToolTip = "Edit Item"

        ' The handler sets CommandArgument to the row's ItemSlno, so the command names the clicked
        ' row by key rather than by position.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control52

        Return __ctrl
    End Function
    Public Sub __DataBinding__control52(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.WebControls.ImageButton
        target = CType(sender, System.Web.UI.WebControls.ImageButton)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.CommandArgument = System.Convert.ToString(Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    ''' <summary>
    ''' Delete button of a row, built with the same skin-then-properties order as the edit button.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control53() As System.Web.UI.WebControls.ImageButton
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton

        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)

        ' ID 
        __ctrl.ID = "DGimgDelete"

        __ctrl.Attributes("title") = "Clear"

        ' StyleSheet 
        __ctrl.Attributes("Style") = "padding: 0px; cursor: pointer;"

        __ctrl.CssClass = "NewButton clsaddButton"

        ' Image 
        __ctrl.ImageUrl = "../Img/Clear.png"

        __ctrl.ToolTip = "Delete Row"

        ' DeleteRow carries ItemSlno the same way EditRow does, so one command handler can locate
        ' the row for either action.
        __ctrl.CommandName = "DeleteRow"

        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control53

        Return __ctrl
    End Function
    Public Sub __DataBinding__control53(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Dim target As System.Web.UI.WebControls.ImageButton
        target = CType(sender, System.Web.UI.WebControls.ImageButton)
        Container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        target.CommandArgument = System.Convert.ToString(Container.DataItem("ItemSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub
    ''' <summary>
    ''' Item template, run once per bound row. It emits &lt;tr&gt; and a first cell holding seven
    ''' hidden inputs, then the literal for the number, person-type and description cells, then the
    ''' edit and delete buttons in 10px-wide cells, and closes the row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control43(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor

        __parser = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                    <tr>" + vbCrLf + "                                        <td style class=''>" + vbCrLf + "                                            "))
        Dim ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl1 = Me.__BuildControl__control44()
        __parser.AddParsedSubObject(ctrl1)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl2 = Me.__BuildControl__control45()
        __parser.AddParsedSubObject(ctrl2)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl3 = Me.__BuildControl__control46()
        __parser.AddParsedSubObject(ctrl3)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl4 = Me.__BuildControl__control47()
        __parser.AddParsedSubObject(ctrl4)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl5 = Me.__BuildControl__control48()
        __parser.AddParsedSubObject(ctrl5)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl6 = Me.__BuildControl__control49()
        __parser.AddParsedSubObject(ctrl6)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl7 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl7 = Me.__BuildControl__control50()
        __parser.AddParsedSubObject(ctrl7)
        ' No whitespace literal precedes this control, because its static string 0 supplies that
        ' whitespace before the row number.
        Dim ctrl As System.Web.UI.DataBoundLiteralControl
        ctrl = Me.__BuildControl__control51()
        __parser.AddParsedSubObject(ctrl)
        Dim ctrl8 As System.Web.UI.WebControls.ImageButton
        ctrl8 = Me.__BuildControl__control52()
        __parser.AddParsedSubObject(ctrl8)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                        </td>" + vbCrLf + "                                        <td class='' style=""width: 10px"">" + vbCrLf + "                                            "))
        Dim ctrl9 As System.Web.UI.WebControls.ImageButton
        ctrl9 = Me.__BuildControl__control53()
        __parser.AddParsedSubObject(ctrl9)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                        </td>" + vbCrLf + "                                    </tr>" + vbCrLf + "                                "))

    End Sub
    ''' <summary>
    ''' Footer hidden field with an empty starting value. Unlike the item fields it has no binding
    ''' handler, so it keeps this value until posted form data replaces it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control55() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hidFootItemSlno"
        __ctrl.Value = ""

        Return __ctrl
    End Function
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control56() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hidFooterSerialNo"
        ' Starts at NIL rather than empty, so anything reading this field sees NIL until the value
        ' is changed.
        __ctrl.Value = "NIL"

        Return __ctrl
    End Function
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control57() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hidFooterItemCancel"
        ' Starts at I. It sits in the same first-cell position as the item rows' hdnDGItemCancel,
        ' which carries the bound ItemCancel column.
        __ctrl.Value = "I"

        Return __ctrl
    End Function
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control58() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hidFooterDietOrder"
        __ctrl.Value = ""

        Return __ctrl
    End Function
    ''' <summary>
    ''' P and B are the same codes the item literal maps to Patient and By-Stander, so entry rows
    ''' and bound rows share one set of codes.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control60() As System.Web.UI.WebControls.ListItem
        Dim __ctrl As System.Web.UI.WebControls.ListItem
        __ctrl = New System.Web.UI.WebControls.ListItem
        __ctrl.Value = "P"
        __ctrl.Text = "Patient"
        Return __ctrl
    End Function
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control61() As System.Web.UI.WebControls.ListItem
        Dim __ctrl As System.Web.UI.WebControls.ListItem
        __ctrl = New System.Web.UI.WebControls.ListItem
        __ctrl.Value = "B"
        __ctrl.Text = "By-Stander"
        Return __ctrl
    End Function
    ''' <summary>
    ''' Person-type select of the entry row. Options are added in order, so Patient comes first and
    ''' a browser selects it by default, matching hdnFooterPersonType's starting value P.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control59() As System.Web.UI.HtmlControls.HtmlSelect
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlSelect
        __ctrl = New TemplateHtmlSelect

        __ctrl.TemplateControl = Me
        ''# ID 
        __ctrl.ID = "OptDiet_PersonType"

        ' Class 
        __ctrl.Attributes("class") = "input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext clsNPOStatus"

        __ctrl.Attributes("style") = "font-family: Arial, Helvetica, sans-serif;color:black;"

        Dim ctrl As System.Web.UI.WebControls.ListItem
        ctrl = Me.__BuildControl__control60()
        Dim __parser As System.Web.UI.IParserAccessor
        __parser = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(ctrl)
        Dim ctrl1 As System.Web.UI.WebControls.ListItem
        ctrl1 = Me.__BuildControl__control61()
        __parser.AddParsedSubObject(ctrl1)

        Return __ctrl
    End Function
    ''' <summary>
    ''' Holds P, the value of the select's first option; changing the option order or codes means
    ''' changing this default as well.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control62() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hdnFooterPersonType"
        __ctrl.Value = "P"

        Return __ctrl
    End Function
    ''' <summary>
    ''' Diet text box of the entry row; it shares its cell with hdnFooterDietCode, the footer
    ''' counterpart of the row's hdnDGCode.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control63() As System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputText

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "text"

        ' ID 
        __ctrl.ID = "txt_DietType"

        ' autocomplete off keeps the browser's list of saved entries from opening over the field.
        __ctrl.Attributes("autocomplete") = "off"

        ' Class 
        __ctrl.Attributes("class") = "Mandatory clsDictList jumpFocusToNext clsNPOStatus"

        ' Text Style 
        __ctrl.Attributes("style") = "width: 95%;"

        Return __ctrl
    End Function
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control64() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl.TemplateControl = Me

        ' Type 
        __ctrl.Attributes("type") = "hidden"

        ' ID 
        __ctrl.ID = "hdnFooterDietCode"
        __ctrl.Value = ""

        Return __ctrl
    End Function
    ''' <summary>
    ''' Raises AddRow with no CommandArgument, because the entry row has no ItemSlno; the only row
    ''' data the command can use are the footer fields posted with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control65() As System.Web.UI.WebControls.ImageButton
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton

        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)


        ' Image 
        __ctrl.ImageUrl = "../Img/OK.png"

        ' StyleSheet 
        __ctrl.Attributes("Style") = "padding: 2px"

        __ctrl.CommandName = "AddRow"

        __ctrl.CssClass = "NewButton clsNPOStatus clsaddButton"

        ' ID 
        __ctrl.ID = "DietListingImagebtnAdd"

        __ctrl.ToolTip = "Add Item"

        Return __ctrl
    End Function
    ''' <summary>
    ''' Raises ClearTxt. Like the add button it carries no argument and has no binding handler, so
    ''' it works the same whether or not the repeater was rebound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control66() As System.Web.UI.WebControls.ImageButton
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton

        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)

        ' Image 
        __ctrl.ImageUrl = "../Img/Clear.png"

        ' StyleSheet 
        __ctrl.Attributes("Style") = "padding: 2px"

        __ctrl.CommandName = "ClearTxt"

        __ctrl.CssClass = "NewButton clsNPOStatus clsaddButton"

        ' ID 
        __ctrl.ID = "DietListingImagebtnClear"

        __ctrl.ToolTip = "Clear"

        Return __ctrl
    End Function
    ''' <summary>
    ''' Footer template, built once whenever the repeater creates its items. It emits an entry row
    ''' with the same five cells as an item row (hidden fields, person type, diet, add, clear) and
    ''' then closes the table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control54(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor

        __parser = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                    <tr>" + vbCrLf + "                                        <td>" + vbCrLf + "                                            "))
        Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl = Me.__BuildControl__control55()
        __parser.AddParsedSubObject(ctrl)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl1 = Me.__BuildControl__control56()
        __parser.AddParsedSubObject(ctrl1)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl2 = Me.__BuildControl__control57()
        __parser.AddParsedSubObject(ctrl2)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl3 = Me.__BuildControl__control58()
        __parser.AddParsedSubObject(ctrl3)
        ' Closes the hidden-field cell and opens the person-type cell, which lines up with the
        ' item row's second column.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                        </td>" + vbCrLf + "                                        <td>" + vbCrLf + "                                            "))
        Dim ctrl4 As System.Web.UI.HtmlControls.HtmlSelect
        ctrl4 = Me.__BuildControl__control59()
        __parser.AddParsedSubObject(ctrl4)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl5 = Me.__BuildControl__control62()
        __parser.AddParsedSubObject(ctrl5)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                        </td>" + vbCrLf + "                                        <td>" + vbCrLf + "                                            "))
        Dim ctrl6 As System.Web.UI.HtmlControls.HtmlInputText
        ctrl6 = Me.__BuildControl__control63()
        __parser.AddParsedSubObject(ctrl6)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                            "))
        Dim ctrl7 As System.Web.UI.HtmlControls.HtmlInputHidden
        ctrl7 = Me.__BuildControl__control64()
        __parser.AddParsedSubObject(ctrl7)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                        </td>" + vbCrLf + "                                        <td class='' style=""width: 10px"">" + vbCrLf + "                                            "))
        Dim ctrl8 As System.Web.UI.WebControls.ImageButton
        ctrl8 = Me.__BuildControl__control65()
        __parser.AddParsedSubObject(ctrl8)
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                        </td>" + vbCrLf + "                                        <td class='' style=""width: 10px"">" + vbCrLf + "                                            "))
        Dim ctrl9 As System.Web.UI.WebControls.ImageButton
        ctrl9 = Me.__BuildControl__control66()
        __parser.AddParsedSubObject(ctrl9)
        ' Ends both the row and the table, so the table closes only when this footer template is
        ' attached to the repeater.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" + vbCrLf + "                                        </td>" + vbCrLf + "                                    </tr>" + vbCrLf + "                                    </table>" + vbCrLf + "                                "))

    End Sub


    ''' <summary>
    ''' Fills the container it is given with one literal whose text is read from the page's string
    ''' resource instead of an inline string; the True flag marks that text as ASCII-only.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control67(ByVal __ctrl As System.Web.UI.Control)

        Dim __parser As System.Web.UI.IParserAccessor

        __parser = CType(__ctrl, System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(90357, 1552, True))

    End Sub

End Class
End Namespace
