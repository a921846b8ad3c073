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

    Public Sub GetdietBookedHistory()
        Dim tblDietHistry As New DataTable
        Dim DBLDietBoking As New InPatDietBookingBLL
        Dim objdietBkdHis As New InPatDietBookingDto
        If ((Request("pt_no") <> "") And (Request("IpNo") <> "")) Then
            objdietBkdHis.InPatNo = Request("IpNo").ToString
        ElseIf Request("CallFrom") = "DTDietbooking" Then
            If hdnipno.Value <> "" Then
                objdietBkdHis.InPatNo = hdnipno.Value
            End If
        Else
            objdietBkdHis.InPatNo = Request.QueryString("IpNo")
        End If
        If ((objdietBkdHis.InPatNo <> "") And (objdietBkdHis.InPatNo <> "0")) Then
            tblDietHistry = DBLDietBoking.getDietBookedSummary(objdietBkdHis, "")
            RptrDietHistoryList.DataSource = tblDietHistry
            RptrDietHistoryList.DataBind()
        End If
        hdnloadfrom.Value = "Y"
    End Sub

    Private Sub ShowMessage(ByVal sMessage As String, Optional bAutoHide As Boolean = True)
        Dim strScript As String
        If sMessage = "" Then
            strScript = "$('#divMessage').html('').hide();"
        Else
            strScript = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            If bAutoHide = True Then
                strScript = strScript & "$('#divMessage').delay(4000).fadeOut('slow');"
            End If
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(500)), strScript, True)
    End Sub

    'Computes the true date from the local system default
    'Which might be dd/MM/yyyy OR MM/dd/yyyy
    Public Function ConvertToDate(ByVal sDate As String, ByRef dReturnDate As DateTime, Optional ByVal sDateFormat As String = "dd/MM/yyyy hh:mm:ss tt") As Boolean
        Dim aParts() As String
        Try
            sDate = sDate.Replace("-", "/")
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
            sDate = sDate & aParts(2)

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
            Return False
        End Try
    End Function

    Public Function saveData() As Boolean
        Dim lRtn As Boolean
        Dim sDietList As New InPatDietBookingDto
        Dim FromDateTime As Date
        Dim ToDateTime As Date
        Dim objDietBookingBo As New InPatDietBookingBLL
        Dim oGenFunction As New GenFunction
        Dim sdate As String

