Imports System.Data
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Web
Imports System.Globalization
Imports System.Reflection
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Serialization

Partial Public Class NS_DietBooking
    Inherits System.Web.UI.Page

    Protected WithEvents RptrExtraDietList As Repeater
    Protected WithEvents div_extraItemTable As HtmlGenericControl
    Protected WithEvents RptrDietHistoryList As Repeater
    Protected WithEvents Repeater1 As Repeater
    Protected WithEvents hdnCancelActionFor As HtmlInputHidden
    Protected WithEvents hiddietslno As HtmlInputHidden
    Protected WithEvents hiddietchange As HtmlInputHidden
    Protected WithEvents hiddbddate As HtmlInputHidden
    Protected WithEvents hidipnumber As HtmlInputHidden
    Protected WithEvents lblEdituser As HtmlGenericControl
    Protected WithEvents lblNSuser As HtmlGenericControl
    Protected WithEvents GoBack As HtmlInputButton
    Protected WithEvents ViewButton As HtmlInputButton
    Protected WithEvents btSave As Button
    Protected WithEvents CloseButton As HtmlInputButton
    Protected WithEvents stopDietList As HtmlInputButton
    Protected WithEvents btnSortSupplyTimeEntry As HtmlInputButton
    Protected WithEvents btnSoutSupplyTimeExtra As HtmlInputButton
    Protected WithEvents btnloaddiet As HtmlInputButton
    Protected WithEvents UpdatePanel1 As UpdatePanel
    Protected WithEvents hidSlidePanelSatus As HtmlInputHidden
    Protected WithEvents DietBooking As HtmlForm

