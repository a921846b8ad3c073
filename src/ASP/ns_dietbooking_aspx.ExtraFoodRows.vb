' Builds the controls for one row of a Repeater that lists extra food entries. Hidden inputs carry
' each row's column values in the rendered form, data-bound literals write the visible table
' cells, and image buttons let the user edit or delete the row. Each builder creates and sets up
' one control and, where the control shows data, attaches a DataBinding handler. That handler runs
' when the owning RepeaterItem is data-bound, gets the item through BindingContainer and reads
' named columns from its DataItem. The handlers therefore need two things: the control must sit
' directly in a RepeaterItem's binding scope, and every column they name must exist in the bound
' source.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Partial Public Class ns_dietbooking_aspx
        Inherits Global.NS_DietBooking

        ''' <summary>
        ''' Creates the hidden input that holds the row's ItemName. The hidden fields that follow
        ''' repeat this pattern, each with its own ID and column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control117() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ' Ties the control to this page as its template owner, so template-relative services
            ' such as URL resolution work for it.
            ctrl.TemplateControl = Me
            ' Writes the type attribute directly, so the element renders as an input of type
            ' hidden whatever other attributes are added.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidExtraItemName"
            ' The value is filled only when DataBind reaches this control; without the handler the
            ' field would render empty on every row.
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control117
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Runs once per repeater row during data binding and copies the ItemName column into the
        ''' hidden field.
        ''' </summary>
        Public Sub __DataBinding__control117(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            ' The cast throws InvalidCastException if this control is ever placed in a binding
            ' container other than a RepeaterItem.
            container = CType(target.BindingContainer, RepeaterItem)
            ' Convert.ToString turns a DBNull or Nothing column into an empty string, so a missing
            ' name posts back as "".
            target.Value = Convert.ToString(container.DataItem("ItemName"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the row's ItemCode. Its binding handler below reads the column of the
        ''' same name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control118() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidExtraItemCode"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control118
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies ItemCode for the current row; the value is the text form of whatever type the
        ''' column holds.
        ''' </summary>
        Public Sub __DataBinding__control118(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ItemCode"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the row's quantity, bound from the Qty column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control119() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidExtraQty"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control119
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies Qty using the current culture. A decimal 1.5 therefore becomes "1.5" under an
        ''' English culture but "1,5" under one that uses a comma separator, so any code parsing it
        ''' back must use the same culture.
        ''' </summary>
        Public Sub __DataBinding__control119(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("Qty"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the supply time. The same Suplytime column is also shown as visible
        ''' text in the row's literal cells.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control120() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidExtraSuplytime"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control120
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies the Suplytime column as text; a date or time value is formatted with the current
        ''' culture's patterns.
        ''' </summary>
        Public Sub __DataBinding__control120(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("Suplytime"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the supply code, bound from the SuplyCode column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control121() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidExtraSuplyCode"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control121
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies SuplyCode for the current row into the hidden field.
        ''' </summary>
        Public Sub __DataBinding__control121(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("SuplyCode"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the charge flag. The same "charge" column also decides whether the
        ''' chargeable icon is drawn.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control122() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidExtraCharge"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control122
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies the "charge" column exactly as stored, so the posted value keeps the same letter
        ''' that the icon test compares against "N".
        ''' </summary>
        Public Sub __DataBinding__control122(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("charge"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the row's cancel state, bound from the ItemCancel column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control123() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidExtraCancel"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control123
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies ItemCancel for the current row.
        ''' </summary>
        Public Sub __DataBinding__control123(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ItemCancel"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the diet order, bound from DietOrder. Its ID uses the "hdn" prefix
        ''' rather than the "hidExtra" prefix of its neighbours.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control124() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietOrder"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control124
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies DietOrder for the current row.
        ''' </summary>
        Public Sub __DataBinding__control124(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("DietOrder"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the ChangeTodays flag. The same flag also controls whether the
        ''' add-today cell is visible.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control125() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidExtraDietAddToday"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control125
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies ChangeTodays; the field's ID hidExtraDietAddToday differs from the column name it
        ''' reads.
        ''' </summary>
        Public Sub __DataBinding__control125(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ChangeTodays"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the billed state, bound from DietIfBilled.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control126() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnBilled"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control126
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies DietIfBilled for the current row.
        ''' </summary>
        Public Sub __DataBinding__control126(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("DietIfBilled"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Hidden field for the item remarks. The same column is also shown, HTML-encoded, in a
        ''' visible cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control127() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnItemRmrks"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control127
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Copies ItemRemarks as raw text into the hidden field's value.
        ''' </summary>
        Public Sub __DataBinding__control127(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            container = CType(target.BindingContainer, RepeaterItem)
            target.Value = Convert.ToString(container.DataItem("ItemRemarks"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the literal markup for the row's first visible cells: row number, person type,
        ''' supply time, item name, remarks and quantity.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control128() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            ' Holds 7 static strings and 6 bound strings, rendered alternately as static 0, bound
            ' 0, static 1, bound 1 … bound 5, static 6. Each static string after the first closes
            ' the previous td and opens the next, so the bound index and the cell order must stay
            ' in step.
            Dim ctrl As New DataBoundLiteralControl(7, 6)
            ctrl.TemplateControl = Me
            ' Static part 0 is only whitespace. The row number is written into a td that is opened
            ' before this control.
            ctrl.SetStaticString(0, vbCrLf & "                                            " & vbCrLf & "                                            ")
            ctrl.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(2, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class='' style='padding-left: 4px;'>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(3, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(4, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(5, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class='' style='text-align: center; padding-right: 5px;'>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(6, vbCrLf & "                                        </td>" & vbCrLf & "                                        ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control128
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Fills the six bound slots for the current row; each slot lands between the static
        ''' strings set above.
        ''' </summary>
        Public Sub __DataBind__control128(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based, so the first row shows 1 and the fourth row shows 4. The
            ' number comes from position, not from any column.
            target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
            ' A PersonType of "P" shows "Patient" and any other value shows "By-Stander". Because
            ' the output is always one of these two fixed words, it is written without encoding.
            target.SetDataBoundString(1, Convert.ToString(IIf(container.DataItem("PersonType") = "P", "Patient", "By-Stander"), CultureInfo.CurrentCulture))
            ' Text columns are HTML-encoded before being placed in the markup. A remark such as
            ' "salt<1g" is written as "salt&lt;1g" and appears unchanged in the browser.
            target.SetDataBoundString(2, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("Suplytime"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(3, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("ItemName"), CultureInfo.CurrentCulture)))
            target.SetDataBoundString(4, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("ItemRemarks"), CultureInfo.CurrentCulture)))
            ' Quantity is formatted with the current culture before encoding, in the same way as
            ' the hidden Qty field.
            target.SetDataBoundString(5, HttpUtility.HtmlEncode(Convert.ToString(container.DataItem("Qty"), CultureInfo.CurrentCulture)))
        End Sub

        ''' <summary>
        ''' Builds the cell that shows a chargeable icon: an opening td, the bound content, then the
        ''' closing td.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control129() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            ' Has 2 static strings and 1 bound string, so the image markup sits between the
            ' opening and closing of the td.
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                        <td id=""imgchargeable"" class='' style=""text-align: center"">" & vbCrLf & "                                            ")
            ctrl.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                        ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control129
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Decides per row whether the chargeable icon appears in its cell.
        ''' </summary>
        Public Sub __DataBind__control129(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' A "charge" value of "N" leaves the cell empty; any other value writes a 16×16
            ' payment image titled "Chargeable". The image markup is a fixed string, so no
            ' encoding is applied.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("charge") = "N", "", "<img src='../Img/Payment24.png' alt='' title='Chargeable' style='padding: 0px;cursor: pointer;width:16px;height:16px'>"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Opens a td whose inline style is taken from data. Static part 0 ends inside the style
        ''' attribute, and static part 1 closes the attribute and the tag.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control130() As DataBoundLiteralControl
            Dim result As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                        <td class='' style='")
            ctrl.SetStaticString(1, "'>" & vbCrLf & "                                            ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control130
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Picks the style for the add-today cell from the ChangeTodays flag.
        ''' </summary>
        Public Sub __DataBind__control130(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            container = CType(target.BindingContainer, RepeaterItem)
            ' "Y" shows the cell as a 10px right-aligned block; any other value gives
            ' display:none, which hides the cell and everything inside it.
            target.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("ChangeTodays") = "Y", "display:block;width:10px;text-align: right", "display:none"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Builds the add-today image button with its skin, icon, CSS classes and tooltip. It has
        ''' no CommandName and no binding handler, so every row renders it the same way.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control131() As ImageButton
            Dim result As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ' Applies any theme skin defined for ImageButton on this page before the explicit
            ' settings below, so those settings override the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/add_today.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px")
            ctrl.CssClass = "NewButton clsaddButton"
            ctrl.ID = "btnExtarChangeAdd"
            ctrl.ToolTip = "Extra diet added for today"
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Builds the edit button. Its CommandName "EditRow" bubbles to the Repeater's ItemCommand,
        ''' which can then tell edit clicks apart from delete clicks.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control133() As ImageButton
            Dim result As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Edit.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px")
            ctrl.CommandName = "EditRow"
            ctrl.CssClass = "NewButton clsaddButton"
            ctrl.ID = "ExtrFoodBtnEdit"
            ctrl.ToolTip = "Edit Item"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control133
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Stamps the edit button with the row's ItemSlno, so the command handler receives the
        ''' row's key rather than its position.
        ''' </summary>
        Public Sub __DataBinding__control133(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As ImageButton = CType(sender, ImageButton)
            container = CType(target.BindingContainer, RepeaterItem)
            ' An ItemSlno of 12 gives a CommandArgument of "12". The key is posted back as text
            ' and must be converted by whoever reads it.
            target.CommandArgument = Convert.ToString(container.DataItem("ItemSlno"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the server-side td that holds the edit button. Because it is a server control
        ''' with an ID, it can be found inside each RepeaterItem.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control132() As HtmlTableCell
            Dim result As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            ctrl.ID = "EditcolhidExtra"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            Dim button As ImageButton
            ' Children are added in order: leading whitespace, then the button, then trailing
            ' whitespace. That order is also the order they render in.
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            ' Creating the button here, before the item is data-bound, makes sure its
            ' CommandArgument handler is in place when binding runs.
            button = __BuildControl__control133()
            parser.AddParsedSubObject(button)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Builds the delete button with CommandName "DeleteRow". It shares the Repeater's
        ''' ItemCommand path with the edit button.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control135() As ImageButton
            Dim result As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ExtrFoodBtnCancel"
            ' Sets a raw title attribute of "Clear" alongside the ToolTip set further down; both
            ' write the same HTML attribute.
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Clear")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px; cursor: pointer;")
            ctrl.CssClass = "NewButton clsaddButton"
            ctrl.ImageUrl = "../Img/Clear.png"
            ctrl.ToolTip = "Delete Row"
            ctrl.CommandName = "DeleteRow"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control135
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Gives the delete button the same ItemSlno argument as the edit button, so both commands
        ''' identify a row by the same key.
        ''' </summary>
        Public Sub __DataBinding__control135(ByVal sender As Object, ByVal e As EventArgs)
            Dim container As RepeaterItem
            Dim target As ImageButton = CType(sender, ImageButton)
            container = CType(target.BindingContainer, RepeaterItem)
            target.CommandArgument = Convert.ToString(container.DataItem("ItemSlno"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Builds the server-side td that holds the delete button, with whitespace literals around
        ''' it in the same order as the edit cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control134() As HtmlTableCell
            Dim result As HtmlTableCell
            Dim ctrl As New HtmlTableCell("td")
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            ctrl.ID = "ClosecolhidExtra"
            Dim button As ImageButton
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            button = __BuildControl__control135()
            parser.AddParsedSubObject(button)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Builds a label whose text is the fixed word "Billed". It has no binding handler, so its
        ''' text is the same on every row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control137() As Label
            Dim result As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblhidbillextra"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "font-weight: bold; cursor: pointer; border: 1px solid; padding: 3px;")
            ' The text is added as a parsed child literal rather than through the Text property,
            ' so it renders as the label's inner content.
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(New LiteralControl("Billed"))
            result = ctrl
            Return result
        End Function

    End Class
End Namespace
