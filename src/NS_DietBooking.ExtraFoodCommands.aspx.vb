' Handles the commands raised from the extra-diet repeater on the diet booking page: adding or
' updating a row from the footer inputs, loading a row into the footer for editing, marking a row
' cancelled, and clearing the footer. The list has no server-side store here; each command that
' changes it rebuilds a DataTable from the hidden fields inside every repeater item, changes that
' table, and binds it back. Editing is a two-step exchange: EditRow copies a row into the footer
' and puts its ItemSlno in hidFooterItemNo, and the next AddRow sees that number and updates the
' row instead of adding one. Every command path sends client scripts that reset the repeater
' inputs, the accordion and the date pickers.
#Region "Imports"
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

#End Region


Partial Class NS_DietBooking
    Inherits System.Web.UI.Page

#Region "ExtraDiet_RowCommand"

    ''' <summary>
    ''' One handler serves all four command names, chosen by e.CommandName. The footer is reached
    ''' each time as Controls(Count - 1).Controls(0), the first child of the repeater's last
    ''' control, and FindControl is called from there.
    ''' </summary>
    Protected Sub RptrExtraDietList_ItemCommand(source As Object, e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptrExtraDietList.ItemCommand
        Dim GF As New GenFunction
        RunScript("$('#div_stopDietBook').hide();", True)
        ' Columns added by name only are String columns, so every value copied from a hidden field
        ' stays text, and the Select filters below compare text, not numbers.
        Dim dtExtraDietList As New DataTable
        ' intslno renumbers the rows 1, 2, 3 in display order on each rebuild, while
        ' intReapeatSlno tracks the ItemSlno values that identify the rows across postbacks.
        Dim intslno As Integer = 0
        Dim intReapeatSlno As Integer = 0
        Dim ObjBkng As New InPatDietBookingBLL

        Dim dtrow As DataRow

        GF.RunScript(Me, "ResetDatePickers();", False)
        RunScript("DispNpo();", False)
        RunScript("NPOStatus();", False)
        dtExtraDietList.Columns.Add("slno")
        dtExtraDietList.Columns.Add("ItemSlno")
        dtExtraDietList.Columns.Add("DbSerialNo")
        dtExtraDietList.Columns.Add("PersonType")
        dtExtraDietList.Columns.Add("ItemName")
        dtExtraDietList.Columns.Add("ItemCode")
        dtExtraDietList.Columns.Add("Qty")
        dtExtraDietList.Columns.Add("Suplytime")
        dtExtraDietList.Columns.Add("SuplyCode")
        dtExtraDietList.Columns.Add("charge")
        dtExtraDietList.Columns.Add("ItemCancel")
        dtExtraDietList.Columns.Add("DietOrder")
        dtExtraDietList.Columns.Add("ChangeTodays")
        dtExtraDietList.Columns.Add("DietIfBilled")
        dtExtraDietList.Columns.Add("ItemRemarks")
        ' AccordionState is set here, before each validation exit and again at the end, so every
        ' outcome of the command posts back the same value.
        AccordionState.Value = 2
        Select Case e.CommandName
            Case "AddRow"
                RunScript("NPOStatus();", False)
                Dim FooterCtrl As Control = RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0)
                ' The checks run in a fixed order: supply time, then item, then quantity. The
                ' first one that fails shows a warning, resets the footer controls, focuses the
                ' empty field and leaves the list untouched.
                If CType(FooterCtrl.FindControl("hidFooterSupplyTimeCode"), HtmlInputHidden).Value = "" Then
                    GF.RunScript(Me, "ShowError('Warning','Supply Time cannot be blank');", False)
                    GF.RunScript(Me, "ExtraDietRepeaterControlReset();", False)
                    GF.RunScript(Me, "ResetDatePickers();", True)

                    AccordionState.Value = 2
                    CType(FooterCtrl.FindControl("txt_FootersupplyTime"), HtmlInputText).Focus()
                    Exit Sub
                End If
                If CType(FooterCtrl.FindControl("hidFooteritemCode"), HtmlInputHidden).Value = "" Then
                    GF.RunScript(Me, "ShowError('Warning','Item Type cannot be blank');", False)
                    GF.RunScript(Me, "ExtraDietRepeaterControlReset();", False)
                    GF.RunScript(Me, "ResetDatePickers();", True)
                    AccordionState.Value = 2
                    CType(FooterCtrl.FindControl("txt_Item"), HtmlInputText).Focus()
                    Exit Sub
                End If
                ' Length = 0 catches a blank box; the Val test below handles text that is present
                ' but zero or not numeric.
                If CType(FooterCtrl.FindControl("txt_qty"), HtmlInputText).Value.Length = 0 Then
                    GF.RunScript(Me, "ShowError('Warning','Qty cannot be blank');", False)
                    CType(FooterCtrl.FindControl("txt_qty"), HtmlInputText).Focus()
                    GF.RunScript(Me, "ExtraDietRepeaterControlReset();", False)
                    AccordionState.Value = 2
                    GF.RunScript(Me, "ResetDatePickers();", True)
                    Exit Sub
                Else
                    ' Val reads the number the text starts with, so "0", "00", "0.0" and text that
                    ' is not a number are all refused.
                    If Val(CType(FooterCtrl.FindControl("txt_qty"), HtmlInputText).Value) = 0 Then
                        GF.RunScript(Me, "ShowError('Warning','Qty cannot be zero');", False)
                        CType(FooterCtrl.FindControl("txt_qty"), HtmlInputText).Focus()
                        GF.RunScript(Me, "ExtraDietRepeaterControlReset();", False)

                        GF.RunScript(Me, "ResetDatePickers();", True)
                        Exit Sub
                    End If
                End If
                FooterCtrl = Nothing
                With RptrExtraDietList
                    dtExtraDietList.Clear()
                    ' Each repeater item is turned back into a table row from its hidden fields,
                    ' in the order shown on the page.
                    For i As Integer = 0 To RptrExtraDietList.Items.Count - 1
                        dtrow = dtExtraDietList.NewRow()
                        intslno = intslno + 1
                        dtrow("slno") = intslno
                        dtrow("ItemSlno") = CType(.Items(i).FindControl("hidExtraItemSlno"), HtmlInputHidden).Value
                        dtrow("DbSerialNo") = CType(.Items(i).FindControl("hidExtraDbSerialNo"), HtmlInputHidden).Value
                        dtrow("PersonType") = CType(.Items(i).FindControl("hidExtraPersonType"), HtmlInputHidden).Value
                        dtrow("ItemName") = CType(.Items(i).FindControl("hidExtraItemName"), HtmlInputHidden).Value
                        dtrow("ItemCode") = CType(.Items(i).FindControl("hidExtraItemCode"), HtmlInputHidden).Value
                        dtrow("Qty") = CType(.Items(i).FindControl("hidExtraQty"), HtmlInputHidden).Value
                        dtrow("Suplytime") = CType(.Items(i).FindControl("hidExtraSuplytime"), HtmlInputHidden).Value
                        dtrow("SuplyCode") = CType(.Items(i).FindControl("hidExtraSuplyCode"), HtmlInputHidden).Value
                        dtrow("charge") = CType(.Items(i).FindControl("hidExtraCharge"), HtmlInputHidden).Value
                        dtrow("ItemCancel") = CType(.Items(i).FindControl("hidExtraCancel"), HtmlInputHidden).Value
                        dtrow("DietOrder") = CType(.Items(i).FindControl("hdndietOrder"), HtmlInputHidden).Value
                        dtrow("ChangeTodays") = CType(.Items(i).FindControl("hidExtraDietAddToday"), HtmlInputHidden).Value
                        dtrow("DietIfBilled") = CType(.Items(i).FindControl("hdnBilled"), HtmlInputHidden).Value
                        dtrow("ItemRemarks") = CType(.Items(i).FindControl("hdnItemRmrks"), HtmlInputHidden).Value
                        ' CInt needs every row's ItemSlno to be numeric text; a blank or
                        ' non-numeric value makes it throw before any change is made.
                        intReapeatSlno = Math.Max(intReapeatSlno, CInt(dtrow("ItemSlno")))
                        dtExtraDietList.Rows.Add(dtrow)
                    Next
                End With
                ' Clone copies only the columns. dtTmp gets every row except the one whose
                ' ItemSlno matches the footer, so that an edited row is not counted as a duplicate
                ' of itself.
                Dim dtTmp As DataTable = dtExtraDietList.Clone
                Dim objFooterCtrl As Control = RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0)
                For Each Row As DataRow In dtExtraDietList.Rows
                    ' When the footer holds a new entry, hidFooterItemNo is blank after ClearTxt,
                    ' so no ItemSlno matches and every row is copied into dtTmp.
                    If Row("ItemSlno") <> CType(objFooterCtrl.FindControl("hidFooterItemNo"), HtmlInputHidden).Value Then
                        dtTmp.ImportRow(Row)
                    End If
                Next

                ' A non-zero count means the footer holds a row that is already in the list, so
                ' this is an edit. Editing item 3 matches the row with ItemSlno 3; a fresh entry
                ' with a blank number matches nothing and takes the Else branch.
                If dtExtraDietList.Select("ItemSlno='" & CType(objFooterCtrl.FindControl("hidFooterItemNo"), HtmlInputHidden).Value & "'").Count Then
                    ' A duplicate is another row with the same person type, item code and supply
                    ' code that is not cancelled. Rows marked 'C' by DeleteRow never block, so a
                    ' cancelled item can be entered again.
                    If dtTmp.Select("PersonType='" & CType(objFooterCtrl.FindControl("hdnFooterExtraPatType"), HtmlInputHidden).Value & "' AND ItemCode='" & CType(objFooterCtrl.FindControl("hidFooteritemCode"), HtmlInputHidden).Value & "' AND SuplyCode='" & CType(objFooterCtrl.FindControl("hidFooterSupplyTimeCode"), HtmlInputHidden).Value & "' AND ItemCancel <> 'C' ").Count = 0 Then
                        ' dtrow now refers to the row inside dtExtraDietList, so the footer values
                        ' assigned further down change that row in place. Its state is Added, not
                        ' Detached.
                        dtrow = dtExtraDietList.Select("ItemSlno='" & CType(objFooterCtrl.FindControl("hidFooterItemNo"), HtmlInputHidden).Value & "'").FirstOrDefault
                    Else
                        GF.RunScript(Me, "ShowError('Warning','Item already added');", False)
                        CType(objFooterCtrl.FindControl("OptExtra_PersonType"), HtmlSelect).Focus()

                        GF.RunScript(Me, "ExtraDietRepeaterControlReset();", False)

                        Exit Sub
                    End If
                Else
                    ' For a new entry the duplicate test runs over the whole list, since there is
                    ' no row of its own to leave out.
                    If dtExtraDietList.Select("PersonType='" & CType(objFooterCtrl.FindControl("hdnFooterExtraPatType"), HtmlInputHidden).Value & "' AND ItemCode='" & CType(objFooterCtrl.FindControl("hidFooteritemCode"), HtmlInputHidden).Value & "' AND SuplyCode='" & CType(objFooterCtrl.FindControl("hidFooterSupplyTimeCode"), HtmlInputHidden).Value & "' AND ItemCancel <> 'C' ").Count = 0 Then
                        ' NewRow builds a row with the table's columns that is not yet in the
                        ' table; it stays Detached until it is added after the date checks.
                        dtrow = dtExtraDietList.NewRow
                        intslno = intslno + 1
                        ' Column lookup by name ignores case when only one column matches, so
                        ' "slNo" fills the slno column; the value n + 1 puts the new row last.
                        dtrow("slNo") = intslno
                        ' intReapeatSlno holds the largest ItemSlno read above, whatever the row
                        ' order. With rows 2, 5 and 1 the new row gets 6, and with an empty list
                        ' it gets 1.
                        dtrow("ItemSlno") = intReapeatSlno + 1
                    Else
                        GF.RunScript(Me, "ShowError('Warning','Item already added');", False)
                        CType(objFooterCtrl.FindControl("OptExtra_PersonType"), HtmlSelect).Focus()
                        GF.RunScript(Me, "ExtraDietRepeaterControlReset();", False)

                        Exit Sub
                    End If

                End If

                Dim dtdb As New DataTable
                Dim ObjIpBook As New InPatDietBookingBLL
                Dim ObjdietBookDto As New InPatDietBookingDto
                Dim PersonType As String
                ' The person type is read from the footer select and passed with the DTO to the
                ' booked-summary lookup.
                PersonType = CType(objFooterCtrl.FindControl("OptExtra_PersonType"), HtmlSelect).Value

                ' In page state "I" the DTO gets a blank booking number. In state "E" it takes
                ' hdnEditSlNo, or the DbSerialNo of the first listed row, or blank when the list
                ' is empty. Any other state leaves the property at the DTO's own default.
                If hdnPageState.Value = "I" Then
                    ObjdietBookDto.DietBookSlNo = ""
                ElseIf hdnPageState.Value = "E" Then
                    If hdnEditSlNo.Value <> "" Then
                        ObjdietBookDto.DietBookSlNo = hdnEditSlNo.Value
                    Else
                        If RptrExtraDietList.Items.Count > 0 Then
                            ObjdietBookDto.DietBookSlNo = CType(RptrExtraDietList.Items(0).FindControl("hidExtraDbSerialNo"), HtmlInputHidden).Value
                        Else
                            ObjdietBookDto.DietBookSlNo = ""
                        End If
                    End If
                End If

                ' Request(...) looks the key up in the query string, form, cookies and server
                ' variables. The last branch reads IpNo from the query string only and calls
                ' ToString on it, so that path needs IpNo in the URL.
                If Request("pt_no") <> "" And Request("IpNo") <> "" Then
                    ObjdietBookDto.InPatNo = Request("IpNo").ToString
                Else
                    If Request("CallFrom") = "DTDietbooking" Then
                        ObjdietBookDto.InPatNo = hdnipno.Value
                    Else
                        ObjdietBookDto.InPatNo = Request.QueryString("IpNo").ToString
                    End If
                End If

                'check time
                dtdb = ObjIpBook.getDietBookedSummary(ObjdietBookDto, PersonType)

                Dim DBookFromDate As Date
                Dim DBookTODate As Date
                Dim NewBookFromDate As Date
                Dim NewBookToDate As Date

                ' The clash check runs only when the booked summary returns rows. With none, the
                ' add goes ahead without any date check, but a change of plan is refused.
                If dtdb.Rows.Count > 0 Or Sel_DietSetting.Value = "CP" Then
                    ' A change of plan books a single day, so the same CP date fills both the new
                    ' from date and the new to date.
                    If Sel_DietSetting.Value = "CP" Then
                        ' The parse results are not checked. A value that does not match
                        ' dd/MM/yyyy leaves the date at DateTime.MinValue, and that value takes
                        ' part in the comparison below as it is.
                        Date.TryParseExact(txt_CPDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, NewBookFromDate)
                        Date.TryParseExact(txt_CPDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, NewBookToDate)
                    Else
                        Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, NewBookFromDate)
                        Date.TryParseExact(txt_toDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, NewBookToDate)

                    End If
                    If dtdb.Rows.Count > 0 Then
                        For Each row As DataRow In dtdb.Rows
                            DBookFromDate = row("BookedFromDate")
                            DBookTODate = row("BookedToDate")
                            ' Only exact equality of the from dates or of the to dates counts as a
                            ' clash. With a booking from 01/05 to 10/05, a new period from 03/05
                            ' to 08/05 passes, while one from 01/05 to 20/05 is refused. Date
                            ' equality includes the time part, so a stored value carrying a time
                            ' never equals a parsed date.
                            If NewBookFromDate = DBookFromDate Or NewBookToDate = DBookTODate Then
                                'FROM OR TO DATE EXACTLY SAME
                                GF.RunScript(Me, "ShowError('Warning','Diet already scheduled on selected period.');", False)
                                GF.RunScript(Me, "DispNpo();", False)
                                Exit Sub
                            End If
                        Next
                    Else
                        ' With no booked rows the check is reached only for a change of plan,
                        ' which needs an existing schedule to change.
                        If Sel_DietSetting.Value = "CP" Then
                            GF.RunScript(Me, "ShowError('Warning','Cannot change plan because diet is not scheduled.');", False)
                            GF.RunScript(Me, "DispNpo();", False)
                            Exit Sub
                        End If
                    End If
                End If
                ' The footer values are copied into dtrow whether it is an existing row found for
                ' an edit or a new row made above.
                dtrow("DbSerialNo") = CType(objFooterCtrl.FindControl("hidExtraDBSerialNo"), HtmlInputHidden).Value
                ' The row's person type comes from the select, while the duplicate filters above
                ' used the hdnFooterExtraPatType hidden field. EditRow fills both from the same
                ' value.
                dtrow("PersonType") = CType(objFooterCtrl.FindControl("OptExtra_PersonType"), HtmlSelect).Value
                dtrow("ItemName") = CType(objFooterCtrl.FindControl("txt_Item"), HtmlInputText).Value
                dtrow("ItemCode") = CType(objFooterCtrl.FindControl("hidFooteritemCode"), HtmlInputHidden).Value
                dtrow("Qty") = CType(objFooterCtrl.FindControl("txt_qty"), HtmlInputText).Value
                dtrow("Suplytime") = CType(objFooterCtrl.FindControl("txt_FootersupplyTime"), HtmlInputText).Value
                dtrow("SuplyCode") = CType(objFooterCtrl.FindControl("hidFooterSupplyTimeCode"), HtmlInputHidden).Value
                ' The charge flag is taken from the hidden field, not from the checkbox. EditRow
                ' sets both, keeping the hidden field at the row's raw value.
                dtrow("charge") = CType(objFooterCtrl.FindControl("hdnExtraChargable"), HtmlInputHidden).Value
                ' The cancel flag carries whatever the footer holds: "I" after ClearTxt, or the
                ' row's own value after EditRow, so editing a cancelled row keeps it cancelled.
                dtrow("ItemCancel") = CType(objFooterCtrl.FindControl("hidExtraServiceCancel"), HtmlInputHidden).Value
                dtrow("DietOrder") = CType(objFooterCtrl.FindControl("hidFooterDietOrder"), HtmlInputHidden).Value
                dtrow("ChangeTodays") = CType(objFooterCtrl.FindControl("hidExtraFooterAddToday"), HtmlInputHidden).Value
                dtrow("DietIfBilled") = CType(objFooterCtrl.FindControl("hidExtraFooterBilled"), HtmlInputHidden).Value
                ' The group check runs only when all three hold: the add-today flag is "Y", the
                ' setting is a change of plan, and the request's DietGroup is "Y". A True result
                ' ends the command before any bind, so the repeater keeps its earlier contents,
                ' even for an edited row whose table copy was already changed.
                If dtrow("ChangeTodays") = "Y" And Sel_DietSetting.Value = "CP" And Request("DietGroup") = "Y" Then
                    If ObjBkng.Getdietexist("", CStr(dtrow("ItemCode")), CStr(dtrow("SuplyCode")), hdndietgroup.Value, hdnipno.Value) = True Then
                        GF.RunScript(Me, "ShowError('Warning','Diet type already added');", False)
                        Exit Sub
                    End If
                End If
                ' A new row has already passed the duplicate filter earlier, so it is added here. An
                ' edited row is already in the table and must not be added a second time.
                If dtrow.RowState = DataRowState.Detached Then
                    dtExtraDietList.Rows.Add(dtrow)
                End If
                ' The remarks are set after the row may have been added, which still works because
                ' dtrow refers to the row in the table. The text is trimmed.
                dtrow("ItemRemarks") = CType(objFooterCtrl.FindControl("txtItemRmrks"), HtmlInputText).Value.Trim
                objFooterCtrl = Nothing
                ' AcceptChanges marks every row Unchanged before the table becomes the repeater's
                ' data source.
                dtExtraDietList.AcceptChanges()
                RptrExtraDietList.DataSource = dtExtraDietList
                RptrExtraDietList.DataBind()
                ' DataBind recreates the footer, so the footer is fetched again here instead of
                ' using objFooterCtrl. The add-today button is shown only for a change of
                ' plan, and it has to be set again after every bind.
                RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("OptExtra_PersonType").Focus()
                If Sel_DietSetting.Value = "CP" Then
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = True
                Else
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = False
                End If
                RunScript("NPOStatus();", False)
                ' After a successful add or edit the footer values sent back with this postback
                ' still hold the entered item. The reset scripts sent at the end clear the
                ' controls on the client.
                GF.RunScript(Me, "ResetDatePickers();", True)
            Case "EditRow" 'use footer control for updating the content in main header for edit
                With RptrExtraDietList
                    dtExtraDietList.Clear()
                    For i As Integer = 0 To RptrExtraDietList.Items.Count - 1
                        ' Only the item whose ItemSlno equals the command argument is copied into
                        ' the footer. No rows are added to the table and no bind follows, so the
                        ' list itself stays as posted.
                        If e.CommandArgument = CType(.Items(i).FindControl("hidExtraItemSlno"), HtmlInputHidden).Value Then
                            'load in to footer
                            Dim ObjCtrlInstance As Control = RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0)
                            ' Setting hidFooterItemNo to the row's number is what makes the next
                            ' AddRow take the edit branch and update this row.
                            CType(ObjCtrlInstance.FindControl("hidFooterItemNo"), HtmlInputHidden).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraItemSlno"), HtmlInputHidden).Value
                            CType(ObjCtrlInstance.FindControl("hidExtraDBSerialNo"), HtmlInputHidden).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraDbSerialNo"), HtmlInputHidden).Value
                            ' Both the select and the footer's hidden person type get the row's
                            ' value, since AddRow reads the select for the row and the hidden
                            ' field for the duplicate filter.
                            CType(ObjCtrlInstance.FindControl("OptExtra_PersonType"), HtmlSelect).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraPersonType"), HtmlInputHidden).Value
                            'IF FALL ON FOOTER'S HIDDEN FIELD IT WILL NOT WORK NEXT TIME AFTER BOOKING SEVER TIME INSERT
                            CType(ObjCtrlInstance.FindControl("hdnFooterExtraPatType"), HtmlInputHidden).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraPersonType"), HtmlInputHidden).Value
                            CType(ObjCtrlInstance.FindControl("txt_Item"), HtmlInputText).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraItemName"), HtmlInputHidden).Value
                            CType(ObjCtrlInstance.FindControl("hidFooteritemCode"), HtmlInputHidden).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraItemCode"), HtmlInputHidden).Value
                            CType(ObjCtrlInstance.FindControl("txt_qty"), HtmlInputText).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraQty"), HtmlInputHidden).Value
                            CType(ObjCtrlInstance.FindControl("txt_FootersupplyTime"), HtmlInputText).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraSuplytime"), HtmlInputHidden).Value
                            CType(ObjCtrlInstance.FindControl("hidFooterSupplyTimeCode"), HtmlInputHidden).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraSuplyCode"), HtmlInputHidden).Value

                            ' Only "Y" checks the chargeable box; any other value, blank included,
                            ' leaves it unchecked.
                            If CType(RptrExtraDietList.Items(i).FindControl("hidExtraCharge"), HtmlInputHidden).Value = "Y" Then
                                CType(ObjCtrlInstance.FindControl("chk_chargeable"), HtmlInputCheckBox).Checked = True
                            Else
                                CType(ObjCtrlInstance.FindControl("chk_chargeable"), HtmlInputCheckBox).Checked = False
                            End If
                            CType(ObjCtrlInstance.FindControl("hdnExtraChargable"), HtmlInputHidden).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraCharge"), HtmlInputHidden).Value

                            'for avoid deleted dietinventory data for reinsert
                            CType(ObjCtrlInstance.FindControl("hidExtraServiceCancel"), HtmlInputHidden).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraCancel"), HtmlInputHidden).Value

                            ' The add-today flag drives the button image: add_today.png for "Y",
                            ' today.png for anything else.
                            CType(ObjCtrlInstance.FindControl("hidFooterDietOrder"), HtmlInputHidden).Value = CType(RptrExtraDietList.Items(i).FindControl("hdndietOrder"), HtmlInputHidden).Value
                            CType(ObjCtrlInstance.FindControl("hidExtraFooterAddToday"), HtmlInputHidden).Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraDietAddToday"), HtmlInputHidden).Value
                            Dim btndietTime As ImageButton = CType(ObjCtrlInstance.FindControl("btnAddExtraDiet"), ImageButton)
                            If CType(RptrExtraDietList.Items(i).FindControl("hidExtraDietAddToday"), HtmlInputHidden).Value = "Y" Then
                                btndietTime.ImageUrl = "../Img/add_today.png"
                            Else
                                btndietTime.ImageUrl = "../Img/today.png"
                            End If
                            ' hdnslnoextraitem is a page-level hidden field, outside the repeater,
                            ' holding the DbSerialNo of the row now loaded into the footer.
                            hdnslnoextraitem.Value = CType(RptrExtraDietList.Items(i).FindControl("hidExtraDbSerialNo"), HtmlInputHidden).Value
                            CType(ObjCtrlInstance.FindControl("txtItemRmrks"), HtmlInputText).Value = CType(RptrExtraDietList.Items(i).FindControl("hdnItemRmrks"), HtmlInputHidden).Value
                            ObjCtrlInstance = Nothing
                        End If
                    Next
                End With
                ' The add-today button is shown only for a change of plan. This is set after every
                ' command, following the same rule as AddRow.
                If Sel_DietSetting.Value = "CP" Then
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = True
                Else
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = False
                End If
                RunScript("NPOStatus();", False)
            Case "DeleteRow"
                With RptrExtraDietList

                    dtExtraDietList.Clear()

                    ' The list is rebuilt from the hidden fields exactly as in AddRow, so the bind
                    ' below keeps every row and its order.
                    For i As Integer = 0 To RptrExtraDietList.Items.Count - 1
                        dtrow = dtExtraDietList.NewRow()
                        intslno = intslno + 1
                        dtrow("slno") = intslno

                        dtrow("ItemSlno") = CType(.Items(i).FindControl("hidExtraItemSlno"), HtmlInputHidden).Value

                        dtrow("DbSerialNo") = CType(.Items(i).FindControl("hidExtraDbSerialNo"), HtmlInputHidden).Value
                        dtrow("PersonType") = CType(.Items(i).FindControl("hidExtraPersonType"), HtmlInputHidden).Value
                        dtrow("ItemName") = CType(.Items(i).FindControl("hidExtraItemName"), HtmlInputHidden).Value
                        dtrow("ItemCode") = CType(.Items(i).FindControl("hidExtraItemCode"), HtmlInputHidden).Value
                        dtrow("Qty") = CType(.Items(i).FindControl("hidExtraQty"), HtmlInputHidden).Value
                        dtrow("Suplytime") = CType(.Items(i).FindControl("hidExtraSuplytime"), HtmlInputHidden).Value
                        dtrow("SuplyCode") = CType(.Items(i).FindControl("hidExtraSuplyCode"), HtmlInputHidden).Value
                        dtrow("charge") = CType(.Items(i).FindControl("hidExtraCharge"), HtmlInputHidden).Value
                        dtrow("ItemCancel") = CType(.Items(i).FindControl("hidExtraCancel"), HtmlInputHidden).Value
                        dtrow("DietOrder") = CType(.Items(i).FindControl("hdndietOrder"), HtmlInputHidden).Value
                        dtrow("ChangeTodays") = CType(.Items(i).FindControl("hidExtraDietAddToday"), HtmlInputHidden).Value
                        dtrow("DietIfBilled") = CType(.Items(i).FindControl("hdnBilled"), HtmlInputHidden).Value
                        dtrow("ItemRemarks") = CType(.Items(i).FindControl("hdnItemRmrks"), HtmlInputHidden).Value
                        intReapeatSlno = CInt(dtrow("ItemSlno"))
                        dtExtraDietList.Rows.Add(dtrow)

                    Next
                End With
                ' Deleting keeps the row and marks it 'C', which the duplicate filters in AddRow
                ' skip. The command argument must match an ItemSlno in the list; with no match
                ' FirstOrDefault gives Nothing and setting the flag fails.
                dtrow = dtExtraDietList.Select("ItemSlno='" & e.CommandArgument.ToString & "'").FirstOrDefault
                dtrow("ItemCancel") = "C"

                dtExtraDietList.AcceptChanges()
                RptrExtraDietList.DataSource = dtExtraDietList
                ' The rebind shows the cancelled row with its new flag; the other rows keep their
                ' values and are renumbered 1 to n.
                RptrExtraDietList.DataBind()
                If Sel_DietSetting.Value = "CP" Then
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = True
                Else
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = False
                End If
            Case "ClearTxt"
                ' ClearTxt puts the footer back into new-entry state. A blank hidFooterItemNo
                ' makes the next AddRow take the new-row branch, and the serial number, cancel
                ' flag and add-today flag get the fixed values "NIL", "I" and "N".
                Dim ObjFooterInstance As Control = RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0)
                CType(ObjFooterInstance.FindControl("hidFooterItemNo"), HtmlInputHidden).Value = ""
                CType(ObjFooterInstance.FindControl("hidExtraDBSerialNo"), HtmlInputHidden).Value = "NIL"
                CType(ObjFooterInstance.FindControl("txt_Item"), HtmlInputText).Value = ""
                CType(ObjFooterInstance.FindControl("hidFooteritemCode"), HtmlInputHidden).Value = ""
                CType(ObjFooterInstance.FindControl("txt_qty"), HtmlInputText).Value = ""
                CType(ObjFooterInstance.FindControl("txt_FootersupplyTime"), HtmlInputText).Value = ""
                CType(ObjFooterInstance.FindControl("hidFooterSupplyTimeCode"), HtmlInputHidden).Value = ""
                CType(ObjFooterInstance.FindControl("chk_chargeable"), HtmlInputCheckBox).Checked = False
                CType(ObjFooterInstance.FindControl("hdnExtraChargable"), HtmlInputHidden).Value = ""

                'for avoid deleted dietinventory data for next insert chk
                CType(ObjFooterInstance.FindControl("hidExtraServiceCancel"), HtmlInputHidden).Value = "I"
                CType(ObjFooterInstance.FindControl("hidExtraFooterAddToday"), HtmlInputHidden).Value = "N"
                Dim btndietTime As ImageButton = CType(ObjFooterInstance.FindControl("btnAddExtraDiet"), ImageButton)
                ' The image is reset to match the add-today flag of "N" set just above.
                btndietTime.ImageUrl = "../Img/today.png"
                CType(ObjFooterInstance.FindControl("txtItemRmrks"), HtmlInputText).Value = ""
                ObjFooterInstance = Nothing
                If Sel_DietSetting.Value = "CP" Then
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = True
                Else
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = False
                End If
        End Select
        ' This closing block runs only when the command finishes without an early exit. The
        ' validation exits send their own reset scripts instead, and the clash and group exits
        ' skip these scripts.
        GF.RunScript(Me, "ExtraDietRepeaterControlReset();", False)
        AccordionState.Value = 2
        GF.RunScript(Me, "DivAccordion();", False)
        ' Moves focus on the client to the element with this id, which matches the footer's
        ' person-type select.
        GF.RunScript(Me, "$('#RptrExtraDietList_OptExtra_PersonType').focus();", False)
        RunScript("$('#div_stopDietBook').hide();", True)
        GF.RunScript(Me, "ResetDatePickers();", True)
        ' Redraws and resets the date pickers and the table script after the postback, so the
        ' client widgets match the rebuilt repeater.
        RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", True)
    End Sub

#End Region

End Class
