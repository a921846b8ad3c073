' Runs the diet-group grid of the diet booking page, and also sets up the right-based panels and
' the last-editor labels. The diet groups are held only in hidden fields inside each repeater
' item. Each command rebuilds a DataTable from those fields and the footer row's inputs, changes
' it, and rebinds RptDietGroup, so the list survives postbacks only through the rendered markup.
' Editing takes two steps: EditRow copies a row into the footer and sets hdneditmode to E, then
' AddRow writes the footer back over the row with the same item number. DeleteRow only marks
' ItemCancel as C, and ItemDataBound hides such rows, so they still travel with the page.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.Services
Imports Cylaza.Mediware.CAS.Core

Partial Class NS_DietBooking
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' An Exit Sub inside a case skips the shared script calls at the end of the method. Only the
    ''' scripts queued before the exit and the warning itself reach the browser.
    ''' </summary>
    Protected Sub RptDietGroup_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptDietGroup.ItemCommand
        Dim fn As New GenFunction
        RunScript("$('#div_stopDietBook').hide();", True)
        RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
        RunScript("DispNpo();", False)
        Dim DtDietGroup As New DataTable

        Dim NewDRDg As DataRow
        Dim IntItemslno As Integer
        Dim SerialIncDg As Integer = 0
        Dim index As Integer

        fn.RunScript(Me, "ResetDatePickers();", True)
        ' Columns are added without a type, so every value is stored as a string copied from the
        ' item's hidden fields.
        DtDietGroup.Columns.Add("slno")
        DtDietGroup.Columns.Add("ItemSlno")
        DtDietGroup.Columns.Add("DbSerialNo")
        DtDietGroup.Columns.Add("PersonType")
        DtDietGroup.Columns.Add("DgDesc")
        DtDietGroup.Columns.Add("DgCode")
        DtDietGroup.Columns.Add("ItemCancel")
        DtDietGroup.Columns.Add("DgOrder")
        IntItemslno = 0
        AccordionState.Value = 0
        Select Case e.CommandName
            Case "AddRow"
                If Request("DietGroup") = "Y" Then
                    ' The repeater's last child is used as the footer, which holds the row being
                    ' added or edited. When the page is opened with DietGroup=Y, a positive count
                    ' from ValidateDietgroup blocks the add. Insert mode passes 0 as the last
                    ' argument; edit mode passes the footer's item number instead.
                    If hdneditmode.Value = "I" And ValidateDietgroup("Y", "N", "N", (CType(RptDietGroup.Controls(RptDietGroup.Controls.Count - 1).Controls(0).FindControl("OptDiet_PersonType"), HtmlSelect).Value), 0) > 0 Then
                        fn.RunScript(Me, "ShowError('Warning','Only one diet group can be add at a time');", False)
                        Exit Sub
                    ElseIf hdneditmode.Value = "E" And ValidateDietgroup("Y", "N", "N", (CType(RptDietGroup.Controls(RptDietGroup.Controls.Count - 1).Controls(0).FindControl("OptDiet_PersonType"), HtmlSelect).Value), CInt(Val(CType(RptDietGroup.Controls(RptDietGroup.Controls.Count - 1).Controls(0).FindControl("hidFootItemSlno"), HtmlInputHidden).Value))) > 0 Then
                        fn.RunScript(Me, "ShowError('Warning','Only one diet group can be add at a time');", False)
                        Exit Sub
                    End If
                End If
                ' Setting insert mode here does not decide update versus insert. That choice is
                ' made further down by matching the footer's item number against the table.
                hdneditmode.Value = "I"
                With RptDietGroup.Controls(RptDietGroup.Controls.Count - 1).Controls(0)
                    ' A hidden person type of "0" means nothing was picked in the select.
                    If CType(.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value = "0" Then
                        fn.RunScript(Me, "ShowError('Warning','Person Type not selected');", False)
                        CType(.FindControl("OptDiet_PersonType"), HtmlSelect).Focus()
                        fn.RunScript(Me, "dietRepeaterControlReset();", False)
                        Exit Sub
                    End If
                    If CType(.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value = "" Then
                        fn.RunScript(Me, "ShowError('Warning','Diet Type cannot be blank');", False)
                        CType(.FindControl("txt_DietType"), HtmlInputText).Focus()
                        fn.RunScript(Me, "dietRepeaterControlReset();", False)
                        Exit Sub
                    End If
                End With

                With RptDietGroup
                    DtDietGroup.Clear()
                    ' The table is rebuilt from the rendered items on every add. slno is
                    ' renumbered 1..n, while ItemSlno keeps each row's stored item number.
                    ' IntItemslno ends up holding the last item's number, converted from its
                    ' string value.
                    For index = 0 To RptDietGroup.Items.Count - 1
                        NewDRDg = DtDietGroup.NewRow()
                        SerialIncDg = SerialIncDg + 1
                        NewDRDg("slno") = SerialIncDg
                        NewDRDg("ItemSlno") = CType(.Items(index).FindControl("hdnDGSlno"), HtmlInputHidden).Value
                        NewDRDg("DbSerialNo") = CType(.Items(index).FindControl("hdnDGSerialNo"), HtmlInputHidden).Value
                        NewDRDg("PersonType") = CType(.Items(index).FindControl("hdnDGPersonType"), HtmlInputHidden).Value
                        NewDRDg("DgDesc") = CType(.Items(index).FindControl("hdnDGDesc"), HtmlInputHidden).Value
                        NewDRDg("DgCode") = CType(.Items(index).FindControl("hdnDGCode"), HtmlInputHidden).Value
                        NewDRDg("DgOrder") = CType(.Items(index).FindControl("hdnDGOrder"), HtmlInputHidden).Value
                        NewDRDg("ItemCancel") = CType(.Items(index).FindControl("hdnDGItemCancel"), HtmlInputHidden).Value
                        IntItemslno = NewDRDg("ItemSlno")
                        DtDietGroup.Rows.Add(NewDRDg)
                    Next
                End With
                With RptDietGroup.Controls(RptDietGroup.Controls.Count - 1).Controls(0)
                    ' If the footer's item number matches a row, that row is updated; otherwise a
                    ' new row is made. ClearTxt blanks that number, so after clearing the next add
                    ' inserts.
                    If DtDietGroup.Select("ItemSlno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'").Count <> 0 Then
                        ' Another row not cancelled may not hold the same PersonType and DgCode.
                        If DtDietGroup.Select("PersonType='" & CType(.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value & "' AND DgCode='" & CType(.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value & "'  AND ItemCancel <> 'C' AND ItemSlno <> '" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'").Count <> 0 Then
                            fn.RunScript(Me, "ShowError('Warning','Diet schedule already added');", False)
                            CType(.FindControl("OptDiet_PersonType"), HtmlSelect).Focus()
                            fn.RunScript(Me, "dietRepeaterControlReset();", False)
                            Exit Sub
                        End If
                        NewDRDg = DtDietGroup.Select("ItemSlno='" & CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value & "'").FirstOrDefault
                    Else
                        ' A new row is refused when a non-cancelled row already has the same
                        ' PersonType and DgCode. Person type "B" skips this check and may repeat.
                        ' Cancelled rows are ignored here, so a deleted combination can be added
                        ' again.
                        If DtDietGroup.Select("PersonType='" & CType(.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value & "' AND DgCode='" & CType(.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value & "'  AND ItemCancel <> 'C' ").Count = 0 Or CType(.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value = "B" Then
                            NewDRDg = DtDietGroup.NewRow()
                            SerialIncDg = SerialIncDg + 1
                            NewDRDg("SlNo") = SerialIncDg
                            ' Example: items numbered 1, 2, 3 give the new row ItemSlno 4 and slno
                            ' 4. Cancelled rows are still in the table, so they keep their numbers
                            ' from being reused. With an empty grid IntItemslno stays 0, so the
                            ' first row gets 1.
                            NewDRDg("ItemSlno") = IntItemslno + 1
                        Else
                            fn.RunScript(Me, "ShowError('Warning','Diet schedule already added');", False)
                            CType(.FindControl("OptDiet_PersonType"), HtmlSelect).Focus()
                            fn.RunScript(Me, "dietRepeaterControlReset();", False)
                            Exit Sub
                        End If
                    End If
                    ' The footer's serial is "NIL" after ClearTxt. After EditRow it is the edited
                    ' row's stored serial, so an update keeps its database serial.
                    NewDRDg("DbSerialNo") = CType(.FindControl("hidFooterSerialNo"), HtmlInputHidden).Value
                    NewDRDg("PersonType") = CType(.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value
                    NewDRDg("DgDesc") = CType(.FindControl("txt_DietType"), HtmlInputText).Value
                    NewDRDg("DgCode") = CType(.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value
                    NewDRDg("ItemCancel") = CType(.FindControl("hidFooterItemCancel"), HtmlInputHidden).Value
                    NewDRDg("DgOrder") = CType(.FindControl("hidFooterDietOrder"), HtmlInputHidden).Value
                    ' These two page-level fields are left holding the serial and diet code of the
                    ' row just saved.
                    hdnslnoitem.Value = CType(.FindControl("hidFooterSerialNo"), HtmlInputHidden).Value
                    hdndietgroup.Value = CType(.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value
                    ' A new row is added; an edited row is already in the table, updated in place.
                    If NewDRDg.RowState = DataRowState.Detached Then
                        DtDietGroup.Rows.Add(NewDRDg)
                    End If
                End With
                DtDietGroup.AcceptChanges()
                RptDietGroup.DataSource = DtDietGroup
                ' Rebinding recreates every item and the footer from the table and the template.
                ' Footer inputs therefore go back to whatever the template binds.
                RptDietGroup.DataBind()

                ' Focus is set after DataBind because the footer controls found before binding
                ' have been replaced.
                RptDietGroup.Controls(RptDietGroup.Controls.Count - 1).Controls(0).FindControl("OptDiet_PersonType").Focus()
                RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
            Case "EditRow"
                If Request("DietGroup") = "Y" And Len(Request("DietEdit")) = 0 Then
                    ' Editing is refused when DietGroup=Y, no DietEdit value is present, and
                    ' ValidateDietgroup reports entries for person type "P" in either the diet
                    ' type or the extra food check.
                    If (ValidateDietgroup("N", "Y", "N", "P", 0) > 0) Or (ValidateDietgroup("N", "N", "Y", "P", 0) > 0) Then
                        fn.RunScript(Me, "ShowError('Warning','Diet found in diet type or extrafood');", False)
                        Exit Sub
                    End If
                End If
                ' The E flag makes the next AddRow pass the footer's item number to
                ' ValidateDietgroup.
                hdneditmode.Value = "E"
                Dim editIndex As Integer
                With RptDietGroup
                    DtDietGroup.Clear()
                    For editIndex = 0 To RptDietGroup.Items.Count - 1
                        ' The command argument is compared with each item's number, and the
                        ' matching item's values are copied into the footer. The grid is not
                        ' rebound, so nothing in the list changes until AddRow saves.
                        ' hidFooterItemCancel is not copied and keeps its previous value.
                        If e.CommandArgument = CType(.Items(editIndex).FindControl("hdnDGSlno"), HtmlInputHidden).Value Then
                            With RptDietGroup.Controls(RptDietGroup.Controls.Count - 1).Controls(0)
                                CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = CType(RptDietGroup.Items(editIndex).FindControl("hdnDGSlno"), HtmlInputHidden).Value
                                CType(.FindControl("hidFooterSerialNo"), HtmlInputHidden).Value = CType(RptDietGroup.Items(editIndex).FindControl("hdnDGSerialNo"), HtmlInputHidden).Value
                                CType(.FindControl("OptDiet_PersonType"), HtmlSelect).Value = CType(RptDietGroup.Items(editIndex).FindControl("hdnDGPersonType"), HtmlInputHidden).Value
                                CType(.FindControl("hdnFooterPersonType"), HtmlInputHidden).Value = CType(RptDietGroup.Items(editIndex).FindControl("hdnDGPersonType"), HtmlInputHidden).Value
                                CType(.FindControl("txt_DietType"), HtmlInputText).Value = CType(RptDietGroup.Items(editIndex).FindControl("hdnDGDesc"), HtmlInputHidden).Value
                                CType(.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value = CType(RptDietGroup.Items(editIndex).FindControl("hdnDGCode"), HtmlInputHidden).Value
                                CType(.FindControl("hidFooterDietOrder"), HtmlInputHidden).Value = CType(RptDietGroup.Items(editIndex).FindControl("hdnDGOrder"), HtmlInputHidden).Value
                                hdnslnoitem.Value = CType(RptDietGroup.Items(editIndex).FindControl("hdnDGSerialNo"), HtmlInputHidden).Value
                            End With
                        End If
                    Next
                End With
                RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
            Case "DeleteRow"
                hdneditmode.Value = "I"
                If Request("DietGroup") = "Y" And Len(Request("DietEdit")) = 0 Then
                    If (ValidateDietgroup("N", "Y", "N", "P", 0) > 0) Or (ValidateDietgroup("N", "N", "Y", "P", 0) > 0) Then
                        ' With page state E the delete is refused. With page state I, the diet
                        ' entry and extra diet lists are emptied by binding a table with no
                        ' columns, and the delete goes ahead.
                        If hdnPageState.Value = "E" Then
                            fn.RunScript(Me, "ShowError('Warning','Diet found in diet type or extrafood');", False)
                            Exit Sub
                        ElseIf hdnPageState.Value = "I" Then
                            Dim DtEmptyTable As New DataTable
                            RptrDietEntryTable.DataSource = DtEmptyTable
                            RptrDietEntryTable.DataBind()
                            RptrExtraDietList.DataSource = DtEmptyTable
                            RptrExtraDietList.DataBind()
                        End If
                    End If
                End If
                Dim deleteIndex As Integer
                With RptDietGroup
                    DtDietGroup.Clear()
                    For deleteIndex = 0 To RptDietGroup.Items.Count - 1
                        NewDRDg = DtDietGroup.NewRow()
                        SerialIncDg = SerialIncDg + 1
                        NewDRDg("slno") = SerialIncDg
                        NewDRDg("ItemSlno") = CType(.Items(deleteIndex).FindControl("hdnDGSlno"), HtmlInputHidden).Value
                        NewDRDg("DbSerialNo") = CType(.Items(deleteIndex).FindControl("hdnDGSerialNo"), HtmlInputHidden).Value
                        NewDRDg("PersonType") = CType(.Items(deleteIndex).FindControl("hdnDGPersonType"), HtmlInputHidden).Value
                        NewDRDg("DgDesc") = CType(.Items(deleteIndex).FindControl("hdnDGDesc"), HtmlInputHidden).Value
                        NewDRDg("DgCode") = CType(.Items(deleteIndex).FindControl("hdnDGCode"), HtmlInputHidden).Value
                        NewDRDg("DgOrder") = CType(.Items(deleteIndex).FindControl("hdnDGOrder"), HtmlInputHidden).Value
                        NewDRDg("ItemCancel") = CType(.Items(deleteIndex).FindControl("hdnDGItemCancel"), HtmlInputHidden).Value
                        IntItemslno = NewDRDg("ItemSlno")
                        DtDietGroup.Rows.Add(NewDRDg)
                    Next
                End With

                ' The command argument must match an item number in the grid; FirstOrDefault
                ' returns Nothing when no row matches.
                NewDRDg = DtDietGroup.Select("ItemSlno='" & e.CommandArgument.ToString() & "'").FirstOrDefault
                ' This is a soft delete. The row stays in the table with ItemCancel C, is hidden
                ' by ItemDataBound, and is still sent back in hidden fields for the save.
                NewDRDg("ItemCancel") = "C"

                DtDietGroup.AcceptChanges()
                RptDietGroup.DataSource = DtDietGroup
                RptDietGroup.DataBind()
                fn.RunScript(Me, "ResetDatePickers();", True)
                RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
            Case "ClearTxt"
                hdneditmode.Value = "I"
                ' The footer is reset to insert state. Person type is left as it was, so several
                ' diet types can be added for one person type in a row.
                With RptDietGroup.Controls(RptDietGroup.Controls.Count - 1).Controls(0)
                    CType(.FindControl("hidFootItemSlno"), HtmlInputHidden).Value = ""
                    CType(.FindControl("hidFooterSerialNo"), HtmlInputHidden).Value = "NIL"
                    CType(.FindControl("txt_DietType"), HtmlInputText).Value = ""
                    CType(.FindControl("hdnFooterDietCode"), HtmlInputHidden).Value = ""
                    CType(.FindControl("hidFooterItemCancel"), HtmlInputHidden).Value = ""
                End With
                RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
        End Select
        ' These calls are shared by every case that did not exit early. They redraw the accordion,
        ' date pickers and table widgets after the partial update.
        fn.RunScript(Me, "dietRepeaterControlReset();", False)
        AccordionState.Value = 0
        fn.RunScript(Me, "DivAccordion()", False)
        fn.RunScript(Me, "$('#RptDietGroup_OptDiet_PersonType').focus();", False)
        RunScript("$('#div_stopDietBook').hide();", False)
        fn.RunScript(Me, "ResetDatePickers();", True)
        RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
    End Sub

    Protected Sub RptDietGroup_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles RptDietGroup.ItemDataBound
        ' Only data items are checked, so the header and footer are never hidden. The
        ' dietRepeaterControlReset script is queued once for every item on each bind, header and
        ' footer included.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            If CType(e.Item.FindControl("hdnDGItemCancel"), HtmlInputHidden).Value = "C" Then
                e.Item.Visible = False
            End If
        End If
        Dim fn As New GenFunction
        fn.RunScript(Me, "dietRepeaterControlReset();", False)
    End Sub

    ''' <summary>
    ''' Returns True whatever in-patient number is passed.
    ''' </summary>
    Private Function ChangePlan(ByVal ipno As String) As Boolean

        ChangePlan = True

    End Function

    Private Function LoadSpecificRights() As Boolean
        Dim MenuBllObj As New MenuBLL
        Dim DtMenu As New DataTable, drmenu As DataRow
        Dim fn As New GenFunction()
        Try

            ' Both panels start hidden. They are shown only when the session user's "NS" menu data
            ' holds an entry whose unique id is BLOCKDIETENTRY. A DBNull id is compared as "" and
            ' never matches.
            div_DietEntryList.Visible = False
            div_extraItemTable.Visible = False

            DtMenu = MenuBllObj.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "S", "")
            If DtMenu.Rows.Count > 0 Then
                For Each drmenu In DtMenu.Select()

                    If IIf(IsDBNull(drmenu("CMENU_UNIQUEID")) = True, "", drmenu("CMENU_UNIQUEID")) = "BLOCKDIETENTRY" Then
                        div_DietEntryList.Visible = True
                        div_extraItemTable.Visible = True
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            fn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    Private Function LoadEditedUsers() As Boolean
        Dim inpatdietbookingbll As New InPatDietBookingBLL
        Dim DtEditUsers As New DataTable

        Dim objInPatDietBookingDto = New InPatDietBookingDto
        ' The in-patient number comes from IpNo when both pt_no and IpNo are non-empty. When
        ' called from DTDietbooking it comes from the hidden hdnipno field; otherwise it is read
        ' from the query string.
        If Request("pt_no") <> "" And Request("IpNo") <> "" Then
            objInPatDietBookingDto.InPatNo = Request("IpNo").ToString
        ElseIf Request("CallFrom") = "DTDietbooking" Then
            objInPatDietBookingDto.InPatNo = hdnipno.Value
        Else
            ' Request.QueryString returns Nothing when IpNo is absent; the lookup then finds no row.
            objInPatDietBookingDto.InPatNo = Request.QueryString("IpNo")
        End If

        DtEditUsers = inpatdietbookingbll.GetEditUsers(objInPatDietBookingDto)
        ' Only the first returned row is used.
        If DtEditUsers.Rows.Count > 0 Then
            If IsDBNull(DtEditUsers(0).Item("EditUser")) = False Or IsDBNull(DtEditUsers(0).Item("NSEditUser")) = False Then
                ' When an NS editor is recorded, both labels are shown with a 1% left margin, and
                ' the general editor text ends in " | " to separate the two. When only the general
                ' editor is present, it is shown alone with a 15% margin.
                If IsDBNull(DtEditUsers(0).Item("NSEditUser")) = False Then
                    lblNSuser.Visible = True
                    lblNSuser.InnerHtml = "Last Edited User(NS) : " & DtEditUsers(0).Item("NSEditUser")
                    lblEdituser.Visible = True
                    lblEdituser.InnerHtml = "Last Edited User : " & DtEditUsers(0).Item("EditUser") + " | "
                    lblNSuser.Style.Add("margin-left", "1%")
                    lblEdituser.Style.Add("margin-left", "1%")
                ElseIf IsDBNull(DtEditUsers(0).Item("EditUser")) = False Then
                    lblEdituser.Visible = True
                    lblNSuser.Visible = False
                    lblEdituser.InnerHtml = "Last Edited User : " & DtEditUsers(0).Item("EditUser")
                    lblEdituser.Style.Add("margin-left", "15%")
                End If
            Else
                ' Both labels are hidden when neither editor is recorded or when no row comes
                ' back.
                lblEdituser.Visible = False
                lblNSuser.Visible = False
            End If
        Else
            lblEdituser.Visible = False
            lblNSuser.Visible = False
        End If
        ' True is returned on every path; a failure in GetEditUsers surfaces only as an exception.
        Return True
    End Function


End Class
