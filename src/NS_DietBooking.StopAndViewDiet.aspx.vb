' Handles stopping an inpatient's booked diets and loading one booked diet into the entry grids
' for viewing. SaveStop_Click turns every row of the regular and extra diet repeaters into one
' InPatDietBookingDto list and passes it to StopDietBooked. It sends either a single stop date or
' a from/to range, and hdn_dietauto decides which. The show and stop-list handlers call
' LoadBookingList with the same date mode. btnViewDiet_ServerClick looks up the diet serial for a
' patient and date, and LoadDietDetl fills the header controls and three repeaters from the
' business layer. The inpatient number comes from the hdnipno hidden field or the IpNo query
' value, depending on Cmodule or CallFrom.
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Data
Imports System.Web
Imports System.Runtime.Caching
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpContext
Imports System.Web.Script.Serialization
Imports System.IO

Imports System.Globalization

Partial Public Class NS_DietBooking
    Inherits System.Web.UI.Page

#Region "Protected Sub SaveStop_Click(sender As Object, e As EventArgs) Handles SaveStop.Click"
    ''' <summary>
    ''' Builds one DTO per repeater row, whether checked or not, so unchecked rows go to the
    ''' business layer with DBC_STOP "N" rather than being left out.
    ''' </summary>
    Protected Sub SaveStop_Click(sender As Object, e As EventArgs) Handles SaveStop.Click
        Dim InPatDietBookingBLLObj As New Cylaza.Mediware.CAS.Domain.InPatDietBookingBLL
        Dim DietBookingDTOlist As New List(Of Cylaza.Mediware.CAS.Core.InPatDietBookingDto)
        Dim GenFunctionObj As New GenFunction
        Dim StatusValue As String

        Try
            ' Regular diet rows come first in the list, followed by the extra diet rows appended
            ' by the second loop.
            For i As Integer = 0 To RptrDietBook.Items.Count - 1
                Dim DietBookingDTO As New Cylaza.Mediware.CAS.Core.InPatDietBookingDto
                StatusValue = CType(RptrDietBook.Items(i).FindControl("hdnStatusValue"), HtmlInputHidden).Value
                Dim stat As HtmlInputCheckBox = DirectCast(RptrDietBook.Items(i).FindControl("chkDietStatus"), HtmlInputCheckBox)

                ' A checked box means stop ("Y"); anything else sends "N".
                If stat.Checked = True Then
                    DietBookingDTO.DBC_STOP = "Y"
                Else
                    DietBookingDTO.DBC_STOP = "N"
                End If

                ' The serial and order numbers come from hidden fields in each row and are trimmed
                ' before they go into the DTO.
                DietBookingDTO.DietBookSlNo = CType(RptrDietBook.Items(i).FindControl("hdndbslno"), HtmlInputHidden).Value.Trim
                DietBookingDTO.DBN_ORDER = CType(RptrDietBook.Items(i).FindControl("hdnDietOrderNo"), HtmlInputHidden).Value.Trim
                ' Each DTO records the logged-in user from the session.
                DietBookingDTO.UserCode = Session("UserCode")
                DietBookingDTOlist.Add(DietBookingDTO)
            Next

            ' The extra repeater has the same row shape but uses "Extra"-prefixed control IDs; its
            ' rows go into the same list.
            For j As Integer = 0 To RptrDietBookExtra.Items.Count - 1
                Dim DietBookingDTO As New Cylaza.Mediware.CAS.Core.InPatDietBookingDto
                StatusValue = CType(RptrDietBookExtra.Items(j).FindControl("hdnExtraStatusValue"), HtmlInputHidden).Value
                Dim stat As HtmlInputCheckBox = DirectCast(RptrDietBookExtra.Items(j).FindControl("chkDietExtraStatus"), HtmlInputCheckBox)

                If stat.Checked = True Then
                    DietBookingDTO.DBC_STOP = "Y"
                Else
                    DietBookingDTO.DBC_STOP = "N"
                End If

                DietBookingDTO.DietBookSlNo = CType(RptrDietBookExtra.Items(j).FindControl("hdnExtradbslno"), HtmlInputHidden).Value.Trim
                DietBookingDTO.DBN_ORDER = CType(RptrDietBookExtra.Items(j).FindControl("hdnExtraDietOrderNo"), HtmlInputHidden).Value.Trim
                DietBookingDTO.UserCode = Session("UserCode")
                DietBookingDTOlist.Add(DietBookingDTO)
            Next

            ' StopDietBooked is called only when at least one row was read; with empty repeaters
            ' the branch at the bottom just reloads the list in the current date mode.
            If DietBookingDTOlist.Count > 0 Then
                Dim lastDietDate As Date
                Dim frmDate As Date
                Dim toDate As Date
                Dim Changestatus As String

                ' "Y" means single-date mode, where only lastDietDate is sent. Any other value
                ' uses the from/to range, with Nothing in the single-date slot.
                If hdn_dietauto.Value = "Y" Then
                    ' The stop date text is parsed as day/month/year, so "05/03/..." means the 5th
                    ' of March.
                    GenFunctionObj.ConvertToDate(txtDietStopDate.Value, lastDietDate, "dd/MM/yyyy")
                    ' Under the DT module the inpatient number is taken from the hdnipno hidden
                    ' field; otherwise IpNo must be in the query string, or ToString fails and the
                    ' Catch shows "Failed to save".
                    If Request("Cmodule") = "DT" Then
                        Changestatus = InPatDietBookingBLLObj.StopDietBooked(DietBookingDTOlist, hdnipno.Value, lastDietDate, Nothing, Nothing, "")
                    Else
                        Changestatus = InPatDietBookingBLLObj.StopDietBooked(DietBookingDTOlist, Request.QueryString.Item("IpNo").ToString, lastDietDate, Nothing, Nothing, "")
                    End If

                    ' Reloads with only the third argument set, matching single-date mode.
                    LoadBookingList("", "", txtDietStopDate.Value, "")
                Else
                    GenFunctionObj.ConvertToDate(txtStopFrom.Value, frmDate, "dd/MM/yyyy")
                    GenFunctionObj.ConvertToDate(txtStopTo.Value, toDate, "dd/MM/yyyy")

                    If Request("Cmodule") = "DT" Then
                        Changestatus = InPatDietBookingBLLObj.StopDietBooked(DietBookingDTOlist, hdnipno.Value, Nothing, frmDate, toDate, "")
                    ElseIf Request("CallFrom") = "DRL" Then
                        Changestatus = InPatDietBookingBLLObj.StopDietBooked(DietBookingDTOlist, Request.QueryString.Item("IpNo").ToString, Nothing, frmDate, toDate, Request("reqid"))
                        ' This message is extra: the general status handling after the If block
                        ' also runs for the same Changestatus, so a DRL save triggers two script
                        ' calls.
                        If Changestatus = "Success" Then
                            GenFunctionObj.RunScript(Me, "ShowError('Info','Data Saved');", False)
                        ElseIf Changestatus = "Error" Then
                            GenFunctionObj.RunScript(Me, "ShowError('Error','Failed to Save Data');", False)
                        End If
                    Else
                        Changestatus = InPatDietBookingBLLObj.StopDietBooked(DietBookingDTOlist, Request.QueryString.Item("IpNo").ToString, Nothing, frmDate, toDate, "")
                    End If

                    ' Reloads with the range in the first two arguments, matching range mode.
                    LoadBookingList(txtStopFrom.Value, txtStopTo.Value, "", "")
                End If

                ' The business layer reports "Success", "None" or "Error". History is refreshed
                ' after Success and Error but not after None, and any other value shows no
                ' message.
                If Changestatus = "Success" Then
                    GenFunctionObj.RunScript(Me, "ShowError('Info','Data Updated successfully');", False)
                    GetdietBookedHistory()
                ElseIf Changestatus = "None" Then
                    GenFunctionObj.RunScript(Me, "ShowError('Error','No Changes Found');", False)
                ElseIf Changestatus = "Error" Then
                    GenFunctionObj.RunScript(Me, "ShowError('Error','Failed to save');", False)
                    GetdietBookedHistory()
                End If
            Else
                If hdn_dietauto.Value = "Y" Then
                    LoadBookingList("", "", txtDietStopDate.Value, "")
                Else
                    LoadBookingList(txtStopFrom.Value, txtStopTo.Value, "", "")
                End If
            End If
        Catch ex As Exception
            ' Logs the method name, message and raw URL, then shows a generic failure to the user.
            GenFunctionObj.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            GenFunctionObj.RunScript(Me, "ShowError('Error','Failed to save');", False)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Does nothing unless both range boxes have text.
    ''' </summary>
    Protected Sub btnShow_ServerClick(sender As Object, e As EventArgs) Handles btnShow.ServerClick
        Dim Genfunc As New GenFunction
        If txtStopFrom.Value <> "" AndAlso txtStopTo.Value <> "" Then
            Dim stopFromDate As Date
            Dim stopToDate As Date
            Dim isOrdered As Boolean
            ' When both values parse as dd/MM/yyyy, real dates are compared. For example, a
            ' from-date of day 10 in month 2 and a to-date of day 9 in month 3 count as ordered,
            ' even though "10" sorts after "09" as text.
            If Date.TryParseExact(txtStopFrom.Value, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, stopFromDate) AndAlso Date.TryParseExact(txtStopTo.Value, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, stopToDate) Then
                isOrdered = stopFromDate <= stopToDate
            Else
                ' If either value fails to parse, the raw strings are compared instead.
                isOrdered = txtStopFrom.Value <= txtStopTo.Value
            End If
            If isOrdered Then
                LoadBookingList(txtStopFrom.Value, txtStopTo.Value, "", "")
            Else
                Genfunc.RunScript(Me, "ShowError('Warning','To Date should be greater than From Date');", False)
                ' A reversed range triggers a warning, resets both boxes to today's date in
                ' invariant dd/MM/yyyy form, and reloads with that one-day range.
                txtStopFrom.Value = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                txtStopTo.Value = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                LoadBookingList(txtStopFrom.Value, txtStopTo.Value, "", "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the single-date panel or the range panel to match hdn_dietauto and passes "IMGCLK" as
    ''' the fourth LoadBookingList argument.
    ''' </summary>
    Protected Sub stopDietList_ServerClick(sender As Object, e As EventArgs) Handles stopDietList.ServerClick
        If hdn_dietauto.Value = "Y" Then
            DivOneDate.Visible = True
            DivBetweenDates.Visible = False
            LoadBookingList("", "", txtDietStopDate.Value, "IMGCLK")
        Else
            DivOneDate.Visible = False
            DivBetweenDates.Visible = True
            LoadBookingList(txtStopFrom.Value, txtStopTo.Value, "", "IMGCLK")
        End If

    End Sub

#Region "btnViewDiet_ServerClick"
    ''' <summary>
    ''' Finds the diet serial for the chosen patient on the date in txt_frmDate and loads it. An
    ''' empty serial produces the "No Diets Scheduled Today" warning instead.
    ''' </summary>
    Protected Sub btnViewDiet_ServerClick(sender As Object, e As EventArgs) Handles btnViewDiet.ServerClick
        Dim InPatDietBookingBLLObj As New Cylaza.Mediware.CAS.Domain.InPatDietBookingBLL
        Dim SlnoDiet As String
        Dim IpNO As String
        Dim GenfncObj As New GenFunction
        Dim frmDate As Date
        GenfncObj.ConvertToDate(txt_frmDate.Value, frmDate, "dd/MM/yyyy")

        ' IpNo is used when both pt_no and IpNo are present. The DTDietbooking caller uses the
        ' hidden field, and every other case reads IpNo from the query string.
        If Request("pt_no") <> "" And Request("IpNo") <> "" Then
            IpNO = Request("IpNo").ToString()
        ElseIf Request("CallFrom") = "DTDietbooking" Then
            IpNO = hdnipno.Value
        Else
            IpNO = Request.QueryString.Item("IpNo").ToString
        End If

        SlnoDiet = InPatDietBookingBLLObj.GetDietSlno(IpNO, frmDate)
        If SlnoDiet <> "" Then
            LoadDietDetl(SlnoDiet)
            ' After loading, the client-side diet setting is set to 'CP' before DispNpo runs;
            ' DispNpo is run in both branches.
            GenfncObj.RunScript(Me, "$('#Sel_DietSetting').val('CP');", False)
            GenfncObj.RunScript(Me, "DispNpo();", False)
        Else
            GenfncObj.RunScript(Me, "ShowError('Warning','No Diets Scheduled Today');", False)
            GenfncObj.RunScript(Me, "DispNpo();", False)
        End If


    End Sub
#End Region

#Region "Private Sub LoadDietDetl(Dietslno As string)"
    ''' <summary>
    ''' Fills the form from the booked-diet summary for one serial, then binds regular diets ("D"),
    ''' extra items ("E") and diet groups. Any exception is only logged, and no message is shown to
    ''' the user.
    ''' </summary>
    Private Sub LoadDietDetl(Dietslno As String)

        Dim GenfncObj As New GenFunction
        RunScript("$('#GoBack').hide();", True)
        Dim sdate As Date
        Dim EDate As Date

        Dim InPatDietBookingBLLObj As New Cylaza.Mediware.CAS.Domain.InPatDietBookingBLL
        Dim InPatDietBookingDTOObj As New Cylaza.Mediware.CAS.Core.InPatDietBookingDto
        Dim dtDetails As DataTable = New DataTable
        Dim dtDietList As DataTable = New DataTable
        Dim extradatatable As DataTable = New DataTable
        Dim dtDietGroup As DataTable = New DataTable
        Try
            txt_remarks.Value = ""
            InPatDietBookingDTOObj.DietBookSlNo = Dietslno
            ' Keeps the serial in hdnEditSlNo so it survives the postback.
            hdnEditSlNo.Value = Dietslno

            dtDetails = InPatDietBookingBLLObj.getDietBookedSummary(InPatDietBookingDTOObj, "")

            ' Reads only the first summary row. An empty result throws here, and the Catch then
            ' skips the whole load.
            Dim DietDate As Date = dtDetails(0)("BookedFromDate")


            ' In a diet change, the date boxes keep what the user typed; otherwise both are set to
            ' the booked-from date.
            If Request("DietChange") <> "Y" Then
                txt_frmDate.Value = GenfncObj.GetDateString(DietDate, "dd/MM/yyyy")
                txt_toDate.Value = GenfncObj.GetDateString(DietDate, "dd/MM/yyyy")
            End If


            If Session("hoctrue") = "Y" Then


                GenfncObj.ConvertToDate(hdntxtfrom.Value, sdate, "dd/MM/yyyy")
                GenfncObj.ConvertToDate(hdntxtto.Value, EDate, "dd/MM/yyyy")

            Else
                DateTime.TryParseExact(txt_frmDate.Value,
                   "dd/MM/yyyy",
                   CultureInfo.InvariantCulture,
                   DateTimeStyles.AdjustToUniversal,
                   sdate)
                DateTime.TryParseExact(txt_toDate.Value,
                   "dd/MM/yyyy",
                   CultureInfo.InvariantCulture,
                   DateTimeStyles.AdjustToUniversal,
                   EDate)
            End If

            GenfncObj.RunScript(Me, "ResetDatePickers();", False)

            ' The booked date, IpNo and pt_no set on the DTO drive the three list queries below.
            InPatDietBookingDTOObj.BookedDate = DietDate

            InPatDietBookingDTOObj.InPatNo = Request("IpNo")
            InPatDietBookingDTOObj.PatientNo = Request("pt_no")
            ' A diet change selects the third setting option and shows divCP. The dropdown is
            ' disabled in both cases.
            If Request("DietChange") = "Y" Then
                Sel_DietSetting.SelectedIndex = 2
                Sel_DietSetting.Disabled = True
                RunScript("$('#divCP').show();", False)
            Else
                Sel_DietSetting.SelectedIndex = 0
                Sel_DietSetting.Disabled = True
            End If


            ' Only a trimmed "Y" marks disposables as needed; blank or any other value selects the
            ' void option.
            If dtDetails(0)("Disposable").ToString.Trim = "Y" Then
                rdo_DispNeed.Checked = True
                rdo_DispVoid.Checked = False
            Else
                rdo_DispNeed.Checked = False
                rdo_DispVoid.Checked = True
            End If
            If dtDetails(0)("TotalCalorie").ToString.Trim <> "" Then
                txttotalCalorie.Value = dtDetails(0)("TotalCalorie").ToString
            Else
                txttotalCalorie.Value = ""
            End If
            ' "V" selects the first service type (veg); every other value is treated as non-veg.
            If dtDetails(0)("DietType") = "V" Then
                OptServiceType.SelectedIndex = 0
                hdn_Veg_NonVeg.Value = "V"
            Else
                OptServiceType.SelectedIndex = 1
                hdn_Veg_NonVeg.Value = "N"
            End If
            ' A DBNull remark leaves the box empty, because it was cleared at the start of the
            ' method.
            If IsDBNull(dtDetails(0)("DietRemark")) <> True Then
                txt_remarks.Value = dtDetails(0)("DietRemark")
            End If


            ' Renames the query's columns to the names the entry repeater binds to. Same-name
            ' renames still need the column to exist, otherwise the lookup returns Nothing and
            ' throws.
            dtDietList = InPatDietBookingBLLObj.getPatientDayDietList(InPatDietBookingDTOObj, "D", "", "DIETBOOK")
            dtDietList.Columns("RowSlno").ColumnName = "ItemSlno"
            dtDietList.Columns("DefaultCount").ColumnName = "Slno"
            dtDietList.Columns("DietSlno").ColumnName = "DbSerialNo"
            dtDietList.Columns("DietPersonType").ColumnName = "PersonType"
            dtDietList.Columns("DietDesc").ColumnName = "DietType"
            dtDietList.Columns("DietCode").ColumnName = "DietCode"
            dtDietList.Columns("SuplyTime").ColumnName = "SupplyTime"
            dtDietList.Columns("SupplyTimeCode").ColumnName = "SupplyCode"
            dtDietList.Columns("DietCancel").ColumnName = "ItemCancel"
            dtDietList.Columns("DietOrder").ColumnName = "DietOrder"
            ' DefaultValue only applies to rows added later, which is why the loop below sets "N"
            ' on the rows already loaded.
            dtDietList.Columns.Add("ChangeTodays").DefaultValue = "N"
            dtDietList.Columns("DietIfBilled").ColumnName = "DietIfBilled"
            dtDietList.Columns("Qty").ColumnName = "Qty"

            For Each row As DataRow In dtDietList.Rows
                row("ChangeTodays") = "N"
            Next

            ' Billing flags are cleared to "N" unless the caller is DtAppr or a DBslno is given.
            ' For example, CallFrom=DtAppr with no DBslno keeps them as loaded.
            If Request("CallFrom") <> "DtAppr" And Request("DBslno") = "" Then
                For Each row As DataRow In dtDietList.Rows
                    row("DietIfBilled") = "N"
                Next
            End If

            RptrDietEntryTable.DataSource = dtDietList
            RptrDietEntryTable.DataBind()
            ' The last child of the repeater (its footer, when a footer template exists) holds the
            ' add button, which is made visible after binding.
            RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = True


            ' Extra-item columns get their own binding names, including the
            ' "Suplytime"/"SuplyCode" spelling and "charge" for the chargeable flag.
            extradatatable = InPatDietBookingBLLObj.getPatientDayDietList(InPatDietBookingDTOObj, "E", "", "DIETBOOK")

            extradatatable.Columns("RowSlno").ColumnName = "ItemSlno"
            extradatatable.Columns("DefaultCount").ColumnName = "Slno"
            extradatatable.Columns("DietSlno").ColumnName = "DbSerialNo"
            extradatatable.Columns("DietPersonType").ColumnName = "PersonType"
            extradatatable.Columns("FdDesc").ColumnName = "ItemName"
            extradatatable.Columns("ExtraFoodCode").ColumnName = "ItemCode"
            extradatatable.Columns("Qty").ColumnName = "Qty"
            extradatatable.Columns("SuplyTime").ColumnName = "Suplytime"
            extradatatable.Columns("SupplyTimeCode").ColumnName = "SuplyCode"
            extradatatable.Columns("DiatChargable").ColumnName = "charge"
            extradatatable.Columns("DietCancel").ColumnName = "ItemCancel"
            extradatatable.Columns("DietOrder").ColumnName = "DietOrder"
            extradatatable.Columns.Add("ChangeTodays").DefaultValue = "N"
            extradatatable.Columns("DietIfBilled").ColumnName = "DietIfBilled"
            extradatatable.Columns("ItemRemarks").ColumnName = "ItemRemarks"
            For Each row As DataRow In extradatatable.Rows
                row("ChangeTodays") = "N"
            Next
            If Request("CallFrom") <> "DtAppr" And Request("DBslno") = "" Then
                For Each row As DataRow In extradatatable.Rows
                    row("DietIfBilled") = "N"
                Next
            End If

            RptrExtraDietList.DataSource = extradatatable
            RptrExtraDietList.DataBind()
            RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = True


            dtDietGroup = InPatDietBookingBLLObj.LoadDietGroupList(InPatDietBookingDTOObj, "D", "", "DIETBOOK")

            RptDietGroup.DataSource = dtDietGroup
            RptDietGroup.DataBind()

            ' "E" is set only when approval (DtAppr) opens an existing DBslno; every other entry
            ' is "I".
            If Request("CallFrom") = "DtAppr" And Request("DBslno") <> "" Then
                hdnPageState.Value = "E"
            Else
                hdnPageState.Value = "I"
            End If


        Catch ex As Exception
            ' The error is logged only, so the controls filled before the failure keep their
            ' values.
            GenfncObj.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
#End Region

End Class
