Option Explicit On

Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class ns_dietbooking_aspx
    Inherits Global.NS_DietBooking

    ''' <summary>
    ''' Builds the server controls for the page's stop-list and entry area: two repeaters, a Save
    ''' button, hidden fields and the wrapping div, with static markup interleaved between them.
    ''' Builder functions create a control, store it in its page field and return it, and the parent
    ''' adds it with AddParsedSubObject, so the order of those calls is the order of the rendered
    ''' HTML. Repeater templates are stored as delegates to the __BuildControl__controlNN methods,
    ''' which run each time a header, item or footer is instantiated. DataBinding handlers copy
    ''' columns such as db_slno, DBN_ORDER and DBC_STOP from each row's DataItem into literals and
    ''' hidden inputs. RptrDietBook sits inside upPaneldt, which refreshes asynchronously on
    ''' btnShow's ServerClick, while RptrDietBookExtra and SaveStop sit outside it.
    ''' </summary>
    Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        ' The column is read by late binding on the row's default string indexer, which works
        ' because Option Strict is not on; a missing column fails at bind time.
        ' Convert.ToString(Object) returns an empty string for Nothing or DBNull, so a null serial
        ' number posts back as an empty field. The cast above throws unless this input's binding
        ' container is a RepeaterItem.
        target.Value = Convert.ToString(container.DataItem("db_slno"), CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template for RptrDietBook, run once per bound row. Because it sets no
    ''' AlternatingItemTemplate, the Repeater also uses it for alternating rows. The children are
    ''' added in rendered order: the bound literal, then a status checkbox, then four hidden inputs,
    ''' then the closing row markup.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control23(ByVal __ctrl As Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control24()
        Dim statusCheck As HtmlInputCheckBox
        Dim hidden1, hidden2, hidden3, hidden4 As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        ' The data-bound literal has to come first, because it carries the row's opening markup
        ' that the inputs below render inside.
        parser.AddParsedSubObject(literal)
        statusCheck = __BuildControl__control25()
        parser.AddParsedSubObject(statusCheck)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden1 = __BuildControl__control26()
        parser.AddParsedSubObject(hidden1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden2 = __BuildControl__control27()
        parser.AddParsedSubObject(hidden2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                "))
        hidden3 = __BuildControl__control28()
        parser.AddParsedSubObject(hidden3)
        ' CreateResourceBasedLiteralControl reads a block of static markup from the page's
        ' resource by offset and length. The True flag marks that block as ASCII-only.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(80472, 288, True))
        hidden4 = __BuildControl__control29()
        parser.AddParsedSubObject(hidden4)
        ' Closes the cell and row. The footer template below closes the tbody and table, so the
        ' markup across header, items and footer must stay balanced.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            </td>" & vbCrLf & "                                                        </tr>" & vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control30(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' Footer for RptrDietBook. It only ends the table body and table that the rows above sit
        ' in.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        </tbody> </table>" & vbCrLf & "                                                    "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRptrDietBook() As Repeater
        Dim result As Repeater
        Dim built As Repeater = New Repeater()
        ' The page field is set before the repeater is configured, so page code that uses
        ' RptrDietBook reaches this exact instance once the enclosing template has run.
        RptrDietBook = built
        built.TemplateControl = Me
        ' CompiledTemplateBuilder only stores the delegate. The named builder runs later, when the
        ' repeater instantiates that part of its output.
        built.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control21))
        built.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control23))
        built.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control30))
        built.ID = "RptrDietBook"
        result = built
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control20(ByVal __ctrl As Control)
        Dim dietRepeater As Repeater
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        ' The repeater is created inside the update panel's content template, so it only exists
        ' after the panel instantiates that template.
        dietRepeater = __BuildControlRptrDietBook()
        parser.AddParsedSubObject(dietRepeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As AsyncPostBackTrigger
        Dim result As AsyncPostBackTrigger
        Dim built As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        ' ControlID is resolved against the page at run time, so it must match a control whose ID
        ' is btnShow. EventName ties the trigger to that control's ServerClick event.
        built.ControlID = "btnShow"
        built.EventName = "ServerClick"
        result = built
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control31(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim showTrigger As AsyncPostBackTrigger = __BuildControl__control32()
        ' Registering this trigger lets a btnShow click perform an asynchronous postback that
        ' re-renders only upPaneldt's contents.
        __ctrl.Add(showTrigger)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlupPaneldt() As UpdatePanel
        Dim result As UpdatePanel
        Dim built As UpdatePanel = New UpdatePanel()
        upPaneldt = built
        ' The panel's content is RptrDietBook wrapped in whitespace, built by
        ' __BuildControl__control20.
        built.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control20))
        built.ID = "upPaneldt"
        ' Triggers are added to this panel's own collection before the panel is returned, so they
        ' are in place by the time the panel is added to div_EntryBlock.
        __BuildControl__control31(built.Triggers)
        result = built
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control33(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' Header for RptrDietBookExtra. It is one static resource block; its matching closing tags
        ' come from the footer built by __BuildControl__control41.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(80760, 2109, True))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As DataBoundLiteralControl
        Dim result As DataBoundLiteralControl
        ' Holds 7 static and 6 bound strings, rendered alternately as static0, bound0, static1, …
        ' bound5, static6. The six bound values therefore fill the first six cells, and the
        ' seventh static string opens the cell that the hidden inputs are added into.
        Dim built As DataBoundLiteralControl = New DataBoundLiteralControl(7, 6)
        built.TemplateControl = Me
        ' Static string 0 opens the row and its first cell, which receives bound string 0, the
        ' serial number.
        built.SetStaticString(0, vbCrLf & "                                                <tr>" & vbCrLf & "                                                    <td style=""white-space: normal"">" & vbCrLf & "                                                        ")
        built.SetStaticString(1, vbCrLf & "                                                    </td>" & vbCrLf & "                                                    <td style=""white-space: normal"">" & vbCrLf & "                                                        ")
        built.SetStaticString(2, vbCrLf & "                                                    </td>" & vbCrLf & "                                                    <td style=""white-space: normal"">" & vbCrLf & "                                                        ")
        ' Static string 3 starts with a closing div, so the markup around bound string 2 depends
        ' on the exact text of these strings; edit them together.
        built.SetStaticString(3, "</div>" & vbCrLf & "                                                    </td>" & vbCrLf & "                                                    <td style=""white-space: normal"">" & vbCrLf & "                                                        ")
        built.SetStaticString(4, vbCrLf & "                                                    </td>" & vbCrLf & "                                                    <td style=""white-space: normal"">" & vbCrLf & "                                                        ")
        ' This cell is centred and holds bound string 5, the quantity.
        built.SetStaticString(5, vbCrLf & "                                                    </td>" & vbCrLf & "                                                    <td style=""text-align: center; white-space: normal"">" & vbCrLf & "                                                        ")
        built.SetStaticString(6, vbCrLf & "                                                    </td>" & vbCrLf & "                                                    <td style=""white-space: normal"">" & vbCrLf & "                                                        ")
        ' The handler fills the bound strings during DataBind, after the template has created this
        ' literal for the row.
        AddHandler built.DataBinding, AddressOf __DataBind__control35
        result = built
        Return result
    End Function

    Public Sub __DataBind__control35(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        container = CType(target.BindingContainer, RepeaterItem)
        ' ItemIndex is zero-based, so adding 1 gives a 1-based row number: the third row bound
        ' shows "3".
        target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
        ' VB Format applies the custom pattern day/month/four-digit year. In .NET custom date
        ' formats the slash stands for the current culture's date separator, so that separator is
        ' what appears.
        target.SetDataBoundString(1, Convert.ToString(Format(container.DataItem("dbd_date"), "dd/MM/yyyy"), CultureInfo.CurrentCulture))
        ' Bound strings 2 to 5 hold DBC_TYPE, CSC_DESC, FIC_DESC and DBN_QTY in column order. A
        ' null value in any of them renders as an empty cell.
        target.SetDataBoundString(2, Convert.ToString(container.DataItem("DBC_TYPE"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(3, Convert.ToString(container.DataItem("CSC_DESC"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(4, Convert.ToString(container.DataItem("FIC_DESC"), CultureInfo.CurrentCulture))
        target.SetDataBoundString(5, Convert.ToString(container.DataItem("DBN_QTY"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim built As HtmlInputHidden = New HtmlInputHidden()
        built.TemplateControl = Me
        CType(built, IAttributeAccessor).SetAttribute("type", "hidden")
        ' RepeaterItem is a naming container, so each row's copy of this ID gets a distinct client
        ' ID. Server code finds a row's input through that item's FindControl.
        built.ID = "hdnExtraDietOrderNo"
        ' The order number is filled from DBN_ORDER when the row is bound.
        AddHandler built.DataBinding, AddressOf __DataBinding__control36
        result = built
        Return result
    End Function

    Public Sub __DataBinding__control36(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        target.Value = Convert.ToString(container.DataItem("DBN_ORDER"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As HtmlInputCheckBox
        Dim result As HtmlInputCheckBox
        Dim built As HtmlInputCheckBox = New HtmlInputCheckBox()
        built.TemplateControl = Me
        CType(built, IAttributeAccessor).SetAttribute("type", "checkbox")
        ' This checkbox has no DataBinding handler, so binding never sets its Checked state.
        built.ID = "chkDietExtraStatus"
        result = built
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim built As HtmlInputHidden = New HtmlInputHidden()
        built.TemplateControl = Me
        CType(built, IAttributeAccessor).SetAttribute("type", "hidden")
        built.ID = "hdnExtraStatusValue"
        ' Starts empty in every row and is never bound, so any value it holds on postback comes
        ' from the submitted form.
        built.Value = ""
        result = built
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim built As HtmlInputHidden = New HtmlInputHidden()
        built.TemplateControl = Me
        CType(built, IAttributeAccessor).SetAttribute("type", "hidden")
        built.ID = "hdnExtraDBC_STOP"
        AddHandler built.DataBinding, AddressOf __DataBinding__control39
        result = built
        Return result
    End Function

    Public Sub __DataBinding__control39(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Carries the row's DBC_STOP value as text, with an empty string when that value is null.
        target.Value = Convert.ToString(container.DataItem("DBC_STOP"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control40() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim built As HtmlInputHidden = New HtmlInputHidden()
        built.TemplateControl = Me
        CType(built, IAttributeAccessor).SetAttribute("type", "hidden")
        built.ID = "hdnExtradbslno"
        AddHandler built.DataBinding, AddressOf __DataBinding__control40
        result = built
        Return result
    End Function

    Public Sub __DataBinding__control40(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        container = CType(target.BindingContainer, RepeaterItem)
        ' Reads the same db_slno column that __DataBinding__control29 writes into the main
        ' repeater's row.
        target.Value = Convert.ToString(container.DataItem("db_slno"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control34(ByVal __ctrl As Control)
        ' Item template for RptrDietBookExtra. It adds the bound literal first, then the order
        ' number, status checkbox, status value and stop flag in the same cell, and the serial
        ' number in a hidden cell after it.
        Dim literal As DataBoundLiteralControl = __BuildControl__control35()
        Dim orderNoHidden As HtmlInputHidden
        Dim statusCheck As HtmlInputCheckBox
        Dim statusValueHidden, stopHidden, slnoHidden As HtmlInputHidden
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
        orderNoHidden = __BuildControl__control36()
        parser.AddParsedSubObject(orderNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        statusCheck = __BuildControl__control37()
        parser.AddParsedSubObject(statusCheck)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        statusValueHidden = __BuildControl__control38()
        parser.AddParsedSubObject(statusValueHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
        stopHidden = __BuildControl__control39()
        parser.AddParsedSubObject(stopHidden)
        ' Ends the visible cell and opens a cell styled display:none, so the serial-number input
        ' is posted back but not shown.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    </td>" & vbCrLf & "                                                    <td style=""display: none;"">" & vbCrLf & "                                                        "))
        slnoHidden = __BuildControl__control40()
        parser.AddParsedSubObject(slnoHidden)
        ' Closes the hidden cell and the row that static string 0 of the literal opened.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    </td>" & vbCrLf & "                                                </tr>" & vbCrLf & "                                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control41(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' Footer for RptrDietBookExtra. It closes the tbody and table that the header resource
        ' block opens.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </tbody></table>" & vbCrLf & "                                            "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRptrDietBookExtra() As Repeater
        Dim result As Repeater
        Dim built As Repeater = New Repeater()
        ' Assigns the page field first so handlers can reach the repeater by name once
        ' div_EntryBlock has been built.
        RptrDietBookExtra = built
        built.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control33))
        built.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control34))
        built.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control41))
        built.ID = "RptrDietBookExtra"
        result = built
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSaveStop() As Button
        Dim result As Button
        Dim built As Button = New Button()
        SaveStop = built
        ' Applies the page's stylesheet theme before any property is set. The CssClass, Text and
        ' style values set next therefore override whatever the skin supplies.
        built.ApplyStyleSheetSkin(Me)
        built.ID = "SaveStop"
        built.CssClass = "NewButton"
        built.Text = "Save"
        CType(built, IAttributeAccessor).SetAttribute("Style", "height: 25px; width: 100px;")
        ' With UseSubmitBehavior off, the button renders as an ordinary button and posts back
        ' through the page's postback script instead of the browser's form submit.
        built.UseSubmitBehavior = False
        result = built
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControldiv_EntryBlock() As HtmlGenericControl
        Dim result As HtmlGenericControl
        ' div_EntryBlock is the outer container for the whole entry form, the two repeaters and
        ' the Save button.
        Dim built As HtmlGenericControl = New HtmlGenericControl("div")
        div_EntryBlock = built
        built.TemplateControl = Me
        built.ID = "div_EntryBlock"
        CType(built, IAttributeAccessor).SetAttribute("style", "width: 100%; box-sizing: border-box; height: 116px; margin-top: 2px; padding: 4px;")
        CType(built, IAttributeAccessor).SetAttribute("class", "LGBorder")
        Dim dietSettingSelect As HtmlSelect
        Dim bedCodeHidden, slCodeHidden, npoStatusHidden, doctorNoHidden, noFoodStatusHidden As HtmlInputHidden
        Dim foodTypeDiv As HtmlGenericControl
        Dim totalCalorieText As HtmlInputText
        Dim dispNeedRadio, dispVoidRadio As HtmlInputRadioButton
        Dim remarksArea As HtmlTextArea
        Dim npoDiv As HtmlGenericControl
        Dim doctorDiagnosisImage As HtmlImage
        Dim serverDateHidden, maxDateHidden, selectedDateHidden As HtmlInputHidden
        Dim dietListImage As HtmlImage
        Dim dropListDiv As HtmlGenericControl
        Dim viewDietImage As HtmlImage
        Dim viewDietButton As HtmlInputButton
        Dim stopDietCloseDiv As HtmlGenericControl
        Dim dietAutoHidden As HtmlInputHidden
        Dim cpDiv As HtmlGenericControl
        Dim hiddenOne As HtmlInputHidden
        Dim currentDateDiv, oneDateDiv, betweenDatesDiv As HtmlGenericControl
        Dim datePanel As UpdatePanel
        Dim extraRepeater As Repeater
        Dim saveButton As Button
        Dim bystanderNpoDiv, fromDateDiv, toDateDiv As HtmlGenericControl
        Dim serviceTypeHidden, scCodeHidden, rcCodeHidden As HtmlInputHidden
        ' The div itself is the parser, so each child added below becomes a child of
        ' div_EntryBlock in call order. Reordering these calls reorders the rendered HTML.
        Dim parser As IParserAccessor = built
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(82869, 385, True))
        dietSettingSelect = __BuildControlSel_DietSetting()
        parser.AddParsedSubObject(dietSettingSelect)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        npoDiv = __BuildControldivNPO()
        parser.AddParsedSubObject(npoDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             "))
        cpDiv = __BuildControldivCP()
        parser.AddParsedSubObject(cpDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        bystanderNpoDiv = __BuildControldivBystanderNPO()
        parser.AddParsedSubObject(bystanderNpoDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(83254, 363, True))
        fromDateDiv = __BuildControldiv_FromDate()
        parser.AddParsedSubObject(fromDateDiv)
        ' Static label markup for the to-date field, placed between the from-date and to-date
        ' containers.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""bedshift_popup_txt1"" style=""margin-top: 6px;width:46px;padding-left: 21px;"">" & vbCrLf & "                                To Date" & vbCrLf & "                            </div>" & vbCrLf & "                            "))
        toDateDiv = __BuildControldiv_ToDate()
        parser.AddParsedSubObject(toDateDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""Clear"">" & vbCrLf & "                            </div>" & vbCrLf & "                            <div>" & vbCrLf & "                                "))
        serviceTypeHidden = __BuildControlHidServiceType()
        parser.AddParsedSubObject(serviceTypeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        scCodeHidden = __BuildControlhdnScCode()
        parser.AddParsedSubObject(scCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        rcCodeHidden = __BuildControlhdnRcCode()
        parser.AddParsedSubObject(rcCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        bedCodeHidden = __BuildControlhdnBedCode()
        parser.AddParsedSubObject(bedCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        slCodeHidden = __BuildControlhdnslcode()
        parser.AddParsedSubObject(slCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        npoStatusHidden = __BuildControlhdnNpostatus()
        parser.AddParsedSubObject(npoStatusHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        doctorNoHidden = __BuildControlhdnDocodeNO()
        parser.AddParsedSubObject(doctorNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        noFoodStatusHidden = __BuildControlhdnNoFoodStatus()
        parser.AddParsedSubObject(noFoodStatusHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(83617, 531, True))
        foodTypeDiv = __BuildControldiv_SelFoodType()
        parser.AddParsedSubObject(foodTypeDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(84148, 414, True))
        totalCalorieText = __BuildControltxttotalCalorie()
        parser.AddParsedSubObject(totalCalorieText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(84562, 489, True))
        dispNeedRadio = __BuildControlrdo_DispNeed()
        parser.AddParsedSubObject(dispNeedRadio)
        ' The label's for attribute must equal the rendered id of the radio built above for a
        ' click on "Yes" to select it.
        parser.AddParsedSubObject(New LiteralControl("<label for=""rdo_DispNeed"" style=""padding-right: 15px;cursor:pointer;"">Yes</label>" & vbCrLf & "                                "))
        dispVoidRadio = __BuildControlrdo_DispVoid()
        parser.AddParsedSubObject(dispVoidRadio)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(85051, 550, True))
        remarksArea = __BuildControltxt_remarks()
        parser.AddParsedSubObject(remarksArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(85601, 289, True))
        doctorDiagnosisImage = __BuildControlimgBtn_doctorDiagnosis()
        parser.AddParsedSubObject(doctorDiagnosisImage)
        ' Closes the form columns and opens div_dailyDietList. The hidden date fields and the
        ' diet-list controls that follow render inside it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </div>" & vbCrLf & "                            </div>" & vbCrLf & "                            <div id=""div_dailyDietList"" style=""margin-left: 10px; float: left;"">" & vbCrLf & "                                "))
        serverDateHidden = __BuildControlhdnServerDate()
        parser.AddParsedSubObject(serverDateHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        maxDateHidden = __BuildControlhdnMaxDate()
        parser.AddParsedSubObject(maxDateHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        selectedDateHidden = __BuildControlhidSelectedDate()
        parser.AddParsedSubObject(selectedDateHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        dietListImage = __BuildControlimgBtn_DietList()
        parser.AddParsedSubObject(dietListImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        dropListDiv = __BuildControldiv_dropList()
        parser.AddParsedSubObject(dropListDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(85890, 555, True))
        viewDietImage = __BuildControlimgViewDiet()
        parser.AddParsedSubObject(viewDietImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        viewDietButton = __BuildControlbtnViewDiet()
        parser.AddParsedSubObject(viewDietButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(86445, 417, True))
        stopDietCloseDiv = __BuildControlDivstopdietclose()
        parser.AddParsedSubObject(stopDietCloseDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(86862, 292, True))
        dietAutoHidden = __BuildControlhdn_dietauto()
        parser.AddParsedSubObject(dietAutoHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(87154, 382, True))
        hiddenOne = __BuildControlHidden1()
        parser.AddParsedSubObject(hiddenOne)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        currentDateDiv = __BuildControltxtDietCurntDate()
        parser.AddParsedSubObject(currentDateDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </div>" & vbCrLf & "                                    <div style=""float: left;width:78%"">" & vbCrLf & "                                        "))
        oneDateDiv = __BuildControlDivOneDate()
        parser.AddParsedSubObject(oneDateDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        betweenDatesDiv = __BuildControlDivBetweenDates()
        parser.AddParsedSubObject(betweenDatesDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(87536, 415, True))
        ' The update panel holding RptrDietBook is inserted here, between static resource blocks.
        datePanel = __BuildControlupPaneldt()
        parser.AddParsedSubObject(datePanel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(87951, 458, True))
        ' RptrDietBookExtra is outside upPaneldt, so an asynchronous postback from btnShow does
        ' not re-render it.
        extraRepeater = __BuildControlRptrDietBookExtra()
        parser.AddParsedSubObject(extraRepeater)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(88409, 414, True))
        ' The Save button follows the extra repeater's markup block.
        saveButton = __BuildControlSaveStop()
        parser.AddParsedSubObject(saveButton)
        ' The final resource block closes the markup opened earlier in this div.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(88823, 452, True))
        result = built
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlheaderGroup() As HtmlGenericControl
        Dim result As HtmlGenericControl
        ' Renders as an h3 with fixed bold text and no data binding.
        Dim built As HtmlGenericControl = New HtmlGenericControl("h3")
        headerGroup = built
        built.TemplateControl = Me
        built.ID = "headerGroup"
        CType(built, IAttributeAccessor).SetAttribute("class", "SubText")
        Dim parser As IParserAccessor = built
        parser.AddParsedSubObject(New LiteralControl("<b>Diet Group</b>"))
        result = built
        Return result
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control42(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' This template's body is a single static resource block with no server controls.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(89275, 1082, True))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As HtmlInputHidden
        Dim result As HtmlInputHidden
        Dim built As HtmlInputHidden = New HtmlInputHidden()
        built.TemplateControl = Me
        CType(built, IAttributeAccessor).SetAttribute("type", "hidden")
        built.ID = "hdnDGSlno"
        ' The hidden input's value is set only when its row is data-bound, by the attached
        ' handler.
        AddHandler built.DataBinding, AddressOf __DataBinding__control44
        result = built
        Return result
    End Function
End Class
End Namespace
