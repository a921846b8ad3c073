Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
Partial Public Class ns_dietbooking_aspx
    Inherits Global.NS_DietBooking

    ''' <summary>
    ''' Builds the div that wraps the extra-diet repeater. Its style sets display:none, so the div
    ''' takes no space until client-side styling shows it. Once shown, min-height and overflow:auto
    ''' give a scrolling area at least 100 pixels tall.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldiv_extraItemTable() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        ' The div is stored in the page field before its children are added, so page code can
        ' reach it through the field instead of searching for it by ID.
        Me.div_extraItemTable = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "div_extraItemTable"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 2px; overflow: auto;display:none;min-height:100px;")
        Dim repeater As Repeater
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        ' The repeater is inserted between two whitespace literals. The order of the
        ' AddParsedSubObject calls is the order in which the children render.
        repeater = Me.__BuildControlRptrExtraDietList()
        parser.AddParsedSubObject(repeater)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the "Diet Group" header cell for the history table. Visible is False, so neither the
    ''' th nor its text renders unless page code makes it visible. It pairs with the tdhideItem cell
    ''' in each item row, which starts hidden the same way, so header and body column counts stay
    ''' equal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control166() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("th")
        ctrl.TemplateControl = Me
        ctrl.Visible = False
        ctrl.ID = "thhideHeader"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Diet Group" & vbCrLf & "                                            "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Header template of RptrDietHistoryList, run when the repeater creates its header. The markup
    ''' on either side of the optional Diet Group cell comes from two resource-based literals, which
    ''' places that cell inside the header row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control165(ByVal __ctrl As Control)
        Dim headerCell As HtmlTableCell
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(93720, 860, True))
        headerCell = Me.__BuildControl__control166()
        parser.AddParsedSubObject(headerCell)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(94580, 605, True))
    End Sub

    ''' <summary>
    ''' Opens each item row. A DataBoundLiteralControl with 3 static and 2 bound strings renders
    ''' them interleaved: static 0, bound 0, static 1, bound 1, static 2. The result is a first cell
    ''' holding the row number and a second cell holding the DietSlno text. The second cell is left
    ''' open so the hidden inputs added next land inside it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control168() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(3, 2)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                <tr>" & vbCrLf & "                                    <td style="""">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                        " & vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style="""">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(2, vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control168
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the two bound slots when the repeater item binds. Because BindingContainer is cast to
    ''' RepeaterItem, this handler only works for a control inside a Repeater item.
    ''' </summary>
    Public Sub __DataBind__control168(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' ItemIndex is zero-based, so adding 1 gives a 1-based serial: the first row shows 1 and
        ' the tenth shows 10.
        target.SetDataBoundString(0, System.Convert.ToString(Container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture))
        ' DataItem is indexed by column name through late binding. The value is HTML-encoded
        ' because it is written straight into the row markup.
        target.SetDataBoundString(1, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("DietSlno"), System.Globalization.CultureInfo.CurrentCulture)))
    End Sub

    ''' <summary>
    ''' Per-row hidden input carrying the row's DietSlno. Every item reuses the ID hdndbslno, but
    ''' RepeaterItem is a naming container, so each row renders a distinct name and posts its own
    ''' value back.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control169() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdndbslno"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control169
        Return ctrl
    End Function

    Public Sub __DataBinding__control169(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' The raw column text goes into the input's Value property rather than into literal
        ' markup, so no HtmlEncode call is made here.
        target.Value = System.Convert.ToString(Container.DataItem("DietSlno"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Per-row hidden input holding the DietChanged column. It is named uniquely per item in the
    ''' same way as hdndbslno.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control170() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdndietchange"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control170
        Return ctrl
    End Function

    Public Sub __DataBinding__control170(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' The value is whatever text the DietChanged column converts to under the current culture.
        ' Nothing here checks it against a set of values.
        target.Value = System.Convert.ToString(Container.DataItem("DietChanged"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Per-row hidden input holding the IpNo column. It is the last of the three inputs placed
    ''' inside the DietSlno cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control171() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnipnumber"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control171
        Return ctrl
    End Function

    Public Sub __DataBinding__control171(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        target.Value = System.Convert.ToString(Container.DataItem("IpNo"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Closes the DietSlno cell after its hidden inputs and opens the date cell. It has 2 static
    ''' strings around 1 bound slot, which receives the formatted booking date.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control172() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style="""">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control172
        Return ctrl
    End Function

    Public Sub __DataBind__control172(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' VB Format with "dd/MM/yyyy" writes day and month as two digits and the year as four
        ' digits, so the seventh day of the ninth month prints as 07/09 followed by the year. The
        ' "/" is the current culture's date separator, so a culture that uses dots prints dots
        ' instead.
        target.SetDataBoundString(0, System.Convert.ToString(Format(Container.DataItem("BookedFromDate"), "dd/MM/yyyy"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Hidden copy of the booking date, placed inside the date cell after the visible text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control173() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdndietDate"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control173
        Return ctrl
    End Function

    Public Sub __DataBinding__control173(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Uses the same format string as the visible cell, so the posted value and the displayed
        ' date text agree for the same culture.
        target.Value = System.Convert.ToString(Format(Container.DataItem("BookedFromDate"), "dd/MM/yyyy"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Closes the date cell, then emits the whole Ward cell including its closing tag. The next
    ''' child, the optional diet group cell, therefore starts from a closed cell.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control174() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style="""">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control174
        Return ctrl
    End Function

    Public Sub __DataBind__control174(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Ward text is HTML-encoded because it goes directly into the markup.
        target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("Ward"), System.Globalization.CultureInfo.CurrentCulture)))
    End Sub

    ''' <summary>
    ''' Text content of the optional diet group cell: whitespace, the encoded DGC_DESC value, then
    ''' whitespace.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control176() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.SetStaticString(0, vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                    ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control176
        Return ctrl
    End Function

    Public Sub __DataBind__control176(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("DGC_DESC"), System.Globalization.CultureInfo.CurrentCulture)))
    End Sub

    ''' <summary>
    ''' Optional per-row diet group cell, counterpart of the hidden "Diet Group" header. With
    ''' Visible False, the td and its DGC_DESC literal do not render, so the row keeps the same
    ''' column count as the header.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control175() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        ctrl.TemplateControl = Me
        ctrl.ID = "tdhideItem"
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "white-space: initial;")
        Dim literal As DataBoundLiteralControl = Me.__BuildControl__control176()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(literal)
        Return ctrl
    End Function

    ''' <summary>
    ''' Emits the remaining data cells. With 5 static and 4 bound strings it renders a remark cell,
    ''' a centered disposable-icon cell, a diet-type marker cell and an approval cell. It then opens
    ''' a right-aligned last cell and leaves it open for the edit button.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control177() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(5, 4)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & "                                    <td style=""white-space: initial;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(1, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style=""text-align: center;"">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(2, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style="""">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(3, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td style="""">" & vbCrLf & "                                        ")
        ctrl.SetStaticString(4, vbCrLf & "                                    </td>" & vbCrLf & "                                    <td class='' style=""text-align: right"">" & vbCrLf & "                                        ")
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control177
        Return ctrl
    End Function

    Public Sub __DataBind__control177(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' The remark is user text, so it is HTML-encoded. Slots 1 to 3 below are chosen markup and
        ' are left unencoded so they render as HTML.
        target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Container.DataItem("DietRemark"), System.Globalization.CultureInfo.CurrentCulture)))
        ' When Disposable equals "Y" the recycle icon is written; any other value leaves the
        ' centered cell empty.
        target.SetDataBoundString(1, System.Convert.ToString(IIf(Container.DataItem("Disposable") = "Y", "<img src='../Img/Recycle.jpg' alt='' title='Disposable'  style='padding: 0px;cursor: pointer;width:16px;height:16px;'>", ""), System.Globalization.CultureInfo.CurrentCulture))
        ' DietType "V" gets the V square and circle classes. Every other value, including an empty
        ' one, gets the NV classes with a left margin.
        target.SetDataBoundString(2, System.Convert.ToString(IIf(Container.DataItem("DietType") = "V", "<div id='square' class='classVSquare'><div id='circle' class='classVCircle'></div></div>", "<div id='square' class='classNVSquare' style='margin-left: 4%;'><div id='circle' class='classNVCircle'> </div></div>"), System.Globalization.CultureInfo.CurrentCulture))
        ' DietApprovel "Y" shows the approved icon; every other value shows the pending-approval
        ' icon. The same flag also picks the edit button's command name.
        target.SetDataBoundString(3, System.Convert.ToString(IIf(Container.DataItem("DietApprovel") = "Y", "<img src='../Img/ConfirmGreen.png' alt='' title='Approved' style='padding: 0px;cursor: pointer;width:16px;height:16px;'>", "<img src='../Img/pending.png' alt='' title='Pending Approval' style='padding: 0px;cursor: pointer;width:16px;height:16px;'>"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the edit image button in the last cell. ApplyStyleSheetSkin runs before the explicit
    ''' settings below, so those settings take precedence over any stylesheet-theme skin values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control178() As ImageButton
        Dim ctrl As ImageButton = New ImageButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = "../Img/Edit.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 0px; margin-top: 1px")
        ctrl.CssClass = "NewButton clsaddButton"
        ctrl.ID = "imgView"
        ctrl.ToolTip = "EditRow"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control178
        Return ctrl
    End Function

    Public Sub __DataBinding__control178(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As RepeaterItem
        Dim target As ImageButton = CType(sender, ImageButton)
        Container = CType(target.BindingContainer, RepeaterItem)
        ' Approved rows get CommandName "Approved" instead of "EditRow". A click bubbles this name
        ' to the repeater's ItemCommand event, so a handler can tell approved rows from editable
        ' ones without reading the data again.
        target.CommandName = System.Convert.ToString(IIf(Container.DataItem("DietApprovel") = "Y", "Approved", "EditRow"), System.Globalization.CultureInfo.CurrentCulture)
        ' Joins DietSlno and PatNo with a tilde. With text values "12" and "345" the argument
        ' becomes "12~345", which a receiver splits on "~" to recover both keys.
        target.CommandArgument = System.Convert.ToString(Container.DataItem("DietSlno") + "~" + Container.DataItem("PatNo"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template, run once for each bound data row. The call order sets the row's markup:
    ''' serial cell, DietSlno cell with three hidden inputs, date cell with its hidden copy, ward
    ''' cell, the optional group cell, the remark and icon cells, then the edit button. Moving a
    ''' call moves that piece in the rendered row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control167(ByVal __ctrl As Control)
        Dim rowStart As DataBoundLiteralControl = Me.__BuildControl__control168()
        Dim editButton As ImageButton
        Dim hdnDbSlno, hdnDietChange, hdnIpNumber As HtmlInputHidden
        Dim dateLiteral As DataBoundLiteralControl
        Dim hdnDietDate As HtmlInputHidden
        Dim wardLiteral As DataBoundLiteralControl
        Dim hideCell As HtmlTableCell
        Dim detailLiteral As DataBoundLiteralControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(rowStart)
        hdnDbSlno = Me.__BuildControl__control169()
        parser.AddParsedSubObject(hdnDbSlno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hdnDietChange = Me.__BuildControl__control170()
        parser.AddParsedSubObject(hdnDietChange)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hdnIpNumber = Me.__BuildControl__control171()
        parser.AddParsedSubObject(hdnIpNumber)
        dateLiteral = Me.__BuildControl__control172()
        parser.AddParsedSubObject(dateLiteral)
        hdnDietDate = Me.__BuildControl__control173()
        parser.AddParsedSubObject(hdnDietDate)
        wardLiteral = Me.__BuildControl__control174()
        parser.AddParsedSubObject(wardLiteral)
        hideCell = Me.__BuildControl__control175()
        parser.AddParsedSubObject(hideCell)
        detailLiteral = Me.__BuildControl__control177()
        parser.AddParsedSubObject(detailLiteral)
        editButton = Me.__BuildControl__control178()
        parser.AddParsedSubObject(editButton)
        ' A resource-based literal closes the button cell and the row after the edit button.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(95185, 609, True))
    End Sub

    ''' <summary>
    ''' Footer template. It closes the tbody and the table, so the header template's markup has to
    ''' open them for the table to be well formed.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control179(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </tbody>" & vbCrLf & "                                </table>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Builds the history repeater. Each CompiledTemplateBuilder calls its method whenever that
    ''' template is instantiated: once each for header and footer per binding, and once per data row
    ''' for the item. The field is assigned first so page code can reach the repeater.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRptrDietHistoryList() As Repeater
        Dim ctrl As Repeater = New Repeater()
        Me.RptrDietHistoryList = ctrl
        ctrl.TemplateControl = Me
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control165))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control167))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control179))
        ctrl.ID = "RptrDietHistoryList"
        Return ctrl
    End Function

    ''' <summary>
    ''' Header of Repeater1: opens a table with an empty thead.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control180(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <table>" & vbCrLf & "                                    <thead>" & vbCrLf & "                                    </thead>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' The item template of Repeater1 holds only whitespace, so bound rows add nothing visible
    ''' between the header and footer.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control181(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Footer of Repeater1 closes the table its header opened. The repeater therefore renders an
    ''' empty table shell around its whitespace items.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control182(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </table>" & vbCrLf & "                            "))
    End Sub

    ''' <summary>
    ''' Builds Repeater1 from the three template methods above and stores it in its page field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlRepeater1() As Repeater
        Dim ctrl As Repeater = New Repeater()
        Me.Repeater1 = ctrl
        ctrl.TemplateControl = Me
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control180))
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control181))
        ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control182))
        ctrl.ID = "Repeater1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Page-level hidden input stored in its field. It has no data-binding handler, so its value
    ''' comes only from what the browser posts back or what page code sets.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdnCancelActionFor() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnCancelActionFor = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnCancelActionFor"
        Return ctrl
    End Function

    ''' <summary>
    ''' Single page-level hidden input whose name parallels the per-row hdndbslno. Unlike the row
    ''' inputs, it holds one value for the whole page and is not data-bound.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhiddietslno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hiddietslno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiddietslno"
        Return ctrl
    End Function

    ''' <summary>
    ''' Page-level hidden counterpart of the per-row hdndietchange inputs, with no binding handler.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhiddietchange() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hiddietchange = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiddietchange"
        Return ctrl
    End Function

    ''' <summary>
    ''' Page-level hidden input whose name parallels the per-row hdndietDate inputs, with no binding
    ''' handler.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhiddbddate() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hiddbddate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hiddbddate"
        Return ctrl
    End Function

    ''' <summary>
    ''' Page-level hidden input whose name parallels the per-row hdnipnumber inputs, with no binding
    ''' handler.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhidipnumber() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidipnumber = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidipnumber"
        Return ctrl
    End Function

    ''' <summary>
    ''' Server-side label element floated left in black. Its only child is whitespace, so it shows
    ''' no text until its contents are changed from page code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblEdituser() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblEdituser = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblEdituser"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "color:black;float:left")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function
End Class
End Namespace
