' Handles the commands raised by the diet entry repeater on the inpatient diet booking page. These
' commands add or update a row from the footer inputs, load a row into the footer for editing,
' mark a row cancelled, or clear the footer. The grid's rows are not held on the server between
' requests: each command rebuilds a DataTable from the hidden inputs inside every repeater item,
' changes it and binds it back, so those hidden inputs carry the grid's state. Editing takes two
' steps: EditRow copies a row into the footer and records its id in hidFootItemSlno, and the next
' AddRow sees that id and updates the row instead of appending one. Before saving, AddRow checks
' the footer for blanks and duplicates and asks the booking business layer whether the chosen
' period clashes with an existing booking.
Imports System.Data
Imports System.Globalization
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls


Partial Class NS_DietBooking
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Dispatches on e.CommandName, and a name that matches no case only runs the closing scripts.
    ''' Each rejected input returns early without rebinding, so the repeater keeps the items it had
    ''' from the previous request and the message is shown through a queued client script.
    ''' </summary>
    Protected Sub RptrDietEntryTable_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptrDietEntryTable.ItemCommand
        Dim objGen As New GenFunction

        ' These scripts are queued before any branch, so they also run when a command is rejected
        ' and returns early, unlike the closing scripts at the end.
        RunScript("$('#div_stopDietBook').hide();", True)
        RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", True)
        RunScript("DispNpo();", False)

        Dim dtDietEntry As New System.Data.DataTable
        Dim drow As DataRow
        Dim i As Integer
        Dim slno As Integer = 0
        Dim ItemSlno As Integer = 0
        ' objbll serves only the diet-group existence check in AddRow; the booked-period lookup
        ' uses a separate instance created later.
        Dim objbll As New Cylaza.Mediware.CAS.Domain.InPatDietBookingBLL()

        objGen.RunScript(Me, "ResetDatePickers();", True)

        ' Columns are added without a type, so every value is held as a string, and ItemSlno is
        ' too. The Select filters below therefore quote their values, as in ItemSlno='3', and
        ' compare text rather than numbers.
        dtDietEntry.Columns.Add("slno")
        dtDietEntry.Columns.Add("ItemSlno")
        dtDietEntry.Columns.Add("DbSerialNo")
        dtDietEntry.Columns.Add("PersonType")
        dtDietEntry.Columns.Add("DietType")
        dtDietEntry.Columns.Add("DietCode")
        dtDietEntry.Columns.Add("SupplyTime")
        dtDietEntry.Columns.Add("SupplyCode")
        dtDietEntry.Columns.Add("ItemCancel")
        dtDietEntry.Columns.Add("DietOrder")
        dtDietEntry.Columns.Add("ChangeTodays")
        dtDietEntry.Columns.Add("DietIfBilled")
        dtDietEntry.Columns.Add("Qty")

        ' Set before branching so the value is 1 on every exit path, including the early returns.
        AccordionState.Value = 1
        RunScript("NPOStatus();", False)

        Select Case e.CommandName
            Case "AddRow"
                Dim objFootercontrol As System.Web.UI.Control
                Dim lngControlCounts As Long
                ' The footer is taken as the last child control of the repeater, after all data
                ' items, and its first child is searched for the footer inputs by id.
                lngControlCounts = RptrDietEntryTable.Controls.Count - 1
                objFootercontrol = RptrDietEntryTable.Controls(lngControlCounts).Controls(0)
                ' Checks run in the order person type, supply time, diet type, and only the first
                ' failure is reported. A hidden person type of "0" counts as nothing selected.
                If (DirectCast(objFootercontrol.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value = "0") Then
                    objGen.RunScript(Me, "ShowError('Warning','Person Type not selected');", False)
                    AccordionState.Value = 1
                    DirectCast(objFootercontrol.FindControl("OptDiet_PersonType"), HtmlSelect).Focus()
                    objGen.RunScript(Me, "dietRepeaterControlReset();", False)
                    Exit Sub
                ElseIf DirectCast(objFootercontrol.FindControl("hidFooterSupplyCode"), HtmlInputHidden).Value = "" Then
                    objGen.RunScript(Me, "ShowError('Warning','Supply Time cannot be blank');", False)
                    DirectCast(objFootercontrol.FindControl("Txt_SupplyTime"), HtmlInputText).Focus()
                    AccordionState.Value = 1
                    objGen.RunScript(Me, "dietRepeaterControlReset();", False)
                    Exit Sub
                ElseIf DirectCast(objFootercontrol.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value = "" Then
                    objGen.RunScript(Me, "ShowError('Warning','Diet Type cannot be blank');$('#RptrDietEntryTable_txt_DietType').focus();", False)
                    DirectCast(objFootercontrol.FindControl("txt_DietType"), HtmlInputText).Focus()
                    objGen.RunScript(Me, "dietRepeaterControlReset();", False)
                    AccordionState.Value = 1
                    Exit Sub
                End If
                objFootercontrol = Nothing

                ' Rebuilds the grid from the hidden inputs in each item. slno is renumbered 1..n
                ' in display order, while ItemSlno copies each row's stable id unchanged.
                With RptrDietEntryTable
                    dtDietEntry.Clear()
                    For i = 0 To RptrDietEntryTable.Items.Count - 1
                        drow = dtDietEntry.NewRow()
                        slno = slno + 1
                        drow("slno") = slno
                        drow("ItemSlno") = DirectCast(.Items(i).FindControl("hdndietLItemId"), HtmlInputHidden).Value
                        drow("DbSerialNo") = DirectCast(.Items(i).FindControl("hdndietLSerialNo"), HtmlInputHidden).Value
                        drow("PersonType") = DirectCast(.Items(i).FindControl("hdndietLPersonType"), HtmlInputHidden).Value
                        drow("DietType") = DirectCast(.Items(i).FindControl("hdndietLDietType"), HtmlInputHidden).Value
                        drow("DietCode") = DirectCast(.Items(i).FindControl("hdndietLDietCode"), HtmlInputHidden).Value
                        drow("SupplyTime") = DirectCast(.Items(i).FindControl("hdndietLSupplyTime"), HtmlInputHidden).Value
                        drow("SupplyCode") = DirectCast(.Items(i).FindControl("hdndietLSupplyCode"), HtmlInputHidden).Value
                        drow("DietOrder") = DirectCast(.Items(i).FindControl("hdndietOrder"), HtmlInputHidden).Value
                        drow("ItemCancel") = DirectCast(.Items(i).FindControl("hdndietLItemCancel"), HtmlInputHidden).Value
                        drow("ChangeTodays") = DirectCast(.Items(i).FindControl("hdnChangetodays"), HtmlInputHidden).Value
                        drow("DietIfBilled") = DirectCast(.Items(i).FindControl("hdnBilled"), HtmlInputHidden).Value
                        drow("Qty") = DirectCast(.Items(i).FindControl("hdnDietQty"), HtmlInputHidden).Value
                        ' After the loop, ItemSlno holds the largest row id, and a new row gets
                        ' that plus one: ids 2, 3, 1 (sorted by supply time) give 4, and an empty
                        ' grid gives 1. The conversion throws if the hidden value is not numeric.
                        ItemSlno = Math.Max(ItemSlno, CInt(drow("ItemSlno")))
                        dtDietEntry.Rows.Add(drow)
                    Next
                End With

                ' dtclone gets the same columns but no rows. The loop below fills it with every
                ' row except the one whose id sits in hidFootItemSlno, which is the row currently
                ' loaded for editing.
                Dim dtclone As DataTable
                dtclone = dtDietEntry.Clone

                Dim objFootercontrol2 As System.Web.UI.Control
                Dim lngControlCounts2 As Long
                lngControlCounts2 = RptrDietEntryTable.Controls.Count - 1
                objFootercontrol2 = RptrDietEntryTable.Controls(lngControlCounts2).Controls(0)

                For Each row As DataRow In dtDietEntry.Rows
                    If row.Item("ItemSlno") <> DirectCast(objFootercontrol2.FindControl("hidFootItemSlno"), HtmlInputHidden).Value Then
                        dtclone.ImportRow(row)
                    End If
                Next

                ' A footer id that matches an existing row means the footer holds a row loaded by
                ' EditRow, so this is an update; otherwise it is a new entry. After ClearTxt the
                ' id is blank and matches no row.
                If dtDietEntry.Select("ItemSlno='" & DirectCast(objFootercontrol2.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'").Count <> 0 Then

                    ' For an update the duplicate test runs against dtclone, so the row is not
                    ' reported as a duplicate of its own old values. Rows marked 'C' (cancelled)
                    ' never count. For example, moving row 2 from one supply time to another fails
                    ' only if a different live row already has the same person type, diet code and
                    ' new supply code.
                    If dtclone.Select("PersonType='" & DirectCast(objFootercontrol2.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value & "' AND DietCode='" & DirectCast(objFootercontrol2.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value & "' AND SupplyCode='" & DirectCast(objFootercontrol2.FindControl("hidFooterSupplyCode"), HtmlInputHidden).Value & "' AND ItemCancel <> 'C' ").Count = 0 Then

                        ' drow is the live row inside dtDietEntry, so the footer values assigned
                        ' further down change it in place.
                        drow = dtDietEntry.Select("ItemSlno='" & DirectCast(objFootercontrol2.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'").FirstOrDefault
                    Else
                        objGen.RunScript(Me, "ShowError('Warning','Diet schedule already added');", False)
                        DirectCast(objFootercontrol2.FindControl("OptDiet_PersonType"), HtmlSelect).Focus()
                        objGen.RunScript(Me, "dietRepeaterControlReset();", False)
                        Exit Sub
                    End If

                Else

                        ' A new row is tested against the whole table, since no row is being
                        ' replaced. Person type "B" skips the duplicate test, so that type may be
                        ' entered more than once with the same diet and supply time. VB's Or
                        ' evaluates both sides before deciding.
                        If dtDietEntry.Select("PersonType='" & DirectCast(objFootercontrol2.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value & "' AND DietCode='" & DirectCast(objFootercontrol2.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value & "' AND SupplyCode='" & DirectCast(objFootercontrol2.FindControl("hidFooterSupplyCode"), HtmlInputHidden).Value & "' AND ItemCancel <> 'C' ").Count = 0 Or DirectCast(objFootercontrol2.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value = "B" Then
                            drow = dtDietEntry.NewRow()
                            slno = slno + 1
                            drow("SlNo") = slno
                            ' The new row stays detached until it is appended below, after every
                            ' remaining check has passed, so a rejection leaves the table without
                            ' it.
                            drow("ItemSlno") = ItemSlno + 1

                        Else
                            objGen.RunScript(Me, "ShowError('Warning','Diet schedule already added');", False)
                            DirectCast(objFootercontrol2.FindControl("OptDiet_PersonType"), HtmlSelect).Focus()
                            objGen.RunScript(Me, "dietRepeaterControlReset();", False)
                            Exit Sub
                        End If

                End If

                Dim FromDateDt As DateTime
                Dim ToDateDt As DateTime
                Dim dtBooked As New DataTable
                Dim objIpDietBook As New Cylaza.Mediware.CAS.Domain.InPatDietBookingBLL()
                Dim CriteriaDto As New Cylaza.Mediware.CAS.Core.InPatDietBookingDto()
                Dim PersonType As String

                ' Read from the select itself; the same value is written to drow's PersonType
                ' further down.
                PersonType = DirectCast(objFootercontrol2.FindControl("OptDiet_PersonType"), HtmlSelect).Value

                ' DietBookSlNo picks the booking whose periods are looked up. It is empty for a
                ' new booking ("I"). For an edit ("E") it is the serial in hdnEditSlNo, else the
                ' serial on the first extra-diet row, else empty. Any other page state leaves the
                ' DTO's own default.
                If hdnPageState.Value = "I" Then
                    CriteriaDto.DietBookSlNo = ""
                ElseIf hdnPageState.Value = "E" Then
                    If hdnEditSlNo.Value <> "" Then
                        CriteriaDto.DietBookSlNo = hdnEditSlNo.Value
                    Else
                        If RptrExtraDietList.Items.Count > 0 Then
                            CriteriaDto.DietBookSlNo = DirectCast(RptrExtraDietList.Items(0).FindControl("hidExtraDbSerialNo"), HtmlInputHidden).Value
                        Else
                            CriteriaDto.DietBookSlNo = ""
                        End If
                    End If
                End If

                ' Request(...) searches the query string, form, cookies and server variables. The
                ' patient number comes from IpNo when both pt_no and IpNo are present, from the
                ' hidden hdnipno when the page is called from DTDietbooking, and otherwise from
                ' the query string's IpNo. VB's And evaluates both comparisons.
                If Request("pt_no") <> "" And Request("IpNo") <> "" Then
                    CriteriaDto.InPatNo = Request("IpNo").ToString()
                ElseIf Request("CallFrom") = "DTDietbooking" Then
                    CriteriaDto.InPatNo = hdnipno.Value
                Else
                    CriteriaDto.InPatNo = Request.QueryString("IpNo").ToString()
                End If

                ' Each returned row must carry BookedFromDate and BookedToDate, which the clash
                ' loop below reads.
                dtBooked = objIpDietBook.getDietBookedSummary(CriteriaDto, PersonType)

                ' With no booking, only a change of plan is checked: it needs a booking to change.
                If dtBooked.Rows.Count > 0 Or Sel_DietSetting.Value = "CP" Then
                    ' In change-of-plan mode ("CP") the same txt_CPDate value is parsed as both
                    ' ends of the period; otherwise the from and to fields are used. The return
                    ' value of TryParseExact is ignored, and on a failed parse the result is
                    ' DateTime.MinValue.
                    If Sel_DietSetting.Value = "CP" Then
                        Date.TryParseExact(txt_CPDate.Value, "dd/MM/yyyy", CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.AdjustToUniversal, FromDateDt)
                        Date.TryParseExact(txt_CPDate.Value, "dd/MM/yyyy", CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.AdjustToUniversal, ToDateDt)
                    Else
                        Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.AdjustToUniversal, FromDateDt)
                        Date.TryParseExact(txt_toDate.Value, "dd/MM/yyyy", CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.AdjustToUniversal, ToDateDt)
                    End If

                    Dim BookFromDate As Date
                    Dim BookToDate As Date
                    If dtBooked.Rows.Count > 0 Then
                        For Each row As DataRow In dtBooked.Rows
                            BookFromDate = row.Item("BookedFromDate")
                            BookToDate = row.Item("BookedToDate")

                            ' Only an equal start date or an equal end date counts as a clash. For
                            ' example, with a booking from day 1 to day 5, a request for day 3 to
                            ' day 5 is rejected because the end dates match, while day 2 to day 4
                            ' passes this test.
                            If FromDateDt = BookFromDate Or ToDateDt = BookToDate Then
                                objGen.RunScript(Me, "ShowError('Warning','Diet already scheduled on selected period.');", False)
                                objGen.RunScript(Me, "DispNpo();", False)
                                Exit Sub
                            End If

                        Next row
                    Else
                        If Sel_DietSetting.Value = "CP" Then
                            objGen.RunScript(Me, "ShowError('Warning','Cannot change plan because diet is not scheduled.');", False)
                            objGen.RunScript(Me, "DispNpo();", False)
                            Exit Sub
                        End If
                    End If
                End If

                ' Footer values are copied onto drow on both paths. For an update this overwrites
                ' the existing row's fields, but its slno and ItemSlno are kept.
                drow("DbSerialNo") = DirectCast(objFootercontrol2.FindControl("hidFooterSerialNo"), HtmlInputHidden).Value
                drow("PersonType") = DirectCast(objFootercontrol2.FindControl("OptDiet_PersonType"), HtmlSelect).Value
                drow("DietType") = DirectCast(objFootercontrol2.FindControl("txt_DietType"), HtmlInputText).Value
                drow("DietCode") = DirectCast(objFootercontrol2.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value
                drow("SupplyTime") = DirectCast(objFootercontrol2.FindControl("Txt_SupplyTime"), HtmlInputText).Value
                drow("SupplyCode") = DirectCast(objFootercontrol2.FindControl("hidFooterSupplyCode"), HtmlInputHidden).Value
                drow("ItemCancel") = DirectCast(objFootercontrol2.FindControl("hidFooterItemCancel"), HtmlInputHidden).Value
                drow("DietOrder") = DirectCast(objFootercontrol2.FindControl("hidFooterDietOrder"), HtmlInputHidden).Value

                ' The footer's database serial is also stored in hdnslnoitem, the same field that
                ' EditRow fills from the selected item.
                hdnslnoitem.Value = DirectCast(objFootercontrol2.FindControl("hidFooterSerialNo"), HtmlInputHidden).Value
                drow("ChangeTodays") = DirectCast(objFootercontrol2.FindControl("hidFooterAddToday"), HtmlInputHidden).Value

                drow("DietIfBilled") = DirectCast(objFootercontrol2.FindControl("hidFooterBilled"), HtmlInputHidden).Value
                drow("Qty") = DirectCast(objFootercontrol2.FindControl("txtItem_qty"), HtmlInputText).Value

                ' The diet-group existence check applies only when the row is a change for today
                ' ("Y"), the setting is a change of plan and the request carries DietGroup=Y. A
                ' match returns before binding, so any in-place edit to drow never reaches the
                ' page.
                If drow("ChangeTodays") = "Y" And Sel_DietSetting.Value = "CP" And Request("DietGroup") = "Y" Then
                    If objbll.Getdietexist(CStr(drow("DietCode")), "", CStr(drow("SupplyCode")), hdndietgroup.Value, hdnipno.Value) = True Then
                        objGen.RunScript(Me, "ShowError('Warning','Diet type already added');", False)
                        Exit Sub
                    End If
                End If

                ' A new row, which passed the duplicate test above, is appended. An edited row is
                ' already in the table and was updated in place, so it is not added a second time.
                If drow.RowState = DataRowState.Detached Then
                    dtDietEntry.Rows.Add(drow)
                End If
                objFootercontrol2 = Nothing

                ' AcceptChanges marks every row Unchanged before binding. The table serves only as
                ' a binding source and is rebuilt from the hidden inputs on the next command.
                dtDietEntry.AcceptChanges()
                ' Binding recreates the items and the footer, so the footer is looked up again by
                ' index below instead of through objFootercontrol2.
                RptrDietEntryTable.DataSource = dtDietEntry
                RptrDietEntryTable.DataBind()

                RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("OptDiet_PersonType").Focus()

                ' btnAddDiet is shown only in change-of-plan mode. Each branch repeats this toggle
                ' for the footer it leaves on the page.
                If Sel_DietSetting.Value = "CP" Then
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = True
                Else
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = False
                End If
                RunScript("NPOStatus();", False)
                RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
                RunScript(" dietRepeaterControlReset(); ExtraDietRepeaterControlReset();", False)

            ' Loads the item whose hidden id equals the command argument into the footer inputs
            ' and records that id in hidFootItemSlno, so the next AddRow updates that row instead
            ' of adding one. The grid is not rebound, so its items stay as they are.
            Case "EditRow"
                With RptrDietEntryTable
                    dtDietEntry.Clear()
                    For i = 0 To RptrDietEntryTable.Items.Count - 1
                        If e.CommandArgument = DirectCast(.Items(i).FindControl("hdndietLItemId"), HtmlInputHidden).Value Then
                            Dim objFootercontrol As System.Web.UI.Control
                            Dim lngControlCounts As Long
                            lngControlCounts = RptrDietEntryTable.Controls.Count - 1


                            objFootercontrol = RptrDietEntryTable.Controls(lngControlCounts).Controls(0)

                            ' The hidden person type is set along with the select, because AddRow
                            ' validates hdnFooterPersonType rather than the select.
                            DirectCast(objFootercontrol.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLItemId"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("hidFooterSerialNo"), HtmlInputHidden).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLSerialNo"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("OptDiet_PersonType"), HtmlSelect).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLPersonType"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLPersonType"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("txt_DietType"), HtmlInputText).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLDietType"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLDietCode"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("Txt_SupplyTime"), HtmlInputText).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLSupplyTime"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("hidFooterSupplyCode"), HtmlInputHidden).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLSupplyCode"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("hidFooterItemCancel"), HtmlInputHidden).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLItemCancel"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("hidFooterDietOrder"), HtmlInputHidden).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietOrder"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("hidFooterAddToday"), HtmlInputHidden).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdnChangetodays"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("hidFooterBilled"), HtmlInputHidden).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdnBilled"), HtmlInputHidden).Value
                            DirectCast(objFootercontrol.FindControl("txtItem_qty"), HtmlInputText).Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdnDietQty"), HtmlInputHidden).Value

                            ' The add button's image reflects whether the row is a change for
                            ' today ("Y"), the same flag that is copied into hidFooterAddToday
                            ' above.
                            Dim btn As ImageButton = objFootercontrol.FindControl("btnAddDiet")

                            If DirectCast(RptrDietEntryTable.Items(i).FindControl("hdnChangetodays"), HtmlInputHidden).Value = "Y" Then
                                btn.ImageUrl = "../Img/add_today.png"
                            Else
                                btn.ImageUrl = "../Img/today.png"
                            End If

                            hdnslnoitem.Value = DirectCast(RptrDietEntryTable.Items(i).FindControl("hdndietLSerialNo"), HtmlInputHidden).Value
                            objFootercontrol = Nothing
                        End If
                    Next
                End With

                If Sel_DietSetting.Value = "CP" Then
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = True
                Else
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = False
                End If
                RunScript("NPOStatus();", False)
                RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)

            ' Deletion is a soft delete: the row stays in the grid with ItemCancel set to "C".
            ' That value removes it from AddRow's duplicate tests, so the same schedule can be
            ' entered again. The table is rebuilt first because only the hidden inputs carry the
            ' rows.
            Case "DeleteRow"
                With RptrDietEntryTable
                    dtDietEntry.Clear()
                    For i = 0 To RptrDietEntryTable.Items.Count - 1
                        drow = dtDietEntry.NewRow()

                        slno = slno + 1
                        drow("slno") = slno
                        drow("ItemSlno") = DirectCast(.Items(i).FindControl("hdndietLItemId"), HtmlInputHidden).Value
                        drow("DbSerialNo") = DirectCast(.Items(i).FindControl("hdndietLSerialNo"), HtmlInputHidden).Value
                        drow("PersonType") = DirectCast(.Items(i).FindControl("hdndietLPersonType"), HtmlInputHidden).Value
                        drow("DietType") = DirectCast(.Items(i).FindControl("hdndietLDietType"), HtmlInputHidden).Value
                        drow("DietCode") = DirectCast(.Items(i).FindControl("hdndietLDietCode"), HtmlInputHidden).Value
                        drow("SupplyTime") = DirectCast(.Items(i).FindControl("hdndietLSupplyTime"), HtmlInputHidden).Value
                        drow("SupplyCode") = DirectCast(.Items(i).FindControl("hdndietLSupplyCode"), HtmlInputHidden).Value
                        drow("ItemCancel") = DirectCast(.Items(i).FindControl("hdndietLItemCancel"), HtmlInputHidden).Value
                        drow("DietOrder") = DirectCast(.Items(i).FindControl("hdndietOrder"), HtmlInputHidden).Value
                        drow("ChangeTodays") = DirectCast(.Items(i).FindControl("hdnChangetodays"), HtmlInputHidden).Value
                        drow("DietIfBilled") = DirectCast(.Items(i).FindControl("hdnBilled"), HtmlInputHidden).Value
                        drow("Qty") = DirectCast(.Items(i).FindControl("hdnDietQty"), HtmlInputHidden).Value
                        ItemSlno = drow("ItemSlno")
                        dtDietEntry.Rows.Add(drow)
                    Next
                End With
                ' The command argument is matched against ItemSlno as text, which is the same id
                ' EditRow compares against.
                drow = dtDietEntry.Select("ItemSlno='" & e.CommandArgument.ToString() & "'").FirstOrDefault
                ' The flag changes only this request's table. It reaches later commands through
                ' the item's hidden cancel input, rendered by the binding below.
                drow("ItemCancel") = "C"
                dtDietEntry.AcceptChanges()

                RptrDietEntryTable.DataSource = dtDietEntry
                RptrDietEntryTable.DataBind()

                If Sel_DietSetting.Value = "CP" Then
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = True
                Else
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = False
                End If
                objGen.RunScript(Me, "ResetDatePickers();", True)
                RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
                RunScript("DispNpo();", False)

            ' Resets the footer to a blank new entry. An empty hidFootItemSlno sends the next
            ' AddRow down the new-row path, the serial becomes "NIL" and the today flag becomes
            ' "N". Person type, diet order and the billed flag keep their current values.
            Case "ClearTxt"
                Dim objFootercontrol As System.Web.UI.Control
                Dim lngControlCounts As Long
                lngControlCounts = RptrDietEntryTable.Controls.Count - 1


                objFootercontrol = RptrDietEntryTable.Controls(lngControlCounts).Controls(0)

                DirectCast(objFootercontrol.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = ""
                DirectCast(objFootercontrol.FindControl("hidFooterSerialNo"), HtmlInputHidden).Value = "NIL"
                DirectCast(objFootercontrol.FindControl("txt_DietType"), HtmlInputText).Value = ""
                DirectCast(objFootercontrol.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value = ""
                DirectCast(objFootercontrol.FindControl("Txt_SupplyTime"), HtmlInputText).Value = ""
                DirectCast(objFootercontrol.FindControl("hidFooterSupplyCode"), HtmlInputHidden).Value = ""
                DirectCast(objFootercontrol.FindControl("hidFooterItemCancel"), HtmlInputHidden).Value = ""
                DirectCast(objFootercontrol.FindControl("hidFooterAddToday"), HtmlInputHidden).Value = "N"
                DirectCast(objFootercontrol.FindControl("txtItem_qty"), HtmlInputText).Value = ""
                objFootercontrol = Nothing

                If Sel_DietSetting.Value = "CP" Then
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = True
                Else
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = False
                End If

                RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
        End Select
        ' These closing scripts run after every command that did not return early. They are queued
        ' after the scripts added inside each branch.
        objGen.RunScript(Me, "dietRepeaterControlReset();", False)
        AccordionState.Value = 1
        objGen.RunScript(Me, "DivAccordion();", False)
        objGen.RunScript(Me, "$('#RptrDietEntryTable_OptDiet_PersonType').focus();", False)
        RunScript("$('#div_stopDietBook').hide();", False)
        objGen.RunScript(Me, "ResetDatePickers();", True)
        RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
    End Sub

End Class
