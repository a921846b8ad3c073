Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Partial Public Class ns_dietbooking_aspx
        Inherits Global.NS_DietBooking

        ''' <summary>
        ''' Set once by the first constructor call and shared by every instance of this page class
        ''' in the application domain, so the resource and dependency setup below runs only for that
        ''' first instance.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the UTF-8 resource block read in the constructor. The Render method and
        ''' CreateResourceBasedLiteralControl read slices of it by offset and length, so those
        ''' offsets only stay valid while this block is unchanged.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of files the page depends on: the markup file and its code-behind. It is
        ''' built once and then shared by all instances.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' The constructor sets the app-relative path on every instance. The shared resource and
        ''' dependency fields are filled only when the shared flag is still False.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/NS/DietBooking.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' New String(1) declares an upper bound of 1, so the array holds exactly two
                ' entries: index 0 for the markup file and index 1 for the code-behind.
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/NS/DietBooking.aspx"
                dependencies(1) = "~/NS/DietBooking.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                ' The flag is raised only after both shared fields are assigned. Later
                ' constructors then skip straight past this block.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of handlers such as Page_Load by method name.
        ''' Any page event handler must therefore be attached explicitly, for example with a Handles
        ''' clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' The head's title holds only a literal text child. The page title is fixed here rather
        ''' than set from code.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Diet Booking"))
            Return title
        End Function

        ''' <summary>
        ''' Each of the four link builders gives one HtmlLink a relative stylesheet path plus rel
        ''' and type attributes. The paths start with "../", so they resolve against the page's own
        ''' folder.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/NSStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Builds the head in a fixed child order: the title first (index 0), then the four
        ''' stylesheet links (indexes 1 to 4). The render delegate below addresses the children by
        ''' exactly these indexes. Adding, removing or reordering a child here changes what it
        ''' renders, or throws if fewer than five children exist.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim headControl As New HtmlHead("head")
            Dim title As HtmlTitle = __BuildControl__control3()
            Dim link1, link2, link3, link4 As HtmlLink
            Dim parser As IParserAccessor = headControl
            parser.AddParsedSubObject(title)
            link1 = __BuildControl__control4()
            parser.AddParsedSubObject(link1)
            link2 = __BuildControl__control5()
            parser.AddParsedSubObject(link2)
            link3 = __BuildControl__control6()
            parser.AddParsedSubObject(link3)
            link4 = __BuildControl__control7()
            parser.AddParsedSubObject(link4)
            ' Replacing the default render with a delegate lets the head emit its five children
            ' and then a large block of inline script and markup taken from the resource.
            headControl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
            Return headControl
        End Function

        ''' <summary>
        ''' Writes the head's children, then interleaves slices of the shared resource with literal
        ''' script fragments and request values. The resource slices run back to back: each offset
        ''' equals the previous offset plus its length. For example, 0 plus 2572 gives 2572, and
        ''' 2572 plus 1656 gives 4228. The last slice ends at 50217 plus 24544, which is 74761,
        ''' exactly where the search panel's resource literal begins.
        ''' </summary>
        Private Sub __Render__control2(__w As HtmlTextWriter, parameterContainer As Control)
            ' Children are rendered by position, so this relies on the order established in the
            ' head builder: title, then four links.
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            parameterContainer.Controls(4).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 0, 2572, True)
            ' Request("...") looks the key up across query string, form, cookies and server
            ' variables. A missing key yields Nothing, which JavaScriptStringEncode turns into an
            ' empty string. The emitted comparison then reads '' == "DtAppr" and is false. The
            ' encoding escapes quotes and control characters so the value stays inside the
            ' single-quoted script literal it is written into.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            ' This fragment begins with the closing quote of the literal opened at the end of the
            ' preceding slice. When CallFrom is "DtAppr" the client hides the slide panel. The
            ' fragment ends by opening the next quoted literal, which is filled with FromTab.
            __w.Write("' == ""DtAppr"") {" & vbCrLf & "                $('#slidePanel').hide();" & vbCrLf & "            }" & vbCrLf & "             if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("FromTab")))
            Me.WriteUTF8ResourceString(__w, 2572, 1656, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DietGroup")))
            ' A DietGroup other than "Y", including an absent one that encodes to '', removes the
            ' option with value "CP" from the diet-setting dropdown on the client.
            __w.Write("' != ""Y"") {" & vbCrLf & "                $(""#Sel_DietSetting option[value='CP']"").remove();" & vbCrLf & "            }" & vbCrLf & vbCrLf & "            if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            ' The slide panel's display is forced to none for "DtAppr" and to block for every
            ' other CallFrom value. This overrides any earlier hide.
            __w.Write("' == ""DtAppr"") {" & vbCrLf & "                $('#slidePanel').css(""display"", ""none"");" & vbCrLf & "            }" & vbCrLf & "            else {" & vbCrLf & "                $('#slidePanel').css(""display"", ""block"");" & vbCrLf & "            }" & vbCrLf & vbCrLf & "            if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            ' The close button is shown in only two cases: when CallFrom is "DTDietbooking" and
            ' Module is "DT" together, or when CallFrom is "DRL". Any further case continues into
            ' the next resource slice.
            __w.Write("' == ""DTDietbooking"" && '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("Module")))
            __w.Write("' == ""DT"") {" & vbCrLf & "                $('#DivRightCloseButton').show();" & vbCrLf & "            }" & vbCrLf & "            else if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            __w.Write("' == ""DRL"") {" & vbCrLf & "                $('#DivRightCloseButton').show();" & vbCrLf & "            }" & vbCrLf & "            else if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            Me.WriteUTF8ResourceString(__w, 4228, 341, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            ' The view button is hidden only when CallFrom is "DtAppr". For every other value,
            ' empty included, it is shown.
            __w.Write("' == ""DtAppr"") {" & vbCrLf & "                $('#ViewButton').hide();" & vbCrLf & "            }" & vbCrLf & "            else {" & vbCrLf & "                $('#ViewButton').show();" & vbCrLf & "            }" & vbCrLf & vbCrLf & "            if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("IcuList")))
            Me.WriteUTF8ResourceString(__w, 4569, 2075, True)
            ' DateTime.Today is the server's local date, not the browser's. The invariant culture
            ' with "dd/MM/yyyy" always gives a two-digit day, a two-digit month and a four-digit
            ' year separated by slashes, whatever the server culture. Any client code that parses
            ' these fields must expect that order.
            __w.Write(DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
            __w.Write("');" & vbCrLf & "                    $('#txtStopTo').val('")
            __w.Write(DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
            ' Which of the two date-field branches runs is decided on the client by a condition
            ' opened in the preceding slice. The server writes today's date into both branches.
            __w.Write("');" & vbCrLf & "                }" & vbCrLf & "                else {" & vbCrLf & "                    $('#txtDietStopDate').val('")
            __w.Write(DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
            Me.WriteUTF8ResourceString(__w, 6644, 1495, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DietGroup")))
            Me.WriteUTF8ResourceString(__w, 8139, 765, True)
            __w.Write(DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
            __w.Write("');" & vbCrLf & "            $('#txtStopTo').val('")
            __w.Write(DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
            Me.WriteUTF8ResourceString(__w, 8904, 2962, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DietGroup")))
            Me.WriteUTF8ResourceString(__w, 11866, 6233, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("TabLstCurNs")))
            ' A non-empty TabLstCurNs makes the client navigate to the food-order page instead of
            ' taking the other branches. The query string is assembled by concatenating the
            ' encoded request values: TabLstCurNs, IcuList, FromDate and ToDate, in that order.
            __w.Write("' != """") { // calling from tablet device" & vbCrLf & "                    url = '../Dietary/DtFoodOrder.aspx?TabLstCurNs=' + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("TabLstCurNs")))
            __w.Write("' + '&IcuList=' + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("IcuList")))
            __w.Write("' + '&FromDate=' + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("FromDate")))
            __w.Write("' + '&ToDate=' + '")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("ToDate")))
            __w.Write("' + '';" & vbCrLf & "                    window.location = url;" & vbCrLf & "                    //window.location.href = url;" & vbCrLf & "                }" & vbCrLf & "                else if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            ' For CallFrom "DRL" the script works on the parent window. It clicks the parent's
            ' show button and then destroys the parent's dialog that hosts this page, so it
            ' assumes this page is loaded inside that parent.
            __w.Write("' == ""DRL"") {" & vbCrLf & "                    window.parent.$(""#btnShow"").click();" & vbCrLf & "                    window.parent.$('#CallingPageDiv').dialog('destroy');" & vbCrLf & "                }" & vbCrLf & "                else if ('")
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("CallFrom")))
            Me.WriteUTF8ResourceString(__w, 18099, 8005, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DietGroup")))
            Me.WriteUTF8ResourceString(__w, 26104, 2209, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("FromTab")))
            Me.WriteUTF8ResourceString(__w, 28313, 4233, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DietGroup")))
            Me.WriteUTF8ResourceString(__w, 32546, 10193, True)
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("DietGroup")))
            Me.WriteUTF8ResourceString(__w, 42739, 6218, True)
            ' IpNo is the only request value written in this stretch. Like the others, it is
            ' encoded for a single-quoted script literal.
            __w.Write(HttpUtility.JavaScriptStringEncode(Request("IpNo")))
            Me.WriteUTF8ResourceString(__w, 48957, 1260, True)
            __w.Write(DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
            __w.Write("');" & vbCrLf & "                $('#txtStopTo').val('")
            __w.Write(DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
            __w.Write("');" & vbCrLf & "            }" & vbCrLf & "            else {" & vbCrLf & "                $('#txtDietStopDate').val('")
            __w.Write(DateTime.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
            ' The final slice is the longest at 24544 characters and closes out the head output.
            ' Changing the slices before it shifts this offset and every later one.
            Me.WriteUTF8ResourceString(__w, 50217, 24544, True)
        End Sub

        ''' <summary>
        ''' Template method for the progress indicator. It adds one literal "Processing" message
        ''' into whatever container the template is instantiated in.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divNormalMessage"">" & vbCrLf & "                    Processing.. Please Wait..." & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' Builds the update-progress control, assigns the page field so code-behind can reach it,
        ''' and wraps the template method in a CompiledTemplateBuilder. The message is therefore
        ''' created only when the template is instantiated.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim progress As New UpdateProgress()
            divLoadMessage = progress
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8))
            progress.ID = "divLoadMessage"
            Return progress
        End Function

        ''' <summary>
        ''' Hidden field with the ID "hdnMaximized", starting at "0".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnMaximized() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnMaximized = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnMaximized"
            ' Starting value "0" is the value posted back unless client script changes it.
            hidden.Value = "0"
            Return hidden
        End Function

        ''' <summary>
        ''' Hidden field with no initial value, so it posts an empty string until script sets it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnstopped() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnstopped = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnstopped"
            Return hidden
        End Function

        ''' <summary>
        ''' The ScriptManager gets a fixed ID. The UpdateProgress built above is one of the controls
        ''' that need a ScriptManager on the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        ''' <summary>
        ''' The absolutely positioned close-button container. The head script shows it only for the
        ''' CallFrom/Module combinations listed there; it sits in the top-right corner, above lower
        ''' layers through z-index 100.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDivRightCloseButton() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            DivRightCloseButton = div
            div.ID = "DivRightCloseButton"
            CType(div, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 0px;z-index:100; right: 4px; width: 15px; height: 20px; border-bottom-color: white; border-bottom-width: 1px; background-color: rgb(211, 71, 27);")
            Dim parser As IParserAccessor = div
            ' The inner image carries the client ID "btnDialogClose" as plain markup, not as a
            ' server control, so only client script can handle its clicks.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <img src=""../Img/whiteclose.png"" id=""btnDialogClose"" style=""margin-left: -3px;"" title=""Close"" />" & vbCrLf & "            "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnBystanderDietNPO() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnBystanderDietNPO = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnBystanderDietNPO"
            Return hidden
        End Function

        ''' <summary>
        ''' Patient-number text box. The page field is set before the properties so code-behind sees
        ''' the same instance.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlTxtptno() As HtmlInputText
            Dim input As New HtmlInputText()
            Txtptno = input
            input.Name = "txtPatientID"
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("class", "Mandatory")
            input.ID = "Txtptno"
            ' MaxLength 10 is rendered as the maxlength attribute, which limits typing in the
            ' browser. A posted value is not shortened by this property.
            input.MaxLength = 10
            CType(input, IAttributeAccessor).SetAttribute("placeholder", "Patient ID")
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 70%; margin-top: 3px;")
            Return input
        End Function

        ''' <summary>
        ''' The Search button applies the page's style-sheet skin before its own properties are set.
        ''' The explicit CssClass, Text and style below therefore win over any skin values.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As Button
            Dim button As New Button()
            btnSearch = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btnSearch"
            button.CssClass = "NewButton"
            button.Text = "Search"
            CType(button, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px; width: 100px; margin-bottom: 2px;")
            ' With UseSubmitBehavior set to False the button renders as a plain button, and
            ' postback runs through the framework's client script. It is not the form's default
            ' submit button when Enter is pressed.
            button.UseSubmitBehavior = False
            Return button
        End Function

        ''' <summary>
        ''' The clear-search button uses the same skin, class, style and postback settings as
        ''' Search. Only its ID and text differ.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtclear() As Button
            Dim button As New Button()
            btclear = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btclear"
            button.CssClass = "NewButton"
            button.Text = "Clear Search"
            CType(button, IAttributeAccessor).SetAttribute("Style", "margin-left: 5px; width: 100px; margin-bottom: 2px;")
            button.UseSubmitBehavior = False
            Return button
        End Function

        ''' <summary>
        ''' Builds the patient search panel. A resource literal comes first, then the text box, the
        ''' Search button and the Clear button, with literal markup between them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivsearchpatient() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divsearchpatient = div
            div.ID = "divsearchpatient"
            CType(div, IAttributeAccessor).SetAttribute("style", "float: left; color: white; width: 100%; box-sizing: border-box; margin-left: 5px; margin-top: 4px;")
            Dim patientInput As HtmlInputText
            Dim searchButton, clearButton As Button
            Dim parser As IParserAccessor = div
            ' The resource literal starts at offset 74761, exactly where the head render's last
            ' slice ends, and runs for 504 characters.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(74761, 504, True))
            patientInput = __BuildControlTxtptno()
            parser.AddParsedSubObject(patientInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""width: 20%"">" & vbCrLf & "                                            "))
            searchButton = __BuildControlbtnSearch()
            parser.AddParsedSubObject(searchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                            "))
            clearButton = __BuildControlbtclear()
            parser.AddParsedSubObject(clearButton)
            ' This trailing literal closes a td, a tr and a table. The markup placed before the
            ' text box must open them for the output to balance.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                </table>" & vbCrLf & "                            "))
            Return div
        End Function

        ''' <summary>
        ''' Outer search container. It holds only the patient panel between two whitespace literals.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivSearch() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divSearch = div
            ' Setting TemplateControl to the page ties the control to this page for resolving
            ' relative paths and resources. The same is done for the label divs and hidden fields
            ' below.
            div.TemplateControl = Me
            div.ID = "divSearch"
            Dim patientDiv As HtmlGenericControl
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            patientDiv = __BuildControldivsearchpatient()
            parser.AddParsedSubObject(patientDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return div
        End Function

        ''' <summary>
        ''' Empty bold div for the patient ID. It has no children here, so its content must be
        ''' supplied elsewhere at run time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_pId() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divLbl_pId = div
            div.TemplateControl = Me
            div.ID = "divLbl_pId"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        ''' <summary>
        ''' Hidden field with no initial value. It posts an empty string until something fills it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPatNo() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnPatNo = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnPatNo"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_PatientName() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divLbl_PatientName = div
            div.TemplateControl = Me
            div.ID = "divLbl_PatientName"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_DocName() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divLbl_DocName = div
            div.TemplateControl = Me
            div.ID = "divLbl_DocName"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_IpNo() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divLbl_IpNo = div
            div.TemplateControl = Me
            div.ID = "divLbl_IpNo"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        ''' <summary>
        ''' Hidden field with no initial value. Unlike hdnipno below, which starts at "0", this one
        ''' starts empty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnInpatNo() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnInpatNo = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnInpatNo"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_AdmitDate() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            divLbl_AdmitDate = div
            div.TemplateControl = Me
            div.ID = "divLbl_AdmitDate"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldiv_AdmitReason() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            div_AdmitReason = div
            div.TemplateControl = Me
            div.ID = "div_AdmitReason"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return div
        End Function

        ''' <summary>
        ''' Hidden state field that starts at "I". Whatever reads it must treat "I" as the initial
        ''' state.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPageState() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnPageState = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnPageState"
            hidden.Value = "I"
            Return hidden
        End Function

        ''' <summary>
        ''' Starts at "0". Read back on postback, it gives the accordion state last stored by client
        ''' script, or "0" if none was stored.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAccordionState() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            AccordionState = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "AccordionState"
            hidden.Value = "0"
            Return hidden
        End Function

        ''' <summary>
        ''' Starts at "0", not empty. Code that tests for "no value" must check for "0" as well as
        ''' the empty string.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnipno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnipno = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnipno"
            hidden.Value = "0"
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnptno() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnptno = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnptno"
            hidden.Value = "0"
            Return hidden
        End Function

        ''' <summary>
        ''' From/to date holders that start as empty strings. Parsing them without checking for
        ''' empty would fail on a first load.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdntxtfrom() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdntxtfrom = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdntxtfrom"
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdntxtto() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdntxtto = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdntxtto"
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnloadfrom() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnloadfrom = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnloadfrom"
            hidden.Value = ""
            Return hidden
        End Function

        ''' <summary>
        ''' The serial-number holders for item, edit and extra item all start empty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnslnoitem() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnslnoitem = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnslnoitem"
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnEditSlNo() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnEditSlNo = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnEditSlNo"
            hidden.Value = ""
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnslnoextraitem() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnslnoextraitem = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnslnoextraitem"
            hidden.Value = ""
            Return hidden
        End Function

        ''' <summary>
        ''' The chargeable flag starts at "0" and posts back that value unless client script changes
        ''' it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnchargeable() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnchargeable = hidden
            hidden.TemplateControl = Me
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnchargeable"
            hidden.Value = "0"
            Return hidden
        End Function
    End Class
End Namespace
