Option Explicit On

Imports System.Web
Imports System.Web.Caching
Imports System.Web.SessionState
Imports System.Web.Security
Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebParts
Imports System.Web.UI.HtmlControls

Namespace ASP
Partial Public Class ns_dietbooking_aspx
    Inherits Global.NS_DietBooking
    
    '''<summary>
    '''__BuildControl__control68 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control68(ByVal __ctrl As System.Web.UI.Control)
        ' Builds one row of the repeater's item template into the RepeaterItem passed in as
        ' __ctrl. The repeater calls this once for each data item, so every row gets a fresh set
        ' of controls. Their repeated IDs stay unique on the client because the item acts as a
        ' naming container. Children added through IParserAccessor render in the order they are
        ' added, so the sequence of literals and controls below is the HTML order of the row.
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl,System.Web.UI.IParserAccessor)
        
        ' Opens the row and its first cell as plain literal text. The matching closing tags come
        ' only from later literals, so moving any AddParsedSubObject call in this method breaks
        ' the nesting of tr and td in the rendered table.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                    <tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                        <td class=''>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            "))
        
        ' This is the first of twelve hidden inputs placed one after another in the first cell.
        ' Each comes from its own builder method and is a new instance per row, so values written
        ' by data binding or posted back belong to that row only.
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = Me.__BuildControl__control69
        __parser.AddParsedSubObject(__ctrl1)
        
        ' Newline-and-indent literals between the hidden inputs only add whitespace to the source.
        ' Removing them changes nothing visible, but it does shift the indexes of the item's
        ' Controls collection for any code that reads children by position.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl2 = Me.__BuildControl__control70
        __parser.AddParsedSubObject(__ctrl2)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl3 = Me.__BuildControl__control71
        __parser.AddParsedSubObject(__ctrl3)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl4 = Me.__BuildControl__control72
        __parser.AddParsedSubObject(__ctrl4)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl5 = Me.__BuildControl__control73
        __parser.AddParsedSubObject(__ctrl5)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl6 = Me.__BuildControl__control74
        __parser.AddParsedSubObject(__ctrl6)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl7 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl7 = Me.__BuildControl__control75
        __parser.AddParsedSubObject(__ctrl7)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl8 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl8 = Me.__BuildControl__control76
        __parser.AddParsedSubObject(__ctrl8)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl9 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl9 = Me.__BuildControl__control77
        __parser.AddParsedSubObject(__ctrl9)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl10 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl10 = Me.__BuildControl__control78
        __parser.AddParsedSubObject(__ctrl10)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl11 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl11 = Me.__BuildControl__control79
        __parser.AddParsedSubObject(__ctrl11)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl12 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl12 = Me.__BuildControl__control80
        __parser.AddParsedSubObject(__ctrl12)
        
        ' The data-bound literal follows the last hidden input with no whitespace literal in
        ' between. Its text therefore renders directly against the image button added next, inside
        ' the same first cell.
        Dim __ctrl13 As System.Web.UI.DataBoundLiteralControl
        __ctrl13 = Me.__BuildControl__control81
        __parser.AddParsedSubObject(__ctrl13)
        
        ' The row's image button shares the first cell with the hidden fields and the literal.
        ' Inside a repeater, its click bubbles a command to the repeater's ItemCommand event
        ' together with this row's RepeaterItem.
        Dim __ctrl14 As System.Web.UI.WebControls.ImageButton
        __ctrl14 = Me.__BuildControl__control82
        __parser.AddParsedSubObject(__ctrl14)
        
        ' Closes the first cell. The three cells that follow are server-side HtmlTableCell
        ' controls rather than literal td markup, so page code can find them per row and change
        ' their attributes, visibility or content.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                        "))
        
        ' The three server cells are added in this order and make up the rest of the row, one
        ' after another, each separated only by whitespace.
        Dim __ctrl15 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl15 = Me.__BuildControl__control83
        __parser.AddParsedSubObject(__ctrl15)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        "))
        
        Dim __ctrl16 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl16 = Me.__BuildControl__control85
        __parser.AddParsedSubObject(__ctrl16)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        "))
        
        Dim __ctrl17 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl17 = Me.__BuildControl__control87
        __parser.AddParsedSubObject(__ctrl17)
        
        ' Closes the row. The trailing indent literal is whitespace that sits between this row and
        ' the next item or the footer.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                    </tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                "))
    End Sub
    
    '''<summary>
    '''__BuildControl__control90 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control90() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds the footer's hidFootItemSlno field. It starts empty and, unlike several fields
        ' further down, has no DataBinding handler. Its value therefore changes only through
        ' posted form data or page code, never through a bind.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        ' TemplateControl points the control at this page, so relative references resolve against
        ' the page even though the control lives inside a repeater template.
        __ctrl.TemplateControl = Me
        
        ' Puts type="hidden" explicitly into the control's attribute bag, so the rendered tag
        ' carries the attribute exactly as it is set here.
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        ' The ID is unique only within the footer item. On the client, the repeater's naming
        ' container prefixes it. Server code must look it up with FindControl on the footer
        ' RepeaterItem, not on the page.
        __ctrl.ID = "hidFootItemSlno"
        
        ' An empty start value means a footer that has not been touched posts back an empty string
        ' for this field.
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control91 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control91() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds the footer's hidFooterSerialNo field, which is created in the same way as
        ' hidFootItemSlno but has a different starting value.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hidFooterSerialNo"
        
        ' Starts as the literal text NIL, not as an empty string. Any comparison against the
        ' untouched value must use this exact uppercase text, and a test for empty will not match
        ' it.
        __ctrl.Value = "NIL"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control92 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control92() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hidFooterItemCancel with a fixed one-letter starting value. A new footer is
        ' rebuilt with this value whenever the repeater recreates its items.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hidFooterItemCancel"
        
        ' The starting value is the single uppercase letter I. Checks on this field compare
        ' case-sensitively when written as ordinary VB string equality.
        __ctrl.Value = "I"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control93 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control93() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hidFooterDietOrder, which starts empty like hidFootItemSlno.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hidFooterDietOrder"
        
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control94 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control94() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hidFooterAddToday. Together with hidFooterBilled, it is one of two footer fields
        ' that start at the letter N.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hidFooterAddToday"
        
        ' Starts at N. Anything that sets it later must use the same one-letter form for
        ' comparisons elsewhere on the page to match.
        __ctrl.Value = "N"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control95 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control95() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hidFooterBilled, which also starts at N and has no binding handler.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hidFooterBilled"
        
        __ctrl.Value = "N"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control97 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control97() As System.Web.UI.WebControls.ListItem
        ' The first option of the person-type select. Its value P is the one hdnFooterPersonType
        ' receives when the condition in its binding handler is false.
        Dim __ctrl As System.Web.UI.WebControls.ListItem
        __ctrl = New System.Web.UI.WebControls.ListItem
        
        ' The browser shows the first option of a select when none is marked selected, so P is the
        ' initial choice in a freshly built footer.
        __ctrl.Value = "P"
        
        __ctrl.Text = "Patient"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control98 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control98() As System.Web.UI.WebControls.ListItem
        ' The second option. Its value B matches the other result of the person-type binding
        ' handler, so the select and the hidden field use the same two codes.
        Dim __ctrl As System.Web.UI.WebControls.ListItem
        __ctrl = New System.Web.UI.WebControls.ListItem
        
        __ctrl.Value = "B"
        
        __ctrl.Text = "By-Stander"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control96 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control96() As System.Web.UI.HtmlControls.HtmlSelect
        ' Builds the OptDiet_PersonType select as a TemplateHtmlSelect. The assignment to an
        ' HtmlSelect variable shows that this type derives from HtmlSelect.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlSelect
        __ctrl = New TemplateHtmlSelect
        
        __ctrl.TemplateControl = Me
        
        __ctrl.ID = "OptDiet_PersonType"
        
        ' The class list is shared in part with other footer inputs, for example Mandatory,
        ' jumpFocusToNext and clsNPOStatus. Client script or CSS that selects by these class names
        ' acts on all of those inputs together.
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext clsNPOStatus")
        
        ' The list items are added as parsed children in order P then B. That order is the order
        ' of the options in the rendered select.
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl,System.Web.UI.IParserAccessor)
        
        Dim __ctrl1 As System.Web.UI.WebControls.ListItem
        __ctrl1 = Me.__BuildControl__control97
        __parser.AddParsedSubObject(__ctrl1)
        
        Dim __ctrl2 As System.Web.UI.WebControls.ListItem
        __ctrl2 = Me.__BuildControl__control98
        __parser.AddParsedSubObject(__ctrl2)
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control99 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control99() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnFooterPersonType with a DataBinding handler, so its value is computed at bind
        ' time from other page controls rather than being fixed when the control is built.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hdnFooterPersonType"
        
        ' The handler runs only when DataBind reaches this control, which happens when the
        ' repeater is bound. Until a bind happens the field has no value from this code.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control99
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__DataBinding__control99 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control99(ByVal sender As Object, ByVal e As System.EventArgs)
        ' sender is the hidden field that raised DataBinding. The cast assumes the handler is
        ' attached only to HtmlInputHidden controls, which is how the builder above attaches it.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = CType(sender,System.Web.UI.HtmlControls.HtmlInputHidden)
        
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        ' For a footer control, BindingContainer is the footer RepeaterItem. The cast to
        ' RepeaterItem throws if the field is ever placed in a container of another type.
        Container = CType(__ctrl.BindingContainer,System.Web.UI.WebControls.RepeaterItem)
        
        
        ' Returns B only when all three conditions hold: chk_Npo is checked, Sel_DietSetting.Value
        ' is exactly "CD", and hdnBystanderDietNPO.Value is not empty. Otherwise it returns P. For
        ' example, checked with "CD" and "X" gives B, while checked with "XD" gives P. Both IIf
        ' branches are literals, so evaluating both is harmless.
        __ctrl.Value = System.Convert.ToString(IIf(chk_Npo.Checked = True AndAlso Sel_DietSetting.Value = "CD" AndAlso hdnBystanderDietNPO.Value <> "", "B", "P"),System.Globalization.CultureInfo.CurrentCulture)
        
    End Sub
    
    '''<summary>
    '''__BuildControl__control102 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control102() As System.Web.UI.WebControls.ListItem
        ' The drop-down's single declared item. Value "0" goes with the text asking the user to
        ' select a supply time, so "0" is what posts back when nothing else has been chosen.
        Dim __ctrl As System.Web.UI.WebControls.ListItem
        __ctrl = New System.Web.UI.WebControls.ListItem
        
        __ctrl.Value = "0"
        
        __ctrl.Text = "--Select supply time--"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control101 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control101(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)
        ' Fills the DropDownList through its Items collection. List items live there rather than
        ' in the control tree, so they are added here instead of through IParserAccessor.
        Dim listItem1 As System.Web.UI.WebControls.ListItem
        listItem1 = Me.__BuildControl__control102
        ' Only this placeholder is declared. Any other supply times must be added to the same
        ' Items collection at run time.
        __ctrl.Add(listItem1)
        
    End Sub
    
    '''<summary>
    '''__BuildControl__control100 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control100() As System.Web.UI.WebControls.DropDownList
        ' ddlDietSupplyTime renders into the page but is hidden by the inline style display:none.
        ' In the same cell, the visible supply-time input is Txt_SupplyTime.
        Dim __ctrl As System.Web.UI.WebControls.DropDownList
        __ctrl = New System.Web.UI.WebControls.DropDownList
        
        __ctrl.TemplateControl = Me
        
        ' The stylesheet-theme skin is applied before the ID and attributes are set. Any skin
        ' values therefore act as defaults, and the explicit settings below override them.
        __ctrl.ApplyStyleSheetSkin(CType(Me,System.Web.UI.Page))
        
        __ctrl.ID = "ddlDietSupplyTime"
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("class", "chooseCombo")
        
        ' The inline style both sets the width and hides the list. Removing display:none would
        ' show the drop-down and the text box side by side in the cell.
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("style", "width:90%;display:none;")
        
        ' The items are filled before the control is returned, so the placeholder is present
        ' before the footer is added to the repeater.
        Me.__BuildControl__control101(__ctrl.Items)
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control103 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control103() As System.Web.UI.HtmlControls.HtmlInputText
        ' Builds Txt_SupplyTime, the visible supply-time text input. It sits in the same cell as
        ' the hidden list and the hidFooterSupplyCode field.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputText
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        
        __ctrl.ID = "Txt_SupplyTime"
        
        ' autocomplete off stops the browser from offering stored entries over the field, which
        ' would otherwise cover anything the page shows beneath it.
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory clsDictList jumpFocusToNext clsNPOStatus")
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 91%;")
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control104 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control104() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hidFooterSupplyCode without assigning a Value. It renders with an empty value
        ' until posted form data or page code fills it.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hidFooterSupplyCode"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control105 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control105() As System.Web.UI.HtmlControls.HtmlInputText
        ' Builds txt_DietType, the visible diet-type input. It is paired in the same cell with
        ' hdnFooterDietCode.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputText
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        
        __ctrl.ID = "txt_DietType"
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
        
        ' Uses the same class list as Txt_SupplyTime, so both inputs are picked up by any script
        ' or style that selects those classes.
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("class", "Mandatory clsDictList jumpFocusToNext clsNPOStatus")
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 92%;")
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control106 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control106() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hdnFooterDietCode, which starts empty. It sits next to txt_DietType, so the
        ' displayed text and the hidden code post back together.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hdnFooterDietCode"
        
        __ctrl.Value = ""
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control107 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control107() As System.Web.UI.HtmlControls.HtmlInputText
        ' Builds txtItem_qty, the footer's quantity input.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputText
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
        
        __ctrl.ID = "txtItem_qty"
        
        ' MaxLength 2 limits entry to two characters. If only digits are typed, the largest value
        ' that fits is 99, and a three-digit quantity such as 100 cannot be typed at all.
        __ctrl.MaxLength = 2
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("class", "DataEntryBox jumpFocusToNext clsNPOStatus NumberBox")
        
        ' box-sizing border-box keeps the 100% width including its padding and border, so the
        ' input does not overflow its 5%-wide cell.
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 100%; text-align: center;box-sizing:border-box")
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control109 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control109() As System.Web.UI.WebControls.ImageButton
        ' Builds btnAddDiet. It has no CommandName, so its click bubbles a command with an empty
        ' name. An ItemCommand handler that checks for AddRow or ClearTxt will not match it.
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton
        
        __ctrl.ApplyStyleSheetSkin(CType(Me,System.Web.UI.Page))
        
        ' The image path is relative to the page, resolved with ../ from the page's folder.
        __ctrl.ImageUrl = "../Img/today.png"
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px;")
        
        __ctrl.CssClass = "NewButton clsNPOStatus clsaddButton"
        
        __ctrl.ID = "btnAddDiet"
        
        __ctrl.ToolTip = "Required Today"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control108 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control108() As System.Web.UI.HtmlControls.HtmlTableCell
        ' Builds tdAddDiet as a server-side td, so page code can hide or change the whole cell
        ' together with the button inside it.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        
        __ctrl.TemplateControl = Me
        
        ' The empty class attribute is kept as declared, so the cell renders class="".
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("class", "")
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 23px")
        
        __ctrl.ID = "tdAddDiet"
        
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl,System.Web.UI.IParserAccessor)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl1 As System.Web.UI.WebControls.ImageButton
        __ctrl1 = Me.__BuildControl__control109
        ' The button is the cell's only control, wrapped in whitespace literals.
        __parser.AddParsedSubObject(__ctrl1)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        "))
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control110 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control110() As System.Web.UI.WebControls.ImageButton
        ' Builds DietListingImagebtnAdd, the footer's add button.
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton
        
        __ctrl.TemplateControl = Me
        
        __ctrl.ApplyStyleSheetSkin(CType(Me,System.Web.UI.Page))
        
        __ctrl.ImageUrl = "../Img/OK.png"
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px;")
        
        ' The click bubbles to the repeater's ItemCommand with CommandName "AddRow". This lets one
        ' handler tell the add button apart from the clear button by name, so the exact spelling
        ' must match the handler's check.
        __ctrl.CommandName = "AddRow"
        
        __ctrl.CssClass = "NewButton clsNPOStatus clsaddButton"
        
        __ctrl.ID = "DietListingImagebtnAdd"
        
        __ctrl.ToolTip = "Add Item"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control111 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control111() As System.Web.UI.WebControls.ImageButton
        ' Builds DietListingImagebtnClear, which is built like the add button but has its own
        ' image and command.
        Dim __ctrl As System.Web.UI.WebControls.ImageButton
        __ctrl = New System.Web.UI.WebControls.ImageButton
        
        __ctrl.TemplateControl = Me
        
        __ctrl.ApplyStyleSheetSkin(CType(Me,System.Web.UI.Page))
        
        __ctrl.ImageUrl = "../Img/Clear.png"
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px;")
        
        ' The click bubbles to ItemCommand with CommandName "ClearTxt", which is compared as a
        ' plain string in the same way as AddRow.
        __ctrl.CommandName = "ClearTxt"
        
        __ctrl.CssClass = "NewButton clsNPOStatus clsaddButton"
        
        __ctrl.ID = "DietListingImagebtnClear"
        
        __ctrl.ToolTip = "Clear"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control89 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control89(ByVal __ctrl As System.Web.UI.Control)
        ' Builds the footer row of the repeater once per bind. The cells come in this order: the
        ' hidden fields, the person type with its hidden value, the supply time, the diet type
        ' with its code, the quantity, the add-today cell, then the add and clear buttons. The
        ' last literal also closes the table.
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl,System.Web.UI.IParserAccessor)
        
        ' Opens the footer row and its first cell as literal text. The first cell holds only the
        ' six hidden footer fields added below.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                    <tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                        <td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            "))
        
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl1 = Me.__BuildControl__control90
        __parser.AddParsedSubObject(__ctrl1)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl2 = Me.__BuildControl__control91
        __parser.AddParsedSubObject(__ctrl2)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl3 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl3 = Me.__BuildControl__control92
        __parser.AddParsedSubObject(__ctrl3)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl4 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl4 = Me.__BuildControl__control93
        __parser.AddParsedSubObject(__ctrl4)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl5 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl5 = Me.__BuildControl__control94
        __parser.AddParsedSubObject(__ctrl5)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl6 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl6 = Me.__BuildControl__control95
        __parser.AddParsedSubObject(__ctrl6)
        
        ' Closes the hidden-field cell and opens the person-type cell. The select and
        ' hdnFooterPersonType share this cell, so both post back from the same column.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                        <td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            "))
        
        Dim __ctrl7 As System.Web.UI.HtmlControls.HtmlSelect
        __ctrl7 = Me.__BuildControl__control96
        __parser.AddParsedSubObject(__ctrl7)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl8 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl8 = Me.__BuildControl__control99
        __parser.AddParsedSubObject(__ctrl8)
        
        ' Closes the person-type cell and opens the supply-time cell, which holds the hidden list,
        ' the visible text box and the hidden supply code.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                        <td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            "))
        
        Dim __ctrl9 As System.Web.UI.WebControls.DropDownList
        __ctrl9 = Me.__BuildControl__control100
        __parser.AddParsedSubObject(__ctrl9)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl10 As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl10 = Me.__BuildControl__control103
        __parser.AddParsedSubObject(__ctrl10)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl11 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl11 = Me.__BuildControl__control104
        __parser.AddParsedSubObject(__ctrl11)
        
        ' Closes the supply-time cell and opens the diet-type cell.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                        <td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            "))
        
        Dim __ctrl12 As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl12 = Me.__BuildControl__control105
        __parser.AddParsedSubObject(__ctrl12)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            "))
        
        Dim __ctrl13 As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl13 = Me.__BuildControl__control106
        __parser.AddParsedSubObject(__ctrl13)
        
        ' Closes the diet-type cell and opens a 5%-wide cell for the quantity input. The width
        ' uses a quote character written as ChrW(34) inside the literal.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                        <td style="&Global.Microsoft.VisualBasic.ChrW(34)&"width: 5%"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            "))
        
        Dim __ctrl14 As System.Web.UI.HtmlControls.HtmlInputText
        __ctrl14 = Me.__BuildControl__control107
        __parser.AddParsedSubObject(__ctrl14)
        
        ' Closes the quantity cell. The next cell is the server-side tdAddDiet, so no literal td
        ' is opened here.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                        "))
        
        Dim __ctrl15 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl15 = Me.__BuildControl__control108
        __parser.AddParsedSubObject(__ctrl15)
        
        ' After tdAddDiet, opens a 10px literal cell for the add button.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        <td class='' style="&Global.Microsoft.VisualBasic.ChrW(34)&"width: 10px"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            "))
        
        Dim __ctrl16 As System.Web.UI.WebControls.ImageButton
        __ctrl16 = Me.__BuildControl__control110
        __parser.AddParsedSubObject(__ctrl16)
        
        ' Closes the add-button cell and opens another 10px cell for the clear button.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                        <td class='' style="&Global.Microsoft.VisualBasic.ChrW(34)&"width: 10px"&Global.Microsoft.VisualBasic.ChrW(34)&">"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            "))
        
        Dim __ctrl17 As System.Web.UI.WebControls.ImageButton
        __ctrl17 = Me.__BuildControl__control111
        __parser.AddParsedSubObject(__ctrl17)
        
        ' Closes the last cell, the footer row and the table. Because the footer writes </table>,
        ' the table element must be opened by earlier markup in the repeater's output, and the
        ' footer must stay the last part rendered.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                        </td>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                    </tr>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                    </table>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                "))
        
    End Sub
    
    '''<summary>
    '''__BuildControlRptrDietEntryTable control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlRptrDietEntryTable() As System.Web.UI.WebControls.Repeater
        ' Creates the RptrDietEntryTable repeater and wires its three templates.
        Dim __ctrl As System.Web.UI.WebControls.Repeater
        __ctrl = New System.Web.UI.WebControls.Repeater
        
        ' The page field is assigned before the templates and ID are set, so page code that refers
        ' to RptrDietEntryTable uses this same instance.
        Me.RptrDietEntryTable = __ctrl
        
        ' Each CompiledTemplateBuilder wraps a builder method. The repeater calls that method when
        ' it creates the header, each item and the footer, and passes the new RepeaterItem as the
        ' container argument.
        __ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control67))
        
        ' The item template runs once for every data item. With zero data items, only the header
        ' and footer rows are created.
        __ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control68))
        
        __ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control89))
        
        __ctrl.ID = "RptrDietEntryTable"
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControldiv_DietEntryList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControldiv_DietEntryList() As System.Web.UI.HtmlControls.HtmlGenericControl
        ' Builds the div_DietEntryList wrapper around the repeater and stores it in the page
        ' field, so page code can show or hide the whole list.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
        __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        
        Me.div_DietEntryList = __ctrl
        
        __ctrl.TemplateControl = Me
        
        __ctrl.ID = "div_DietEntryList"
        
        ' overflow-y auto adds a vertical scrollbar once the rows exceed the div's height.
        ' min-height 100px keeps the area visible even when there are no item rows.
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: block; overflow-y: auto; padding: 2px;min-height:100px;")
        
        Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl,System.Web.UI.IParserAccessor)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                            "))
        
        Dim __ctrl1 As System.Web.UI.WebControls.Repeater
        __ctrl1 = Me.__BuildControlRptrDietEntryTable
        ' The repeater is the div's only control child, surrounded by whitespace literals.
        __parser.AddParsedSubObject(__ctrl1)
        
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                        "))
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__BuildControl__control112 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControl__control112(ByVal __ctrl As System.Web.UI.Control)
        
        ' Rendering of this container goes through __Render__control112 instead of ordinary child
        ' rendering, so its output is exactly what that method writes.
        __ctrl.SetRenderMethodDelegate(AddressOf Me.__Render__control112)
        
    End Sub
    
    '''<summary>
    '''__Render__control112 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Private Sub __Render__control112(ByVal __output As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        ' Writes a fixed run of static markup from the page's stored UTF-8 resource. The offset
        ' and length arguments select that run and must stay paired with the resource they index.
        Me.WriteUTF8ResourceString(__output, 91909, 1371, true)
        
        ' The test runs at render time, after postback event handlers have run, so a change to
        ' hdnchargeable during event handling decides this response. Only the exact string "0"
        ' adds the Chargeable heading. Values such as "", " 0" or "1" leave it out.
        If hdnchargeable.Value = "0" Then
            
            ' The heading cell carries the id thchargeable, which is the fixed client id for
            ' locating this column heading.
            __output.Write(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"                                            <th id="&Global.Microsoft.VisualBasic.ChrW(34)&"thchargeable"&Global.Microsoft.VisualBasic.ChrW(34)&" rowspan='1' colspan='1' style="&Global.Microsoft.VisualBasic.ChrW(34)&"width: 4%; text-align: center;"&Global.Microsoft.VisualBasic.ChrW(34)&">Chargeable"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            </th>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)& _ 
                    "                                            ")
            
        End If
        
        ' A second fixed run follows the conditional heading, so the Chargeable cell, when
        ' present, always sits between the two stored blocks.
        Me.WriteUTF8ResourceString(__output, 93280, 440, true)
    End Sub
    
    '''<summary>
    '''__BuildControl__control114 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control114() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hidExtraItemSlno, whose value comes from the bound row's ItemSlno field through
        ' the handler attached below.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hidExtraItemSlno"
        
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control114
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__DataBinding__control114 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control114(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Casts sender to the hidden field that raised DataBinding, in the same way as the other
        ' binding handlers in this class.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = CType(sender,System.Web.UI.HtmlControls.HtmlInputHidden)
        
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        ' The container is the RepeaterItem for the row being bound. Its DataItem is the source
        ' object for that row during the bind.
        Container = CType(__ctrl.BindingContainer,System.Web.UI.WebControls.RepeaterItem)
        
        
        ' DataItem is typed Object, so the field is looked up by name at run time.
        ' Convert.ToString turns Nothing or DBNull into an empty string, so a null ItemSlno gives
        ' an empty value rather than an exception.
        __ctrl.Value = System.Convert.ToString(Container.DataItem("ItemSlno"),System.Globalization.CultureInfo.CurrentCulture)
        
    End Sub
    
    '''<summary>
    '''__BuildControl__control115 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control115() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hidExtraDbSerialNo, which is bound from the row's DbSerialNo field.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hidExtraDbSerialNo"
        
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control115
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__DataBinding__control115 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control115(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = CType(sender,System.Web.UI.HtmlControls.HtmlInputHidden)
        
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Container = CType(__ctrl.BindingContainer,System.Web.UI.WebControls.RepeaterItem)
        
        
        ' The conversion uses the current culture. A numeric DbSerialNo is formatted by that
        ' culture's rules, and the same row can produce different text under different culture
        ' settings.
        __ctrl.Value = System.Convert.ToString(Container.DataItem("DbSerialNo"),System.Globalization.CultureInfo.CurrentCulture)
        
    End Sub
    
    '''<summary>
    '''__BuildControl__control116 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control116() As System.Web.UI.HtmlControls.HtmlInputHidden
        ' Builds hidExtraPersonType, which is bound from the row's PersonType field.
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden
        
        __ctrl.TemplateControl = Me
        
        CType(__ctrl,System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
        
        __ctrl.ID = "hidExtraPersonType"
        
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control116
        
        Return __ctrl
    End Function
    
    '''<summary>
    '''__DataBinding__control116 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated method.
    '''</remarks>
    Public Sub __DataBinding__control116(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl = CType(sender,System.Web.UI.HtmlControls.HtmlInputHidden)
        
        Dim Container As System.Web.UI.WebControls.RepeaterItem
        Container = CType(__ctrl.BindingContainer,System.Web.UI.WebControls.RepeaterItem)
        
        
        ' Stores the row's PersonType field as text. As with the other bound fields, a null value
        ' becomes an empty string.
        __ctrl.Value = System.Convert.ToString(Container.DataItem("PersonType"),System.Globalization.CultureInfo.CurrentCulture)
        
    End Sub
    
End Class
End Namespace