#Region "Diet Details."

        If (chk_Restart.Checked = True) And (CheckNpoStatus() = "N") Then
            sDietList.NpoRestart = "Y"
            sDietList.DocodeNp = hdnDocodeNO.Value
        End If

        If ((Request("pt_no") <> "") And (Request("IpNo") <> "")) Then
            sDietList.PatientNo = Request("pt_no").ToString
            sDietList.InPatNo = Request("IpNo").ToString
            If Request("doucode") <> "" Then
                sDietList.OutLetCode = Request("doucode").ToString
            Else
                sDietList.OutLetCode = Session("OutletCode")
            End If
            If Session("hoctrue") = "Y" Then
                oGenFunction.ConvertToDate(hdntxtfrom.Value, FromDateTime, "dd/MM/yyyy")
                oGenFunction.ConvertToDate(hdntxtto.Value, ToDateTime, "dd/MM/yyyy")
            Else
                Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, FromDateTime)
                Date.TryParseExact(txt_toDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, ToDateTime)
            End If
        ElseIf Request("CallFrom") = "DTDietbooking" Then
            sDietList.PatientNo = hdnptno.Value
            sDietList.InPatNo = hdnipno.Value
            sDietList.OutLetCode = Session("OutletCode")
            If Session("hoctrue") = "Y" Then
                oGenFunction.ConvertToDate(hdntxtfrom.Value, FromDateTime, "dd/MM/yyyy")
                oGenFunction.ConvertToDate(hdntxtto.Value, ToDateTime, "dd/MM/yyyy")
            Else
                Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, FromDateTime)
                Date.TryParseExact(txt_toDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, ToDateTime)
            End If

        Else
            sDietList.PatientNo = Request.QueryString("Pt_No").ToString
            sDietList.InPatNo = Request.QueryString("IpNo").ToString
            Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, FromDateTime)
            Date.TryParseExact(txt_toDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, ToDateTime)
            sDietList.BookedDate = FromDateTime
            sDietList.BookedToDate = ToDateTime
            sDietList.OutLetCode = Session("OutletCode")
        End If
        sDietList.BookedDate = FromDateTime
        sDietList.BookedToDate = ToDateTime
        sdate = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
        Dim UserEdDate As DateTime
        oGenFunction.ConvertToDate(sdate, UserEdDate, "dd/MM/yyyy HH:mm:ss")
        sDietList.USEREDDATE = UserEdDate
        sDietList.Bedcode = hdnBedCode.Value
        sDietList.UserCode = Session("UserCode")
        If Request("Cmodule") = "NS" Then
            sDietList.NSUSCODE = Session("UserCode")
            sdate = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
            Dim NSEDDATE As DateTime
            oGenFunction.ConvertToDate(sdate, NSEDDATE, "dd/MM/yyyy HH:mm:ss")
            sDietList.NSEDDATE = NSEDDATE
        End If
        sDietList.HospitalCode = Session("HoCode")
        If OptServiceType.Value = "N" Then
            sDietList.DietType = "N"
        Else
            sDietList.DietType = "V"
        End If
        sDietList.DietRemarks = txt_remarks.Value
        If rdo_DispNeed.Checked = True Then
            sDietList.NeedDisposable = True
        Else
            sDietList.NeedDisposable = False
        End If
        If Not txttotalCalorie.Value = "" Then
            sDietList.TOTALCALORIE = txttotalCalorie.Value
        Else
            sDietList.TOTALCALORIE = ""
        End If

        If Sel_DietSetting.Value = "CP" Then
            'CPDate
            sDietList.ChangePlan = "Y"
            sDietList.DietChange = True
            Date.TryParseExact(txt_CPDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, FromDateTime)
            Date.TryParseExact(txt_CPDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, ToDateTime)
            Dim dCurDtdate As DateTime
            Date.TryParseExact(txt_frmDate.Value, "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, dCurDtdate)
            sDietList.BookedDate = FromDateTime
            sDietList.BookedToDate = ToDateTime
            sDietList.CpCurdate = dCurDtdate
        End If
#End Region

#Region "diet Group."
        sDietList.DietList.Clear()
        Dim Itemcount As Integer = 0
        Dim itmCanceled As String = ""
        For Each rptitm As System.Web.UI.WebControls.RepeaterItem In RptDietGroup.Items
            Dim itmcancel As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnDGItemCancel")
            If itmcancel.Value <> "C" Then
                Dim DgList As New DietItem
                Itemcount += 1
                Dim Dietgtype As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnDGPersonType")
                DgList.DietBookedToPerson = Dietgtype.Value
                Dim dietgroupcode As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnDGCode")
                DgList.DgCode = dietgroupcode.Value
                itmCanceled = dietgroupcode.Value
                DgList.DietBookOrders = CStr(Itemcount)
                sDietList.DietList.Add(DgList)

            End If
        Next
#End Region
#Region "Diet item List"

        For Each rptitm As System.Web.UI.WebControls.RepeaterItem In RptrDietEntryTable.Items
            Dim itmcancel As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdndietLItemCancel")
            If itmcancel.Value <> "C" Then
                Dim DietList1 As New DietItem
                Itemcount += 1
                Dim Dietgtype As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdndietLPersonType")
                DietList1.DietBookedToPerson = Dietgtype.Value
                Dim FoodCode As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdndietLDietCode")
                DietList1.DietCode = FoodCode.Value
                Dim FoodCode1 As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdndietLSupplyCode")
                DietList1.SupplyTimeCode = FoodCode1.Value
                DietList1.DgCode = itmCanceled
                DietList1.DietBookOrders = CStr(Itemcount)
                Dim dietqty As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnDietQty")
                DietList1.Qty = dietqty.Value
                If Sel_DietSetting.Value = "CP" Then
                    Dim dietdate As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnChangetodays")
                    If dietdate.Value = "Y" Then
                        DietList1.AddDietToday = True
                        sDietList.AddDietTodaymast = True
                    Else
                        DietList1.AddDietToday = False
                    End If
                Else
                    DietList1.AddDietToday = False
                End If

                sDietList.DietList.Add(DietList1)
            End If
        Next
#End Region
#Region "Add Extra Diet Boxes"
        For Each rptitm As System.Web.UI.WebControls.RepeaterItem In RptrExtraDietList.Items
            Dim itmcancel As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraCancel")
            If itmcancel.Value <> "C" Then
                Itemcount += 1
                Dim DietList2 As New DietItem
                Dim Dietgtype As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraPersonType")
                DietList2.DietBookedToPerson = Dietgtype.Value
                Dim FoodCode As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraItemCode")
                DietList2.ExtraFoodCode = FoodCode.Value
                Dim dietqty As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraQty")
                DietList2.Qty = dietqty.Value
                Dim rptsupcode As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraSuplyCode")
                DietList2.SupplyTimeCode = rptsupcode.Value
                DietList2.DietBookOrders = CStr(Itemcount)
                DietList2.DgCode = itmCanceled
                Dim Extracharge As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraCharge")
                DietList2.Chargeable = IIf(Extracharge.Value = "Y", True, False)

                If Sel_DietSetting.Value = "CP" Then
                    Dim ExtraCPdate As HtmlControls.HtmlInputHidden = rptitm.FindControl("hidExtraDietAddToday")
                    If ExtraCPdate.Value = "Y" Then
                        DietList2.AddDietToday = True
                        sDietList.AddDietTodaymast = True
                    Else
                        DietList2.AddDietToday = False
                    End If
                Else
                    DietList2.AddDietToday = False
                End If
                Dim HdnFoodRmrks As HtmlControls.HtmlInputHidden = rptitm.FindControl("hdnItemRmrks")
                DietList2.ItemRemarks = HdnFoodRmrks.Value
                sDietList.DietList.Add(DietList2)
            End If
        Next

#End Region
        If Request("CallFrom") = "DRL" Then
            lRtn = objDietBookingBo.InsertDietRequest(sDietList, Request("reqid"))
        Else
            lRtn = objDietBookingBo.InsertDietRequest(sDietList, "")
        End If
        Return lRtn
    End Function

    Public Function validatePage() As Boolean
        Dim Gn As New GenFunction
        If ((Request("pt_no") <> "") And (Request("IpNo") <> "")) Then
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
            If iCounter < 1 And iExtraCounter < 1 And chk_Restart.Checked = False Then
                Gn.RunScript(Me, "ShowError('Warning','Please Add Item');$('#RptrDietEntryTable_txt_DietType').focus();", False)
                Gn.RunScript(Me, "DispNpo();", False)
                Return False
            End If

        End If
        hdnloadfrom.Value = "Y"
        Return True
    End Function
#End Region

End Class
