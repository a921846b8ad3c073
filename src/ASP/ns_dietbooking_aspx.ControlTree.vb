' Builds the diet booking page's control tree. FrameworkInitialize calls __BuildControlTree, which
' emits the XHTML shell, the head and the DietBooking form. The form holds hidden fields, a
' ScriptManager and UpdatePanel1, whose content template (__BuildControl__control9) lays out
' patient details, hidden state inputs, diet lists, two repeaters and the button row. Each builder
' creates one control, stores it in the page field of the same name, sets its ID and attributes,
' and returns it so the caller can append it with IParserAccessor.AddParsedSubObject; the append
' order is the render order. Static markup between controls comes from inline literals or from
' slices of the string resource registered before the tree is built. Two async triggers let the
' search button's Click and btnloaddiet's ServerClick refresh only the panel.
Imports System.Web.Services
Imports System.Web.Script.Services
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI

Namespace ASP
Partial Public Class ns_dietbooking_aspx
    Inherits NS_DietBooking


    ''' <summary>
    ''' Creates the label that shows text next to lblEdituser in the button area. It is stored in
    ''' the lblNSuser field so page code can fill it, given an empty class and left-floated black
    ''' styling, and seeded with one whitespace literal child.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllblNSuser() As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlGenericControl = New Global.System.Web.UI.HtmlControls.HtmlGenericControl("label")
        ' Assigning the field first means the page's lblNSuser reference and the rendered element
        ' are the same instance, so anything page code sets on the field shows up in the output.
        lblNSuser = ctrl
        ' Binding TemplateControl to this page makes relative URLs and naming resolve against the
        ' page rather than against a user control.
        ctrl.TemplateControl = Me
        ctrl.ID = "lblNSuser"
        ' An empty class value still renders as class="" on the label, so a stylesheet rule keyed
        ' on the element alone still applies.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 1%;color:black;float:left")
        Dim parser As IParserAccessor = ctrl
        ' The whitespace child gives the label an explicit open and close tag with content between
        ' them, rather than an empty element.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the Back button, a plain HTML input whose onclick calls the client function
    ''' DisplayNewEntryView; it never posts to the server. It starts hidden with display: none,
    ''' while ViewButton starts visible, so switching between them is left to client script.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlGoBack() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        GoBack = ctrl
        ctrl.TemplateControl = Me
        ' Forcing type="button" keeps the input from acting as a submit button inside the
        ' DietBooking form, so a click runs only its onclick script.
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "GoBack"
        ctrl.Value = "Back"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "DisplayNewEntryView()")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 5px; height: 30px; width: 100px; display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the View Previous button, visible on first render, which calls
    ''' DisplayPreviousEntryView on the client and does not post back. It shares the NewButton class
    ''' and size with the other buttons in the row.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlViewButton() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        ViewButton = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "ViewButton"
        ctrl.Value = "View Previous"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "DisplayPreviousEntryView()")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 5px; height: 30px; width: 100px;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the only server-side button in the row. Unlike the HtmlInputButton builders, it is a
    ''' WebControls.Button, so clicking it raises a server Click event through a postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtSave() As Global.System.Web.UI.WebControls.Button
        Dim ctrl As Global.System.Web.UI.WebControls.Button = New Global.System.Web.UI.WebControls.Button()
        btSave = ctrl
        ctrl.TemplateControl = Me
        ' Applies the page theme's stylesheet skin to the button before any attribute is set, so
        ' the explicit class and style below are written over the skin's values.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "btSave"
        ctrl.Text = "Save [Alt+S]"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 30px; width: 100px; top: 0px; left: 0px;")
        ' With UseSubmitBehavior off, the button renders as type="button" and posts back through a
        ' __doPostBack script call, so pressing Enter in a text field does not trigger a save.
        ctrl.UseSubmitBehavior = False
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the Close button with accesskey O to match its Alt+O caption. It sets both Name and
    ''' ID and has no onclick here, so its click behaviour comes from script bound to its id.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlCloseButton() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        CloseButton = ctrl
        ctrl.TemplateControl = Me
        ctrl.Name = "CloseButton"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        ctrl.ID = "CloseButton"
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "O")
        ctrl.Value = "Close [Alt+O] "
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 5px; height: 30px; width: 100px; margin-right: 10px")
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates a hidden button with no caption and no handler set in this builder. It exists only
    ''' so script can find it by the id stopDietList and trigger it programmatically.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlstopDietList() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        stopDietList = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "stopDietList"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates a hidden, captionless button reachable by the id btnSortSupplyTimeEntry. Like
    ''' stopDietList, it has no handler set here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSortSupplyTimeEntry() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        btnSortSupplyTimeEntry = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSortSupplyTimeEntry"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates another hidden, captionless button with no handler set here. Its ID keeps the
    ''' spelling btnSoutSupplyTimeExtra, and any script or trigger that looks it up must use that
    ''' exact string.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnSoutSupplyTimeExtra() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        btnSoutSupplyTimeExtra = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSoutSupplyTimeExtra"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the hidden btnloaddiet button. __BuildControl__control185 registers it as an async
    ''' trigger on its ServerClick event, so clicking it from script refreshes UpdatePanel1 without
    ''' a full page postback.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnloaddiet() As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputButton = New Global.System.Web.UI.HtmlControls.HtmlInputButton()
        btnloaddiet = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnloaddiet"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none")
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills UpdatePanel1's content container; the panel's template builder passes that container
    ''' in as __ctrl. Controls and literals are appended strictly in document order. Each control
    ''' must sit between the right pair of literals to land inside its intended table cell or div,
    ''' and moving an append call moves the element in the page.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control9(ByVal __ctrl As Control)
        Dim ctlDivSearch As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctlHdnPageState, ctlAccordionState, ctlHdnIpno, ctlHdnPtno, ctlHdnTxtFrom, ctlHdnTxtTo, ctlHdnLoadFrom, ctlHdnSlnoItem, ctlHdnEditSlNo, ctlHdnSlnoExtraItem As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctlDivLblPId As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctlHdnChargeable, ctlHdnCheck, ctlHdnDietGroup, ctlHdnEditMode, ctlHdnAllExtraFood, ctlHdnModifyChargeable As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctlDivLblNursingStation, ctlDivRoom, ctlDivLblBedNo, ctlDivEntryBlock As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctlHdnPatNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctlHeaderGroup, ctlDivDietGroup, ctlDivDietEntryList, ctlDivExtraItemTable As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctlRptrDietHistoryList, ctlRepeater1 As Global.System.Web.UI.WebControls.Repeater
        Dim ctlHdnCancelActionFor, ctlHidDietSlno, ctlHidDietChange, ctlHidDbdDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctlDivLblPatientName As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctlHidIpNumber As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctlLblEditUser, ctlLblNSuser As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctlGoBack, ctlViewButton As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctlBtSave As Global.System.Web.UI.WebControls.Button
        Dim ctlCloseButton, ctlStopDietList, ctlBtnSortSupplyTimeEntry, ctlBtnSoutSupplyTimeExtra As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctlDivLblDocName As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctlBtnLoadDiet As Global.System.Web.UI.HtmlControls.HtmlInputButton
        Dim ctlDivLblIpNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctlHdnInpatNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctlDivLblAdmitDate, ctlDivAdmitReason As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim parser As IParserAccessor = __ctrl
        ' The resource slices are contiguous and follow each other through this method. This slice
        ' is 490 characters starting at 95794, and the next one starts at 95794 + 490 = 96284,
        ' then 96284 + 283 = 96567, and so on up to the last, which ends at 101333 + 566 = 101899.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(95794, 490, True))
        ctlDivSearch = __BuildControldivSearch()
        parser.AddParsedSubObject(ctlDivSearch)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(96284, 283, True))
        ctlDivLblPId = __BuildControldivLbl_pId()
        parser.AddParsedSubObject(ctlDivLblPId)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        ctlHdnPatNo = __BuildControlhdnPatNo()
        parser.AddParsedSubObject(ctlHdnPatNo)
        ' The literal closes the current value cell and writes the next caption cell (Patient
        ' Name) plus an open value cell, so the control appended next becomes that cell's content.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Patient Name" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
        ctlDivLblPatientName = __BuildControldivLbl_PatientName()
        parser.AddParsedSubObject(ctlDivLblPatientName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Doctor" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
        ctlDivLblDocName = __BuildControldivLbl_DocName()
        parser.AddParsedSubObject(ctlDivLblDocName)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(96567, 265, True))
        ctlDivLblIpNo = __BuildControldivLbl_IpNo()
        parser.AddParsedSubObject(ctlDivLblIpNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        ctlHdnInpatNo = __BuildControlhdnInpatNo()
        parser.AddParsedSubObject(ctlHdnInpatNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Admission Date" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
        ctlDivLblAdmitDate = __BuildControldivLbl_AdmitDate()
        parser.AddParsedSubObject(ctlDivLblAdmitDate)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & vbCrLf & "                                <td>Reason" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
        ctlDivAdmitReason = __BuildControldiv_AdmitReason()
        parser.AddParsedSubObject(ctlDivAdmitReason)
        ' Closes the patient details row and opens a row that holds only the hidden inputs
        ' appended below; they render no visible content, so the row stays empty on screen.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & vbCrLf & "                            </tr>" & vbCrLf & "                            <tr>" & vbCrLf & "                                "))
        ' The hidden inputs from hdnPageState through hdnModifyChargeable live inside the panel
        ' template. They are re-rendered on every async refresh of UpdatePanel1, so their values
        ' come from the server on each partial postback.
        ctlHdnPageState = __BuildControlhdnPageState()
        parser.AddParsedSubObject(ctlHdnPageState)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlAccordionState = __BuildControlAccordionState()
        parser.AddParsedSubObject(ctlAccordionState)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnIpno = __BuildControlhdnipno()
        parser.AddParsedSubObject(ctlHdnIpno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnPtno = __BuildControlhdnptno()
        parser.AddParsedSubObject(ctlHdnPtno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnTxtFrom = __BuildControlhdntxtfrom()
        parser.AddParsedSubObject(ctlHdnTxtFrom)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnTxtTo = __BuildControlhdntxtto()
        parser.AddParsedSubObject(ctlHdnTxtTo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnLoadFrom = __BuildControlhdnloadfrom()
        parser.AddParsedSubObject(ctlHdnLoadFrom)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnSlnoItem = __BuildControlhdnslnoitem()
        parser.AddParsedSubObject(ctlHdnSlnoItem)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnEditSlNo = __BuildControlhdnEditSlNo()
        parser.AddParsedSubObject(ctlHdnEditSlNo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnSlnoExtraItem = __BuildControlhdnslnoextraitem()
        parser.AddParsedSubObject(ctlHdnSlnoExtraItem)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnChargeable = __BuildControlhdnchargeable()
        parser.AddParsedSubObject(ctlHdnChargeable)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnCheck = __BuildControlhdncheck()
        parser.AddParsedSubObject(ctlHdnCheck)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnDietGroup = __BuildControlhdndietgroup()
        parser.AddParsedSubObject(ctlHdnDietGroup)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnEditMode = __BuildControlhdneditmode()
        parser.AddParsedSubObject(ctlHdnEditMode)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnAllExtraFood = __BuildControlhdnAllExtraFood()
        parser.AddParsedSubObject(ctlHdnAllExtraFood)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        ctlHdnModifyChargeable = __BuildControlhdnModifyChargeable()
        parser.AddParsedSubObject(ctlHdnModifyChargeable)
        ' Closes the hidden-input row and opens the location row, which holds the nursing station,
        ' room and bed values in caption and value cell pairs.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                            </tr>" & vbCrLf & "                            <tr>" & vbCrLf & "                                <td>Nursing Station" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
        ctlDivLblNursingStation = __BuildControldivLbl_NursingStation()
        parser.AddParsedSubObject(ctlDivLblNursingStation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & vbCrLf & "                                <td>Room" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
        ctlDivRoom = __BuildControlDiv_Room()
        parser.AddParsedSubObject(ctlDivRoom)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Bed" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
        ctlDivLblBedNo = __BuildControldivLbl_BedNo()
        parser.AddParsedSubObject(ctlDivLblBedNo)
        ' Closes the details table and its wrapper div, then adds a Clear div so the entry block
        ' that follows starts below any floated content.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                        <div class=""Clear"">" & vbCrLf & "                        </div>" & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & "                    "))
        ctlDivEntryBlock = __BuildControldiv_EntryBlock()
        parser.AddParsedSubObject(ctlDivEntryBlock)
        ' Opens divmainGroup, which wraps the header group, the diet group, the diet entry list
        ' and the extra item table. The literal at the next div_DietHistory step closes it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""Clear"">" & vbCrLf & "                    </div>" & vbCrLf & "                    <div id=""divmainGroup"">" & vbCrLf & "                       "))
        ctlHeaderGroup = __BuildControlheaderGroup()
        parser.AddParsedSubObject(ctlHeaderGroup)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlDivDietGroup = __BuildControldivDietGroup()
        parser.AddParsedSubObject(ctlDivDietGroup)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(96832, 606, True))
        ctlDivDietEntryList = __BuildControldiv_DietEntryList()
        parser.AddParsedSubObject(ctlDivDietEntryList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlDivExtraItemTable = __BuildControldiv_extraItemTable()
        parser.AddParsedSubObject(ctlDivExtraItemTable)
        ' The history repeater is placed in div_DietHistory, which starts hidden, so the previous
        ' entries stay out of view until client script shows the div.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    <div id=""div_DietHistory"" class=""LGBorder"" style=""display: none; width: 100%;box-sizing: border-box;"">" & vbCrLf & "                        "))
        ctlRptrDietHistoryList = __BuildControlRptrDietHistoryList()
        parser.AddParsedSubObject(ctlRptrDietHistoryList)
        ' divDailyDietList holds Repeater1, followed by resource-based markup and the hidden diet
        ' fields.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    <div id=""divDailyDietList"">" & vbCrLf & "                        "))
        ctlRepeater1 = __BuildControlRepeater1()
        parser.AddParsedSubObject(ctlRepeater1)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(97438, 423, True))
        ctlHdnCancelActionFor = __BuildControlhdnCancelActionFor()
        parser.AddParsedSubObject(ctlHdnCancelActionFor)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(97861, 1072, True))
        ctlHidDietSlno = __BuildControlhiddietslno()
        parser.AddParsedSubObject(ctlHidDietSlno)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlHidDietChange = __BuildControlhiddietchange()
        parser.AddParsedSubObject(ctlHidDietChange)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlHidDbdDate = __BuildControlhiddbddate()
        parser.AddParsedSubObject(ctlHidDbdDate)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        ctlHidIpNumber = __BuildControlhidipnumber()
        parser.AddParsedSubObject(ctlHidIpNumber)
        ' This 2400-character slice is the largest static block in the template. It precedes the
        ' two user labels, so the labels render after that markup.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(98933, 2400, True))
        ctlLblEditUser = __BuildControllblEdituser()
        parser.AddParsedSubObject(ctlLblEditUser)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlLblNSuser = __BuildControllblNSuser()
        parser.AddParsedSubObject(ctlLblNSuser)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(101333, 566, True))
        ' The visible button row renders in this order: Back, View Previous, Save, Close. The
        ' three hidden helper buttons follow inside the same div.
        ctlGoBack = __BuildControlGoBack()
        parser.AddParsedSubObject(ctlGoBack)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlViewButton = __BuildControlViewButton()
        parser.AddParsedSubObject(ctlViewButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlBtSave = __BuildControlbtSave()
        parser.AddParsedSubObject(ctlBtSave)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlCloseButton = __BuildControlCloseButton()
        parser.AddParsedSubObject(ctlCloseButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlStopDietList = __BuildControlstopDietList()
        parser.AddParsedSubObject(ctlStopDietList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlBtnSortSupplyTimeEntry = __BuildControlbtnSortSupplyTimeEntry()
        parser.AddParsedSubObject(ctlBtnSortSupplyTimeEntry)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        ctlBtnSoutSupplyTimeExtra = __BuildControlbtnSoutSupplyTimeExtra()
        parser.AddParsedSubObject(ctlBtnSoutSupplyTimeExtra)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    "))
        ' btnloaddiet is appended after the literal that closes the button-row div, but still
        ' inside the panel template. Its async trigger finds it by ID within the same naming
        ' container.
        ctlBtnLoadDiet = __BuildControlbtnloaddiet()
        parser.AddParsedSubObject(ctlBtnLoadDiet)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
    End Sub

    ''' <summary>
    ''' Builds the async trigger for the control with ID btnSearch on its Click event. The ID is
    ''' resolved when the panel's triggers initialize, and UpdatePanel raises an error if no control
    ''' with that ID can be found.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control184() As Global.System.Web.UI.AsyncPostBackTrigger
        Dim trigger As Global.System.Web.UI.AsyncPostBackTrigger = New Global.System.Web.UI.AsyncPostBackTrigger()
        trigger.ControlID = "btnSearch"
        trigger.EventName = "Click"
        Return trigger
    End Function

    ''' <summary>
    ''' Uses ServerClick rather than Click because that is the server event exposed by
    ''' HtmlInputButton. With Click, the trigger would not bind to btnloaddiet's event.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control185() As Global.System.Web.UI.AsyncPostBackTrigger
        Dim trigger As Global.System.Web.UI.AsyncPostBackTrigger = New Global.System.Web.UI.AsyncPostBackTrigger()
        trigger.ControlID = "btnloaddiet"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    ''' <summary>
    ''' Adds both async triggers to UpdatePanel1's collection. A postback from either control
    ''' re-renders only the panel content rather than the whole form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control183(ByVal __ctrl As Global.System.Web.UI.UpdatePanelTriggerCollection)
        Dim searchTrigger As Global.System.Web.UI.AsyncPostBackTrigger = __BuildControl__control184()
        __ctrl.Add(searchTrigger)
        Dim loadDietTrigger As Global.System.Web.UI.AsyncPostBackTrigger = __BuildControl__control185()
        __ctrl.Add(loadDietTrigger)
    End Sub

    ''' <summary>
    ''' Creates UpdatePanel1 and sets its content template to a CompiledTemplateBuilder over
    ''' __BuildControl__control9. The template's controls are therefore created when the panel
    ''' instantiates its template into its content container, not here.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As Global.System.Web.UI.UpdatePanel
        Dim ctrl As Global.System.Web.UI.UpdatePanel = New Global.System.Web.UI.UpdatePanel()
        UpdatePanel1 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
        ctrl.ID = "UpdatePanel1"
        ' The TryCast with ?. makes the style assignment a no-op, rather than an exception, when
        ' the panel object does not expose IAttributeAccessor.
        TryCast(CObj(ctrl), IAttributeAccessor)?.SetAttribute("style", "width: 100%; height: 100%")
        ' Triggers are attached after the template and ID are set. Both triggers refer to controls
        ' that exist only once the template has been instantiated.
        __BuildControl__control183(ctrl.Triggers)
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates a hidden input that starts at "0". It sits outside UpdatePanel1, so async refreshes
    ''' do not replace it, and a value changed by client script survives partial postbacks while
    ''' still being posted with the form.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlhidSlidePanelSatus() As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlInputHidden = New Global.System.Web.UI.HtmlControls.HtmlInputHidden()
        hidSlidePanelSatus = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidSlidePanelSatus"
        ctrl.Value = "0"
        Return ctrl
    End Function

    ''' <summary>
    ''' Creates the DietBooking form and all of its content. ScriptManager1 is appended before
    ''' UpdatePanel1, which matches the requirement that a ScriptManager be present on the page for
    ''' the panel's partial rendering.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlDietBooking() As Global.System.Web.UI.HtmlControls.HtmlForm
        Dim ctrl As Global.System.Web.UI.HtmlControls.HtmlForm = New Global.System.Web.UI.HtmlControls.HtmlForm()
        DietBooking = ctrl
        ctrl.ID = "DietBooking"
        Dim ctlDivLoadMessage As Global.System.Web.UI.UpdateProgress
        Dim ctlHdnMaximized, ctlHdnStopped As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctlScriptManager1 As Global.System.Web.UI.ScriptManager
        Dim ctlDivRightCloseButton As Global.System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctlHdnBystanderDietNPO As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim ctlUpdatePanel1 As Global.System.Web.UI.UpdatePanel
        Dim ctlHidSlidePanelSatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
        Dim parser As IParserAccessor = ctrl
        ' Opens SummaryDiv, a fixed 500px-high wrapper around the whole booking UI. It is closed
        ' by the literal written after UpdatePanel1.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""SummaryDiv"" style=""width: 100%; height: 500px; box-sizing: border-box; padding: 1px;margin-top:30px;"">" & vbCrLf & "             "))
        ctlDivLoadMessage = __BuildControldivLoadMessage()
        parser.AddParsedSubObject(ctlDivLoadMessage)
        ' divMessage and divErrorMessage are plain markup without server controls, so only client
        ' script can put messages into them. Both sit outside the panel, so their content is not
        ' cleared by async refreshes.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             <div id=""divMessage"" class=""divNormalMessage"" style=""display: none;"">" & vbCrLf & "        </div>" & vbCrLf & "            <div id=""divErrorMessage"">" & vbCrLf & "            </div>" & vbCrLf & "            "))
        ctlHdnMaximized = __BuildControlhdnMaximized()
        parser.AddParsedSubObject(ctlHdnMaximized)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        ctlHdnStopped = __BuildControlhdnstopped()
        parser.AddParsedSubObject(ctlHdnStopped)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        ctlScriptManager1 = __BuildControlScriptManager1()
        parser.AddParsedSubObject(ctlScriptManager1)
        ' hdnPageType is a plain input with an id but no name attribute. Browsers do not submit
        ' nameless inputs, so its value is available only to client script and never reaches the
        ' server.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <input type=""hidden"" id=""hdnPageType"" />" & vbCrLf & "            "))
        ctlDivRightCloseButton = __BuildControlDivRightCloseButton()
        parser.AddParsedSubObject(ctlDivRightCloseButton)
        ' Writes the DIET BOOKING title and a hidden overlay div with jQuery UI overlay classes,
        ' which script can show to block the page behind a dialog.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""TitleDisplay"">" & vbCrLf & "                DIET BOOKING" & vbCrLf & "            </div>" & vbCrLf & "                <div id=""divOverlaymsg"" class=""ui-widget-overlay ui-front"" style=""display: none;""></div>" & vbCrLf & "            "))
        ctlHdnBystanderDietNPO = __BuildControlhdnBystanderDietNPO()
        parser.AddParsedSubObject(ctlHdnBystanderDietNPO)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        ctlUpdatePanel1 = __BuildControlUpdatePanel1()
        parser.AddParsedSubObject(ctlUpdatePanel1)
        ' divconfirmation starts hidden and lies outside UpdatePanel1, so a confirmation dialog
        ' built from it is not destroyed by a partial refresh.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""divconfirmation"" title=""Confirmation"" style=""width: 20%; text-align: center; padding-top: 6%; padding-bottom: 2%; font-size: 12px; font-weight: bold; margin-top: 9px; display: none;"">" & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "        "))
        ctlHidSlidePanelSatus = __BuildControlhidSlidePanelSatus()
        parser.AddParsedSubObject(ctlHidSlidePanelSatus)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the whole page. Event validation is turned off before any control exists, so
    ''' postbacks may carry values or events that were not registered at render time, such as
    ''' options added by client script, without being rejected.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As ns_dietbooking_aspx)
        __ctrl.EnableEventValidation = False
        ' Runs culture initialization before the tree is built, so any controls that format text
        ' on creation already see the request's culture.
        InitializeCulture()
        Dim ctlHead As Global.System.Web.UI.HtmlControls.HtmlHead
        Dim ctlForm As Global.System.Web.UI.HtmlControls.HtmlForm
        Dim parser As IParserAccessor = __ctrl
        ' Writes the XHTML 1.0 Transitional doctype and the html element. The head, body and form
        ' are appended after it in that order, and the final literal closes body and html.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        ctlHead = __BuildControl__control2()
        parser.AddParsedSubObject(ctlHead)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        ctlForm = __BuildControlDietBooking()
        parser.AddParsedSubObject(ctlForm)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' The order of steps matters here. The string resource pointer must be set before
    ''' __BuildControlTree, because every CreateResourceBasedLiteralControl call reads from it by
    ''' offset. File dependencies are registered once the tree exists.
    ''' </summary>
    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation for this request, so form, query string and cookie values
        ' are checked for markup-like input when page code first reads them.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed hash that ASP.NET uses to identify this page type when checking posted view
    ''' state.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -2049626661
    End Function

    ''' <summary>
    ''' Delegates to the base handler, which runs the page lifecycle. That lifecycle calls
    ''' FrameworkInitialize, so the control tree is rebuilt for every request.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
