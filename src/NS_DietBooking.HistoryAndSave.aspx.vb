' Loads past diet bookings into the booking form for editing, decides how each extra-food row is
' displayed, and runs the save flow. A history row's command argument gives the booking serial.
' That serial fetches a summary row plus diet and extra-food lists from InPatDietBookingBLL, which
' are renamed to the column names the repeaters bind to and then bound. Saving first pushes any
' filled-in footer row through the matching repeater's ItemCommand handler. It then checks the
' patient number and branches on Sel_DietSetting and the restart, NPO and no-food check boxes.
' Page state travels between postbacks in hidden inputs, and client-side behaviour is driven by
' JavaScript strings passed to RunScript.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain


Partial Public Class NS_DietBooking
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' When this is non-empty and the patient is already NPO, a save with the NPO or no-food box
    ''' ticked performs a diet change instead of only showing a warning.
    ''' </summary>
    Protected WithEvents hdnBystanderDietNPO As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Txtptno As HtmlInputText
    ''' <summary>
    ''' Set to "E" once a booked diet has been loaded from the history list for editing.
    ''' </summary>
    Protected WithEvents hdnPageState As HtmlInputHidden
    ''' <summary>
    ''' Set to 1 when the DietGroup request value is not "Y", and to 0 otherwise.
    ''' </summary>
    Protected WithEvents AccordionState As HtmlInputHidden
    ''' <summary>
    ''' Holds the serial of the booking currently loaded for editing.
    ''' </summary>
    Protected WithEvents hdnEditSlNo As HtmlInputHidden
    ''' <summary>
    ''' Receives the DgCode of the first diet group row when groups are loaded.
    ''' </summary>
    Protected WithEvents hdndietgroup As HtmlInputHidden

    'Top Diet setting
    Protected WithEvents Sel_DietSetting As HtmlSelect
    ''' <summary>
    ''' With the "CD" setting, restart takes precedence over NPO and no food, because its branch is
    ''' tested first in the save handler.
    ''' </summary>
    Protected WithEvents chk_Npo As HtmlInputCheckBox
    Protected WithEvents chk_Restart As HtmlInputCheckBox
    ''' <summary>
    ''' If both NPO and no food are ticked on a new NPO save, NPO wins and "Y" is stored rather than
    ''' "F".
    ''' </summary>
    Protected WithEvents chk_nofood As HtmlInputCheckBox

    'Diet Basic details

    Protected WithEvents txt_frmDate As HtmlInputText
    Protected WithEvents txt_toDate As HtmlInputText
    Protected WithEvents OptServiceType As HtmlSelect
    ''' <summary>
    ''' Holds "V" for veg and "N" for any other diet type, matching the OptServiceType index 0 or 1.
    ''' </summary>
    Protected WithEvents hdn_Veg_NonVeg As HtmlInputHidden
    Protected WithEvents txttotalCalorie As HtmlInputText
    ''' <summary>
    ''' This radio and rdo_DispVoid are always set as an opposite pair from the booking's Disposable
    ''' flag.
    ''' </summary>
    Protected WithEvents rdo_DispNeed As HtmlInputRadioButton
    Protected WithEvents rdo_DispVoid As HtmlInputRadioButton
    Protected WithEvents txt_remarks As HtmlTextArea
    ''' <summary>
    ''' "Y" makes the save reload the booking list by the single stop date; any other value reloads
    ''' it by the stop from and to range.
    ''' </summary>
    Protected WithEvents hdn_dietauto As HtmlInputHidden

    Protected WithEvents txtDietStopDate As HtmlInputText
    Protected WithEvents txtStopFrom As HtmlInputText
    Protected WithEvents txtStopTo As HtmlInputText
    Protected WithEvents RptDietGroup As Repeater
    Protected WithEvents RptrDietEntryTable As Repeater

    ''' <summary>
    ''' Runs per repeater item, but only data and alternating items get their visibility adjusted.
    ''' Header and footer items reach only the script calls at the end.
    ''' </summary>
    Protected Sub RptrExtraDietList_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles RptrExtraDietList.ItemDataBound
        Dim cmdtoadd As System.Web.UI.WebControls.ImageButton
        Dim colmnEdit As HtmlTableCell, ColmnClose As HtmlTableCell
        Dim hideChangefromPrevios As HtmlTableCell


        Dim genObj As GenFunction


        If (e.Item.ItemType = ListItemType.Item) Or (e.Item.ItemType = ListItemType.AlternatingItem) Then

            ' Cancelled rows stay in the bound data and are only hidden.
            If CType(e.Item.FindControl("hidExtraCancel"), HtmlInputHidden).Value = "C" Then
                e.Item.Visible = False
            End If
            cmdtoadd = CType(e.Item.FindControl("btnExtarChangeAdd"), System.Web.UI.WebControls.ImageButton)
            ' The add-today button keeps its image only when the row is flagged "Y"; otherwise it
            ' is hidden.
            If CType(e.Item.FindControl("hidExtraDietAddToday"), HtmlInputHidden).Value = "Y" Then
                cmdtoadd.ImageUrl = "../Img/add_today.png"
            Else
                cmdtoadd.Visible = False
            End If

            If (CType(e.Item.FindControl("hdnBilled"), HtmlInputHidden).Value = "Y") Or (CType(e.Item.FindControl("hdnBilled"), HtmlInputHidden).Value = "K") Then 'If Dietdone and billed - disable edit and add remove

                colmnEdit = CType(e.Item.FindControl("EditcolhidExtra"), HtmlTableCell)
                ColmnClose = CType(e.Item.FindControl("ClosecolhidExtra"), HtmlTableCell)
                colmnEdit.Visible = False
                ColmnClose.Visible = False
            Else
                ' Unbilled rows keep edit and close but lose the change-from-previous cell, so
                ' each row shows exactly one of the two options.
                hideChangefromPrevios = CType(e.Item.FindControl("hidedietentryExtracol"), HtmlTableCell)
                hideChangefromPrevios.Visible = False
            End If
        End If
        ' Outside the item-type check, so these scripts are requested once for every bound item,
        ' including header and footer.
        genObj = New GenFunction
        genObj.RunScript(Me, "ExtraDietRepeaterControlReset();", False)
        RunScript("DrawDatePicker();ResetDatePickers();ResetDatatable();", False)
        genObj.RunScript(Me, "ResetDatePickers();", False)
    End Sub

    Protected Sub RptrDietHistoryList_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptrDietHistoryList.ItemCommand
        Dim genObj As New GenFunction
        Dim dtDietGroup As DataTable
        RunScript("$('#div_stopDietBook').hide();", True)
        RunScript("$('#GoBack').hide();", True)
        RunScript("NPOStatus();", True)
        ' The argument is "serial~npo", so "1234~Y" gives serial "1234" and NPO "Y". An argument
        ' without a tilde makes strArgs(1) throw IndexOutOfRangeException.
        Dim strArgs As String() = e.CommandArgument.ToString().Trim().Split("~")
        Dim StrDietslno As String = strArgs(0)
        Dim strNPO As String = strArgs(1)

        dtDietGroup = New DataTable
        ' A missing DietGroup value is Nothing, which VB compares as an empty string, so it takes
        ' the first branch.
        If Request("DietGroup") <> "Y" Then
            AccordionState.Value = 1
        Else
            AccordionState.Value = 0
        End If
        Select Case e.CommandName
            Case "EditRow"
' The "Approved" case jumps back to this label, so approved and unapproved bookings load the same
' way.
EditBooking:
                Dim dietBLL As New InPatDietBookingBLL
                Dim objdtobooking As New InPatDietBookingDto

                Dim dtDetails As New DataTable
                Dim DietDate As DateTime

                Dim dtDietList As New DataTable
                Dim dtExtraFoodList As New DataTable

                txt_remarks.Value = ""
                objdtobooking.DietBookSlNo = StrDietslno

                hdnEditSlNo.Value = StrDietslno

                ' The summary must have at least one row, because dtDetails(0) is read directly
                ' below.
                dtDetails = dietBLL.getDietBookedSummary(objdtobooking, "")

                ' Both date fields get the booked-from date, so the edit covers a single day.
                DietDate = dtDetails(0)("BookedFromDate")
                txt_frmDate.Value = genObj.GetDateString(DietDate, "dd/MM/yyyy")
                txt_toDate.Value = genObj.GetDateString(DietDate, "dd/MM/yyyy")
                genObj.RunScript(Me, "ResetDatePickers();", False)
                genObj.RunScript(Me, "DispNpo();", False)

                ' For a changed diet dated in the future, the form opens in the third setting with
                ' both footer add buttons shown. Both dates move back one day: a booking dated
                ' tomorrow shows today.
                If dtDetails(0)("DietChanged") = "Y" And DietDate > Date.Today Then
                    Sel_DietSetting.SelectedIndex = 2
                    Sel_DietSetting.Disabled = True
                    ' The repeater's last control is taken as its footer item, and the add button
                    ' is looked up inside its first child.
                    RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0).FindControl("btnAddDiet").Visible = True
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = True
                    txt_frmDate.Value = genObj.GetDateString(DietDate.AddDays(-1), "dd/MM/yyyy")
                    txt_toDate.Value = genObj.GetDateString(DietDate.AddDays(-1), "dd/MM/yyyy")
                    genObj.RunScript(Me, "DispNpo();", False)
                Else
                    ' Here only the extra-diet footer button is hidden; the diet entry footer
                    ' button is left unchanged.
                    Sel_DietSetting.SelectedIndex = 0
                    Sel_DietSetting.Disabled = True
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = False
                    RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0).FindControl("btnAddExtraDiet").Visible = False

                End If

                If dtDetails(0)("Disposable").ToString().Trim() = "Y" Then
                    rdo_DispNeed.Checked = True
                    rdo_DispVoid.Checked = False
                Else
                    rdo_DispNeed.Checked = False
                    rdo_DispVoid.Checked = True
                End If
                ' A DBNull calorie value converts to "", so it also clears the field.
                If dtDetails(0)("TotalCalorie").ToString().Trim() <> "" Then
                    txttotalCalorie.Value = dtDetails(0)("TotalCalorie").ToString()
                Else
                    txttotalCalorie.Value = ""
                End If

                If dtDetails(0)("DietType") = "V" Then
                    OptServiceType.SelectedIndex = 0
                    hdn_Veg_NonVeg.Value = "V"
                Else
                    OptServiceType.SelectedIndex = 1
                    hdn_Veg_NonVeg.Value = "N"
                End If

                If Not IsDBNull(dtDetails(0)("DietRemark")) Then
                    txt_remarks.Value = dtDetails(0)("DietRemark")
                End If

                ' "D" fetches the main diet rows. The renames give the columns the names
                ' RptrDietEntryTable's templates bind to, and renaming a column to its own name
                ' leaves it unchanged.
                dtDietList = dietBLL.getPatientDayDietList(objdtobooking, "D", "", "DIETBOOK")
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
                ' DefaultValue applies only to rows added later. Existing rows would hold DBNull,
                ' which is why the loop below writes every row.
                dtDietList.Columns.Add("ChangeTodays").DefaultValue = "N"
                dtDietList.Columns("DietIfBilled").ColumnName = "DietIfBilled"
                dtDietList.Columns("Qty").ColumnName = "Qty"
                For Each dr As DataRow In dtDietList.Rows
                    dr("ChangeTodays") = ""
                Next
                ' Marks the renamed list's rows as unchanged before binding; the extra-food table
                ' below is bound without this call.
                dtDietList.AcceptChanges()
                RptrDietEntryTable.DataSource = dtDietList
                RptrDietEntryTable.DataBind()

                ' "E" fetches the extra-food rows, renamed to the names RptrExtraDietList's
                ' templates and its ItemDataBound handler read.
                dtExtraFoodList = dietBLL.getPatientDayDietList(objdtobooking, "E", "", "DIETBOOK")
                dtExtraFoodList.Columns("RowSlno").ColumnName = "ItemSlno"
                dtExtraFoodList.Columns("DefaultCount").ColumnName = "Slno"
                dtExtraFoodList.Columns("DietSlno").ColumnName = "DbSerialNo"
                dtExtraFoodList.Columns("DietPersonType").ColumnName = "PersonType"
                dtExtraFoodList.Columns("FdDesc").ColumnName = "ItemName"
                dtExtraFoodList.Columns("ExtraFoodCode").ColumnName = "ItemCode"
                dtExtraFoodList.Columns("Qty").ColumnName = "Qty"
                dtExtraFoodList.Columns("SuplyTime").ColumnName = "Suplytime"
                dtExtraFoodList.Columns("SupplyTimeCode").ColumnName = "SuplyCode"
                dtExtraFoodList.Columns("DiatChargable").ColumnName = "charge"
                dtExtraFoodList.Columns("DietCancel").ColumnName = "ItemCancel"
                dtExtraFoodList.Columns("DietOrder").ColumnName = "DietOrder"
                dtExtraFoodList.Columns.Add("ChangeTodays").DefaultValue = "N"
                dtExtraFoodList.Columns("DietIfBilled").ColumnName = "DietIfBilled"
                For Each dr As DataRow In dtExtraFoodList.Rows

                    ' Extra-food rows get "N", while the diet rows above get an empty string.
                    dr("ChangeTodays") = "N"
                Next
                RptrExtraDietList.DataSource = dtExtraFoodList
                RptrExtraDietList.DataBind()
                ' Groups are bound only when the request asks for them and at least one group row
                ' exists; otherwise the repeater and hdndietgroup keep their earlier contents.
                If Request("DietGroup") = "Y" Then
                    dtDietGroup = dietBLL.LoadDietGroupList(objdtobooking, "D", "", "DIETBOOK")
                    If dtDietGroup.Rows.Count > 0 Then
                        RptDietGroup.DataSource = dtDietGroup
                        RptDietGroup.DataBind()
                        hdndietgroup.Value = dtDietGroup(0)("DgCode")
                    End If
                End If
                genObj.RunScript(Me, "NPOStatus();", False)

                hdnPageState.Value = "E"
            Case "Approved"
                ' The confirmation text is queued before the jump, so the dialog shows over a form
                ' that is already filled.
                genObj.RunScript(Me, "$('#divconfirmation').text('Diet already approved. Do you want to edit?');ShowDialog();", False)
                GoTo EditBooking
            ' DelRow is accepted but changes nothing.
            Case "DelRow"

        End Select
    End Sub


    Protected Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click

        Dim genObj As New GenFunction


        Try

            Dim ctlContainer As Control

            'Check last row first IP diet list 
            ctlContainer = RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1).Controls(0)
            ' A footer row whose supply time and diet type are both filled but not yet added is
            ' committed before saving. A synthetic command from its add button is passed straight
            ' to the ItemCommand handler.
            If (CType(ctlContainer.FindControl("Txt_SupplyTime"), HtmlInputText).Value <> "" And CType(ctlContainer.FindControl("txt_DietType"), HtmlInputText).Value <> "") Then
                Dim cmdtoadd As System.Web.UI.WebControls.ImageButton
                Dim myCEA As System.Web.UI.WebControls.CommandEventArgs
                Dim e1 As System.Web.UI.WebControls.RepeaterCommandEventArgs
                cmdtoadd = CType(ctlContainer.FindControl("DietListingImagebtnAdd"), System.Web.UI.WebControls.ImageButton)
                myCEA = New System.Web.UI.WebControls.CommandEventArgs(cmdtoadd.CommandName, cmdtoadd.CommandArgument)
                e1 = New System.Web.UI.WebControls.RepeaterCommandEventArgs(RptrDietEntryTable.Controls(RptrDietEntryTable.Controls.Count - 1), cmdtoadd, myCEA)
                RptrDietEntryTable_ItemCommand(cmdtoadd, e1)
            End If
            ctlContainer = Nothing

            '------------------Check Last row of Extra food list first for Diet Change----------------------------------------------
            ctlContainer = RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1).Controls(0)
            ' Does the same for the extra-food footer, which needs both supply time and item
            ' filled.
            If (CType(ctlContainer.FindControl("txt_FootersupplyTime"), HtmlInputText).Value <> "" And CType(ctlContainer.FindControl("txt_Item"), HtmlInputText).Value <> "") Then
                Dim cmdExtraFoodbtnadd As System.Web.UI.WebControls.ImageButton
                Dim myExtraFootCEA As System.Web.UI.WebControls.CommandEventArgs
                Dim eExtraFooted As System.Web.UI.WebControls.RepeaterCommandEventArgs
                cmdExtraFoodbtnadd = CType(ctlContainer.FindControl("ExtrFoodBtnAdd"), System.Web.UI.WebControls.ImageButton)
                myExtraFootCEA = New System.Web.UI.WebControls.CommandEventArgs(cmdExtraFoodbtnadd.CommandName, cmdExtraFoodbtnadd.CommandArgument)
                eExtraFooted = New System.Web.UI.WebControls.RepeaterCommandEventArgs(RptrExtraDietList.Controls(RptrExtraDietList.Controls.Count - 1), cmdExtraFoodbtnadd, myExtraFootCEA)
                RptrExtraDietList_ItemCommand(cmdExtraFoodbtnadd, eExtraFooted)
            End If
            ctlContainer = Nothing

            RunScript("$('#divOverlaymsg').hide();$('#div_stopDietBook').hide();", False)
            Dim ObjregistrationBLL As New RegistrationBLL
            Dim OpNumber As String
            ' The typed patient number is checked only when no pt_no query value was passed.
            ' "False" or "0" means no match, so the save stops with the field cleared and the
            ' button re-enabled.
            If Request("pt_no") = "" Then
                OpNumber = ObjregistrationBLL.CheckValidOpNumber(New PatientBLL().PatientNumberConvert((Txtptno.Value.Trim())))
                If OpNumber = "False" Or OpNumber = "0" Then
                    genObj.RunScript(Me, "ShowError('Warning','No such patient.');", False)
                    RunScript("$('#btSave').removeAttr('disabled');", False)
                    Txtptno.Value = ""
                    Txtptno.Focus()
                    Exit Sub
                End If

            End If

            ' CheckNpoStatus codes used here: "Y" is NPO, "F" is no food, "N" is neither. A
            ' restart goes ahead only from "Y" or "F".
            If Sel_DietSetting.Value = "CD" And chk_Restart.Checked = True Then
                If CheckNpoStatus() = "Y" Or CheckNpoStatus() = "F" Then
                    SaveRestart()
                Else
                    genObj.RunScript(Me, "ShowError('Warning','Already Restarted');", False)
                    RunScript("$('#btSave').removeAttr('disabled');", False)
                End If

                ' Runs whether or not the restart was saved, so the repeaters and history always
                ' reload after this branch.
                initializeRepeaterTable()
                GetdietBookedHistory()
                If Request("DietGroup") = "Y" Then
                    LoadEditedUsers()
                Else
                    lblEdituser.Visible = False
                    lblNSuser.Visible = False
                End If
                genObj.RunScript(Me, "DispNpo();", False)


            ElseIf Sel_DietSetting.Value = "CD" And (chk_Npo.Checked = True Or chk_nofood.Checked = True) Then

                ' Only a patient in neither state can be newly set to NPO or no food.
                If CheckNpoStatus() = "N" Then
                    Dim strNpoNofood As String
                    strNpoNofood = ""
                    If chk_Npo.Checked = True Then
                        strNpoNofood = "Y"
                    ElseIf chk_nofood.Checked = True Then
                        strNpoNofood = "F"
                    End If

                    SaveNPO(strNpoNofood)
                ElseIf CheckNpoStatus() = "Y" Then
                    ' An already-NPO patient with a bystander value goes through validation and a
                    ' normal diet change instead of the warning.
                    If hdnBystanderDietNPO.Value <> "" Then

                        If validatePage() Then
                            DietChange()

                            If hdn_dietauto.Value = "Y" Then

                                LoadBookingList("", "", txtDietStopDate.Value, "")
                            Else

                                LoadBookingList(txtStopFrom.Value, txtStopTo.Value, "", "")
                            End If
                            RunScript("$('#divOverlaymsg').hide();$('#div_stopDietBook').hide();$('#imgBtn_StopDiet').show();", False)
                        End If
                    Else
                        genObj.RunScript(Me, "ShowError('Warning','Already converted as NPO');", False)
                        RunScript("$('#btSave').removeAttr('disabled');", False)
                        chk_nofood.Checked = False
                    End If

                ElseIf CheckNpoStatus() = "F" Then
                    genObj.RunScript(Me, "ShowError('Warning','Already converted as NO FOOD');", False)
                    RunScript("$('#btSave').removeAttr('disabled');", False)
                    chk_Npo.Checked = False
                End If

                initializeRepeaterTable()
                GetdietBookedHistory()
                If Request("DietGroup") = "Y" Then
                    LoadEditedUsers()
                Else
                    lblEdituser.Visible = False
                    lblNSuser.Visible = False
                End If
                genObj.RunScript(Me, "DispNpo();", False)

            ElseIf validatePage() Then

                ' "ND" and "CP" insert or update a diet, while "CD" records a diet change.
                If Sel_DietSetting.Value = "ND" Or Sel_DietSetting.Value = "CP" Then
                    InserUpdateNewDiet()

                ElseIf Sel_DietSetting.Value = "CD" Then

                    DietChange()
                End If


                ' Reloads the booking list by the stop date when hdn_dietauto is "Y", otherwise by
                ' the stop from and to range.
                If hdn_dietauto.Value = "Y" Then

                    LoadBookingList("", "", txtDietStopDate.Value, "")
                Else

                    LoadBookingList(txtStopFrom.Value, txtStopTo.Value, "", "")
                End If

                RunScript("$('#divOverlaymsg').hide();$('#div_stopDietBook').hide();$('#imgBtn_StopDiet').show();", False)
            End If
            CheckNpoStatus()
            ' When opened from diet approval, the dialog closes and the parent page's cancel
            ' button is clicked so the parent can refresh.
            If Request("CallFrom") = "DtAppr" Then
                genObj.RunScript(Me, " $('#CloseButton').click();", False)
                genObj.RunScript(Me, "window.parent.$('#ContentPlaceHolder1_btnForDietCancel').click();", False)
            End If
            genObj.RunScript(Me, "ResetDatePickers();", False)
            txt_remarks.Value = ""
            genObj.RunScript(Me, "NPOStatus();", False)
        Catch ex As InPatDietBookingBLLException_DietScheduled
            ShowMessage(ex.Message + ", Change Diet Type", True)
            RunScript("$('#btSave').removeAttr('disabled');", False)
            Exit Sub
        End Try

    End Sub

End Class