#Region " Settings "

    ''' <summary>
    ''' Reads DPC_PTDIETCHARGEWITHROOM from the first row returned for the session's HoCode. Only
    ''' the exact value "Y" removes the display1 class from the chargeable header, cell and image.
    ''' An empty table, DBNull or any other value adds the class and sets hdnchargeable to "1".
    ''' </summary>
    Private Sub chkdietarycharge()
        Dim objDBL As New DiataryBLL
        Dim strchargeable As String = ""
        Dim dtnetchrg As New DataTable
        Dim strHOcode As String = ""
        strHOcode = Session("HoCode")
        dtnetchrg = objDBL.Chkdietcharge(strHOcode)
        If dtnetchrg.Rows.Count > 0 Then
            ' IIf always evaluates both branches, which is harmless here because both only read
            ' the same cell. The Object result is converted to String on assignment, so DBNull
            ' becomes "" and never reaches the comparison below.
            strchargeable = IIf(IsDBNull(dtnetchrg.Rows(0)("DPC_PTDIETCHARGEWITHROOM")), "", dtnetchrg.Rows(0)("DPC_PTDIETCHARGEWITHROOM"))
        End If
        If strchargeable = "Y" Then
            ' The header, cell and image are always switched together, so the chargeable column
            ' stays consistent across all three elements.
            RunScript("$('#thchargeable').removeClass('display1');", True)
            RunScript("$('#tdchargeable').removeClass('display1');", True)
            RunScript("$('#imgchargeable').removeClass('display1');", True)
        Else
            RunScript("$('#thchargeable').addClass('display1');", True)
            RunScript("$('#tdchargeable').addClass('display1');", True)
            RunScript("$('#imgchargeable').addClass('display1');", True)
            ' hdnchargeable is written only in this branch, so in the "Y" case it keeps whatever
            ' value it already had.
            hdnchargeable.Value = "1"
        End If

    End Sub

    ''' <summary>
    ''' Picks one of three ways to find the admission from the request. If both pt_no and IpNo are
    ''' given, it loads directly through DiataryBLL. If CallFrom is "DTDietbooking", it searches by
    ''' the number typed into Txtptno. Otherwise it loads through InPatientBLL using the
    ''' query-string IpNo. Every path that does not exit early then checks NPO status, fills the
    ''' header from the first row and defaults the stop dates.
    ''' </summary>
    Private Sub LoadInPatientInfo()
        Try
            Dim objBL As New InPatientBLL
            Dim objDt As New DataTable
            Dim objPtBL As New PatientBLL
            Dim objDieBL As New DiataryBLL
            Dim dtck As New DataTable
            Dim strCondition As String = "", strpNoIP As String = "", strIpNo As String = ""
            Dim objgencmd As New GenFunction
            Dim strDType As String = ""
            Dim strRoom As String

            Dim AgeVal As New Text.StringBuilder()
            ' With a missing key, Request returns Nothing, which VB compares equal to "", so a
            ' missing value counts as empty. `And` evaluates both sides.
            If Request("pt_no") <> "" And Request("IpNo") <> "" Then

                strCondition += " AND PT_NO='" & Request("pt_no") & "'  "
                objDt = objDieBL.GetInPatientInfo(Request("IpNo").ToString)
                divLbl_pId.InnerText = Request("pt_no").ToString
                hdnPatNo.Value = Request("pt_no").ToString
                divLbl_IpNo.InnerText = Request("IpNo").ToString
                hdnipno.Value = Request("IpNo").ToString
                If objDt.Rows.Count > 0 Then
                    strDType = IIf(IsDBNull(objDt.Rows(0).Item("DBC_DIETTYPE")), "", objDt.Rows(0).Item("DBC_DIETTYPE"))
                    hdnDocodeNO.Value = IIf(IsDBNull(objDt.Rows(0).Item("DoCode")), "", objDt.Rows(0).Item("DoCode"))
                End If
                ' On this path an empty or unrecognised diet type falls back to "V". The search
                ' path below falls back to "N" instead.
                If strDType = "V" Then
                    OptServiceType.Value = "V"
                ElseIf strDType = "N" Then
                    OptServiceType.Value = "N"
                Else
                    OptServiceType.Value = "V"
                End If
                '--------------------------------------HOC dietary--------------------------------------------
            ElseIf Request("CallFrom") = "DTDietbooking" Then

                ' The typed number is converted, then written back to the textbox and hdnptno so
                ' later requests see the converted form. Single quotes are doubled before the
                ' number goes into the quoted condition.
                If Txtptno.Value.Trim().Length > 0 Then
                    strpNoIP = objPtBL.PatientNumberConvert(Txtptno.Value.Trim())
                    Txtptno.Value = strpNoIP
                    hdnptno.Value = strpNoIP
                    strCondition += " AND PT_NO='" & Txtptno.Value.Trim().Replace("'", "''") & "'  "
                End If
                ' If the textbox is empty, no lookup happens and objDt stays empty. The header is
                ' then left unfilled, but the date defaults still apply.
                If strCondition.Trim().Length > 0 Then
                    dtck = objDieBL.chkIPPatient(strCondition)
                    If dtck.Rows.Count > 0 Then
                        ' When several rows match, only the first row's IP_NO is used.
                        strIpNo = dtck.Rows(0).Item("IP_NO")
                        hdnipno.Value = strIpNo
                        objDt = objDieBL.GetInPatientInfo(strIpNo)
                    Else
                        ' Exit Sub leaves from inside the Try, so CheckNpoStatus, the date
                        ' defaults and the hdnloadfrom assignment after End Try are all skipped.
                        objgencmd.RunScript(Me, "ShowError('Warning','Patient not found');  ", False)
                        clear()
                        Exit Sub
                    End If
                    If objDt.Rows.Count > 0 Then
                        divLbl_pId.InnerText = objDt.Rows(0).Item("PatientNo")
                        hdnPatNo.Value = objDt.Rows(0).Item("PatientNo")
                        divLbl_IpNo.InnerText = objDt.Rows(0).Item("InPatient_ID")
                        strDType = IIf(IsDBNull(objDt.Rows(0).Item("DBC_DIETTYPE")), "", objDt.Rows(0).Item("DBC_DIETTYPE"))
                        hdnDocodeNO.Value = IIf(IsDBNull(objDt.Rows(0).Item("DoCode")), "", objDt.Rows(0).Item("DoCode"))
                        If strDType = "V" Then
                            OptServiceType.Value = "V"
                        Else
                            OptServiceType.Value = "N"
                        End If
                    Else
                        objgencmd.RunScript(Me, "ShowError('Warning','Patient not found');  ", False)
                        clear()
                        Exit Sub
                    End If
                End If
            Else
                ' Here the patient and IP labels come straight from the query string, not from the
                ' database row. The row only supplies DoCode and the header fields filled below.
                objDt = objBL.GetInPatientInfo(Request.QueryString.Item("IpNo"))
                If objDt.Rows.Count > 0 Then
                    hdnDocodeNO.Value = IIf(IsDBNull(objDt.Rows(0).Item("DoCode")), "", objDt.Rows(0).Item("DoCode"))
                End If
                divLbl_pId.InnerText = Request.QueryString.Item("Pt_No")
                hdnPatNo.Value = Request.QueryString.Item("Pt_No")
                divLbl_IpNo.InnerText = Request.QueryString.Item("IpNo")
                hdnipno.Value = Request.QueryString.Item("IpNo")
            End If
            ' Called only after the hidden patient and IP fields have been set on whichever path
            ' was taken.
            CheckNpoStatus()
            If objDt.Rows.Count > 0 Then


                ' Formats the admit date as a 12-hour time with an AM/PM marker.
                divLbl_AdmitDate.InnerText = objgencmd.GetDateString(objDt.Rows(0).Item("AdmitDate"), "dd/MM/yyyy hh:mm:ss tt")
                AgeVal.Append("<span>")
                Dim GenderAge As String = ""
                ' "O" and any unrecognised code both produce "Other".
                Select Case objDt.Rows(0).Item("Sex")
                    Case "M"
                        GenderAge = "Male"
                    Case "F"
                        GenderAge = "Female"
                    Case "T"
                        GenderAge = "Transgender"
                    Case "O"
                        GenderAge = "Other"
                    Case Else
                        GenderAge = "Other"
                End Select
                AgeVal.Append(GenderAge & "/")

                ' AndAlso keeps DBNull from being compared with 0, and a part is added only when
                ' it is positive. For example, sex M with ages 2, 0 and 15 gives "<span>Male/2Y
                ' 15D</span>".
                If Not IsDBNull(objDt.Rows(0).Item("YearAge")) AndAlso objDt.Rows(0).Item("YearAge") > 0 Then
                    AgeVal.Append(objDt.Rows(0).Item("YearAge").ToString & "Y ")
                End If

                If Not IsDBNull(objDt.Rows(0).Item("MonthAge")) AndAlso objDt.Rows(0).Item("MonthAge") > 0 Then
                    AgeVal.Append(objDt.Rows(0).Item("MonthAge").ToString & "M ")
                End If

                If Not IsDBNull(objDt.Rows(0).Item("DayAge")) AndAlso objDt.Rows(0).Item("DayAge") > 0 Then
                    AgeVal.Append(objDt.Rows(0).Item("DayAge").ToString & "D")
                End If

                AgeVal.Append("</span>")

                ' Only the name is HTML-encoded. The age span, built from fixed text and numbers,
                ' is appended as raw markup.
                divLbl_PatientName.InnerHtml = HttpUtility.HtmlEncode(objDt.Rows(0).Item("PatientName")) & ",    " & AgeVal.ToString


                If Not IsDBNull(objDt.Rows(0).Item("DoctorName")) Then
                    divLbl_DocName.InnerText = "Dr." + objDt.Rows(0).Item("DoctorName")
                End If
                If Not IsDBNull(objDt.Rows(0).Item("NursingStation")) Then
                    divLbl_NursingStation.InnerText = objDt.Rows(0).Item("NursingStation")
                End If
                ' The room label is explicitly cleared when the value is null. The other labels
                ' simply keep their previous content.
                If Not IsDBNull(objDt.Rows(0).Item("RMC_DESC")) Then
                    strRoom = objDt.Rows(0).Item("RMC_DESC")
                    Div_Room.InnerText = strRoom
                Else
                    Div_Room.InnerText = ""
                End If
                If Not IsDBNull(objDt.Rows(0).Item("BedNo")) Then
                    divLbl_BedNo.InnerText = objDt.Rows(0).Item("BedNo")
                End If
                If Not IsDBNull(objDt.Rows(0).Item("BedCode")) Then
                    hdnBedCode.Value = objDt.Rows(0).Item("BedCode")
                End If
                If Not IsDBNull(objDt.Rows(0).Item("AdmitReason")) Then
                    div_AdmitReason.InnerText = objDt.Rows(0).Item("AdmitReason")
                End If
            End If
            ' Each stop-date field is filled with today's date in dd/MM/yyyy (invariant culture)
            ' only when it is empty, so posted or preset values are kept.
            If txtDietStopDate.Value = "" Then
                txtDietStopDate.Value = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            End If
            If txtStopFrom.Value = "" Then
                txtStopFrom.Value = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            End If
            If txtStopTo.Value = "" Then
                txtStopTo.Value = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            End If

        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        ' Runs after a caught exception too, but not after the early Exit Sub paths.
        hdnloadfrom.Value = "Y"
    End Sub

