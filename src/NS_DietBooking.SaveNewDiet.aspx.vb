Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Data
Imports System.Security.Cryptography

Partial Class NS_DietBooking

    Inherits System.Web.UI.Page
#Region "Dietary 09072018"

    ''' <summary>
    ''' Binds the booked-diet summary for the current inpatient to RptrDietHistoryList, and
    ''' btnloaddiet_ServerClick calls it before deciding whether to reopen the entry view. The
    ''' inpatient number comes from one of three places. It is the IpNo request value when both
    ''' pt_no and IpNo are present, hdnipno when the page was opened with CallFrom=DTDietbooking,
    ''' and otherwise the IpNo query string.
    ''' </summary>
    Public Sub GetdietBookedHistory()
        Dim tblDietHistry As New DataTable
        Dim DBLDietBoking As New InPatDietBookingBLL
        Dim objdietBkdHis As New InPatDietBookingDto
        ' VB And evaluates both sides. An absent request value compares equal to an empty string
        ' here, so a missing pt_no or IpNo falls through to the next branch.
        If ((Request("pt_no") <> "") And (Request("IpNo") <> "")) Then
            objdietBkdHis.InPatNo = Request("IpNo").ToString
        ElseIf Request("CallFrom") = "DTDietbooking" Then
            ' In DTDietbooking mode an empty hidden field leaves InPatNo unset, and the check
            ' below then skips the lookup.
            If hdnipno.Value <> "" Then
                objdietBkdHis.InPatNo = hdnipno.Value
            End If
        Else
            objdietBkdHis.InPatNo = Request.QueryString("IpNo")
        End If
        ' Both an empty number and the literal "0" mean no patient, and in that case the repeater
        ' keeps whatever it was last bound to.
        If ((objdietBkdHis.InPatNo <> "") And (objdietBkdHis.InPatNo <> "0")) Then
            tblDietHistry = DBLDietBoking.getDietBookedSummary(objdietBkdHis, "")
            RptrDietHistoryList.DataSource = tblDietHistry
            RptrDietHistoryList.DataBind()
        End If
        ' The flag is set whether or not a summary was loaded; validatePage sets the same flag
        ' when all its checks pass.
        hdnloadfrom.Value = "Y"
    End Sub

    ''' <summary>
    ''' Shows sMessage in the divMessage element on the client through a registered script block; an
    ''' empty message clears and hides the element instead.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional bAutoHide As Boolean = True)
        Dim strScript As String
        If sMessage = "" Then
            strScript = "$('#divMessage').html('').hide();"
        Else
            strScript = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            ' With auto-hide the message stays for 4000 ms and then fades out. Passing False
            ' leaves it visible until a later call clears it.
            If bAutoHide = True Then
                strScript = strScript & "$('#divMessage').delay(4000).fadeOut('slow');"
            End If
        End If
        ' The key joins the current time, to the second, with a Rnd value. This lets several calls
        ' in one request register separate blocks rather than share one key.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(500)), strScript, True)
    End Sub

    'Computes the true date from the local system default
    'Which might be dd/MM/yyyy OR MM/dd/yyyy
    Public Function ConvertToDate(ByVal sDate As String, ByRef dReturnDate As DateTime, Optional ByVal sDateFormat As String = "dd/MM/yyyy hh:mm:ss tt") As Boolean
        ' Normalises a day/month/rest string before an exact parse. Dashes become slashes, and a
        ' one-digit day or month gets a leading zero. Example: "5-3-2018 10:15:00 AM" becomes
        ' "05/03/2018 10:15:00 AM", which matches the default format. It returns True only when
        ' the rebuilt text parses exactly, and dReturnDate then holds the value.
        Dim aParts() As String
        Try
            sDate = sDate.Replace("-", "/")
            ' Input with fewer than three parts makes the index below throw, and the Catch turns
            ' that into False.
            aParts = sDate.Split("/")
            If aParts(0).Length = 1 Then
                sDate = "0" & aParts(0) & "/"
            Else
                sDate = aParts(0) & "/"
            End If
            If aParts(1).Length = 1 Then
                sDate = sDate & "0" & aParts(1) & "/"
            Else
                sDate = sDate & aParts(1) & "/"
            End If
            ' Everything after the second slash, including any time portion, is appended
            ' unchanged, so that part must already match sDateFormat.
            sDate = sDate & aParts(2)

            ' The format is matched with invariant culture, so any AM/PM designator must be in the
            ' invariant form. AdjustToUniversal is applied to the parsed value.
            If Date.TryParseExact(sDate,
                                 sDateFormat,
                                 System.Globalization.CultureInfo.InvariantCulture,
                                 Globalization.DateTimeStyles.AdjustToUniversal,
                                 dReturnDate) = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any exception is reported as a failed conversion rather than rethrown, including one
            ' raised by a Nothing input.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gathers the whole booking from the page into one InPatDietBookingDto, passes it to
    ''' InsertDietRequest and returns that call's result. Header fields are read first, then
    ''' diet-group rows, diet entry rows and extra-diet rows. A row whose cancel flag is "C" is
    ''' skipped. The three loops share one running counter, so DietBookOrders numbers every kept row
    ''' in that order across all three lists.
    ''' </summary>
    Public Function saveData() As Boolean
        Dim lRtn As Boolean
        Dim objDietBookingDto As New InPatDietBookingDto
        Dim FromDateTime As Date
        Dim ToDateTime As Date
        Dim objDietBookingBo As New InPatDietBookingBLL
        Dim oGenFunction As New GenFunction
        Dim sdate As String

#Region "Diet Details."

        ' An NPO restart is requested only when the restart box is ticked and CheckNpoStatus
        ' returns "N"; the NPO code then comes from hdnDocodeNO.
        If (chk_Restart.Checked = True) And (CheckNpoStatus() = "N") Then
            objDietBookingDto.NpoRestart = "Y"
            objDietBookingDto.DocodeNp = hdnDocodeNO.Value
        End If

        ' Patient identity, outlet and dates come from one of three sources, tested in the same
        ' order as GetdietBookedHistory: request values, the DTDietbooking hidden fields, or the
        ' query string.
        If ((Request("pt_no") <> "") And (Request("IpNo") <> "")) Then
            objDietBookingDto.PatientNo = Request("pt_no").ToString
            objDietBookingDto.InPatNo = Request("IpNo").ToString
            ' A non-empty doucode overrides the outlet code kept in the session.
            If Request("doucode") <> "" Then
                objDietBookingDto.OutLetCode = Request("doucode").ToString
            Else
                objDietBookingDto.OutLetCode = Session("OutletCode")
            End If
            ' When the session flag hoctrue is "Y", the dates come from the hidden from/to fields
            ' through GenFunction.ConvertToDate. Otherwise the visible date boxes are parsed as
            ' dd/MM/yyyy, and a failed TryParseExact leaves the date at DateTime.MinValue.
            If Session("hoctrue") = "Y" Then
                oGenFunction.ConvertToDate(hdntxtfrom.Value, FromDateTime, "dd/MM/yyyy")
                oGenFunction.ConvertToDate(hdntxtto.Value, ToDateTime, "dd/MM/yyyy")
            Else
                Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, FromDateTime)
                Date.TryParseExact(txt_toDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, ToDateTime)
            End If
        ElseIf Request("CallFrom") = "DTDietbooking" Then
            objDietBookingDto.PatientNo = hdnptno.Value
            objDietBookingDto.InPatNo = hdnipno.Value
            objDietBookingDto.OutLetCode = Session("OutletCode")
            If Session("hoctrue") = "Y" Then
                oGenFunction.ConvertToDate(hdntxtfrom.Value, FromDateTime, "dd/MM/yyyy")
                oGenFunction.ConvertToDate(hdntxtto.Value, ToDateTime, "dd/MM/yyyy")
            Else
                Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, FromDateTime)
                Date.TryParseExact(txt_toDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, ToDateTime)
            End If

        Else
            ' This branch always reads the visible date boxes, whatever hoctrue holds.
            objDietBookingDto.PatientNo = Request.QueryString("Pt_No").ToString
            objDietBookingDto.InPatNo = Request.QueryString("IpNo").ToString
            Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, FromDateTime)
            Date.TryParseExact(txt_toDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, ToDateTime)
            objDietBookingDto.BookedDate = FromDateTime
            objDietBookingDto.BookedToDate = ToDateTime
            objDietBookingDto.OutLetCode = Session("OutletCode")
        End If
        ' This runs after every branch, so the booked range is the parsed from/to pair unless the
        ' change-plan block below replaces it.
        objDietBookingDto.BookedDate = FromDateTime
        objDietBookingDto.BookedToDate = ToDateTime
        ' The edit timestamp is the current time, formatted as dd/MM/yyyy HH:mm:ss with invariant
        ' culture and converted back to a DateTime through GenFunction.ConvertToDate.
        sdate = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
        Dim UserEdDate As DateTime
        oGenFunction.ConvertToDate(sdate, UserEdDate, "dd/MM/yyyy HH:mm:ss")
        objDietBookingDto.USEREDDATE = UserEdDate
        objDietBookingDto.Bedcode = hdnBedCode.Value
        objDietBookingDto.UserCode = Session("UserCode")
        ' The nursing user code and a second timestamp are recorded only when the page was opened
        ' with Cmodule=NS.
        If Request("Cmodule") = "NS" Then
            objDietBookingDto.NSUSCODE = Session("UserCode")
            sdate = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
            Dim NSEDDATE As DateTime
            oGenFunction.ConvertToDate(sdate, NSEDDATE, "dd/MM/yyyy HH:mm:ss")
            objDietBookingDto.NSEDDATE = NSEDDATE
        End If
        objDietBookingDto.HospitalCode = Session("HoCode")
        ' Any service type other than "N" is stored as "V".
        If OptServiceType.Value = "N" Then
            objDietBookingDto.DietType = "N"
        Else
            objDietBookingDto.DietType = "V"
        End If
        objDietBookingDto.DietRemarks = txt_remarks.Value
        If rdo_DispNeed.Checked = True Then
            objDietBookingDto.NeedDisposable = True
        Else
            objDietBookingDto.NeedDisposable = False
        End If
        ' TOTALCALORIE receives the raw text of the field, and an empty field is stored as an
        ' empty string.
        If Not txttotalCalorie.Value = "" Then
            objDietBookingDto.TOTALCALORIE = txttotalCalorie.Value
        Else
            objDietBookingDto.TOTALCALORIE = ""
        End If

        ' In change-plan mode both booked dates are parsed from txt_CPDate, so the booking covers
        ' that single day. CpCurdate keeps the date from the original from box.
        If Sel_DietSetting.Value = "CP" Then
            'CPDate
            objDietBookingDto.ChangePlan = "Y"
            objDietBookingDto.DietChange = True
            Date.TryParseExact(txt_CPDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, FromDateTime)
            Date.TryParseExact(txt_CPDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, ToDateTime)
            Dim dCurDtdate As DateTime
            Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, dCurDtdate)
            objDietBookingDto.BookedDate = FromDateTime
            objDietBookingDto.BookedToDate = ToDateTime
            objDietBookingDto.CpCurdate = dCurDtdate
        End If
#End Region

#Region "diet Group."
        ' The list is cleared first so it holds only the rows gathered in this call.
        objDietBookingDto.DietList.Clear()
        Dim Itemcount As Integer = 0
        ' Holds the code of the last kept diet-group row. That code is copied onto every diet
        ' entry and extra row below, and it stays empty when no group row is kept.
        Dim dgCde As String = ""
        For Each rptitm As System.Web.UI.WebControls.RepeaterItem In RptDietGroup.Items
            Dim itmcancel As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnDGItemCancel")
            If itmcancel.Value <> "C" Then
                Dim DietGroupItem As New DietItem
                ' Example: two kept group rows get orders 1 and 2, so the three kept entry rows
                ' that follow get 3, 4 and 5.
                Itemcount += 1
                Dim PersonType As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnDGPersonType")
                DietGroupItem.DietBookedToPerson = PersonType.Value
                Dim dietgroupcode As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnDGCode")
                DietGroupItem.DgCode = dietgroupcode.Value
                dgCde = dietgroupcode.Value
                DietGroupItem.DietBookOrders = CStr(Itemcount)
                objDietBookingDto.DietList.Add(DietGroupItem)

            End If
        Next
#End Region
#Region "Diet item List"

        ' Diet entry rows carry the diet code, supply time and quantity, each copied as the text
        ' of its hidden field.
        For Each rptitm As System.Web.UI.WebControls.RepeaterItem In RptrDietEntryTable.Items
            Dim itmcancel As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdndietLItemCancel")
            If itmcancel.Value <> "C" Then
                Dim DietItem As New DietItem
                Itemcount += 1
                Dim PersonType As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdndietLPersonType")
                DietItem.DietBookedToPerson = PersonType.Value
                Dim FoodCode As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdndietLDietCode")
                DietItem.DietCode = FoodCode.Value
                Dim SupplyCode As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdndietLSupplyCode")
                DietItem.SupplyTimeCode = SupplyCode.Value
                DietItem.DgCode = dgCde
                DietItem.DietBookOrders = CStr(Itemcount)
                Dim dietqty As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnDietQty")
                DietItem.Qty = dietqty.Value
                ' The add-today flag counts only in change-plan mode. One flagged row also sets
                ' AddDietTodaymast on the whole booking, and nothing later in this call clears it.
                If Sel_DietSetting.Value = "CP" Then
                    Dim dietdate As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnChangetodays")
                    If dietdate.Value = "Y" Then
                        DietItem.AddDietToday = True
                        objDietBookingDto.AddDietTodaymast = True
                    Else
                        DietItem.AddDietToday = False
                    End If
                Else
                    DietItem.AddDietToday = False
                End If

                objDietBookingDto.DietList.Add(DietItem)
            End If
        Next
#End Region
#Region "Add Extra Diet Boxes"
        ' Extra-diet rows store their food in ExtraFoodCode instead of DietCode, and they add a
        ' chargeable flag and item remarks.
        For Each rptitm As System.Web.UI.WebControls.RepeaterItem In RptrExtraDietList.Items
            Dim itmcancel As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraCancel")
            If itmcancel.Value <> "C" Then
                Itemcount += 1
                Dim ExtraDietItem As New DietItem
                Dim PersonType As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraPersonType")
                ExtraDietItem.DietBookedToPerson = PersonType.Value
                Dim FoodCode As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraItemCode")
                ExtraDietItem.ExtraFoodCode = FoodCode.Value
                Dim dietqty As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraQty")
                ExtraDietItem.Qty = dietqty.Value
                Dim rptsupcode As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraSuplyCode")
                ExtraDietItem.SupplyTimeCode = rptsupcode.Value
                ExtraDietItem.DietBookOrders = CStr(Itemcount)
                ExtraDietItem.DgCode = dgCde
                Dim Extracharge As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraCharge")
                ' Only the exact text "Y" marks the row as chargeable.
                ExtraDietItem.Chargeable = IIf(Extracharge.Value = "Y", True, False)

                If Sel_DietSetting.Value = "CP" Then
                    Dim ExtraCPdate As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraDietAddToday")
                    If ExtraCPdate.Value = "Y" Then
                        ExtraDietItem.AddDietToday = True
                        objDietBookingDto.AddDietTodaymast = True
                    Else
                        ExtraDietItem.AddDietToday = False
                    End If
                Else
                    ExtraDietItem.AddDietToday = False
                End If
                Dim HdnFoodRmrks As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnItemRmrks")
                ExtraDietItem.ItemRemarks = HdnFoodRmrks.Value
                objDietBookingDto.DietList.Add(ExtraDietItem)
            End If
        Next

#End Region
        ' When the page is opened with CallFrom=DRL, the request id is passed along with the
        ' booking; every other caller passes an empty string.
        If Request("CallFrom") = "DRL" Then
            lRtn = objDietBookingBo.InsertDietRequest(objDietBookingDto, Request("reqid"))
        Else
            lRtn = objDietBookingBo.InsertDietRequest(objDietBookingDto, "")
        End If
        Return lRtn
    End Function

    ''' <summary>
    ''' Checks the entry fields before saving. It reports the first problem as a ShowError warning
    ''' through GenFunction.RunScript and returns False at that point. Which fields are required
    ''' depends on the same three entry modes used by saveData. The row check depends on whether the
    ''' page works with diet groups.
    ''' </summary>
    Public Function validatePage() As Boolean
        Dim Gn As New GenFunction
        If ((Request("pt_no") <> "") And (Request("IpNo") <> "")) Then
            ' Dates are required only when hoctrue is exactly "N"; any other value skips both date
            ' checks in this mode.
            If Session("hoctrue") = "N" Then
                If txt_frmDate.Value.Length = 0 Then
                    Gn.RunScript(Me, "ShowError('Warning','Please Add From Date');", False)
                    Return False
                End If
                If txt_toDate.Value.Length = 0 Then
                    Gn.RunScript(Me, "ShowError('Warning','Please Add To Date');", False)
                    Return False
                End If
            End If
        ElseIf Request("CallFrom") = "DTDietbooking" Then
            ' In DTDietbooking mode the patient ID is always required, and the dates only when
            ' hoctrue is "N".
            If Session("hoctrue") = "N" Then
                If Txtptno.Value.Length = 0 Then
                    Gn.RunScript(Me, "ShowError('Warning','Please Enter Patient ID.');", False)
                    RunScript(" $('#Txtptno').focus();", False)
                    Return False
                End If
                If txt_frmDate.Value.Length = 0 Then
                    Gn.RunScript(Me, "ShowError('Warning','Please Add From Date');", False)
                    Return False
                End If
                If txt_toDate.Value.Length = 0 Then
                    Gn.RunScript(Me, "ShowError('Warning','Please Add To Date');", False)
                    Return False
                End If
            Else
                If Txtptno.Value.Length = 0 Then
                    Gn.RunScript(Me, "ShowError('Warning','Please Enter Patient ID.');", False)
                    RunScript(" $('#Txtptno').focus();", False)
                    Return False
                End If
            End If
        Else
            ' The query-string mode always requires both dates.
            If txt_frmDate.Value.Length = 0 Then
                Gn.RunScript(Me, "ShowError('Warning','Please Add From Date');", False)
                Return False
            End If
            If txt_toDate.Value.Length = 0 Then
                Gn.RunScript(Me, "ShowError('Warning','Please Add To Date');", False)
                Return False
            End If
        End If
        Dim iDietfromGrp As Integer
        ' With DietGroup=Y at least one kept group row is needed; otherwise at least one kept
        ' entry or extra row is needed. Ticking the restart box waives either requirement.
        If Request("DietGroup") = "Y" Then
            iDietfromGrp = 0
            For Each rptitm As System.Web.UI.WebControls.RepeaterItem In RptDietGroup.Items
                Dim itmcancel As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnDGItemCancel")
                If itmcancel.Value <> "C" Then
                    iDietfromGrp += 1
                End If
            Next
            If iDietfromGrp < 1 And chk_Restart.Checked = False Then
                Gn.RunScript(Me, "ShowError('Warning','Please Add Diet Group');$('#RptDietGroup_txt_DietType').focus();", False)
                Gn.RunScript(Me, "DispNpo();", False)
                Return False
            End If

        Else
            Dim iCounter As Integer
            Dim iExtraCounter As Integer
            iCounter = 0
            iExtraCounter = 0
            For Each rptitm As System.Web.UI.WebControls.RepeaterItem In RptrDietEntryTable.Items
                Dim itmcancel As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdndietLItemCancel")
                If itmcancel.Value <> "C" Then
                    iCounter += 1
                End If
            Next

            For Each rptitm As System.Web.UI.WebControls.RepeaterItem In RptrExtraDietList.Items
                Dim itmcancel As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraCancel")
                If itmcancel.Value <> "C" Then
                    iExtraCounter += 1
                End If
            Next
            ' Both counts must be zero to fail, so one kept extra row with no entry rows passes.
            If iCounter < 1 And iExtraCounter < 1 And chk_Restart.Checked = False Then
                Gn.RunScript(Me, "ShowError('Warning','Please Add Item');$('#RptrDietEntryTable_txt_DietType').focus();", False)
                Gn.RunScript(Me, "DispNpo();", False)
                Return False
            End If

        End If
        ' This flag is set only when every check has passed.
        hdnloadfrom.Value = "Y"
        Return True
    End Function
#End Region

End Class
