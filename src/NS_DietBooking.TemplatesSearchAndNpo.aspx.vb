' Handles the diet booking page's server events: it applies a preset daily diet template to the
' diet entry repeater, clears or searches a patient, saves NPO, no-food and restart status, and
' loads the scheduled bookings shown when stopping diets. Each event calls a business-layer object
' (InPatDietBookingBLL or DietBookCancelBLL) that returns a DataTable or a success flag, and the
' handler then rebinds the affected repeaters. Hidden inputs carry state between postbacks; in
' particular, the entry repeater's hidden fields are the only source used to rebuild its rows.
' Client behaviour is driven by jQuery snippets registered through RunScript or
' GenFunction.RunScript, and most handlers re-register the date picker and datatable scripts at
' the end.
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext

Partial Public Class NS_DietBooking
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Rebuilds the diet entry list in a fresh table. Each current repeater row is copied out of
    ''' its hidden inputs first, and the template rows fetched by the command argument are appended
    ''' after them. A template row is skipped when an active existing row has the same person type,
    ''' diet type, diet code, supply code and supply time. Example: 3 existing rows and a 2-row
    ''' template with one match leaves 4 rows, and the new one gets slno 4. If both template rows
    ''' match, a warning is shown and nothing is rebound.
    ''' </summary>
    Protected Sub Rptr_dailyDietList_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles Rptr_dailyDietList.ItemCommand
        Dim genFn As New GenFunction
        Try
            Dim cmd_Name As String = e.CommandName
            If cmd_Name = "SelDiet" Then
                Dim objINPatientDietBookBLl As New InPatDietBookingBLL
                Dim dt_DietTable As New DataTable
                Dim slno As Integer = 0
                Dim TotalItemcount As Integer = 0
                'get saved diet table
                dt_DietTable = objINPatientDietBookBLl.GetPresetDailyDietDetails(e.CommandArgument.ToString.Trim())
                ' A template with no rows skips the whole rebuild, and only the overlay-hide and
                ' date picker scripts run.
                If dt_DietTable IsNot Nothing And dt_DietTable.Rows.Count > 0 Then
                    Dim dt_dietList As New DataTable
                    Dim dr_dietList As DataRow
                    ' Columns.Add with only a name creates String columns, so copied hidden values
                    ' and template fields are all stored as text.
                    dt_dietList.Columns.Add("slno")
                    dt_dietList.Columns.Add("ItemSlno")
                    dt_dietList.Columns.Add("DbSerialNo")
                    dt_dietList.Columns.Add("PersonType")
                    dt_dietList.Columns.Add("DietType")
                    dt_dietList.Columns.Add("DietCode")
                    dt_dietList.Columns.Add("SupplyTime")
                    dt_dietList.Columns.Add("SupplyCode")
                    dt_dietList.Columns.Add("ItemCancel")
                    dt_dietList.Columns.Add("DietOrder")
                    dt_dietList.Columns.Add("ChangeTodays")
                    dt_dietList.Columns.Add("DietIfBilled")
                    dt_dietList.Columns.Add("Qty")
                    Dim ItemCancelCount As Integer = 0
                    Dim k As Integer = 0
                    ' Outside edit mode ("E"), an entry list whose rows are all cancelled ("C") is
                    ' unbound, so the template starts a new list. Example: 2 rows, both "C", gives
                    ' a count of 2 equal to Items.Count, and Items.Count drops to 0. In edit mode,
                    ' cancelled rows are kept and copied like any others.
                    If hdnPageState.Value <> "E" Then
                        If RptrDietEntryTable.Items.Count > 0 Then
                            For k = 0 To RptrDietEntryTable.Items.Count - 1
                                If DirectCast(RptrDietEntryTable.Items(k).FindControl("hdndietLItemCancel"), HtmlControls.HtmlInputHidden).Value = "C" Then
                                    ItemCancelCount = ItemCancelCount + 1
                                End If
                            Next
                            If RptrDietEntryTable.Items.Count = ItemCancelCount Then
                                RptrDietEntryTable.DataSource = Nothing
                                RptrDietEntryTable.DataBind()
                            End If
                        Else
                            RptrDietEntryTable.DataSource = Nothing
                            RptrDietEntryTable.DataBind()
                        End If
                    End If
                    ' Existing rows are renumbered 1..n in repeater order, whatever slno they had
                    ' before. ChangeTodays is reset to "N" for every copied row.
                    If RptrDietEntryTable.Items.Count > 0 Then
                        With RptrDietEntryTable
                            For i As Integer = 0 To RptrDietEntryTable.Items.Count - 1
                                dr_dietList = dt_dietList.NewRow
                                slno = slno + 1
                                dr_dietList("slno") = slno
                                dr_dietList("ItemSlno") = DirectCast(.Items(i).FindControl("hdndietLItemId"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("DbSerialNo") = DirectCast(.Items(i).FindControl("hdndietLSerialNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("PersonType") = DirectCast(.Items(i).FindControl("hdndietLPersonType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("DietType") = DirectCast(.Items(i).FindControl("hdndietLDietType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("DietCode") = DirectCast(.Items(i).FindControl("hdndietLDietCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("SupplyTime") = DirectCast(.Items(i).FindControl("hdndietLSupplyTime"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("SupplyCode") = DirectCast(.Items(i).FindControl("hdndietLSupplyCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("DietOrder") = DirectCast(.Items(i).FindControl("hdndietOrder"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("ItemCancel") = DirectCast(.Items(i).FindControl("hdndietLItemCancel"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("ChangeTodays") = "N"
                                dr_dietList("DietIfBilled") = DirectCast(.Items(i).FindControl("hdnBilled"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                dr_dietList("Qty") = DirectCast(.Items(i).FindControl("hdnDietQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                                ' Ends holding the last slno given, which is the base for
                                ' numbering the appended template rows.
                                TotalItemcount = dr_dietList("slno")
                                dt_dietList.Rows.Add(dr_dietList)
                            Next
                        End With
                    Else : TotalItemcount = 0
                    End If
                    ' Counts template rows already present as active entries. It is compared with
                    ' the template size later to decide whether anything new was added.
                    Dim ItemMatchCount As Integer = 0
                    If RptrDietEntryTable.Items.Count > 0 Then
                        For j As Integer = 0 To dt_DietTable.Rows.Count - 1
                            dr_dietList = dt_dietList.NewRow
                            ' The number is TotalItemcount + 1, and the counter only moves when
                            ' the row is actually added, so skipped duplicates leave no gaps.
                            ' Example: with 3 rows, the first added row is 4 and the next is 5.
                            dr_dietList("slno") = TotalItemcount + 1
                            dr_dietList("ItemSlno") = TotalItemcount + 1
                            dr_dietList("DbSerialNo") = ""
                            ' Template rows are always booked for person type "P". They are marked
                            ' ItemCancel "I" and leave the serial, order, billed and quantity
                            ' fields empty.
                            dr_dietList("PersonType") = "P"
                            dr_dietList("DietType") = dt_DietTable.Rows(j)("DietDesc")
                            dr_dietList("DietCode") = dt_DietTable.Rows(j)("DietCode")
                            dr_dietList("SupplyTime") = dt_DietTable.Rows(j)("SuplyTimDesc")
                            dr_dietList("SupplyCode") = dt_DietTable.Rows(j)("SuplyCode")
                            dr_dietList("ItemCancel") = "I"
                            dr_dietList("DietOrder") = ""
                            dr_dietList("ChangeTodays") = "N"
                            dr_dietList("DietIfBilled") = ""
                            dr_dietList("Qty") = ""
                            Dim ItemMatch As Integer = 0
                            For k = 0 To RptrDietEntryTable.Items.Count - 1
                                ' String comparison against each repeater row's hidden values.
                                ' Rows marked "C" are excluded, so an item that was cancelled
                                ' earlier can be added again from the template.
                                If dr_dietList("PersonType") = DirectCast(RptrDietEntryTable.Items(k).FindControl("hdndietLPersonType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value And _
                                    dr_dietList("DietType") = DirectCast(RptrDietEntryTable.Items(k).FindControl("hdndietLDietType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value And _
                                    dr_dietList("DietCode") = DirectCast(RptrDietEntryTable.Items(k).FindControl("hdndietLDietCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value And _
                                    dr_dietList("SupplyCode") = DirectCast(RptrDietEntryTable.Items(k).FindControl("hdndietLSupplyCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value And _
                                    dr_dietList("SupplyTime") = DirectCast(RptrDietEntryTable.Items(k).FindControl("hdndietLSupplyTime"), System.Web.UI.HtmlControls.HtmlInputHidden).Value And Not (DirectCast(RptrDietEntryTable.Items(k).FindControl("hdndietLItemCancel"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "C") Then
                                    ItemMatchCount = ItemMatchCount + 1
                                    ' Exit For stops at the first match, so one template row adds
                                    ' at most 1 to ItemMatchCount.
                                    ItemMatch = 1 'item already exists, hence not added
                                    Exit For
                                End If
                            Next
                            If ItemMatch = 0 Then
                                dt_dietList.Rows.Add(dr_dietList)
                                TotalItemcount = TotalItemcount + 1
                            End If
                        Next

                    Else
                        'if no diet items added
                        TotalItemcount = 1
                        ' No entries remain, so numbering starts at 1 and every template row is
                        ' added without a duplicate check. Example: a 3-row template gives slno 1,
                        ' 2 and 3. ItemMatchCount stays 0 on this path.
                        For j As Integer = 0 To dt_DietTable.Rows.Count - 1
                            dr_dietList = dt_dietList.NewRow
                            dr_dietList("slno") = TotalItemcount
                            dr_dietList("ItemSlno") = TotalItemcount
                            dr_dietList("DbSerialNo") = ""
                            dr_dietList("PersonType") = "P"
                            dr_dietList("DietType") = dt_DietTable.Rows(j)("DietDesc")
                            dr_dietList("DietCode") = dt_DietTable.Rows(j)("DietCode")
                            dr_dietList("SupplyTime") = dt_DietTable.Rows(j)("SuplyTimDesc")
                            dr_dietList("SupplyCode") = dt_DietTable.Rows(j)("SuplyCode")
                            dr_dietList("ItemCancel") = "I"
                            dr_dietList("DietOrder") = ""
                            dr_dietList("ChangeTodays") = "N"
                            dr_dietList("DietIfBilled") = ""
                            dr_dietList("Qty") = ""
                            dt_dietList.Rows.Add(dr_dietList)
                            TotalItemcount = TotalItemcount + 1
                        Next

                    End If

                    ' The warning appears only when every template row matched. A partial match
                    ' still rebinds with the newly added rows, and the path with no existing
                    ' entries always rebinds because the template has at least one row here.
                    If dt_DietTable.Rows.Count = ItemMatchCount Then
                        genFn.RunScript(Me, "ShowError('Warning','Template already added');", False)
                    Else
                        RptrDietEntryTable.DataSource = dt_dietList
                        RptrDietEntryTable.DataBind()
                    End If



                    ' After either outcome, the client entry controls are reset and the accordion
                    ' is collapsed (state 0). Focus moves to the person-type input, and the NPO
                    ' display is refreshed.
                    genFn.RunScript(Me, "dietRepeaterControlReset();", False)
                    AccordionState.Value = 0
                    genFn.RunScript(Me, "DivAccordion()", False)
                    genFn.RunScript(Me, "$('#RptrDietEntryTable_OptDiet_PersonType').focus();", False)
                    genFn.RunScript(Me, "DispNpo();", False)
                End If
                RunScript("$('#divOverlaymsg').hide();$('#div_stopDietBook').hide();", False)
            End If
            ' Runs for every command on this repeater, not just "SelDiet", and is wrapped in
            ' document.ready so the widgets are redrawn after the page loads.
            RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", True)
        Catch ex As Exception
            ' Any failure while building the list is shown to the user with the "Add Diet
            ' Template" tag instead of being logged.
            ShowMessage(ex.Message & ", " & "Add Diet Template", True)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the page to its empty state. It blanks the patient header labels and the patient
    ''' number, and sets service type "V" and diet setting "ND". Binding one empty DataTable to all
    ''' five repeaters removes their rows.
    ''' </summary>
    Protected Sub btclear_Click(sender As Object, e As System.EventArgs) Handles btclear.Click
        Dim DTBlankTable As New DataTable
        Dim genfun As New GenFunction
        Txtptno.Value = ""
        divLbl_pId.InnerText = ""
        divLbl_IpNo.InnerText = ""
        div_AdmitReason.InnerText = ""
        divLbl_PatientName.InnerText = ""
        divLbl_AdmitDate.InnerText = ""
        divLbl_BedNo.InnerText = ""
        OptServiceType.Value = "V"
        Sel_DietSetting.Value = "ND"
        genfun.RunScript(Me, " $('#divBystanderNPO').css({ display: 'none' });", False)
        divLbl_NursingStation.InnerText = ""
        Rptr_dailyDietList.DataSource = DTBlankTable
        Rptr_dailyDietList.DataBind()
        RptrDietEntryTable.DataSource = DTBlankTable
        RptrDietEntryTable.DataBind()
        RptrExtraDietList.DataSource = DTBlankTable
        RptrExtraDietList.DataBind()
        RptrDietHistoryList.DataSource = DTBlankTable
        RptrDietHistoryList.DataBind()
        RptDietGroup.DataSource = DTBlankTable
        RptDietGroup.DataBind()

        genfun.RunScript(Me, "DivAccordion();", False)


    End Sub

    ''' <summary>
    ''' Re-enables the diet setting selector, then runs the patient, date, daily diet, history and
    ''' repeater loaders in this order. The empty-patient-ID warning is checked only after those
    ''' loaders have run.
    ''' </summary>
    Protected Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        Dim genFn As New GenFunction
        Sel_DietSetting.Disabled = False
        LoadInPatientInfo()
        GetDietSetDates()
        GetdailyDietList()
        GetdietBookedHistory()
        initializeRepeaterTable()
        If Txtptno.Value.Length = 0 Then
            genFn.RunScript(Me, "ShowError('Warning','Please Enter Patient ID.');", False)
            RunScript(" $('#Txtptno').focus();", False)
        End If
        ' Picks the admission number for the diagnosis button's data-ipno attribute. Both pt_no
        ' and IpNo in the request use the request's IpNo. Otherwise a call from DTDietbooking uses
        ' the hidden hdnipno field, and any other call falls back to the query string IpNo.
        If Request("pt_no") <> "" And Request("IpNo") <> "" Then
            imgBtn_doctorDiagnosis.Attributes.Add("data-ipno", Request("IpNo").ToString())
        ElseIf Request("CallFrom") = "DTDietbooking" Then
            imgBtn_doctorDiagnosis.Attributes.Add("data-ipno", hdnipno.Value)
        Else
            imgBtn_doctorDiagnosis.Attributes.Add("data-ipno", Request.QueryString("IpNo"))
        End If
        genFn.RunScript(Me, "DivAccordion();", False)

        RunScript("DrawDatePicker();ResetDatePickers();chkSlidePanel();ResetDatatable();", False)

    End Sub

#Region "NpoSave"
    ''' <summary>
    ''' Saves the given food status (messages below treat "Y" as NPO and "F" as no food) with
    ''' restart "N" for the current admission. Only a true result from SaveNpo changes the page.
    ''' When diet rows exist and the page validates, DietChange runs, then the stop booking list
    ''' loads: by single stop date in auto mode, otherwise by the from/to range.
    ''' </summary>
    Public Sub SaveNPO(Foodstatus As String)
        Dim objNPO As New NPODto()
        Dim objbllPrs As New InPatDietBookingBLL()
        Dim genFn As New GenFunction
        Try
            With objNPO
                .DO_CODE = hdnDocodeNO.Value
                .IP_NO = hdnipno.Value
                .OU_CODE = Session("OutletCode")
                .SDC_NPO = Foodstatus
                .SDC_RESTART = "N"
            End With
            If objbllPrs.SaveNpo(objNPO, hdnBystanderDietNPO.Value) = True Then
                ' AndAlso means validatePage is only called when at least one entry or extra diet
                ' row is present.
                If (RptrDietEntryTable.Items.Count > 0 Or RptrExtraDietList.Items.Count > 0) AndAlso validatePage() Then
                    DietChange()
                    If hdn_dietauto.Value = "Y" Then
                        LoadBookingList(stopDate:=txtDietStopDate.Value)
                    Else : LoadBookingList(txtStopFrom.Value, txtStopTo.Value)
                    End If
                    RunScript("$('#divOverlaymsg').hide();$('#div_stopDietBook').hide();$('#imgBtn_StopDiet').show();", False)
                End If
                ' After a successful save, the diet setting becomes "CD" and the NPO panel is
                ' hidden. The checkbox matching the status is ticked; any status other than "Y" or
                ' "F" gets no message and no checkbox.
                Sel_DietSetting.Value = "CD"
                divNPO.Style("display") = "none"
                If Foodstatus = "Y" Then
                    genFn.RunScript(Me, "ShowError('Info','Converted as NPO');", False)
                    RunScript("$('#btSave').removeAttr('disabled');", False)
                    chk_Npo.Checked = True
                ElseIf Foodstatus = "F" Then
                    genFn.RunScript(Me, "ShowError('Info','Converted as NO FOOD');", False)
                    RunScript("$('#btSave').removeAttr('disabled');", False)
                    chk_nofood.Checked = True
                End If
                genFn.RunScript(Me, "DispNpo();", False)
                genFn.RunScript(Me, "NPOStatus();", False)
            End If
        Catch ex As Exception
            Dim genFn1 As New GenFunction
            ' Failures are logged with the method name and the request URL, and the save button is
            ' re-enabled so the user can retry.
            genFn1.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("$('#btSave').removeAttr('disabled');", False)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Saves the reverse of SaveNPO, with NPO "N" and restart "Y". On success it unticks and
    ''' unlocks the NPO and no-food checkboxes, clears the restart box and returns the diet setting
    ''' to "ND". Failures are only logged.
    ''' </summary>
    Private Sub SaveRestart()
        Dim objNPO As New NPODto()
        Dim objbllPrs As New InPatDietBookingBLL()
        Dim genFn As New GenFunction
        Try
            With objNPO
                .DO_CODE = hdnDocodeNO.Value
                .IP_NO = hdnipno.Value
                .OU_CODE = Session("OutletCode")
                .SDC_NPO = "N"
                .SDC_RESTART = "Y"
            End With
            If objbllPrs.SaveRestart(objNPO) = True Then
                divNPO.Style("display") = "none"
                chk_Restart.Checked = False
                chk_Npo.Checked = False
                chk_Npo.Disabled = False
                chk_nofood.Checked = False
                chk_nofood.Disabled = False
                Sel_DietSetting.Value = "ND"
                genFn.RunScript(Me, "ShowError('Info','Diet Restarted');", False)
            End If
        Catch ex As Exception
            Dim genFn1 As New GenFunction
            genFn1.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the stored NPO and restart flags for the current admission and returns the NPO flag.
    ''' The result is "N" when there is no admission number, no row, or a DBNull value. The restart
    ''' flag is read but not used in the decisions below.
    ''' </summary>
    Private Function CheckNpoStatus() As String
        Dim objbllPrs As New InPatDietBookingBLL()
        Dim RtDetails As DataTable
        Dim FoodstatusNpo As String
        Dim NpoRestartStatus As String
        FoodstatusNpo = "N"
        NpoRestartStatus = "N"

        If hdnipno.Value <> "" Then
            RtDetails = objbllPrs.GetSpecialDietStatus(hdnipno.Value)
            If RtDetails.Rows.Count > 0 Then
                FoodstatusNpo = IIf(IsDBNull(RtDetails.Rows(0)("SDC_NPO")), "N", RtDetails.Rows(0)("SDC_NPO"))
                NpoRestartStatus = IIf(IsDBNull(RtDetails.Rows(0)("sdc_restart")), "N", RtDetails.Rows(0)("sdc_restart"))
            End If
        End If

        ' While the restart box is unticked, a stored "Y" or "F" ticks and locks the matching
        ' checkbox. The diet setting is forced to "CD" unless the bystander NPO flag is "Y", in
        ' which case it is left as it was.
        If chk_Restart.Checked = False Then
            If FoodstatusNpo = "Y" Then
                If hdnBystanderDietNPO.Value <> "Y" Then
                    Sel_DietSetting.Value = "CD"
                End If
                chk_Npo.Checked = True
                chk_Npo.Disabled = True
                RunScript("DispNpo();", True)
                RunScript("NPOStatus();", True)
            End If
            If FoodstatusNpo = "F" Then
                If hdnBystanderDietNPO.Value <> "Y" Then
                    Sel_DietSetting.Value = "CD"
                End If
                chk_nofood.Checked = True
                chk_nofood.Disabled = True
                RunScript("DispNpo();", True)
                RunScript("NPOStatus();", True)
            End If
        End If
        ' The status is also written to a hidden field so client script can read it.
        hdnNpostatus.Value = FoodstatusNpo
        Return FoodstatusNpo
    End Function
    ''' <summary>
    ''' With addScriptTag set, the script is wrapped in document.ready. The key combines a timestamp
    ''' with the next Rnd value, so several scripts registered in one request get distinct keys.
    ''' ScriptManager ignores a second block with the same type and key.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag = True Then
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), System.DateTime.Now.ToString("yyyyMMddHHmmss") + CStr(Rnd(1500)), Script, True)
    End Sub
    ''' <summary>
    ''' Loads scheduled bookings either for one stop date or for a from/to range, with dates given
    ''' as "dd/MM/yyyy". Rows with a DT_CODE go to the main repeater and rows with a DB_FICODE go to
    ''' the extra repeater, each ordered by csc_rank. The stop overlay is shown in both the found
    ''' and empty cases.
    ''' </summary>
    Private Sub LoadBookingList(Optional ByVal stopFromDate As String = "", Optional ByVal stopToDate As String = "", Optional ByVal stopDate As String = "", Optional ByVal callfrom As String = "")
        Dim objDiet As New DietBookCancelBLL()
        Dim objDietBookinglist As New DataTable
        Dim DBstopToDate As New DateTime
        Dim DBstopfromDate As New DateTime
        Dim DBStopdate As New DateTime
        Dim Genfunc As New GenFunction
        ' Assigning Nothing to a DateTime gives DateTime.MinValue, which is what stays in
        ' DBStopdate when no stop date is passed.
        DBStopdate = Nothing
        If stopDate <> "" Then
            Genfunc.ConvertToDate(stopDate, DBStopdate, "dd/MM/yyyy")
        End If
        ' Both range dates must be present before either is converted; with only one given, range
        ' mode is skipped.
        If stopFromDate <> "" And stopToDate <> "" Then
            Genfunc.ConvertToDate(stopFromDate, DBstopfromDate, "dd/MM/yyyy")
            Genfunc.ConvertToDate(stopToDate, DBstopToDate, "dd/MM/yyyy")
        End If
        Dim objbookingDietlist As New DataTable
        Dim objbookingDietExtralist As New DataTable
        Try
            If stopDate <> "" Then
                objDietBookinglist = objDiet.LoadDietBookingList(hdnipno.Value, DBStopdate, "NSB", "")
                If objDietBookinglist.Rows.Count = 0 Then
                    ' A future stop date with no bookings is retried once, one day earlier.
                    ' Example: stop date 15/06 after today with no rows retries 14/06. Today or
                    ' past dates are not retried.
                    If DBStopdate > Date.Today Then
                        DBStopdate = DBStopdate.AddDays(-1)
                        objDietBookinglist = objDiet.LoadDietBookingList(hdnipno.Value, DBStopdate, "NSB", "")
                    End If
                End If
            ElseIf stopFromDate <> "" And stopToDate <> "" Then
                ' Range mode first queries with an empty mode flag to see whether any bookings
                ' exist at all. The to-date is passed as an invariant-culture "dd/MM/yyyy" string.
                objDietBookinglist = objDiet.LoadDietBookingList(hdnipno.Value, DBstopfromDate, "", DBstopToDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
            End If
            If objDietBookinglist.Rows.Count <> 0 Then
                ' When that range query finds rows, the list is queried again with "NSB", and that
                ' second result is the one displayed.
                If stopDate = "" AndAlso stopFromDate <> "" And stopToDate <> "" Then
                    objDietBookinglist = New DataTable
                    objDietBookinglist = objDiet.LoadDietBookingList(hdnipno.Value, DBstopfromDate, "NSB", DBstopToDate.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
                End If
                RunScript("$('#divOverlaymsg').show();$('#div_stopDietBook').show();$('#imgBtn_StopDiet').show();")
                If objDietBookinglist.Rows.Count <> 0 Then
                    objbookingDietlist = New DataTable
                    ' CopyToDataTable fails on an empty row set, so each filtered copy is guarded
                    ' by a Count check.
                    If objDietBookinglist.Select("DT_CODE <>'' ").Count > 0 Then
                        objbookingDietlist = objDietBookinglist.Select("DT_CODE <>'' ", "csc_rank Asc").CopyToDataTable
                        RptrDietBook.DataSource = objbookingDietlist
                        RptrDietBook.DataBind()
                    Else
                        RptrDietBook.DataSource = ""
                        RptrDietBook.DataBind()
                    End If
                    objbookingDietExtralist = New DataTable
                    If objDietBookinglist.Select("DB_FICODE <>'' ").Count > 0 Then
                        objbookingDietExtralist = objDietBookinglist.Select("DB_FICODE <>'' ", "csc_rank Asc").CopyToDataTable
                        RptrDietBookExtra.DataSource = objbookingDietExtralist
                        RptrDietBookExtra.DataBind()
                    Else
                        RptrDietBookExtra.DataSource = ""
                        RptrDietBookExtra.DataBind()
                    End If
                Else
                    ' The second range query returned nothing, so the empty table is bound to both
                    ' repeaters.
                    RptrDietBook.DataSource = objDietBookinglist
                    RptrDietBook.DataBind()
                    RptrDietBookExtra.DataSource = objDietBookinglist
                    RptrDietBookExtra.DataBind()
                End If
            Else
                RptrDietBook.DataSource = objDietBookinglist
                RptrDietBook.DataBind()
                RptrDietBookExtra.DataSource = objDietBookinglist
                RptrDietBookExtra.DataBind()
                RunScript("$('#divOverlaymsg').show();$('#div_stopDietBook').show();")
                ' Only the "IMGCLK" caller gets the extra handling here. In auto mode today's date
                ' is put into the stop date field, then a warning is shown and the overlay is
                ' hidden again.
                If callfrom = "IMGCLK" Then
                    If hdn_dietauto.Value = "Y" Then
                        txtDietStopDate.Value = _
                            Date.Now().ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    End If
                    RunScript("ShowError('Warning','No Diets Scheduled');")
                    RunScript("$('#divOverlaymsg').hide();$('#div_stopDietBook').hide();ResetDatePickers();")
                    RunScript("ResetDatePickers();")
                    RunScript("DispNpo();")
                End If
            End If
            ' Runs for every call so the NPO display and date widgets are redrawn after the
            ' rebinding.
            RunScript("DispNpo();")
            RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();")
        Catch ex As Exception
            Dim genFn As New GenFunction
            ' Errors are only logged, and the repeaters keep whatever was bound before the
            ' failure.
            genFn.AddToLogFile("Method : " & MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")

        End Try
    End Sub

    Protected Sub RptrDietBook_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles RptrDietBook.ItemDataBound
        ' Header, footer and separator items are skipped because only data items contain the
        ' hidden and checkbox controls.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            ' The status checkbox is ticked only when the row's stored stop flag is exactly "Y".
            If CType(e.Item.FindControl("hdnDBC_STOP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "Y" Then
                CType(e.Item.FindControl("chkDietStatus"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True
            Else
                CType(e.Item.FindControl("chkDietStatus"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes "C" or "S" into the row's hidden status field so the choice is posted back with the
    ''' form. Other command names leave it unchanged.
    ''' </summary>
    Protected Sub RptrDietBookExtra_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptrDietBookExtra.ItemCommand
        Select Case e.CommandName
            Case "CancelStoppedDiet"
                CType(e.Item.FindControl("hdnStatusValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "C"
            Case "StopDiet"
                CType(e.Item.FindControl("hdnStatusValue"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "S"

        End Select
    End Sub

    Protected Sub RptrDietBookExtra_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles RptrDietBookExtra.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            ' Same rule as the main booking repeater, applied to the extra items' stop flag and
            ' checkbox.
            If CType(e.Item.FindControl("hdnExtraDBC_STOP"), System.Web.UI.HtmlControls.HtmlInputHidden).Value = "Y" Then
                CType(e.Item.FindControl("chkDietExtraStatus"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = True
            Else
                CType(e.Item.FindControl("chkDietExtraStatus"), System.Web.UI.HtmlControls.HtmlInputCheckBox).Checked = False
            End If
        End If
    End Sub

End Class