#End Region

#Region " Command Events"

    ''' <summary>
    ''' Everything here runs only on the first request. Postbacks return immediately and rely on the
    ''' controls' posted and view-state values. The auto-schedule and charge settings are applied
    ''' before any patient data is loaded.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack Then Exit Sub
        HOCautoscheduleornot()
        chkdietarycharge()
        LoadSpecificRights()
        ' The dietary office opens the page empty and loads the patient through the search.
        If Request("CallFrom") <> "DTDietbooking" Then
            LoadInPatientInfo()
            GetDietSetDates()
            GetdailyDietList()
            GetdietBookedHistory()
        End If
        initializeRepeaterTable()
        ' Edit-user details load only when DietGroup is "Y". Otherwise both user labels are
        ' hidden.
        If Request("DietGroup") = "Y" Then
            LoadEditedUsers()
        Else
            lblEdituser.Visible = False
            lblNSuser.Visible = False
        End If
        ' Set to "I" on every first load, whichever path was taken.
        hdnPageState.Value = "I"
        ' Runs after initializeRepeaterTable, so the empty repeater bindings happen before this
        ' booking is loaded.
        If Request("CallFrom") = "DtAppr" And Request("DBslno") <> "" Then
            LoadDietDetl(Request("DBslno"))
        End If
    End Sub

    ''' <summary>
    ''' Reads DPC_AUTODIETSCHEDULE. "Y" locks the from, to and stop date inputs and fixes the hidden
    ''' from and to values to today. Anything else, including an empty result, unlocks them. The
    ''' flag is stored both in Session("hoctrue") for server code and in hdn_dietauto for the page.
    ''' If the read throws, the error is logged and the session flag keeps whatever value it had
    ''' before.
    ''' </summary>
    Private Sub HOCautoscheduleornot()
        Dim objDBL As New DiataryBLL
        Dim strautoschedule As String = ""
        Dim objgen As New GenFunction
        Dim objdt As New DataTable
        Try
            objdt = objDBL.HOCautoschedule()
            If objdt.Rows.Count > 0 Then
                strautoschedule = IIf(IsDBNull(objdt.Rows(0)("DPC_AUTODIETSCHEDULE")), "", objdt.Rows(0)("DPC_AUTODIETSCHEDULE"))
            End If
            If strautoschedule = "Y" Then

                txt_frmDate.Disabled = True
                txt_toDate.Disabled = True
                txtDietStopDate.Disabled = True
                hdntxtfrom.Value = objgen.GetDateString(Date.Now, "dd/MM/yyyy")
                hdntxtto.Value = objgen.GetDateString(Date.Now, "dd/MM/yyyy")
                Session("hoctrue") = "Y"
                hdn_dietauto.Value = "Y"
            Else
                txt_frmDate.Disabled = False
                txt_toDate.Disabled = False
                txtDietStopDate.Disabled = False
                Session("hoctrue") = "N"
                hdn_dietauto.Value = "N"
            End If
        Catch ex As Exception
            objgen.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub


    ''' <summary>
    ''' Binds each of the three repeaters to a table that has columns but no rows, so they render
    ''' with no items. Columns added by name alone are String-typed.
    ''' </summary>
    Public Sub initializeRepeaterTable()
        Dim dtDietEntryTable As New Data.DataTable
        Dim dtExtraDietList As New Data.DataTable
        Dim dtGroup As New Data.DataTable
        dtDietEntryTable.Columns.Add("slno")
        dtDietEntryTable.Columns.Add("ItemSlno")
        dtDietEntryTable.Columns.Add("DbSerialNo")
        dtDietEntryTable.Columns.Add("PersonType")
        dtDietEntryTable.Columns.Add("DietType")
        dtDietEntryTable.Columns.Add("DietCode")
        dtDietEntryTable.Columns.Add("SupplyTime")
        dtDietEntryTable.Columns.Add("SupplyCode")
        dtDietEntryTable.Columns.Add("ItemCancel")
        dtDietEntryTable.Columns.Add("ChangeTodays")
        dtDietEntryTable.Columns.Add("DietIfBilled")
        dtDietEntryTable.Columns.Add("Qty")
        RptrDietEntryTable.DataSource = dtDietEntryTable
        RptrDietEntryTable.DataBind()

        dtExtraDietList.Columns.Add("slno")
        dtExtraDietList.Columns.Add("ItemSlno")
        dtExtraDietList.Columns.Add("DbSerialNo")
        dtExtraDietList.Columns.Add("PersonType")
        dtExtraDietList.Columns.Add("ItemName")
        dtExtraDietList.Columns.Add("ItemCode")
        dtExtraDietList.Columns.Add("Qty")
        ' The extra-diet table spells these "Suplytime" and "SuplyCode", unlike "SupplyTime" and
        ' "SupplyCode" in the entry table. Anything reading these columns must use the exact
        ' spelling.
        dtExtraDietList.Columns.Add("Suplytime")
        dtExtraDietList.Columns.Add("SuplyCode")
        dtExtraDietList.Columns.Add("charge")
        dtExtraDietList.Columns.Add("ItemCancel")
        dtExtraDietList.Columns.Add("ChangeTodays")
        dtExtraDietList.Columns.Add("DietIfBilled")
        dtExtraDietList.Columns.Add("ItemRemarks")

        RptrExtraDietList.DataSource = dtExtraDietList
        RptrExtraDietList.DataBind()

        ' Because this runs on every first load, hdnloadfrom ends up "Y" even for the
        ' dietary-office path, which skips LoadInPatientInfo.
        hdnloadfrom.Value = "Y"


        dtGroup.Columns.Add("slno")
        dtGroup.Columns.Add("ItemSlno")
        dtGroup.Columns.Add("DbSerialNo")
        dtGroup.Columns.Add("PersonType")
        dtGroup.Columns.Add("DgDesc")
        dtGroup.Columns.Add("DgCode")
        dtGroup.Columns.Add("ItemCancel")

        RptDietGroup.DataSource = dtGroup
        RptDietGroup.DataBind()
    End Sub

#End Region

End Class
