#Region "Namespace"

Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Script.Serialization
Imports System.Web.Services
Imports System.Data
Imports System.Text
Imports System.Web
Imports Cylaza.Mediware.CAS.Domain
Imports System.Drawing
Imports Microsoft.VisualBasic
#End Region

Partial Public Class NS_DietBooking
    Inherits System.Web.UI.Page

#Region "Button Events"

    ''' <summary>
    ''' Reorders the diet entry rows by supply time. The supply codes of all rows go to
    ''' GetSupplyRank. For each returned row, in the order returned, every entry row whose supply
    ''' code equals its CS_CODE is copied into a new table, which is then rebound to
    ''' RptrDietEntryTable. Row values travel through each item's hidden fields, so cancelled rows
    ''' and their flags survive the rebuild, while slno is renumbered from 1 in the new order.
    ''' </summary>
    Protected Sub btnSortSupplyTimeEntry_ServerClick(sender As Object, e As EventArgs) Handles btnSortSupplyTimeEntry.ServerClick
        Dim objGenFun As New GenFunction
        Dim objDietBooking As New Cylaza.Mediware.CAS.Domain.InPatDietBookingBLL
        Dim dtSorted As DataTable
        Dim drRow As DataRow
        Dim dt As New DataTable
        Dim SupplyCodes As String = ""
        dtSorted = New DataTable
        Dim ItemSlnocount As Integer
        Dim strSupplyCode As New StringBuilder
        ItemSlnocount = 0
        objGenFun.RunScript(Me, "ResetDatePickers();", True)
        ' The columns mirror the hidden fields read from each item below.
        With dtSorted
            .Columns.Add("slno")
            .Columns.Add("ItemSlno")
            .Columns.Add("DbSerialNo")
            .Columns.Add("PersonType")
            .Columns.Add("DietType")
            .Columns.Add("DietCode")
            .Columns.Add("SupplyTime")
            .Columns.Add("SupplyCode")
            .Columns.Add("ItemCancel")
            .Columns.Add("DietOrder")
            .Columns.Add("ChangeTodays")
            .Columns.Add("DietIfBilled")
            .Columns.Add("Qty")
        End With
        ' AccordionState 1 is stored for the entry list; the extra-list handler stores 2.
        AccordionState.Value = 1
        If RptrDietEntryTable.Items.Count > 0 Then
            For I = 0 To RptrDietEntryTable.Items.Count - 1
                ' Each code is wrapped in single quotes with any embedded quote doubled, and is
                ' followed by a comma. Example: codes B and L'X give 'B','L''X' once the trailing
                ' comma is removed.
                strSupplyCode.Append("'" + CType(RptrDietEntryTable.Items(I).FindControl("hdndietLSupplyCode"), HtmlInputHidden).Value.Replace("'", "''") + "',")
            Next
            ' The list has at least one item here, so the builder is never empty. Removing the
            ' last character always drops the final comma, and SupplyCodes is never empty at this
            ' point.
            SupplyCodes = strSupplyCode.Remove(strSupplyCode.Length - 1, 1).ToString
            If SupplyCodes <> "" Then
                dt = objDietBooking.GetSupplyRank(SupplyCodes)
            End If
            If dt.Rows.Count > 0 Then
                With RptrDietEntryTable
                    dtSorted.Clear()
                    ' The outer loop over the ranked rows sets the output order. An entry row
                    ' whose code matches no returned CS_CODE is not copied, and a code returned
                    ' twice copies its rows twice.
                    For J = 0 To dt.Rows.Count - 1
                        For i = 0 To RptrDietEntryTable.Items.Count - 1
                            If dt.Rows(J)("CS_CODE") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietLSupplyCode"), HtmlInputHidden).Value Then
                                drRow = dtSorted.NewRow()
                                ItemSlnocount = ItemSlnocount + 1
                                drRow("slno") = ItemSlnocount
                                drRow("ItemSlno") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietLItemId"), HtmlInputHidden).Value
                                drRow("DbSerialNo") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietLSerialNo"), HtmlInputHidden).Value
                                drRow("PersonType") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietLPersonType"), HtmlInputHidden).Value
                                drRow("DietType") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietLDietType"), HtmlInputHidden).Value
                                drRow("DietCode") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietLDietCode"), HtmlInputHidden).Value
                                drRow("SupplyTime") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietLSupplyTime"), HtmlInputHidden).Value
                                drRow("SupplyCode") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietLSupplyCode"), HtmlInputHidden).Value
                                drRow("DietOrder") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietOrder"), HtmlInputHidden).Value
                                drRow("ItemCancel") = CType(RptrDietEntryTable.Items(i).FindControl("hdndietLItemCancel"), HtmlInputHidden).Value
                                drRow("ChangeTodays") = CType(RptrDietEntryTable.Items(i).FindControl("hdnChangetodays"), HtmlInputHidden).Value
                                drRow("DietIfBilled") = CType(RptrDietEntryTable.Items(i).FindControl("hdnBilled"), HtmlInputHidden).Value
                                drRow("Qty") = CType(RptrDietEntryTable.Items(i).FindControl("hdnDietQty"), HtmlInputHidden).Value
                                dtSorted.Rows.Add(drRow)
                            End If
                        Next
                    Next
                End With
                ' Rebinding replaces every item, so only the values copied into dtSorted remain in
                ' the list.
                RptrDietEntryTable.DataSource = dtSorted
                RptrDietEntryTable.DataBind()
                ' The person-type selector and the add button are looked up under the first child
                ' of the repeater's last control. The add button is shown only in change-plan
                ' mode.
                RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("OptDiet_PersonType").Focus()
                If Sel_DietSetting.Value = "CP" Then
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = True
                Else
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = False
                End If
                RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
            End If
        End If
        ' These client scripts run whether or not the list was reordered.
        objGenFun.RunScript(Me, "dietRepeaterControlReset();", False)
        AccordionState.Value = 1
        objGenFun.RunScript(Me, "DivAccordion();", False)
        objGenFun.RunScript(Me, "$('#RptrDietEntryTable_OptDiet_PersonType').focus();", False)
        RunScript("$('#div_stopDietBook').hide();", False)
        objGenFun.RunScript(Me, "ResetDatePickers();", True)
        RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
    End Sub

    ''' <summary>
    ''' Applies the same supply-time reordering to RptrExtraDietList and its extra-row hidden
    ''' fields. Item name, charge and remarks are carried over as well. AccordionState is set to 2
    ''' here, and at the end the diet setting selector is disabled.
    ''' </summary>
    Protected Sub btnSoutSupplyTimeExtra_ServerClick(sender As Object, e As EventArgs) Handles btnSoutSupplyTimeExtra.ServerClick
        Dim objGenFun As New GenFunction
        Dim objDietBooking As New Cylaza.Mediware.CAS.Domain.InPatDietBookingBLL
        Dim dtSorted As DataTable
        Dim drRow As DataRow
        Dim dt As New DataTable
        Dim SupplyCodes As String = ""
        dtSorted = New DataTable
        Dim ItemSlnocount As Integer
        Dim strSupplyCode As New StringBuilder
        ItemSlnocount = 0
        objGenFun.RunScript(Me, "ResetDatePickers();", False)
        RunScript("DispNpo();", False)
        With dtSorted
            .Columns.Add("slno")
            .Columns.Add("ItemSlno")
            .Columns.Add("DbSerialNo")
            .Columns.Add("PersonType")
            .Columns.Add("ItemName")
            .Columns.Add("ItemCode")
            .Columns.Add("Qty")
            .Columns.Add("Suplytime")
            .Columns.Add("SuplyCode")
            .Columns.Add("charge")
            .Columns.Add("ItemCancel")
            .Columns.Add("DietOrder")
            .Columns.Add("ChangeTodays")
            .Columns.Add("DietIfBilled")
            .Columns.Add("ItemRemarks")

        End With
        AccordionState.Value = 2
        If RptrExtraDietList.Items.Count > 0 Then
            For I = 0 To RptrExtraDietList.Items.Count - 1
                ' Quoting and joining follow the entry-list handler: embedded quotes are doubled
                ' and the trailing comma is removed.
                strSupplyCode.Append("'" + CType(RptrExtraDietList.Items(I).FindControl("hidExtraSuplyCode"), HtmlInputHidden).Value.Replace("'", "''") + "',")
            Next
            SupplyCodes = strSupplyCode.Remove(strSupplyCode.Length - 1, 1).ToString
            If SupplyCodes <> "" Then
                dt = objDietBooking.GetSupplyRank(SupplyCodes)
            End If
            If dt.Rows.Count > 0 Then
                With RptrExtraDietList
                    dtSorted.Clear()
                    For J = 0 To dt.Rows.Count - 1
                        For i = 0 To RptrExtraDietList.Items.Count - 1
                            ' Rows whose supply code is not among the returned CS_CODE values are
                            ' left out of the rebuilt list.
                            If dt.Rows(J)("CS_CODE") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraSuplyCode"), HtmlInputHidden).Value Then
                                drRow = dtSorted.NewRow()
                                ItemSlnocount = ItemSlnocount + 1
                                drRow("slno") = ItemSlnocount
                                drRow("ItemSlno") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraItemSlno"), HtmlInputHidden).Value
                                drRow("DbSerialNo") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraDbSerialNo"), HtmlInputHidden).Value
                                drRow("PersonType") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraPersonType"), HtmlInputHidden).Value
                                drRow("ItemName") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraItemName"), HtmlInputHidden).Value
                                drRow("ItemCode") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraItemCode"), HtmlInputHidden).Value
                                drRow("Qty") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraQty"), HtmlInputHidden).Value
                                drRow("Suplytime") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraSuplytime"), HtmlInputHidden).Value
                                drRow("SuplyCode") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraSuplyCode"), HtmlInputHidden).Value
                                drRow("charge") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraCharge"), HtmlInputHidden).Value
                                drRow("ItemCancel") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraCancel"), HtmlInputHidden).Value
                                drRow("DietOrder") = CType(RptrExtraDietList.Items(i).FindControl("hdndietOrder"), HtmlInputHidden).Value
                                drRow("ChangeTodays") = CType(RptrExtraDietList.Items(i).FindControl("hidExtraDietAddToday"), HtmlInputHidden).Value
                                drRow("DietIfBilled") = CType(RptrExtraDietList.Items(i).FindControl("hdnBilled"), HtmlInputHidden).Value
                                drRow("ItemRemarks") = CType(RptrExtraDietList.Items(i).FindControl("hdnItemRmrks"), HtmlInputHidden).Value
                                dtSorted.Rows.Add(drRow)
                            End If
                        Next
                    Next
                End With
                RptrExtraDietList.DataSource = dtSorted
                RptrExtraDietList.DataBind()
                ' Focus and the add-extra button's visibility are set under the repeater's last
                ' control, and the button is shown only in change-plan mode.
                RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("OptExtra_PersonType").Focus()
                If Sel_DietSetting.Value = "CP" Then
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = True
                Else
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = False
                End If
                objGenFun.RunScript(Me, "ResetDatePickers();", True)
            End If
        End If
        objGenFun.RunScript(Me, "ExtraDietRepeaterControlReset();", False)
        AccordionState.Value = 2
        objGenFun.RunScript(Me, "DivAccordion();", False)
        objGenFun.RunScript(Me, "$('#RptrExtraDietList_OptExtra_PersonType').focus();", False)
        RunScript("$('#div_stopDietBook').hide();", True)
        ' This runs on every click, even when the list was empty and nothing was reordered.
        Sel_DietSetting.Disabled = True
        objGenFun.RunScript(Me, "ResetDatePickers();", True)
        RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", True)
    End Sub

    ''' <summary>
    ''' A page web method, called from client script, that cancels one booked diet by its serial
    ''' number. It returns "Success" when DietApprovalBLL.CancelDiet returns True. It returns
    ''' "failure" in every other case, including an empty Dbsno.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function CancelDiet(paramData As Dictionary(Of String, String)) As String
        Dim objGenFun As New GenFunction
        Dim wholeGroup As String = "N"
        Dim DbDate As Date
        Dim obj As New Cylaza.Mediware.CAS.Domain.DietApprovalBLL
        Try
            ' Reading a key the caller did not send raises an exception, which the Catch logs and
            ' turns into "failure".
            Dim DbDate1 As String = paramData("dbddate")
            objGenFun.ConvertToDate(DbDate1, DbDate, "dd/MM/yyyy")
            ' The whole group is cancelled only for a diet-group booking that is not a diet
            ' change; in every other case wholeGroup stays "N".
            If paramData("DietGroup") = "Y" And Not paramData("dietchange") = "Y" Then
                wholeGroup = "Y"
            End If
            If paramData("Dbsno") <> "" Then
                If obj.CancelDiet(paramData("Dbsno"), wholeGroup, paramData("ipno")) = True Then
                    Return "Success"
                Else
                    Return "failure"
                End If
            Else
                Return "failure"
            End If
        Catch ex As Exception
            Dim objGen As New GenFunction
            ' The log entry records the method name, the exception message and the raw URL of the
            ' request.
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "failure"
        End Try
    End Function

    ''' <summary>
    ''' Reloads the booked history. Unless hdnstopped is "Y", it clicks the client view button and
    ''' runs DispNpo; otherwise it binds the entry table to an empty table, which clears it.
    ''' hdnstopped is reset afterwards, so the flag affects only this postback.
    ''' </summary>
    Protected Sub btnloaddiet_ServerClick(sender As Object, e As EventArgs) Handles btnloaddiet.ServerClick
        Dim objGenFun As New GenFunction
        GetdietBookedHistory()
        If hdnstopped.Value <> "Y" Then
            objGenFun.RunScript(Me, "$('#ViewButton').click();", False)
            objGenFun.RunScript(Me, "DispNpo();", False)
        Else
            RptrDietEntryTable.DataSource = New DataTable
            RptrDietEntryTable.DataBind()
        End If
        hdnstopped.Value = ""
    End Sub

    ''' <summary>
    ''' Counts kept (not "C") rows in one list, chosen by the first flag that is "Y": dgroup, then
    ''' type, then extra. With no flag set it returns 0. For the group list, only rows whose person
    ''' type equals DietType count. The row whose hdnDGSlno equals Slno is left out of the count.
    ''' </summary>
    Private Function ValidateDietgroup(Optional dgroup As String = "N", Optional type As String = "N", Optional extra As String = "N", Optional DietType As String = "P", Optional Slno As Integer = 0) As Integer
        Dim dietcount As Integer
        Dim entrytablecount, extralistcount As Integer
        entrytablecount = 0
        extralistcount = 0
        dietcount = 0
        If dgroup = "Y" Then
            With RptDietGroup
                For i As Integer = 0 To RptDietGroup.Items.Count - 1
                    ' Val converts the serial text to a number and gives 0 for empty or
                    ' non-numeric text. Example: Slno 3 with kept rows of serials 1, 3 and 5, all
                    ' of the same person type, gives 2. With the default Slno of 0, rows with an
                    ' empty serial are excluded too. And evaluates every FindControl here, with no
                    ' short-circuit.
                    If Not CType(.Items(i).FindControl("hdnDGItemCancel"), HtmlInputHidden).Value = "C" And CType(.Items(i).FindControl("hdnDGPersonType"), HtmlInputHidden).Value = DietType And Not Val(CType(.Items(i).FindControl("hdnDGSlno"), HtmlInputHidden).Value) = Slno Then
                        dietcount = dietcount + 1
                    End If
                Next
            End With
            Return dietcount
        ElseIf type = "Y" Then
            With RptrDietEntryTable
                For i As Integer = 0 To RptrDietEntryTable.Items.Count - 1
                    If Not CType(.Items(i).FindControl("hdndietLItemCancel"), HtmlInputHidden).Value = "C" Then
                        entrytablecount = entrytablecount + 1
                    End If
                Next
            End With
            Return entrytablecount
        ElseIf extra = "Y" Then
            With RptrExtraDietList
                For i As Integer = 0 To RptrExtraDietList.Items.Count - 1
                    If Not CType(.Items(i).FindControl("hidExtraCancel"), HtmlInputHidden).Value = "C" Then
                        extralistcount = extralistcount + 1
                    End If
                Next
            End With
            Return extralistcount
        End If
        Return 0
    End Function

    ''' <summary>
    ''' When the page is opened with dietgroup=Y, the group column's header cell is made visible,
    ''' along with the matching cell in every item and alternating item. Otherwise these cells keep
    ''' the visibility set in the markup.
    ''' </summary>
    Protected Sub RptrDietHistoryList_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles RptrDietHistoryList.ItemDataBound
        If Request("dietgroup") = "Y" Then
            ' tdhideitem
            If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
                CType(e.Item.FindControl("tdhideitem"), HtmlTableCell).Visible = True
            End If
            If e.Item.ItemType = ListItemType.Header Then
                CType(e.Item.FindControl("thhideheader"), HtmlTableCell).Visible = True
            End If
        End If
    End Sub

#End Region


End Class
