Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Resources
Imports System.Data.SqlClient
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain


Partial Class NS_DietBooking
    Inherits System.Web.UI.Page

    Protected WithEvents divLbl_pId As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divLbl_PatientName As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divLbl_IpNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divLbl_AdmitDate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents div_AdmitReason As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Filled by GetDietSetDates with the patient's booked dates, joined by commas and written as
    ''' "dd/M/yyyy".
    ''' </summary>
    Protected WithEvents hdnipno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnptno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' hdntxtfrom and hdntxtto hold a "dd/MM/yyyy" from and to range. UpdateEntry reads them in its
    ''' fallback branch. changeDiet reads them when Session("hoctrue") is "Y".
    ''' </summary>
    Protected WithEvents hdntxtfrom As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdntxtto As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Set to "Y" by UpdateEntry, changeDiet and GetdailyDietList whenever they build or load diet
    ''' data.
    ''' </summary>
    Protected WithEvents hdnloadfrom As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Serial number of the booking row being updated. UpdateEntry first copies hdnEditSlNo into it
    ''' when that field is non-empty.
    ''' </summary>
    Protected WithEvents hdnslnoitem As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents divLbl_NursingStation As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divLbl_BedNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txt_CPDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hdnValidDates As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnBedCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnDocodeNO As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Rptr_dailyDietList As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents div_dietListTable As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' Collects the posted booking header and every row of the three diet repeaters into one
    ''' InPatDietBookingDto, then passes it to InPatDietBookingBLL.UpdateToDietBookingDetailTab.
    ''' Returns that call's result. If any step throws, it shows the message and returns False,
    ''' because the function's return variable was never assigned.
    ''' </summary>
    Public Function UpdateEntry() As Boolean

        Dim objDietBookingDto As New InPatDietBookingDto()
        Dim objDietBookingBLL As New InPatDietBookingBLL()
        Dim GenFun As New GenFunction


        Dim _currentDate As DateTime
        Dim _currentDateCP As DateTime
        Dim _curentToDate As DateTime
        Try
            Dim Format_IP As String = "dd/MM/yyyy"
            ' TryParseExact leaves the date at DateTime.MinValue when the text does not match
            ' "dd/MM/yyyy" exactly. So an empty or badly formed box gives MinValue rather than an
            ' error.
            Date.TryParseExact(txt_toDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _curentToDate)

            ' Request(...) looks through the query string, form, cookies and server variables. A
            ' missing key compares equal to "" in VB, so this branch needs both keys present and
            ' non-empty. Because this is And and not AndAlso, both lookups always run.
            If Request("pt_no") <> "" And Request("IpNo") <> "" Then

                objDietBookingDto.PatientNo = Request("pt_no").ToString()
                objDietBookingDto.InPatNo = Request("IpNo").ToString()
                Date.TryParseExact(txt_frmDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _currentDate)
                Date.TryParseExact(txt_toDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _curentToDate)


            ElseIf Request("CallFrom") = "DTDietbooking" Then
                objDietBookingDto.PatientNo = hdnptno.Value
                objDietBookingDto.InPatNo = hdnipno.Value
                Date.TryParseExact(txt_frmDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _currentDate)
            Else
                ' Fallback branch. Unlike the others, it takes the date range from the hidden
                ' hdntxtfrom and hdntxtto fields. If Pt_No or IpNo is absent, ToString throws, and
                ' the Catch reports the error.
                objDietBookingDto.PatientNo = Request.QueryString("Pt_No").ToString()
                objDietBookingDto.InPatNo = Request.QueryString("IpNo").ToString()
                Date.TryParseExact(hdntxtfrom.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _currentDate)
                Date.TryParseExact(hdntxtto.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _curentToDate)
            End If

            objDietBookingDto.BookedDate = _currentDate
            objDietBookingDto.BookedToDate = _curentToDate

            objDietBookingDto.Bedcode = hdnBedCode.Value
            objDietBookingDto.UserCode = Session("UserCode")
            Dim _curentDt As DateTime = DateTime.Now()
            ' Now is formatted to whole seconds and parsed back by ConvertToDate. Any fraction of
            ' a second is therefore not in the text being converted.
            Dim usereddate As String = _curentDt.ToString("dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
            Dim _userEdDate As DateTime
            GenFun.ConvertToDate(usereddate, _userEdDate, "dd/MM/yyyy HH:mm:ss")
            objDietBookingDto.USEREDDATE = _userEdDate
            objDietBookingDto.OutLetCode = Session("OutletCode")
            objDietBookingDto.HospitalCode = Session("HoCode")
            objDietBookingDto.DietType = hdn_Veg_NonVeg.Value
            objDietBookingDto.DietRemarks = txt_remarks.Value

            ' The nursing-station user and time are recorded only when the Cmodule request value
            ' is exactly "NS".
            If Request("Cmodule") = "NS" Then
                objDietBookingDto.NSUSCODE = Session("UserCode")
                Dim curDt As DateTime = DateTime.Now()
                Dim nsedDateTime As String = curDt.ToString("dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)

                Dim _nsedDate As DateTime
                GenFun.ConvertToDate(nsedDateTime, _nsedDate, "dd/MM/yyyy HH:mm:ss")
                objDietBookingDto.NSEDDATE = _nsedDate
            End If
            ' An edit in progress, marked by hdnEditSlNo, takes priority over any serial already
            ' held in hdnslnoitem.
            If hdnEditSlNo.Value <> "" Then
                hdnslnoitem.Value = hdnEditSlNo.Value
            End If

            If hdnslnoitem.Value <> "" Then

                objDietBookingDto.DietBookSlNo = hdnslnoitem.Value
            Else
                objDietBookingDto.DietBookSlNo = DirectCast(RptrExtraDietList.Items(0).FindControl("hidExtraDbSerialNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
            End If
            If rdo_DispNeed.Checked = True Then
                objDietBookingDto.NeedDisposable = True
            Else
                objDietBookingDto.NeedDisposable = False
            End If
            If txttotalCalorie.Value <> "" Then
                objDietBookingDto.TOTALCALORIE = txttotalCalorie.Value
            Else
                objDietBookingDto.TOTALCALORIE = ""
            End If

            ' In change-plan mode, both booked from and to dates become the single txt_CPDate day.
            ' The original from date is kept separately in CpCurdate. For example, a from box and
            ' a CP box holding different days send BookedDate = BookedToDate = the CP day.
            If Sel_DietSetting.Value = "CP" Then
                objDietBookingDto.ChangePlan = "Y"
                objDietBookingDto.DietChange = True
                Date.TryParseExact(txt_CPDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _currentDate)
                Date.TryParseExact(txt_CPDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _curentToDate)

                Date.TryParseExact(txt_frmDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _currentDateCP)
                objDietBookingDto.BookedDate = _currentDate
                objDietBookingDto.BookedToDate = _curentToDate
                objDietBookingDto.CpCurdate = _currentDateCP
            End If
            ' The list is rebuilt from scratch, in order: diet-group rows, then diet entries, then
            ' extra items.
            objDietBookingDto.DietList.Clear()
            ' counter first counts the diet-group rows. It is then increased only for change-plan
            ' rows flagged to add today. With 2 group rows and two flagged entry rows, those
            ' entries get DietBookOrdersCP 3 and 4, and the next flagged extra row gets 5.
            Dim counter As Integer = 0
            Dim dgCde As String = ""

            '=================Code For Insert fields to dietListTable

            For i As Integer = 0 To RptDietGroup.Items.Count - 1

                Dim DietGroupItem As New DietItem()
                counter = counter + 1

                DietGroupItem.DietBookedToPerson = DirectCast(RptDietGroup.Items(i).FindControl("hdnDGPersonType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                DietGroupItem.DgCode = DirectCast(RptDietGroup.Items(i).FindControl("hdnDGCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' dgCde keeps only the last group row's code. That code goes into Dietcodemast and
                ' every entry and extra item. With no group rows it stays "".
                dgCde = DietGroupItem.DgCode

                objDietBookingDto.Dietcodemast = dgCde

                DietGroupItem.DietBookOrders = DirectCast(RptDietGroup.Items(i).FindControl("hdnDGOrder"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                DietGroupItem.ListDbState = DirectCast(RptDietGroup.Items(i).FindControl("hdnDGItemCancel"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                objDietBookingDto.DietList.Add(DietGroupItem)

            Next

            '=================Code For Insert fields to DietEntryTable

            For j As Integer = 0 To RptrDietEntryTable.Items.Count - 1

                Dim DietItem As New DietItem()
                DietItem.DietBookedToPerson = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdndietLPersonType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                DietItem.DietCode = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdndietLDietCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                DietItem.SupplyTimeCode = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdndietLSupplyCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                DietItem.DietBookOrders = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdndietOrder"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                DietItem.Qty = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdnDietQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                DietItem.ListDbState = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdndietLItemCancel"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                DietItem.DgCode = dgCde

                ' Outside change-plan mode, AddDietToday is always False. DietBookOrdersCP is set
                ' only for rows whose hidden flag is exactly "Y".
                If Sel_DietSetting.Value = "CP" Then
                    Dim changetodays As String = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdnChangetodays"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    If changetodays = "Y" Then
                        counter = counter + 1
                        DietItem.AddDietToday = True
                        ' One flagged row is enough to mark the whole booking with
                        ' AddDietTodaymast.
                        objDietBookingDto.AddDietTodaymast = True
                        DietItem.DietBookOrdersCP = counter
                    Else
                        DietItem.AddDietToday = False
                    End If
                Else
                    DietItem.AddDietToday = False
                End If

                objDietBookingDto.DietList.Add(DietItem)
            Next

            '=================Code For Insert fields to ExtraDietListTable

            For j As Integer = 0 To RptrExtraDietList.Items.Count - 1

                Dim ExtraDietItem As New DietItem()
                ExtraDietItem.DietBookedToPerson = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraPersonType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ExtraDietItem.ExtraFoodCode = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraItemCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ExtraDietItem.Qty = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ExtraDietItem.SupplyTimeCode = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraSuplyCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ExtraDietItem.DietBookOrders = DirectCast(RptrExtraDietList.Items(j).FindControl("hdndietOrder"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ExtraDietItem.ListDbState = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraCancel"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ExtraDietItem.DgCode = dgCde
                Dim Extrachakable As String = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraCharge"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                ' Only the exact text "Y" makes an extra item chargeable. Any other value,
                ' including empty, gives False.
                If Extrachakable = "Y" Then
                    ExtraDietItem.Chargeable = True
                Else
                    ExtraDietItem.Chargeable = False
                End If
                If Sel_DietSetting.Value = "CP" Then
                    Dim Extradietaddtoday As String = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraDietAddToday"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    If Extradietaddtoday = "Y" Then
                        counter = counter + 1
                        ExtraDietItem.AddDietToday = True
                        objDietBookingDto.AddDietTodaymast = True
                        ExtraDietItem.DietBookOrdersCP = counter
                    Else
                        ExtraDietItem.AddDietToday = False
                    End If

                Else
                    ExtraDietItem.AddDietToday = False
                End If
                ExtraDietItem.ItemRemarks = DirectCast(RptrExtraDietList.Items(j).FindControl("hdnItemRmrks"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                objDietBookingDto.DietList.Add(ExtraDietItem)
            Next
            ' These hidden fields are reset before the business call. They stay reset even if that
            ' call returns False.
            hdnloadfrom.Value = "Y"
            hdnEditSlNo.Value = ""
            objDietBookingDto.DietRemarks = txt_remarks.Value
            ' The diet type actually sent comes from OptServiceType. It replaces the
            ' hdn_Veg_NonVeg value assigned earlier.
            objDietBookingDto.DietType = OptServiceType.Value

            UpdateEntry = objDietBookingBLL.UpdateToDietBookingDetailTab(objDietBookingDto)
        Catch ex As Exception
            ' The error is reported to the user through ShowMessage. The function then falls
            ' through to return False.
            Me.ShowMessage(ex.Message + ",Diet Save/Update", True)
        End Try
        Return UpdateEntry
    End Function
    ''' <summary>
    ''' Fills hdnValidDates with every booked date returned by getDietBookedDates for the current
    ''' patient. Errors are only written to the log file, not shown.
    ''' </summary>
    Public Sub GetDietSetDates()
        Dim objDietBookingDto As New InPatDietBookingDto()
        Dim objDietBookingBLL As New InPatDietBookingBLL()
        Try
            ' The patient is found in the same order as UpdateEntry: request values first, then
            ' hidden fields for the date-booking caller, then the query string.
            If Request("pt_no") <> "" And Request("IpNo") <> "" Then
                objDietBookingDto.PatientNo = Request("pt_no").ToString()
                objDietBookingDto.InPatNo = Request("IpNo").ToString()

            ElseIf Request("CallFrom") = "DTDietbooking" Then
                objDietBookingDto.PatientNo = hdnptno.Value
                objDietBookingDto.InPatNo = hdnipno.Value
            Else
                ' No ToString here. A missing key leaves PatientNo as Nothing, which the check
                ' below treats as "" and skips.
                objDietBookingDto.PatientNo = Request.QueryString("Pt_No")
                objDietBookingDto.InPatNo = Request.QueryString("IpNo")

            End If
            ' Patient number "0" is treated like an empty one, so no dates are loaded.
            If objDietBookingDto.PatientNo <> "" And objDietBookingDto.PatientNo <> "0" Then

                Dim dtchk As New DataTable
                dtchk = objDietBookingBLL.getDietBookedDates(objDietBookingDto)
                Dim Datareader As DataTableReader = dtchk.CreateDataReader
                Dim i As Integer = 0
                ' A comma is added after every row except the last. For three rows, strBookedDates
                ' gains "d1,d2,d3". The text is appended to whatever strBookedDates already holds.
                While Datareader.Read
                    If i < dtchk.Rows.Count - 1 Then
                        ' The "dd/M/yyyy" format has no space, so Split(...)(0) returns the whole
                        ' formatted date. The month has no leading zero, while the day keeps two
                        ' digits.
                        strBookedDates = strBookedDates + Split(Convert.ToDateTime(Datareader("BookedDate")).ToString("dd/M/yyyy"), " ")(0) + ","

                    Else
                        strBookedDates = strBookedDates + Split(Convert.ToDateTime(Datareader("BookedDate")).ToString("dd/M/yyyy"), " ")(0)

                    End If
                    i += 1
                End While
                hdnValidDates.Value = strBookedDates

            End If

        Catch ex As Exception
            Dim genFun As New GenFunction
            genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    Public Sub dataclear()
    End Sub

    ''' <summary>
    ''' Blanks the patient header labels: identifier, IP number, admit reason, name, admit date, bed
    ''' and nursing station.
    ''' </summary>
    Public Sub clear()
        divLbl_pId.InnerText = ""
        divLbl_IpNo.InnerText = ""
        div_AdmitReason.InnerText = ""
        divLbl_PatientName.InnerText = ""
        divLbl_AdmitDate.InnerText = ""
        divLbl_BedNo.InnerText = ""
        divLbl_NursingStation.InnerText = ""
    End Sub


    ''' <summary>
    ''' Copies the preset daily diets into a three-column table with a 1-based serial and binds it
    ''' to Rptr_dailyDietList.
    ''' </summary>
    Public Sub GetdailyDietList()
        Dim _dtday As New DataTable
        _dtday.Columns.Add("Slno")
        _dtday.Columns.Add("dietName")
        _dtday.Columns.Add("dietCode")


        Dim objInPatDietBookingBLL As New InPatDietBookingBLL
        Dim _dt As DataTable

        _dt = New DataTable
        ' The DataTable created on the line above is replaced by the one the business layer
        ' returns.
        _dt = objInPatDietBookingBLL.GetPresetDailyDietList()
        Dim dr As DataRow

        If _dt.Rows.Count > 0 Then
            For i As Integer = 0 To _dt.Rows.Count - 1

                dr = _dtday.NewRow()
                ' Slno is the row position plus one, so the first preset shows as 1.
                dr.Item("Slno") = i + 1
                dr.Item("dietName") = _dt.Rows(i).Item("DDC_DESCRIPTION")
                dr.Item("dietCode") = _dt.Rows(i).Item("DDC_CODE")
                _dtday.Rows.Add(dr)
            Next
        Else
            ' With no presets, a text notice with spacing is shown. The repeater is still bound
            ' below, to the empty table.
            div_dietListTable.InnerText = "No Daily Diet Set"

            div_dietListTable.Style.Add("margin-top", "10px")
            div_dietListTable.Style.Add("margin-bottom", "10px")
            div_dietListTable.Style.Add("padding-left", "10px")

        End If
        Rptr_dailyDietList.DataSource = _dtday
        Rptr_dailyDietList.DataBind()
        hdnloadfrom.Value = "Y"

    End Sub
    ''' <summary>
    ''' Chooses update or insert from hdnPageState. "E" means an existing booking is being edited,
    ''' and any other value saves new data. It then reports the outcome through a client-side
    ''' ShowError script.
    ''' </summary>
    Public Sub InserUpdateNewDiet()
        Dim genObj As New GenFunction
        Dim saved As Boolean
        If hdnPageState.Value = "E" Then
            saved = UpdateEntry()
        Else
            saved = saveData()
        End If
        If saved Then
            genObj.RunScript(Me, "ShowError('Info','Diet Saved Successfully');", False)
            ' The entry grids are reset only after a successful save. After a failure the posted
            ' rows stay on screen.
            RefreshDietEntry()
        Else
            genObj.RunScript(Me, "ShowError('Error','Diet not saved');", False)
            ' Re-enables btSave so the user can retry after a failed save.
            RunScript("$('#btSave').removeAttr('disabled');", False)
        End If
    End Sub

    ''' <summary>
    ''' Runs changeDiet and reports the result. The save button is not re-enabled here; changeDiet's
    ''' own error handler does that when it throws.
    ''' </summary>
    Public Sub DietChange()
        Dim genObj As New GenFunction
        If changeDiet() Then
            genObj.RunScript(Me, "ShowError('Info','Diet Changed Successfully');", False)
            RefreshDietEntry()
        Else
            genObj.RunScript(Me, "ShowError('Error','Diet not changed');", False)
        End If
    End Sub

    ''' <summary>
    ''' After a save the entry grids start empty for a new booking and the history shows what was
    ''' stored.
    ''' </summary>
    Private Sub RefreshDietEntry()
        ' State "I" makes the next InserUpdateNewDiet call insert rather than update.
        hdnPageState.Value = "I"
        hdnEditSlNo.Value = ""
        Sel_DietSetting.Disabled = False
        ' The grids are reset before the booked dates and history are reloaded. The reloads
        ' therefore reflect what was just stored.
        initializeRepeaterTable()
        GetDietSetDates()
        GetdietBookedHistory()
    End Sub

    ''' <summary>
    ''' Builds a diet-change request holding only the non-cancelled entry and extra rows, and sends
    ''' it to InPatDietBookingBLL.ChangeDiet. Returns that call's result, or False after logging and
    ''' reporting an exception.
    ''' </summary>
    Public Function changeDiet() As Boolean
        Dim objDietBookingDto As New InPatDietBookingDto()
        Dim objDietBookingBLL As New InPatDietBookingBLL()
        Dim GenFun As New GenFunction
        Dim _currentDate As DateTime
        Dim _curentToDate As DateTime
        Try

            Dim Format_IP As String = "dd/MM/yyyy"
            If Request("pt_no") <> "" And Request("IpNo") <> "" Then
                objDietBookingDto.PatientNo = Request("pt_no").ToString()
                objDietBookingDto.InPatNo = Request("IpNo").ToString()
                ' A doucode request value overrides the session outlet for this change.
                If Request("doucode") <> "" Then
                    objDietBookingDto.OutLetCode = Request("doucode").ToString()
                Else
                    objDietBookingDto.OutLetCode = Session("OutletCode")

                End If
                ' These ConvertToDate calls write straight into the DTO's date properties. Both
                ' branches below then assign the dates again.
                GenFun.ConvertToDate(hdntxtfrom.Value, objDietBookingDto.BookedDate, "dd/MM/yyyy")
                GenFun.ConvertToDate(hdntxtto.Value, objDietBookingDto.BookedToDate, "dd/MM/yyyy")
                ' When Session("hoctrue") is "Y", the range comes from the hidden hdntxtfrom and
                ' hdntxtto fields. Otherwise it comes from the visible from and to text boxes.
                If Session("hoctrue") = "Y" Then
                    GenFun.ConvertToDate(hdntxtfrom.Value, _currentDate, "dd/MM/yyyy")
                    GenFun.ConvertToDate(hdntxtto.Value, _curentToDate, "dd/MM/yyyy")
                    objDietBookingDto.BookedDate = _currentDate
                    objDietBookingDto.BookedToDate = _curentToDate
                Else
                    Date.TryParseExact(txt_frmDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _currentDate)
                    Date.TryParseExact(txt_toDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _curentToDate)
                    objDietBookingDto.BookedDate = _currentDate
                    objDietBookingDto.BookedToDate = _curentToDate
                End If
            ElseIf Request("CallFrom") = "DTDietbooking" Then
                objDietBookingDto.PatientNo = hdnptno.Value
                objDietBookingDto.InPatNo = hdnipno.Value
                objDietBookingDto.Bedcode = hdnBedCode.Value
                objDietBookingDto.OutLetCode = Session("OutletCode")
                If Session("hoctrue") = "Y" Then
                    GenFun.ConvertToDate(hdntxtfrom.Value, _currentDate, "dd/MM/yyyy")
                    GenFun.ConvertToDate(hdntxtto.Value, _curentToDate, "dd/MM/yyyy")
                    objDietBookingDto.BookedDate = _currentDate
                    objDietBookingDto.BookedToDate = _curentToDate
                Else
                    Date.TryParseExact(txt_frmDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _currentDate)
                    Date.TryParseExact(txt_toDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _curentToDate)
                    objDietBookingDto.BookedDate = _currentDate
                    objDietBookingDto.BookedToDate = _curentToDate
                End If
                ' Of the three branches, only the date-booking one stamps USEREDDATE, again at
                ' whole-second precision.
                Dim _curentDt As DateTime = DateTime.Now()
                Dim usereddate As String = _curentDt.ToString("dd/MM/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
                Dim _userEdDate As DateTime
                GenFun.ConvertToDate(usereddate, _userEdDate, "dd/MM/yyyy HH:mm:ss")
                objDietBookingDto.USEREDDATE = _userEdDate

            Else
                objDietBookingDto.PatientNo = Request.QueryString("Pt_No").ToString()
                objDietBookingDto.InPatNo = Request.QueryString("IpNo").ToString()
                Date.TryParseExact(txt_frmDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _currentDate)
                Date.TryParseExact(txt_toDate.Value, Format_IP, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, _curentToDate)
                objDietBookingDto.BookedDate = _currentDate
                objDietBookingDto.BookedToDate = _curentToDate
                objDietBookingDto.OutLetCode = Session("OutletCode")
            End If
            objDietBookingDto.UserCode = Session("UserCode")
            objDietBookingDto.HospitalCode = Session("HoCode")
            ' Any service type other than "N", including empty, is sent as "V".
            If OptServiceType.Value = "N" Then
                objDietBookingDto.DietType = "N"
            Else
                objDietBookingDto.DietType = "V"
            End If
            objDietBookingDto.DietRemarks = txt_remarks.Value
            objDietBookingDto.DietChange = True


            objDietBookingDto.DietList.Clear()
            ' Orders are numbered consecutively from 1 across entry rows and then extra rows, and
            ' cancelled rows are skipped. For example, entries A, cancelled, B and extra X give
            ' A=1, B=2, X=3.
            Dim counter As Integer = 0

            '=================Code For Update the all fields in DietEntryTable
            For j As Integer = 0 To RptrDietEntryTable.Items.Count - 1
                Dim Cancel_Status As String = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdndietLItemCancel"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                ' Rows whose cancel flag is "C" are left out of the change entirely.
                If Cancel_Status <> "C" Then
                    Dim DietItem As New DietItem()
                    counter = counter + 1
                    DietItem.DietBookedToPerson = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdndietLPersonType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    DietItem.DietCode = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdndietLDietCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    DietItem.SupplyTimeCode = DirectCast(RptrDietEntryTable.Items(j).FindControl("hdndietLSupplyCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    DietItem.DietBookOrders = counter
                    objDietBookingDto.DietList.Add(DietItem)
                End If


            Next

            '=================Code For Update the all fields in ExtraDietTable
            For j As Integer = 0 To RptrExtraDietList.Items.Count - 1
                Dim Cancel_Status As String = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraCancel"), System.Web.UI.HtmlControls.HtmlInputHidden).Value

                If Cancel_Status <> "C" Then
                    counter = counter + 1
                    Dim ExtraDietItem As New DietItem()
                    ExtraDietItem.DietBookedToPerson = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraPersonType"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    ExtraDietItem.ExtraFoodCode = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraItemCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    ExtraDietItem.Qty = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraQty"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    ExtraDietItem.SupplyTimeCode = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraSuplyCode"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    ExtraDietItem.DietBookOrders = counter
                    Dim Extrachakable As String = DirectCast(RptrExtraDietList.Items(j).FindControl("hidExtraCharge"), System.Web.UI.HtmlControls.HtmlInputHidden).Value
                    If Extrachakable = "Y" Then
                        ExtraDietItem.Chargeable = True
                    Else
                        ExtraDietItem.Chargeable = False
                    End If

                    objDietBookingDto.DietList.Add(ExtraDietItem)
                End If

            Next
            hdnloadfrom.Value = "Y"

            ' The NPO restart flag and the hdnDocodeNO value are sent only when the restart box is
            ' ticked. Otherwise neither property is set.
            If chk_Restart.Checked = True Then


                objDietBookingDto.NpoRestart = "Y"

                objDietBookingDto.DocodeNp = hdnDocodeNO.Value
            End If

            changeDiet = objDietBookingBLL.ChangeDiet(objDietBookingDto)
        Catch ex As Exception
            Me.ShowMessage(ex.Message + ",Change Diet Type", True)
            GenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            Me.ShowMessage(ex.Message, True)
            ' Re-enables btSave on the client, so the user can submit again after the failure.
            Me.RunScript("$('#btSave').removeAttr('disabled');", False)
            changeDiet = False
        End Try
    End Function
End Class
