Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class ns_dietbooking_aspx
    Inherits Global.NS_DietBooking

    ''' <summary>
    ''' Builds the table cell hidedietentryExtracol that the item template adds last, holding one
    ''' label from __BuildControl__control137 between two whitespace literals. Because the cell has
    ''' an ID, it can be found with FindControl inside each repeater item.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control136() As HtmlTableCell
        Dim ctrl As New HtmlTableCell("td")
        ctrl.TemplateControl = Me
        ' The class attribute is set to an empty string, so the rendered td carries class=""
        ' rather than leaving it out.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 10px")
        ctrl.ID = "hidedietentryExtracol"
        Dim lblCtrl As Label
        Dim parser As IParserAccessor = ctrl
        ' These literals only reproduce markup indentation; the cell renders its children in
        ' insertion order, so the label sits between them.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        lblCtrl = __BuildControl__control137()
        parser.AddParsedSubObject(lblCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills each RepeaterItem passed as __ctrl for the ItemTemplate: it builds twenty-one child
    ''' controls, adds them in a fixed order, then hands rendering to __Render__control113. The
    ''' order of the AddParsedSubObject calls sets the Controls indices that the render method reads
    ''' by position. Inserting, removing or reordering a child here shifts every later index, and
    ''' the render method must be changed to match.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control113(ByVal __ctrl As Control)
        ' ctrl114 is built in its declaration but is still added first, so it becomes Controls(0).
        Dim ctrl114 As HtmlInputHidden = __BuildControl__control114()
        Dim ctrl123, ctrl124, ctrl125, ctrl126, ctrl127 As HtmlInputHidden
        Dim ctrl128, ctrl129, ctrl130 As DataBoundLiteralControl
        Dim ctrl131 As ImageButton
        Dim ctrl132 As HtmlTableCell
        Dim ctrl115 As HtmlInputHidden
        Dim ctrl134, ctrl136 As HtmlTableCell
        Dim ctrl116, ctrl117, ctrl118, ctrl119, ctrl120, ctrl121, ctrl122 As HtmlInputHidden
        ' Adding through IParserAccessor places each control into __ctrl.Controls as if it had
        ' been parsed from markup.
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(ctrl114)
        ctrl115 = __BuildControl__control115()
        parser.AddParsedSubObject(ctrl115)
        ctrl116 = __BuildControl__control116()
        parser.AddParsedSubObject(ctrl116)
        ctrl117 = __BuildControl__control117()
        parser.AddParsedSubObject(ctrl117)
        ctrl118 = __BuildControl__control118()
        parser.AddParsedSubObject(ctrl118)
        ctrl119 = __BuildControl__control119()
        parser.AddParsedSubObject(ctrl119)
        ctrl120 = __BuildControl__control120()
        parser.AddParsedSubObject(ctrl120)
        ctrl121 = __BuildControl__control121()
        parser.AddParsedSubObject(ctrl121)
        ctrl122 = __BuildControl__control122()
        parser.AddParsedSubObject(ctrl122)
        ' Hidden fields ctrl114 to ctrl127 fill indices 0 to 13, and all of them render inside the
        ' item's first td.
        ctrl123 = __BuildControl__control123()
        parser.AddParsedSubObject(ctrl123)
        ctrl124 = __BuildControl__control124()
        parser.AddParsedSubObject(ctrl124)
        ctrl125 = __BuildControl__control125()
        parser.AddParsedSubObject(ctrl125)
        ctrl126 = __BuildControl__control126()
        parser.AddParsedSubObject(ctrl126)
        ctrl127 = __BuildControl__control127()
        parser.AddParsedSubObject(ctrl127)
        ' The three data-bound literals become indices 14 to 16. Index 15 (ctrl129) is the one the
        ' render method writes only when hdnchargeable holds "0".
        ctrl128 = __BuildControl__control128()
        parser.AddParsedSubObject(ctrl128)
        ctrl129 = __BuildControl__control129()
        parser.AddParsedSubObject(ctrl129)
        ctrl130 = __BuildControl__control130()
        parser.AddParsedSubObject(ctrl130)
        ' The image button lands at index 17, still inside the first td, after the literals.
        ctrl131 = __BuildControl__control131()
        parser.AddParsedSubObject(ctrl131)
        ' The three table cells become indices 18, 19 and 20. They render after the first td
        ' closes, so they form the row's remaining columns.
        ctrl132 = __BuildControl__control132()
        parser.AddParsedSubObject(ctrl132)
        ctrl134 = __BuildControl__control134()
        parser.AddParsedSubObject(ctrl134)
        ctrl136 = __BuildControl__control136()
        parser.AddParsedSubObject(ctrl136)
        ' With a render delegate set, the item no longer renders its children by itself.
        ' __Render__control113 writes the surrounding row markup and calls RenderControl on each
        ' child, which is why no LiteralControls are added for the tr and td tags.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control113))
    End Sub

    ''' <summary>
    ''' Writes one repeater item as a table row: an opening tr and td, the children at indices 0 to
    ''' 17 inside that td, then the three cell controls at 18 to 20 as sibling columns. The same
    ''' method serves every item and reads the page field hdnchargeable at render time, so that
    ''' check gives the same result for all items in one request. Example: with hdnchargeable.Value
    ''' = "1", index 15 is skipped in every row while indices 14, 16 and 17 still render.
    ''' </summary>
    Private Sub __Render__control113(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' The whitespace and newlines in these strings only mirror the page layout. The tr and td
        ' tags must stay balanced with the closing writes below.
        __w.Write(vbCrLf & "                                    <tr>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(13).RenderControl(__w)
        ' No separator is written between indices 13 and 17, so these controls render directly
        ' next to each other.
        parameterContainer.Controls(14).RenderControl(__w)
        ' Only the exact text "0" matches; values such as " 0", "00" or an empty string drop index
        ' 15 from the row.
        If hdnchargeable.Value = "0" Then
            parameterContainer.Controls(15).RenderControl(__w)
        End If
        parameterContainer.Controls(16).RenderControl(__w)
        parameterContainer.Controls(17).RenderControl(__w)
        ' The first td closes here. Indices 18 to 20 are HtmlTableCell controls that each write
        ' their own td, which keeps the row valid.
        __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                        ")
        parameterContainer.Controls(18).RenderControl(__w)
        __w.Write(vbCrLf & "                                        ")
        parameterContainer.Controls(19).RenderControl(__w)
        __w.Write(vbCrLf & "                                        ")
        parameterContainer.Controls(20).RenderControl(__w)
        ' Closes the row; the next item or the footer continues in the same table.
        __w.Write(vbCrLf & "                                    </tr>" & vbCrLf & "                                ")
    End Sub

    ''' <summary>
    ''' Footer hidden field hidFooterItemNo, created with no initial value; it becomes Controls(0)
    ''' of the footer.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control139() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFooterItemNo"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control140() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidExtraDBSerialNo"
        ' Starts as "NIL" when the control is built; posted form data loaded later in the request
        ' replaces this default on postback.
        ctrl.Value = "NIL"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control141() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidExtraServiceCancel"
        ' Initial value "I", replaced by posted data on postback like the other hidden defaults.
        ctrl.Value = "I"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control142() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFooterDietOrder"
        ' Explicitly empty initial value.
        ctrl.Value = ""
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control143() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidExtraFooterAddToday"
        ' This field and hidExtraFooterBilled both start at "N".
        ctrl.Value = "N"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control144() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidExtraFooterBilled"
        ctrl.Value = "N"
        Return ctrl
    End Function

    ''' <summary>
    ''' First option of OptExtra_PersonType; its value "P" matches the default that
    ''' __DataBinding__control148 writes into hdnFooterExtraPatType.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control146() As ListItem
        Dim item As New ListItem()
        item.Value = "P"
        item.Text = "Patient"
        Return item
    End Function

    ''' <summary>
    ''' Second option; "B" is the value __DataBinding__control148 chooses when its three page-field
    ''' conditions all hold.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control147() As ListItem
        Dim item As New ListItem()
        item.Value = "B"
        item.Text = "By-Stander"
        Return item
    End Function

    ''' <summary>
    ''' Builds the person-type select as a TemplateHtmlSelect with two options, added P first and
    ''' then B. With no selection set, the browser shows P as the initial choice.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control145() As HtmlSelect
        Dim ctrl As New TemplateHtmlSelect()
        ctrl.TemplateControl = Me
        ctrl.ID = "OptExtra_PersonType"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_allocate bedshift_popup_txt2 Mandatory jumpFocusToNext clsNPOStatus")
        Dim item146 As ListItem = __BuildControl__control146()
        Dim item147 As ListItem
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(item146)
        item147 = __BuildControl__control147()
        parser.AddParsedSubObject(item147)
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds hdnFooterExtraPatType with no initial value and subscribes __DataBinding__control148,
    ''' so its value is set only when DataBind reaches the footer.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control148() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnFooterExtraPatType"
        AddHandler ctrl.DataBinding, AddressOf __DataBinding__control148
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills hdnFooterExtraPatType during footer data binding from three page-level fields. It
    ''' yields "B" only if chk_Npo is checked, Sel_DietSetting.Value equals "CD" and
    ''' hdnBystanderDietNPO.Value is not empty; otherwise it yields "P". AndAlso stops at the first
    ''' false test. Example: checkbox checked, setting "CD" and bystander field "" give "P"; the
    ''' same inputs with bystander field "x" give "B".
    ''' </summary>
    Public Sub __DataBinding__control148(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        ' For a footer control the BindingContainer is the footer RepeaterItem. The CType throws
        ' InvalidCastException if this control is ever placed under a container that is not a
        ' RepeaterItem.
        Container = CType(target.BindingContainer, RepeaterItem)
        ' IIf evaluates both arguments and returns Object, so Convert.ToString turns the chosen
        ' "B" or "P" back into a String. The culture argument has no effect on these literals.
        target.Value = System.Convert.ToString(IIf(chk_Npo.Checked AndAlso Sel_DietSetting.Value = "CD" AndAlso hdnBystanderDietNPO.Value <> "", "B", "P"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Placeholder option with value "0", the only item the supply-time list starts with.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control151() As ListItem
        Dim item As New ListItem()
        item.Value = "0"
        item.Text = "--Select supply time--"
        Return item
    End Function

    ''' <summary>
    ''' Fills a ListItemCollection rather than a control, so __BuildControl__control149 passes in
    ''' ctrl.Items. Items added later follow this placeholder.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control150(ByVal __ctrl As ListItemCollection)
        Dim item151 As ListItem = __BuildControl__control151()
        __ctrl.Add(item151)
    End Sub

    ''' <summary>
    ''' Builds ddlSupplyTime, hidden by inline display:none, with only the placeholder item.
    ''' ApplyStyleSheetSkin applies the page theme's skin first, so the properties set afterward
    ''' override the skin.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control149() As DropDownList
        Dim ctrl As New DropDownList()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlSupplyTime"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "chooseCombo")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:90%;display:none;")
        __BuildControl__control150(ctrl.Items)
        Return ctrl
    End Function

    ''' <summary>
    ''' Visible supply-time text box; autocomplete off asks the browser not to offer its own
    ''' remembered entries.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control152() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txt_FootersupplyTime"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory jumpFocusToNext clsDictList clsNPOStatus")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 88%;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden code field rendered in the same column as txt_FootersupplyTime. It starts with no
    ''' value, and nothing in this file writes it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control153() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFooterSupplyTimeCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Item text box in the footer, set up like the supply-time box with autocomplete off and the
    ''' same jumpFocusToNext and clsNPOStatus classes.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control154() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txt_Item"
        CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory clsDictList jumpFocusToNext clsNPOStatus")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden code field rendered right after txt_Item in the same column.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control155() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFooteritemCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Remarks text box; unlike txt_Item it lacks the Mandatory class and does not turn
    ''' autocomplete off.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control156() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtItemRmrks"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "clsDictList jumpFocusToNext clsNPOStatus")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 92%;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden remarks field, rendered in the remarks column.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control157() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidFooterItemRmrks"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control158() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txt_qty"
        ' MaxLength 6 renders as the maxlength attribute, so the browser accepts at most six
        ' characters ("123456" but not "1234567"). It limits typing only; server code still
        ' receives whatever is posted.
        ctrl.MaxLength = 6
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory DataEntryBox jumpFocusToNext clsNPOStatus")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 70%; text-align: center")
        Return ctrl
    End Function

    ''' <summary>
    ''' Chargeable checkbox. It and hdnExtraChargable appear in the page output only when
    ''' hdnchargeable.Value is "0" at render time.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control159() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        ctrl.ID = "chk_chargeable"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "clsNPOStatus")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "")
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden chargeable value paired with chk_chargeable; it is left out together with the
    ''' checkbox when hdnchargeable is not "0".
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control160() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnExtraChargable"
        Return ctrl
    End Function

    ''' <summary>
    ''' Required Today button inside tdAddExtraDiet. Clicking an ImageButton in a repeater footer
    ''' bubbles a command to the Repeater's ItemCommand with CommandName "AddTodayExtradiet", so a
    ''' handler must match that exact string.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control162() As ImageButton
        Dim ctrl As New ImageButton()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/today.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px;")
        ctrl.CommandName = "AddTodayExtradiet"
        ctrl.CssClass = "NewButton clsNPOStatus clsaddButton"
        ctrl.ID = "btnAddExtraDiet"
        ctrl.ToolTip = "Required Today"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the tdAddExtraDiet cell around the Required Today button, with whitespace literals
    ''' before and after it. The footer renders this cell as index 18, and the cell writes its own
    ''' td.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control161() As HtmlTableCell
        Dim ctrl As New HtmlTableCell("td")
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 23px; text-align: right")
        ctrl.ID = "tdAddExtraDiet"
        Dim btnCtrl As ImageButton
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
        btnCtrl = __BuildControl__control162()
        parser.AddParsedSubObject(btnCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Add Item button; its "AddRow" CommandName reaches the Repeater's ItemCommand the same way as
    ''' the other footer buttons.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control163() As ImageButton
        Dim ctrl As New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/OK.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px;")
        ctrl.CommandName = "AddRow"
        ctrl.CssClass = "NewButton clsNPOStatus clsaddButton"
        ctrl.ID = "ExtrFoodBtnAdd"
        ctrl.ToolTip = "Add Item"
        Return ctrl
    End Function

    ''' <summary>
    ''' Clear button with CommandName "ClearTxt", rendered in the last footer column.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control164() As ImageButton
        Dim ctrl As New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/Clear.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px")
        ctrl.CommandName = "ClearTxt"
        ctrl.CssClass = "NewButton clsNPOStatus clsaddButton"
        ctrl.ID = "ExtrFoodBtnClear"
        ctrl.ToolTip = "Clear"
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the FooterTemplate: builds twenty-one controls in a fixed order and sets
    ''' __Render__control138 as the renderer, which reaches them by position. Any change to the
    ''' order here must be matched in that method's indices.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control138(ByVal __ctrl As Control)
        Dim ctrl139 As HtmlInputHidden = __BuildControl__control139()
        Dim ctrl152 As HtmlInputText
        Dim ctrl153 As HtmlInputHidden
        Dim ctrl154 As HtmlInputText
        Dim ctrl155 As HtmlInputHidden
        Dim ctrl156 As HtmlInputText
        Dim ctrl157 As HtmlInputHidden
        Dim ctrl158 As HtmlInputText
        Dim ctrl159 As HtmlInputCheckBox
        Dim ctrl160 As HtmlInputHidden
        Dim ctrl161 As HtmlTableCell
        Dim ctrl140 As HtmlInputHidden
        Dim ctrl163, ctrl164 As ImageButton
        Dim ctrl141, ctrl142, ctrl143, ctrl144 As HtmlInputHidden
        Dim ctrl145 As HtmlSelect
        Dim ctrl148 As HtmlInputHidden
        Dim ctrl149 As DropDownList
        Dim parser As IParserAccessor = __ctrl
        ' Indices 0 to 5 are the six hidden fields ctrl139 to ctrl144, all rendered in the
        ' footer's first column, which is 3% wide.
        parser.AddParsedSubObject(ctrl139)
        ctrl140 = __BuildControl__control140()
        parser.AddParsedSubObject(ctrl140)
        ctrl141 = __BuildControl__control141()
        parser.AddParsedSubObject(ctrl141)
        ctrl142 = __BuildControl__control142()
        parser.AddParsedSubObject(ctrl142)
        ctrl143 = __BuildControl__control143()
        parser.AddParsedSubObject(ctrl143)
        ctrl144 = __BuildControl__control144()
        parser.AddParsedSubObject(ctrl144)
        ' The select and hdnFooterExtraPatType become indices 6 and 7 and share the 12% column.
        ctrl145 = __BuildControl__control145()
        parser.AddParsedSubObject(ctrl145)
        ctrl148 = __BuildControl__control148()
        parser.AddParsedSubObject(ctrl148)
        ' The supply-time list, text box and hidden code become indices 8, 9 and 10.
        ctrl149 = __BuildControl__control149()
        parser.AddParsedSubObject(ctrl149)
        ctrl152 = __BuildControl__control152()
        parser.AddParsedSubObject(ctrl152)
        ctrl153 = __BuildControl__control153()
        parser.AddParsedSubObject(ctrl153)
        ctrl154 = __BuildControl__control154()
        parser.AddParsedSubObject(ctrl154)
        ctrl155 = __BuildControl__control155()
        parser.AddParsedSubObject(ctrl155)
        ctrl156 = __BuildControl__control156()
        parser.AddParsedSubObject(ctrl156)
        ctrl157 = __BuildControl__control157()
        parser.AddParsedSubObject(ctrl157)
        ctrl158 = __BuildControl__control158()
        parser.AddParsedSubObject(ctrl158)
        ctrl159 = __BuildControl__control159()
        parser.AddParsedSubObject(ctrl159)
        ctrl160 = __BuildControl__control160()
        parser.AddParsedSubObject(ctrl160)
        ' tdAddExtraDiet is index 18, and the Add and Clear buttons that follow are 19 and 20.
        ctrl161 = __BuildControl__control161()
        parser.AddParsedSubObject(ctrl161)
        ctrl163 = __BuildControl__control163()
        parser.AddParsedSubObject(ctrl163)
        ctrl164 = __BuildControl__control164()
        parser.AddParsedSubObject(ctrl164)
        ' Same delegate pattern as the item template: the render method writes all markup between
        ' the children.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control138))
    End Sub

    ''' <summary>
    ''' Writes the footer as the grid's entry row. It has columns 3%, 12%, 18%, 20%, 20% and 8%
    ''' wide, an optional chargeable column, the Required Today cell and two narrow button cells. It
    ''' then closes the row and the table. Each RenderControl call uses a fixed index from
    ''' __BuildControl__control138.
    ''' </summary>
    Private Sub __Render__control138(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & "                                    <tr>" & vbCrLf & "                                        <td style=""width: 3%"">" & vbCrLf & "                                            ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 12%"">" & vbCrLf & "                                            ")
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 18%"">" & vbCrLf & "                                            ")
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(9).RenderControl(__w)
        ' spAlert1 is a plain span written as text, not a server control, so server code cannot
        ' reach it through Controls or FindControl.
        __w.Write(vbCrLf & "                                            <span id=""spAlert1""></span>" & vbCrLf & "                                            ")
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 20%"">" & vbCrLf & "                                            ")
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 20%"">" & vbCrLf & "                                            ")
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & "                                            ")
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 8%"">" & vbCrLf & "                                            ")
        parameterContainer.Controls(15).RenderControl(__w)
        __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                        ")
        ' When hdnchargeable.Value is not exactly "0", the whole tdchargeable column is left out,
        ' including indices 16 and 17. The footer row then has one column fewer, and the same test
        ' drops index 15 in item rows.
        If hdnchargeable.Value = "0" Then
            __w.Write(vbCrLf & "                                        <td id=""tdchargeable"" style=""width: 4%; text-align: center"">" & vbCrLf & "                                            ")
            parameterContainer.Controls(16).RenderControl(__w)
            __w.Write(vbCrLf & "                                            ")
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                        ")
        End If
        ' Index 18 is the tdAddExtraDiet HtmlTableCell, which writes its own td, so no td markup
        ' is written around it here.
        parameterContainer.Controls(18).RenderControl(__w)
        __w.Write(vbCrLf & "                                        <td class='' style=""width: 10px; text-align: right"">" & vbCrLf & "                                            ")
        parameterContainer.Controls(19).RenderControl(__w)
        __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class='' style=""width: 10px"">" & vbCrLf & "                                            ")
        parameterContainer.Controls(20).RenderControl(__w)
        ' The footer writes the closing table tag, so this template ends the table that holds the
        ' grid's rows.
        __w.Write(vbCrLf & "                                        </td>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                    </table>" & vbCrLf & "                                ")
    End Sub

    ''' <summary>
    ''' Creates the repeater, stores it in the page field RptrExtraDietList, and wires its header,
    ''' item and footer templates to their build methods. Each CompiledTemplateBuilder calls its
    ''' method to fill a RepeaterItem whenever the repeater creates that template. The item template
    ''' is filled once per data item.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRptrExtraDietList() As Repeater
        Dim rptr As New Repeater()
        ' The field is assigned before the templates are set, so page code that reads
        ' RptrExtraDietList gets this same instance.
        RptrExtraDietList = rptr
        rptr.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control112))
        rptr.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control113))
        rptr.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control138))
        rptr.ID = "RptrExtraDietList"
        Return rptr
    End Function
End Class
End Namespace
