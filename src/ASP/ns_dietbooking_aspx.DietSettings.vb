Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class ns_dietbooking_aspx
    Inherits Global.NS_DietBooking

    ''' <summary>
    ''' Builds the hdncheck hidden input, stores it in the page field of the same name, and returns
    ''' it so the caller can place it in the control tree. DebuggerNonUserCode makes the debugger
    ''' step over the method. Every builder below follows the same steps: create the control, assign
    ''' the field, configure it, return it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdncheck() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ' The field is assigned before any property is set, so page code that later reads hdncheck
        ' sees this same instance with all the settings below applied.
        hdncheck = ctrl
        ' TemplateControl ties the control to this page, which it then uses for template-relative
        ' work such as resolving paths.
        ctrl.TemplateControl = Me
        ' SetAttribute through IAttributeAccessor writes straight into the control's Attributes
        ' collection, so "type" is rendered exactly as given.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ' The ID is the string that server code and client script use to find this field, so
        ' renaming it breaks every lookup made by that string.
        ctrl.ID = "hdncheck"
        Return ctrl
    End Function

    ''' <summary>
    ''' hdndietgroup starts with an empty value on first render. On a postback, HtmlInputHidden
    ''' loads the posted value over it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdndietgroup() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdndietgroup = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdndietgroup"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' hdneditmode starts at "I" instead of empty. Any reader sees "I" until server code or a
    ''' posted value replaces it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdneditmode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdneditmode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdneditmode"
        ' The initial "I" is the only value this code gives the field. Other code that compares
        ' against it must use the same literal.
        ctrl.Value = "I"
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnAllExtraFood starts empty, like hdnModifyChargeable below. Both get their content only
    ''' from later assignment or from posted form data.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnAllExtraFood() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnAllExtraFood = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnAllExtraFood"
        ctrl.Value = ""
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnModifyChargeable() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnModifyChargeable = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnModifyChargeable"
        ctrl.Value = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' divLbl_NursingStation, Div_Room and divLbl_BedNo are bold divs with no child content.
    ''' Anything shown in them must be written into them after they are built.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_NursingStation() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_NursingStation = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divLbl_NursingStation"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDiv_Room() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Div_Room = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "Div_Room"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLbl_BedNo() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divLbl_BedNo = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divLbl_BedNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the first option of Sel_DietSetting, value "ND" shown as "New Diet". No field is
    ''' assigned, so the item can be reached only through the select's Items collection.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "ND"
        ctrl.Text = "New Diet"
        Return ctrl
    End Function

    ''' <summary>
    ''' Second option: value "CD", text "Change Diet". Server code and script compare against the
    ''' value, not the displayed text.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "CD"
        ctrl.Text = "Change Diet"
        Return ctrl
    End Function

    ''' <summary>
    ''' Third option: value "CP", text "Change Plan".
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "CP"
        ctrl.Text = "Change Plan"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds Sel_DietSetting from the three items above. Because they are added in the order ND,
    ''' CD, CP, "New Diet" is first, and the browser selects it when no option is marked selected.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlSel_DietSetting() As HtmlSelect
        Dim ctrl As HtmlSelect = New HtmlSelect()
        Sel_DietSetting = ctrl
        ctrl.ID = "Sel_DietSetting"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "float:left;")
        ' HtmlSelect has no AutoPostBack property, so "autopostback" is rendered only as an
        ' ordinary markup attribute. Whether a change posts back depends on script that reads it.
        CType(ctrl, IAttributeAccessor).SetAttribute("autopostback", "true")
        Dim item1 As ListItem = __BuildControl__control10()
        Dim item2, item3 As ListItem
        ' Through IParserAccessor, AddParsedSubObject hands each ListItem to the select as if it
        ' were parsed from markup, which adds it to Items. The order of these calls sets the
        ' option order.
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(item1)
        item2 = __BuildControl__control11()
        parser.AddParsedSubObject(item2)
        item3 = __BuildControl__control12()
        parser.AddParsedSubObject(item3)
        Return ctrl
    End Function

    ''' <summary>
    ''' chk_Npo starts hidden through inline display:none. It shares the class CDNpo with
    ''' chk_Restart, chk_nofood and their three labels, so one class selector can show or hide all
    ''' six together.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlchk_Npo() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        chk_Npo = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chk_Npo"
        ctrl.Name = "NPO"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "CDNpo")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; margin-left: 2px; margin-bottom: 2px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' chk_Restart is configured like chk_Npo and is assigned the same Name, "NPO". Its style lacks
    ''' the left margin that chk_Npo has.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlchk_Restart() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        chk_Restart = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chk_Restart"
        ctrl.Name = "NPO"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "CDNpo")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; margin-bottom: 2px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' chk_nofood follows the same pattern but is assigned Name "Nofood". It also starts hidden
    ''' with class CDNpo.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlchk_nofood() As HtmlInputCheckBox
        Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
        chk_nofood = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chk_nofood"
        ctrl.Name = "Nofood"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "CDNpo")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; margin-bottom: 2px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' divNPO holds the three checkboxes, each followed by a literal label. The div and everything
    ''' inside it start hidden, and its width is fixed at 182px so the row does not reflow when
    ''' shown.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivNPO() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divNPO = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        ctrl.ID = "divNPO"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none;color:black;font-weight:100;display: none;float:left;width:182px;")
        Dim npoBox, restartBox, noFoodBox As HtmlInputCheckBox
        Dim parser As IParserAccessor = ctrl
        ' Whitespace is kept as LiteralControl children so the rendered markup matches the page
        ' layout. Removing these changes only spacing.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        npoBox = __BuildControlchk_Npo()
        parser.AddParsedSubObject(npoBox)
        ' The label's for attribute names chk_Npo as plain text. If that checkbox's ID changes,
        ' this string must change too, or clicking the label no longer toggles the box.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                <label for=""chk_Npo"" style=""display: none; cursor: pointer;""" & vbCrLf & "                                    class=""CDNpo"">" & vbCrLf & "                                    NPO</label>" & vbCrLf & "                                "))
        restartBox = __BuildControlchk_Restart()
        parser.AddParsedSubObject(restartBox)
        ' Same coupling as above: the for attribute must match chk_Restart's ID.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <label for=""chk_Restart"" style=""display: none; cursor: pointer;""" & vbCrLf & "                                    class=""CDNpo"">" & vbCrLf & "                                    Restart</label>" & vbCrLf & "                                "))
        noFoodBox = __BuildControlchk_nofood()
        parser.AddParsedSubObject(noFoodBox)
        ' Same coupling: the for attribute must match chk_nofood's ID.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <label for=""chk_nofood"" style=""display: none; cursor: pointer;""" & vbCrLf & "                                    class=""CDNpo"">" & vbCrLf & "                                    No Food</label>" & vbCrLf & "                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' txt_CPDate is read-only in the browser, so users cannot type into it. Its value must come
    ''' from script attached through the datePick class. The placeholder shows the expected layout:
    ''' two-digit day, two-digit month, four-digit year.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxt_CPDate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txt_CPDate = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txt_CPDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory datePick ")
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY")
        Return ctrl
    End Function

    ''' <summary>
    ''' divCP pairs a static "Change For" label with txt_CPDate. Unlike divNPO, its inline style
    ''' does not hide it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivCP() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divCP = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        ctrl.ID = "divCP"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none;padding:0px;box-sizing: border-box;width:66%;")
        Dim dateBox As HtmlInputText
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <label class=""bedshift_popup_txt1"" style=""width: 68px; font-weight: normal;padding-left: 13px;"">" & vbCrLf & "                                    Change For</label>" & vbCrLf & "                                "))
        dateBox = __BuildControltxt_CPDate()
        ' The date box is added after the label literal, so the label renders to its left.
        parser.AddParsedSubObject(dateBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' divBystanderNPO holds a fixed red message that only bystander diet booking is allowed when
    ''' the patient has NPO. It starts hidden and is absolutely positioned, so showing it overlays
    ''' the form instead of shifting other elements.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldivBystanderNPO() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        divBystanderNPO = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        ctrl.ID = "divBystanderNPO"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none;color: red;" & vbCrLf & "                                display: none;font-size: 12px; left: 32%; top: 123px;position:absolute;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                Patient has NPO, Only Bystander Diet booking is allowed." & vbCrLf & "                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnValidDates gets no initial value here. It is built only as a child of div_FromDate.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnValidDates() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnValidDates = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnValidDates"
        Return ctrl
    End Function

    ''' <summary>
    ''' txt_frmDate is read-only with a placeholder, so, like txt_CPDate, it is filled only by
    ''' datePick script. Its width is a percentage of the 108px wrapper.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxt_frmDate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txt_frmDate = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txt_frmDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory datePick ")
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:82%")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY")
        Return ctrl
    End Function

    ''' <summary>
    ''' Children are added in this order: whitespace, hdnValidDates, whitespace, txt_frmDate,
    ''' whitespace. The hidden field therefore renders just before the from-date box inside the same
    ''' div.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_FromDate() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        div_FromDate = ctrl
        ctrl.ID = "div_FromDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none; outline: 0; width: 108px")
        Dim validDates As HtmlInputHidden
        Dim dateBox As HtmlInputText
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        validDates = __BuildControlhdnValidDates()
        parser.AddParsedSubObject(validDates)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        dateBox = __BuildControltxt_frmDate()
        parser.AddParsedSubObject(dateBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' txt_toDate mirrors txt_frmDate: read-only, Mandatory and datePick classes, same placeholder.
    ''' Its class string lacks the trailing space, which does not change the class list.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxt_toDate() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txt_toDate = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txt_toDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory datePick")
        CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 82%")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "DD/MM/YYYY")
        Return ctrl
    End Function

    ''' <summary>
    ''' div_ToDate wraps only txt_toDate, with the same 108px width and no-border style as
    ''' div_FromDate, so the two date boxes line up.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_ToDate() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        div_ToDate = ctrl
        ctrl.ID = "div_ToDate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none; outline: 0; width: 108px")
        Dim dateBox As HtmlInputText
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        dateBox = __BuildControltxt_toDate()
        parser.AddParsedSubObject(dateBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' HidServiceType starts at "0", as does hdnslcode below. hdnScCode, hdnRcCode and hdnBedCode
    ''' get no value from this code, so readers must accept them empty.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlHidServiceType() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        HidServiceType = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "HidServiceType"
        ctrl.Value = "0"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnScCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnScCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnScCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnRcCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnRcCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnRcCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnBedCode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnBedCode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnBedCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnslcode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnslcode = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnslcode"
        ctrl.Value = "0"
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnNpostatus, hdnDocodeNO and hdnNoFoodStatus are plain hidden fields with no initial value
    ''' set here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnNpostatus() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnNpostatus = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnNpostatus"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnDocodeNO() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnDocodeNO = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnDocodeNO"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnNoFoodStatus() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnNoFoodStatus = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnNoFoodStatus"
        Return ctrl
    End Function

    ''' <summary>
    ''' Option value "V", text "Vegetarian". It is added first to OptServiceType.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "V"
        ctrl.Text = "Vegetarian"
        Return ctrl
    End Function

    ''' <summary>
    ''' Option value "N", text "Non-Vegetarian". It is added second.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As ListItem
        Dim ctrl As ListItem = New ListItem()
        ctrl.Value = "N"
        ctrl.Text = "Non-Vegetarian"
        Return ctrl
    End Function

    ''' <summary>
    ''' OptServiceType lists V before N, so "Vegetarian" is what the browser shows when no option is
    ''' selected. The Mandatory class is applied here as on the date boxes.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlOptServiceType() As HtmlSelect
        Dim ctrl As HtmlSelect = New HtmlSelect()
        OptServiceType = ctrl
        ctrl.ID = "OptServiceType"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2 Mandatory")
        Dim item1 As ListItem = __BuildControl__control13()
        Dim item2 As ListItem
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(item1)
        item2 = __BuildControl__control14()
        parser.AddParsedSubObject(item2)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdn_Veg_NonVeg() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdn_Veg_NonVeg = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdn_Veg_NonVeg"
        Return ctrl
    End Function

    ''' <summary>
    ''' div_SelFoodType puts OptServiceType and hdn_Veg_NonVeg in one container, with the select
    ''' rendered first.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_SelFoodType() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        div_SelFoodType = ctrl
        ctrl.ID = "div_SelFoodType"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt2")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none; width: 57%;color:black;font-weight:100")
        Dim serviceType As HtmlSelect
        Dim vegNonVeg As HtmlInputHidden
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        serviceType = __BuildControlOptServiceType()
        parser.AddParsedSubObject(serviceType)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        vegNonVeg = __BuildControlhdn_Veg_NonVeg()
        parser.AddParsedSubObject(vegNonVeg)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' MaxLength 4 renders a maxlength attribute, so the browser accepts at most four characters.
    ''' "1800" fits, but typing "12000" stops at "1200". The control does not check the posted value
    ''' on the server.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxttotalCalorie() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        txttotalCalorie = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txttotalCalorie"
        ctrl.MaxLength = 4
        Return ctrl
    End Function

    ''' <summary>
    ''' HtmlInputRadioButton uses Name as its group. Both radio buttons use "rdo_DispNeed", so they
    ''' form one group and checking one clears the other. rdo_DispNeed starts checked.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrdo_DispNeed() As HtmlInputRadioButton
        Dim ctrl As HtmlInputRadioButton = New HtmlInputRadioButton()
        rdo_DispNeed = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "radio")
        ctrl.ID = "rdo_DispNeed"
        ctrl.Name = "rdo_DispNeed"
        ctrl.Checked = True
        Return ctrl
    End Function

    ''' <summary>
    ''' rdo_DispVoid starts unchecked. Its Name must stay equal to rdo_DispNeed's, or the two stop
    ''' being exclusive.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlrdo_DispVoid() As HtmlInputRadioButton
        Dim ctrl As HtmlInputRadioButton = New HtmlInputRadioButton()
        rdo_DispVoid = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "radio")
        ctrl.ID = "rdo_DispVoid"
        ctrl.Name = "rdo_DispNeed"
        Return ctrl
    End Function

    ''' <summary>
    ''' txt_remarks combines Rows = 1 with a fixed 26px height and resize:none to stay one line
    ''' tall. The maxlength of 1000 is passed as a raw attribute, which the browser enforces on
    ''' typed input.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControltxt_remarks() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        txt_remarks = ctrl
        ctrl.ID = "txt_remarks"
        ctrl.Rows = 1
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 80%;height: 26px;resize:none;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "1000")
        Return ctrl
    End Function

    ''' <summary>
    ''' imgBtn_doctorDiagnosis is an image used as a button. A click runs the client function
    ''' PopupDiagnosis(). HtmlImage raises no server click event, so this control posts nothing back
    ''' by itself.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlimgBtn_doctorDiagnosis() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        imgBtn_doctorDiagnosis = ctrl
        ctrl.ID = "imgBtn_doctorDiagnosis"
        ctrl.Src = "../Img/doctorLogin.png"
        ctrl.Alt = ""
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Doctors Diagnosis")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 0px; cursor: pointer; width: 24px; height: 24px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "PopupDiagnosis();")
        Return ctrl
    End Function

    ''' <summary>
    ''' hdnServerDate starts with no value. It receives one only through later assignment or posted
    ''' data.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnServerDate() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        hdnServerDate = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnServerDate"
        Return ctrl
    End Function
End Class
End Namespace
