Option Explicit On


Namespace ASP
Partial Public Class ns_dietbooking_aspx
    Inherits Global.NS_DietBooking

    ''' <summary>
    ''' Creates the hidden input, stores it in the page field hdnMaxDate, and returns the same
    ''' object to the caller, which inserts it into the tree. Page code can read or set its Value
    ''' through the field, and the change shows in the rendered control.
    ''' </summary>
    Private Function __BuildControlhdnMaxDate() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        ' The field is assigned before any attribute is set. The field and the returned control
        ' are one object, so nothing can bypass what the caller inserts.
        Me.hdnMaxDate = __ctrl


        '
        'hdnMaxDate
        '
        __ctrl.Attributes("type") = "hidden"
        ' Only type and ID are set, so Value is empty until page code or a posted form value fills
        ' it.
        __ctrl.ID = "hdnMaxDate"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Same build pattern as hdnMaxDate: create the control, publish it through a page field, set
    ''' type and ID, and return it to the caller for placement.
    ''' </summary>
    Private Function __BuildControlhidSelectedDate() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Me.hidSelectedDate = __ctrl


        '
        'hidSelectedDate
        '
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hidSelectedDate"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the diet-list image. It is a plain HtmlImage, not an ImageButton, so a click only
    ''' runs the client script in its onclick attribute and does not raise a server event.
    ''' </summary>
    Private Function __BuildControlimgBtn_DietList() As Global.System.Web.UI.HtmlControls.HtmlImage
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlImage

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlImage

        Me.imgBtn_DietList = __ctrl


        '
        'imgBtn_DietList
        '
        __ctrl.ID = "imgBtn_DietList"
        __ctrl.Src = "../Img/diet.png"
        ' The attribute is rendered as written. If the client function toggleDropList is renamed,
        ' this string must change with it.
        __ctrl.Attributes("onclick") = "toggleDropList();"
        __ctrl.Alt = ""
        __ctrl.Attributes("title") = "Daily Diet"
        __ctrl.Attributes("class") = "NewButton"
        ' The inline style fixes the image at 24 by 24 pixels with no padding, so the image file's
        ' own size does not affect the layout.
        __ctrl.Attributes("style") = "padding: 0px; cursor: pointer; width: 24px; height: 24px;"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Header template for Rptr_dailyDietList. It opens the table whose rows come from the item
    ''' template and which the footer template closes, so the three builders must stay balanced as
    ''' HTML.
    ''' </summary>
    Private Sub __BuildControl__control15(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl


        ' The ChrW(13) & ChrW(10) pairs insert CR LF line breaks. They only keep the rendered HTML
        ' indented and do not affect layout.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                <table border='0' cellspacing='0' class='CommonTable' cellpadding='4' style='margin-left: 0" & _
                "px; margin-top: 0px; width: 100%;'>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
    End Sub

    ''' <summary>
    ''' Creates a literal with three static strings and two data-bound slots. Rendering interleaves
    ''' them as static 0, bound 0, static 1, bound 1, static 2, so Slno fills the first cell,
    ''' dietName the second, and static 2 leaves a third cell open for the select button.
    ''' </summary>
    Private Function __BuildControl__control17() As System.Web.UI.DataBoundLiteralControl
        ' The constructor counts (3, 2) must match the SetStaticString and SetDataBoundString
        ' indexes used. Adding a column means raising both counts and every index after it.
        Dim __ctrl = New System.Web.UI.DataBoundLiteralControl(3, 2)
        __ctrl.TemplateControl = Me
        ' The row's onclick hides div_dropList on the client, so clicking anywhere in a row closes
        ' the drop list before any postback from the button in that row.
        __ctrl.SetStaticString(0, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                <tr onclick=""$('#div_dropList').hide();"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    <td style=""bor" & _
                "der: 2px; border-width: thin;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        ")
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    <td width=""100%"" style=""bor" & _
                "der: 2px; border-width: thin; overflow-x: auto; max-width: 100px;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        ")
        __ctrl.SetStaticString(2, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    <td style=""bor" & _
                "der: 2px; border-width: thin;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        ")
        ' The bound slots are only filled when DataBinding fires, that is, when the repeater is
        ' data-bound. A repeater rebuilt from view state without binding does not run this handler
        ' again.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control17
        Return __ctrl
    End Function

    ''' <summary>
    ''' Runs once for each repeater item during DataBind and fills the two bound slots of that
    ''' item's literal.
    ''' </summary>
    Sub __DataBind__control17(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        ' BindingContainer is cast to RepeaterItem. If this literal is moved into any other
        ' container, the CType throws InvalidCastException at bind time.
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' DataItem("Slno") is a late-bound default-indexer call, so the bound items must expose
        ' Slno and dietName, for example DataRowView rows. Convert.ToString turns DBNull or
        ' Nothing into an empty string, so a missing value renders as an empty cell rather than
        ' failing.
        __ctrl.SetDataBoundString(0, System.Convert.ToString(Container.DataItem("Slno"), System.Globalization.CultureInfo.CurrentCulture))
        __ctrl.SetDataBoundString(1, System.Convert.ToString(Container.DataItem("dietName"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' Builds the per-row select button. Unlike the HtmlImage controls, an ImageButton posts back,
    ''' and inside a repeater its Command event bubbles to the Repeater's ItemCommand with
    ''' CommandName SelDiet.
    ''' </summary>
    Private Function __BuildControl__control18() As System.Web.UI.WebControls.ImageButton
        Dim __ctrl As New System.Web.UI.WebControls.ImageButton
        __ctrl.TemplateControl = Me
        ' The page's stylesheet-theme skin is applied first, so the explicit ImageUrl, CssClass
        ' and style set below override any skin values.
        __ctrl.ApplyStyleSheetSkin(Me.Page)
        __ctrl.ImageUrl = "../Img/AddToList.png"
        __ctrl.Attributes("Style") = "width: 16px; height: 16px;margin-top:0px !important"
        __ctrl.CommandName = "SelDiet"
        __ctrl.CssClass = "NewButton"
        ' Every item gets a button with this same ID. Each RepeaterItem is a naming container, so
        ' the rendered client IDs still differ per row.
        __ctrl.ID = "btnimgSelDietList"
        __ctrl.ToolTip = "Select Diet"
        ' CommandArgument is only assigned when the row is data-bound. On a later postback it
        ' holds whatever the button kept from that bind.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control18
        Return __ctrl
    End Function

    ''' <summary>
    ''' Puts the row's dietCode into CommandArgument, so an ItemCommand handler can tell which diet
    ''' was picked without reading the row's cells.
    ''' </summary>
    Sub __DataBinding__control18(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.WebControls.ImageButton = CType(sender, System.Web.UI.WebControls.ImageButton)
        ' Same cast rule as the literal's binder: the button must sit directly under a
        ' RepeaterItem's binding container.
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.CommandArgument = System.Convert.ToString(Container.DataItem("dietCode"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Item template builder. The order of the three AddParsedSubObject calls is the render order:
    ''' the two-slot row literal, then the button, then the closing markup.
    ''' </summary>
    Private Sub __BuildControl__control16(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        Dim __ctrl1 As System.Web.UI.WebControls.ImageButton

        __parser.AddParsedSubObject(Me.__BuildControl__control17)

        ' The button is added after the literal, whose last static string opens the third td. The
        ' button therefore renders inside that cell, and the closing literal then ends the cell
        ' and the row.
        __ctrl1 = Me.__BuildControl__control18
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                </tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
    End Sub

    ''' <summary>
    ''' Footer template. It only closes the table that the header template opened.
    ''' </summary>
    Private Sub __BuildControl__control19(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl


        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                </table>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            "))
    End Sub

    ''' <summary>
    ''' Builds the repeater and wires its header, item and footer templates. No rows exist until the
    ''' repeater is data-bound, or rebuilt from view state on a postback after an earlier bind.
    ''' </summary>
    Private Function __BuildControlRptr_dailyDietList() As Global.System.Web.UI.WebControls.Repeater
        Dim __ctrl As Global.System.Web.UI.WebControls.Repeater

        __ctrl = New Global.System.Web.UI.WebControls.Repeater

        ' Publishing the repeater through Rptr_dailyDietList lets page code set its DataSource and
        ' call DataBind on the same instance that is placed in the div.
        Me.Rptr_dailyDietList = __ctrl


        '
        'Rptr_dailyDietList
        '
        __ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control15))
        ' CompiledTemplateBuilder wraps the build method. Each time the repeater instantiates the
        ' template, the method is called with the new container, so every item gets fresh
        ' controls.
        __ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control16))
        __ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control19))
        __ctrl.ID = "Rptr_dailyDietList"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Wraps the repeater in a div with a maximum height of 135px and overflow:auto, so a long diet
    ''' list scrolls inside this div instead of growing the drop list.
    ''' </summary>
    Private Function __BuildControldiv_dietListTable() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")

        Me.div_dietListTable = __ctrl


        '
        'div_dietListTable
        '
        __ctrl.ID = "div_dietListTable"
        ' div_dropList is fixed at 165px with overflow hidden. This inner scroll area is what
        ' keeps rows beyond the visible height reachable.
        __ctrl.Attributes("style") = "overflow:auto;max-height:135px !important;"
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        Dim __ctrl1 As System.Web.UI.WebControls.Repeater

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                        "))

        ' The repeater's builder also sets Me.Rptr_dailyDietList as a side effect before the
        ' repeater is added here.
        __ctrl1 = Me.__BuildControlRptr_dailyDietList
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the drop-list container: a resource-based literal followed by div_dietListTable. It
    ''' starts hidden with display:none, which is CSS only, so its contents are still rendered and
    ''' reachable by client script.
    ''' </summary>
    Private Function __BuildControldiv_dropList() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")

        Me.div_dropList = __ctrl


        '
        'div_dropList
        '
        __ctrl.ID = "div_dropList"
        __ctrl.Attributes("class") = "LGBorder DivDropDown"
        ' The style string is split across two literals joined with "&" and a line continuation.
        ' The rendered text is one continuous style value.
        __ctrl.Attributes("style") = "width: 200px;height:165px !important;max-height:none; display: none;overflow:hidden; bor" & _
            "der: 1px solid rgb(121, 79, 79)"
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlGenericControl

        ' Reads a block of static markup from the page's string resource. The arguments are a
        ' start offset, a length and an ASCII-only flag, and they must match that resource
        ' exactly.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(75265, 1464, True))

        ' The scrolling list div is added after the resource literal, so it renders below that
        ' markup inside the drop list.
        __ctrl1 = Me.__BuildControldiv_dietListTable
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Copy Diet image. Like imgBtn_DietList, it is an HtmlImage whose click only runs
    ''' the client ViewDiet script.
    ''' </summary>
    Private Function __BuildControlimgViewDiet() As Global.System.Web.UI.HtmlControls.HtmlImage
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlImage

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlImage

        Me.imgViewDiet = __ctrl


        '
        'imgViewDiet
        '
        __ctrl.ID = "imgViewDiet"
        __ctrl.Src = "../img/copydiet.png"
        __ctrl.Alt = ""
        __ctrl.Attributes("title") = "Copy Diet"
        __ctrl.Attributes("class") = "NewButton"
        ' The inline style sets a 36px left margin and a 26px negative top margin. Changing either
        ' moves the image relative to its neighbours.
        __ctrl.Attributes("style") = "padding: 0px; margin-left: 36px; margin-top: -26px; cursor: pointer; width: 24px; hei" & _
            "ght: 24px;"
        __ctrl.Attributes("onclick") = "ViewDiet();"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds an input of type button styled display:none. It is invisible, and a type=button input
    ''' does not submit the form by itself, so anything it does comes from client script bound to
    ''' btnViewDiet.
    ''' </summary>
    Private Function __BuildControlbtnViewDiet() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputButton

        Me.btnViewDiet = __ctrl


        '
        'btnViewDiet
        '
        __ctrl.Attributes("type") = "button"
        __ctrl.ID = "btnViewDiet"
        ' The button is hidden with CSS rather than Visible = False, so it is still rendered into
        ' the HTML.
        __ctrl.Attributes("style") = "display: none;"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the close strip for the stop-diet panel: an absolutely positioned 25 by 30 pixel div
    ''' at the right edge, holding an image with the id dialogclosestopdiet.
    ''' </summary>
    Private Function __BuildControlDivstopdietclose() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")

        Me.Divstopdietclose = __ctrl


        '
        'Divstopdietclose
        '
        __ctrl.ID = "Divstopdietclose"
        __ctrl.Attributes("style") = "position: absolute; right: 4px; width: 25px; height: 30px; border-bottom-color: white" & _
            "; border-bottom-width: 1px; background-color: rgb(211, 71, 27);"
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        ' The close image is literal HTML, not a server control. Its id is rendered exactly as
        ' written and has no server field, so only client script can act on it.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                        <img src=""../Img/whiteclose.png"" id=""dialogclose" & _
                "stopdiet"" style=""margin-left: 2px; margin-top: 3px;""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            title=""Close"" />" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                             " & _
                "       "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden input published through hdn_dietauto with only type and ID set. Its Value starts
    ''' empty and is carried across postbacks through the form post.
    ''' </summary>
    Private Function __BuildControlhdn_dietauto() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Me.hdn_dietauto = __ctrl


        '
        'hdn_dietauto
        '
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hdn_dietauto"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden1 is built the same way as hdn_dietauto: a bare hidden input reachable through its
    ''' page field.
    ''' </summary>
    Private Function __BuildControlHidden1() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputHidden

        Me.Hidden1 = __ctrl


        '
        'Hidden1
        '
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "Hidden1"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds a generic control rendered as a label element, not as an input. Its content is not
    ''' posted with the form, so the server does not get a value back from it.
    ''' </summary>
    Private Function __BuildControltxtDietCurntDate() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")

        Me.txtDietCurntDate = __ctrl


        '
        'txtDietCurntDate
        '
        __ctrl.ID = "txtDietCurntDate"
        ' The classes datePick and jumpFocusToNext are set only as HTML classes and are not read
        ' by any code in this class.
        __ctrl.Attributes("class") = "datePick jumpFocusToNext"
        __ctrl.Attributes("placeholder") = "DD/MM/YYYY"
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        ' The only child is whitespace, so the label renders empty unless page or client code sets
        ' its contents.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                        "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the single stop-date input. The readonly attribute blocks typing, but browsers still
    ''' post readonly inputs, so the server can read txtDietStopDate.Value on postback.
    ''' </summary>
    Private Function __BuildControltxtDietStopDate() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        Me.txtDietStopDate = __ctrl


        '
        'txtDietStopDate
        '
        __ctrl.Attributes("type") = "text"
        __ctrl.ID = "txtDietStopDate"
        ' The Mandatory class is markup only; nothing in this class enforces it.
        __ctrl.Attributes("class") = "Mandatory"
        __ctrl.Attributes("autocomplete") = "off"
        __ctrl.Attributes("readonly") = "readonly"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the single-date section in three steps: a resource literal that opens the layout, the
    ''' stop-date input, then a closing literal that ends the cell, the row and the table.
    ''' </summary>
    Private Function __BuildControlDivOneDate() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")

        Me.DivOneDate = __ctrl


        '
        'DivOneDate
        '
        __ctrl.Attributes("style") = "float: left; width: 100%; margin-top: 3px; margin-bottom: 3px;"
        __ctrl.ID = "DivOneDate"
        ' Visible = False on a server control means the div and everything in it, including
        ' txtDietStopDate, is left out of the HTML until page code sets DivOneDate.Visible to
        ' True. Client script cannot find it until then.
        __ctrl.Visible = false
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputText

        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(76729, 634, true))

        __ctrl1 = Me.__BuildControltxtDietStopDate
        __parser.AddParsedSubObject(__ctrl1)

        ' This closing literal must balance the table opened in the resource literal. Editing
        ' either side alone breaks the page's HTML.
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                </tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            </tab" & _
                "le>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                        "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the From input. It is read-only with autocomplete off, like txtStopTo, so its value
    ''' can only be changed by script or by the server.
    ''' </summary>
    Private Function __BuildControltxtStopFrom() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        Me.txtStopFrom = __ctrl


        '
        'txtStopFrom
        '
        __ctrl.Attributes("type") = "text"
        __ctrl.ID = "txtStopFrom"
        __ctrl.Attributes("class") = "Mandatory"
        __ctrl.Attributes("autocomplete") = "off"
        __ctrl.Attributes("readonly") = "readonly"
        ' With box-sizing border-box, padding and border count inside the 37% width, so the input
        ' does not grow past it.
        __ctrl.Attributes("style") = "float: left;width:37%;box-sizing:border-box"

        Return __ctrl
    End Function

    ''' <summary>
    ''' The To input mirrors txtStopFrom, with the same class, readonly flag and 37% width.
    ''' </summary>
    Private Function __BuildControltxtStopTo() As Global.System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputText

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputText

        Me.txtStopTo = __ctrl


        '
        'txtStopTo
        '
        __ctrl.Attributes("type") = "text"
        __ctrl.ID = "txtStopTo"
        __ctrl.Attributes("class") = "Mandatory"
        __ctrl.Attributes("autocomplete") = "off"
        __ctrl.Attributes("readonly") = "readonly"
        __ctrl.Attributes("style") = "float: left;width:37%;box-sizing:border-box"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Show button. It is type button, so a click does not submit the form by itself,
    ''' and no server handler is attached in this class.
    ''' </summary>
    Private Function __BuildControlbtnShow() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlInputButton

        Me.btnShow = __ctrl


        '
        'btnShow
        '
        __ctrl.Name = "Show"
        __ctrl.Attributes("type") = "button"
        __ctrl.Attributes("class") = "NewButton"
        __ctrl.ID = "btnShow"
        ' The spaces around the caption are part of Value and render as padding inside the button
        ' text.
        __ctrl.Value = " Show "
        __ctrl.Attributes("style") = "padding: 2px; height: 25px; margin-top: 0px; margin-left: 6px; width: 70px; float: l" & _
            "eft"

        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the date-range section in this render order: a resource literal, From input, a second
    ''' resource literal, To input, a literal opening a centred cell, the Show button, then a
    ''' literal closing the cell, the row and the table.
    ''' </summary>
    Private Function __BuildControlDivBetweenDates() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("div")

        Me.DivBetweenDates = __ctrl


        '
        'DivBetweenDates
        '
        __ctrl.Attributes("style") = "float: left; width: 100%; "
        __ctrl.ID = "DivBetweenDates"
        ' Starts server-side invisible like DivOneDate. Neither range section renders until page
        ' code sets its Visible property to True.
        __ctrl.Visible = false
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlInputText
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlInputButton

        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(77363, 686, true))

        ' __ctrl1 is reused for both inputs. Each control is added to the parent before the
        ' variable is reassigned, so both stay in the tree.
        __ctrl1 = Me.__BuildControltxtStopFrom
        __parser.AddParsedSubObject(__ctrl1)

        ' A second resource block, read the same way as the first, sits between the two date
        ' inputs.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(78049, 328, true))

        __ctrl1 = Me.__BuildControltxtStopTo
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    <td align=""center"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "" & _
                "                                                        "))

        __ctrl2 = Me.__BuildControlbtnShow
        __parser.AddParsedSubObject(__ctrl2)

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                    </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                </tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                            </tab" & _
                "le>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                        "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the "No Data available." div, created anew inside a template. No page field points to
    ''' it, so page code must reach it through FindControl("NoRecords") on the template's container.
    ''' </summary>
    Private Function __BuildControl__control22() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        __ctrl.TemplateControl = Me
        __ctrl.ID = "NoRecords"
        ' Hidden with Visible = False, so the message is absent from the HTML until code sets
        ' Visible to True on that container's instance.
        __ctrl.Visible = false
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            No Data available." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                           " & _
                "             "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Template builder that adds some whitespace, the NoRecords div, then a resource-based block
    ''' of static markup, in that render order.
    ''' </summary>
    Private Sub __BuildControl__control21(ByVal __ctrl As System.Web.UI.Control)
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlGenericControl

        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        "))

        __ctrl1 = Me.__BuildControl__control22
        __parser.AddParsedSubObject(__ctrl1)

        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(78377, 2095, true))
    End Sub

    ''' <summary>
    ''' Creates a literal with six static strings and five bound slots. They render alternately
    ''' starting and ending with static text, so the five values fill cells one to five and static 5
    ''' leaves a sixth cell open for the controls that follow.
    ''' </summary>
    Private Function __BuildControl__control24() As System.Web.UI.DataBoundLiteralControl
        Dim __ctrl = New System.Web.UI.DataBoundLiteralControl(6, 5)
        __ctrl.TemplateControl = Me
        __ctrl.SetStaticString(0, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                        <tr class=""rows"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            <td class=""tblRwI" & _
                "ndx"" style=""white-space: normal"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                ")
        __ctrl.SetStaticString(1, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            <td style=""white-s" & _
                "pace: normal"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                ")
        __ctrl.SetStaticString(2, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            <td style=""white-s" & _
                "pace: normal"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                ")
        __ctrl.SetStaticString(3, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            <td style=""white-s" & _
                "pace: normal"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                ")
        __ctrl.SetStaticString(4, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            <td style=""white-s" & _
                "pace: normal"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                ")
        __ctrl.SetStaticString(5, Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            </td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                            <td style=""white-s" & _
                "pace: normal"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                                                ")
        ' As with the other bound literals, the slots are only filled when the repeater is
        ' data-bound.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control24
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fills the five bound slots for one row: the row number, then four values read from the data
    ''' item.
    ''' </summary>
    Sub __DataBind__control24(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' ItemIndex is zero-based, so adding 1 numbers rows from 1. The first item shows 1 and the
        ' fourth shows 4, counting again from 1 on each bind.
        __ctrl.SetDataBoundString(0, System.Convert.ToString((Container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture))
        ' The VB Format call uses the current culture, so the "/" in the pattern becomes that
        ' culture's date separator. The order is always day, month, then a four-digit year.
        __ctrl.SetDataBoundString(1, System.Convert.ToString(Format(Container.DataItem("dbd_date"), "dd/MM/yyyy"), System.Globalization.CultureInfo.CurrentCulture))
        ' DBC_TYPE, CSC_DESC and DTC_DESC are read by name, so the bound rows must expose those
        ' columns. DBNull values render as empty cells.
        __ctrl.SetDataBoundString(2, System.Convert.ToString(Container.DataItem("DBC_TYPE"), System.Globalization.CultureInfo.CurrentCulture))
        __ctrl.SetDataBoundString(3, System.Convert.ToString(Container.DataItem("CSC_DESC"), System.Globalization.CultureInfo.CurrentCulture))
        __ctrl.SetDataBoundString(4, System.Convert.ToString(Container.DataItem("DTC_DESC"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    ''' <summary>
    ''' The checkbox has no DataBinding handler here, so its checked state is not set from data by
    ''' this builder.
    ''' </summary>
    Private Function __BuildControl__control25() As System.Web.UI.HtmlControls.HtmlInputCheckBox
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputCheckBox
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "checkbox"
        __ctrl.ID = "chkDietStatus"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Unlike the other per-row hidden inputs, hdnStatusValue gets an explicit empty Value at build
    ''' time instead of a value from data binding.
    ''' </summary>
    Private Function __BuildControl__control26() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hdnStatusValue"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    Private Function __BuildControl__control27() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hdnDBC_STOP"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control27
        Return __ctrl
    End Function

    ''' <summary>
    ''' Copies the row's DBC_STOP value into the hidden input, so it is rendered with the row and
    ''' posts back with the form. DBNull becomes an empty string.
    ''' </summary>
    Sub __DataBinding__control27(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        ' Converting with the current culture means a numeric or date DBC_STOP is formatted by the
        ' server's culture, and any code that parses it later must use the same culture.
        __ctrl.Value = System.Convert.ToString(Container.DataItem("DBC_STOP"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    Private Function __BuildControl__control28() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hdnDietOrderNo"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control28
        Return __ctrl
    End Function

    ''' <summary>
    ''' Same binding pattern as hdnDBC_STOP, but for DBN_ORDER, so each row carries its own order
    ''' number in a hidden field.
    ''' </summary>
    Sub __DataBinding__control28(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
        Dim Container As System.Web.UI.WebControls.RepeaterItem = CType(__ctrl.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
        __ctrl.Value = System.Convert.ToString(Container.DataItem("DBN_ORDER"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Builds the per-row hdndbslno hidden input. Its value is set at bind time through the
    ''' DataBinding handler attached below.
    ''' </summary>
    Private Function __BuildControl__control29() As System.Web.UI.HtmlControls.HtmlInputHidden
        Dim __ctrl As New System.Web.UI.HtmlControls.HtmlInputHidden
        __ctrl.TemplateControl = Me
        __ctrl.Attributes("type") = "hidden"
        __ctrl.ID = "hdndbslno"
        ' The handler is attached at build time, so it runs once for each item on every DataBind
        ' of the repeater.
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control29
        Return __ctrl
    End Function

End Class
End Namespace
