' Builds the controls for one row of a Repeater item template that lists diet entries, and fills
' them from the row's data item when the Repeater data-binds. Each build function creates a
' control, ties it to this page through TemplateControl, gives it a row-local ID and usually hooks
' a DataBinding handler. The handler casts the control's BindingContainer to RepeaterItem and
' copies one field of DataItem into the control. Twelve hidden inputs carry the row's key and
' attribute fields, a data-bound literal renders the visible table cells, and separate cells hold
' edit and delete image buttons and a Billed label. The handlers only yield values while the
' Repeater is binding, because DataItem is populated only during that pass.
#Region "Imports"
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Globalization
#End Region

Namespace ASP
    Partial Public Class ns_dietbooking_aspx
        Inherits Global.NS_DietBooking

        ''' <summary>
        ''' Creates the hidden input for the row's item serial number. Each RepeaterItem is a naming
        ''' container, so the same ID in every row renders with a distinct client-side name and each
        ''' row posts back its own value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control69() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietLItemId"
            ' The handler runs when the Repeater binds this item; without it the hidden input
            ' renders with no value.
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control69
            Return ctrl
        End Function

        ''' <summary>
        ''' Copies ItemSlno into the hidden value. The same field becomes the CommandArgument of the
        ''' edit and delete buttons, so the hidden field and both buttons identify the same row. A
        ''' DBNull field becomes an empty string through Convert.ToString.
        ''' </summary>
        Public Sub __DataBinding__control69(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            ' The cast assumes the control sits directly in a RepeaterItem; inside any other
            ' binding container it throws InvalidCastException.
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("ItemSlno"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control70() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietLSerialNo"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control70
            Return ctrl
        End Function

        ''' <summary>
        ''' Holds DbSerialNo, a second identifier of the row that is kept apart from ItemSlno.
        ''' </summary>
        Public Sub __DataBinding__control70(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("DbSerialNo"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control71() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietLPersonType"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control71
            Return ctrl
        End Function

        ''' <summary>
        ''' PersonType is kept here in raw form, while the literal further down shows it translated
        ''' to Patient or By-Stander.
        ''' </summary>
        Public Sub __DataBinding__control71(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("PersonType"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control72() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietLDietType"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control72
            Return ctrl
        End Function

        ''' <summary>
        ''' DietType is stored here and is also shown as text in the literal's fourth cell.
        ''' </summary>
        Public Sub __DataBinding__control72(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("DietType"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control73() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietLDietCode"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control73
            Return ctrl
        End Function

        ''' <summary>
        ''' DietCode appears only in this hidden field; nothing visible in the row shows it.
        ''' </summary>
        Public Sub __DataBinding__control73(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("DietCode"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control74() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietLSupplyTime"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control74
            Return ctrl
        End Function

        ''' <summary>
        ''' SupplyTime is stored here and is also shown as text in the literal's third cell.
        ''' </summary>
        Public Sub __DataBinding__control74(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("SupplyTime"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control75() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietLSupplyCode"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control75
            Return ctrl
        End Function

        ''' <summary>
        ''' SupplyCode appears only in this hidden field and is not rendered as visible text.
        ''' </summary>
        Public Sub __DataBinding__control75(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("SupplyCode"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control76() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietLItemCancel"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control76
            Return ctrl
        End Function

        ''' <summary>
        ''' ItemCancel is carried only in this hidden field; no visible control in the row depends
        ''' on it.
        ''' </summary>
        Public Sub __DataBinding__control76(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("ItemCancel"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control77() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdndietOrder"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control77
            Return ctrl
        End Function

        ''' <summary>
        ''' DietOrder is carried only in this hidden field.
        ''' </summary>
        Public Sub __DataBinding__control77(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("DietOrder"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control78() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnChangetodays"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control78
            Return ctrl
        End Function

        ''' <summary>
        ''' ChangeTodays is stored raw here and also decides whether the literal's trailing cell is
        ''' displayed.
        ''' </summary>
        Public Sub __DataBinding__control78(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("ChangeTodays"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control79() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnBilled"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control79
            Return ctrl
        End Function

        ''' <summary>
        ''' DietIfBilled is carried only here; the Billed label further down is static text with no
        ''' binding to this field.
        ''' </summary>
        Public Sub __DataBinding__control79(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("DietIfBilled"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control80() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDietQty"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control80
            Return ctrl
        End Function

        ''' <summary>
        ''' Qty is stored here and is also shown, centered, in the literal's fifth cell.
        ''' </summary>
        Public Sub __DataBinding__control80(sender As Object, e As EventArgs)
            Dim ctrl As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ctrl.Value = Convert.ToString(container.DataItem("Qty"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control81() As DataBoundLiteralControl
            ' Seven static strings interleave with six data-bound strings when rendered: static 0,
            ' bound 0, static 1, bound 1, and so on, ending with static 6. The static parts close
            ' and open table cells, so bound strings 0 to 4 each land in their own td and bound
            ' string 5 lands inside the style attribute of the last opened td.
            Dim ctrl As New DataBoundLiteralControl(7, 6)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                            " & vbCrLf & "                                            ")
            ctrl.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(2, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(3, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(4, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class='' style='text-align: center; padding-right: 5px;'>" & vbCrLf & "                                            ")
            ' This string ends inside an open style attribute; bound string 5 is written next and
            ' static string 6 closes the attribute and the tag.
            ctrl.SetStaticString(5, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''  style='")
            ctrl.SetStaticString(6, "'>" & vbCrLf & "                                            ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control81
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the six data-bound slots in order: row number, person label, supply time, diet
        ''' type, quantity and the trailing cell's style.
        ''' </summary>
        Public Sub __DataBind__control81(sender As Object, e As EventArgs)
            Dim ctrl As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based, so the first row shows 1 and the fifth row shows 5.
            ctrl.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
            ' Only an exact P becomes Patient; any other value, for example B or an empty string,
            ' shows By-Stander.
            ctrl.SetDataBoundString(1, Convert.ToString(IIf(container.DataItem("PersonType") = "P", "Patient", "By-Stander"), CultureInfo.CurrentCulture))
            ctrl.SetDataBoundString(2, Convert.ToString(container.DataItem("SupplyTime"), CultureInfo.CurrentCulture))
            ctrl.SetDataBoundString(3, Convert.ToString(container.DataItem("DietType"), CultureInfo.CurrentCulture))
            ctrl.SetDataBoundString(4, Convert.ToString(container.DataItem("Qty"), CultureInfo.CurrentCulture))
            ' When ChangeTodays equals Y, the trailing cell is shown 10 pixels wide; any other
            ' value hides it with display:none.
            ctrl.SetDataBoundString(5, Convert.ToString(IIf(container.DataItem("ChangeTodays") = "Y", "display:block;width:10px", "display:none"), CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control82() As ImageButton
            ' This button shows the add-today image but has no CommandName, CommandArgument or
            ' binding handler, so a click carries no row identity.
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ' The skin is applied first so that the ImageUrl, style and class set afterwards
            ' override any values from the page's stylesheet theme.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/add_today.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px;")
            ctrl.CssClass = "NewButton clsaddButton"
            ctrl.ID = "btnDietChangeAdd"
            ctrl.ToolTip = "Diet added for today"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control84() As ImageButton
            Dim ctrl As New ImageButton()
            ' Same ordering as the other buttons: the skin comes first, and the explicit settings
            ' below take precedence over it.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Edit.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:1px;")
            ' A click raises a command that bubbles through the RepeaterItem to the Repeater's
            ' ItemCommand event, with EditRow as the name and this row's ItemSlno as the argument.
            ctrl.CommandName = "EditRow"
            ctrl.CssClass = "NewButton clsaddButton"
            ctrl.ID = "DietListingimgEdit"
            ctrl.ToolTip = "Edit Item"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control84
            Return ctrl
        End Function

        Public Sub __DataBinding__control84(sender As Object, e As EventArgs)
            Dim ctrl As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ' The argument is set at bind time and kept in view state, so after a postback the
            ' command still identifies the row the user clicked.
            ctrl.CommandArgument = Convert.ToString(container.DataItem("ItemSlno"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control83() As HtmlTableCell
            ' Builds the edit cell with a fixed 10-pixel width. AddParsedSubObject adds the
            ' whitespace literal, the button and the second literal as child controls in this
            ' order, which is also the order they render.
            Dim cell As New HtmlTableCell("td")
            cell.TemplateControl = Me
            CType(cell, IAttributeAccessor).SetAttribute("class", "")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 10px")
            cell.ID = "Editcolhid"
            Dim editButton As ImageButton
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            editButton = __BuildControl__control84()
            parser.AddParsedSubObject(editButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Return cell
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control86() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DietListingimgDelete"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Clear")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding:3px;margin-top:1px; cursor: pointer;")
            ctrl.CssClass = "NewButton clsaddButton"
            ctrl.ImageUrl = "../Img/Clear.png"
            ctrl.ToolTip = "Delete Row"
            ' A click raises ItemCommand with DeleteRow as the name, which lets a command handler
            ' tell it apart from EditRow while using the same ItemSlno argument.
            ctrl.CommandName = "DeleteRow"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control86
            Return ctrl
        End Function

        Public Sub __DataBinding__control86(sender As Object, e As EventArgs)
            Dim ctrl As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(ctrl.BindingContainer, RepeaterItem)
            ' Uses the same ItemSlno field as the edit button, so edit and delete on one row
            ' always refer to the same item.
            ctrl.CommandArgument = Convert.ToString(container.DataItem("ItemSlno"), CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control85() As HtmlTableCell
            ' Uses the same layout as the edit cell, but holds the delete button under the ID
            ' Closecolhid.
            Dim cell As New HtmlTableCell("td")
            cell.TemplateControl = Me
            CType(cell, IAttributeAccessor).SetAttribute("class", "")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 10px")
            cell.ID = "Closecolhid"
            Dim deleteButton As ImageButton
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            deleteButton = __BuildControl__control86()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Return cell
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control88() As Label
            ' The label has no binding handler, so its content is identical in every row.
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "lblBilled"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "font-weight: bold; cursor: pointer; border: 1px solid; padding: 3px;")
            ' A Label that has child controls renders those children instead of its Text, so the
            ' literal Billed becomes the visible caption.
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Billed"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control87() As HtmlTableCell
            ' Cell with the ID hidedietentrycol and a fixed 10-pixel width, holding only the
            ' Billed label between two whitespace literals added in render order.
            Dim cell As New HtmlTableCell("td")
            cell.TemplateControl = Me
            CType(cell, IAttributeAccessor).SetAttribute("class", "")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 10px")
            cell.ID = "hidedietentrycol"
            Dim billedLabel As Label
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            billedLabel = __BuildControl__control88()
            parser.AddParsedSubObject(billedLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Return cell
        End Function
    End Class
End Namespace
