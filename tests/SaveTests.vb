Imports System.Globalization
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

''' <summary>
''' The page's save jobs driven over HTTP as the browser posts them, on data each test stores first;
''' each checks what the page then shows and what is stored.
''' </summary>
Public Class SaveTests

    ''' <summary>
    ''' Stores bookings directly and reads them back, independently of the page.
    ''' </summary>
    Private ReadOnly bll As New InPatDietBookingBLL
    ''' <summary>
    ''' Book files these codes as extra food. Every other code becomes a diet code.
    ''' </summary>
    Private Shared ReadOnly ExtraFoods As String() = {"MILK", "JUICE", "EGG"}

#Region "Steps"

    ''' <summary>The day so many days from today, as the page writes dates.</summary>
    Private Shared Function D(days As Integer) As String
        ' The invariant culture keeps the "/" separators literal whatever the machine's culture
        ' is. D(0) is today and D(-1) is yesterday.
        Return Date.Today.AddDays(days).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The same number fills pt_no and IpNo. The "more" text is appended raw, so it must begin with
    ''' "&amp;".
    ''' </summary>
    Private Shared Function Open(ip As String, Optional more As String = "") As PageClient
        Return New PageClient().Get("/NS/DietBooking.aspx?pt_no=" & ip & "&IpNo=" & ip & "&Cmodule=NS" & more)
    End Function

    Private Shared Function Form(ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        ' Reads key, value pairs. An odd count throws on the last key. A repeated key keeps its
        ' later value. A Nothing value is kept, so Post drops that field.
        For i As Integer = 0 To pairs.Length - 1 Step 2
            result(pairs(i)) = pairs(i + 1)
        Next
        Return result
    End Function

    ''' <summary>The booking dates (and more fields) as posted.</summary>
    Private Shared Function Dates(fromDay As Integer, toDay As Integer, ParamArray more() As String) As Dictionary(Of String, String)
        ' The dates come first, so a later pair in "more" can override them.
        Return Form({"txt_frmDate", D(fromDay), "txt_toDate", D(toDay)}.Concat(more).ToArray())
    End Function

    ''' <summary>Full names of a grid's fields with that id, in page order.</summary>
    Private Shared Function Names(page As PageClient, grid As String, id As String) As String()
        ' Matches row controls named grid$ctlNN$id in page order, so row 0 is the first one
        ' rendered. The grid text goes into the pattern unescaped.
        Return Regex.Matches(page.Html, "name=""(" & grid & "\$ctl\d+\$" & id & ")""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    Private Shared Function Values(page As PageClient, grid As String, id As String) As String()
        Return Names(page, grid, id).Select(Function(n) page.Value(n)).ToArray()
    End Function

    Private Shared Function Click(page As PageClient, grid As String, id As String, Optional row As Integer = 0, Optional changes As Dictionary(Of String, String) = Nothing) As PageClient
        ' Posts the row's image button as "name.x" with the value "1". A row past the end throws.
        Return page.Post(Names(page, grid, id)(row) & ".x", changes, "1")
    End Function

    ''' <summary>Adds a patient's diet row through the grid footer's AddRow, the footer's codes filled as its script leaves them.</summary>
    Private Shared Function AddDiet(page As PageClient, diet As String, supply As String, Optional more As Dictionary(Of String, String) = Nothing, Optional addToday As String = "N") As PageClient
        ' Resolves footer ids against the page's current Html. Index 0 assumes each id appears
        ' once, in the footer.
        Dim f = Function(id As String) Names(page, "RptrDietEntryTable", id)(0)
        ' Both the visible box and the hidden code get the same code, as the footer script leaves
        ' them. The person type is "P" and the quantity is 1.
        Dim fields = Form(f("OptDiet_PersonType"), "P", f("hdnFooterPersonType"), "P", f("Txt_SupplyTime"), supply, f("hidFooterSupplyCode"), supply,
                                    f("txt_DietType"), diet, f("hdnFooterDietCode"), diet, f("txtItem_qty"), "1", f("hidFooterAddToday"), addToday)
        If more IsNot Nothing Then
            For Each kv In more
                ' Entries in "more" override footer values and add others, such as the booking
                ' dates.
                fields(kv.Key) = kv.Value
            Next
        End If
        Return Click(page, "RptrDietEntryTable", "DietListingImagebtnAdd", changes:=fields)
    End Function

    ''' <summary>Adds a patient's extra-food row through the Extra Food footer's AddRow, with more fields posted.</summary>
    Private Shared Function AddExtra(page As PageClient, item As String, supply As String, more As Dictionary(Of String, String)) As PageClient
        Dim f = Function(id As String) Names(page, "RptrExtraDietList", id)(0)
        Dim fields = Form(f("OptExtra_PersonType"), "P", f("hdnFooterExtraPatType"), "P", f("txt_FootersupplyTime"), supply, f("hidFooterSupplyTimeCode"), supply,
                          f("txt_Item"), item, f("hidFooteritemCode"), item, f("txt_qty"), "1")
        ' ToDictionary throws if "more" repeats a footer key, so "more" may carry only other
        ' fields.
        Return Click(page, "RptrExtraDietList", "ExtrFoodBtnAdd", changes:=fields.Concat(more).ToDictionary(Function(kv) kv.Key, Function(kv) kv.Value))
    End Function

    Private Shared Function Save(page As PageClient, Optional fields As Dictionary(Of String, String) = Nothing) As PageClient
        ' The Save button is posted with its caption as its value.
        Return page.Post("btSave", fields, "Save [Alt+S]")
    End Function

    Private Shared Sub Shows(page As PageClient, kind As String, message As String)
        ' Matches the exact script call, quotes and semicolon included, in the raw Html.
        Assert.Contains("ShowError('" & kind & "','" & message & "');", page.Html)
    End Sub

    ''' <summary>Stores a booking of the patient's diet and extra food (code, supply code pairs) through the domain; returns its number.</summary>
    Private Function Book(ip As String, fromDay As Integer, toDay As Integer, ParamArray lines() As String) As String
        Dim dto As New InPatDietBookingDto With {.InPatNo = ip, .PatientNo = ip, .HospitalCode = "HO1", .UserCode = "U001",
                                                 .BookedDate = Date.Today.AddDays(fromDay), .BookedToDate = Date.Today.AddDays(toDay)}
        For i As Integer = 0 To lines.Length - 1 Step 2
            ' Extra food goes to ExtraFoodCode and a diet to DietCode, with the other left "".
            Dim extra = ExtraFoods.Contains(lines(i))
            dto.DietList.Add(New DietItem With {.DietBookedToPerson = "P", .DietCode = If(extra, "", lines(i)), .ExtraFoodCode = If(extra, lines(i), ""),
                                                .SupplyTimeCode = lines(i + 1), .Qty = "1"})
        Next
        ' The insert has to succeed before the number is read back by admission and first day.
        Assert.True(bll.InsertDietRequest(dto, ""))
        Return bll.GetDietSlno(ip, Date.Today.AddDays(fromDay))
    End Function

    ''' <summary>The stored detail rows of the days as "day:code/supply time", a stopped row ending in "!".</summary>
    Private Shared Function Stored(ip As String, fromDay As Integer, toDay As Integer) As String()
        ' Each row becomes its day offset from today plus both codes. A diet row shows its diet
        ' code and an extra row its food code, as in "20:MILK/Tea!".
        Return New DietBookCancelBLL().LoadDietBookingList(ip, Date.Today.AddDays(fromDay), "NSB", D(toDay)).AsEnumerable().
            Select(Function(r) CInt((CDate(r("dbd_date")) - Date.Today).TotalDays) & ":" & CStr(r("DT_CODE")) & CStr(r("DB_FICODE")) & "/" & CStr(r("CSC_DESC")) &
                               If(CStr(r("DBC_STOP")) = "Y", "!", "")).ToArray()
    End Function

    ''' <summary>The admission's bookings that are not cancelled, latest first.</summary>
    Private Function Summary(ip As String) As DataTable
        ' Only the admission number is set on the query.
        Return bll.getDietBookedSummary(New InPatDietBookingDto With {.InPatNo = ip}, "")
    End Function

#End Region

    <Fact>
    Public Sub NewDietIsSavedAndShownInTheHistoryButNotWithoutItemsOrOnBookedDays()
        Dim ip = NewAdmission()
        ' Dates but no item rows: a warning, and nothing stored.
        Dim page = Save(Open(ip), Dates(20, 21))
        Shows(page, "Warning", "Please Add Item")
        Assert.Equal(0, Summary(ip).Rows.Count)

        ' The dates are posted with AddRow too, or the form would send them as rendered.
        AddDiet(page, "NORMAL", "B", Dates(20, 21))
        Assert.Equal({"NORMAL"}, Values(page, "RptrDietEntryTable", "hdndietLDietCode"))
        Save(page, Dates(20, 21, "txt_remarks", "Less salt"))
        Shows(page, "Info", "Diet Saved Successfully")
        ' One stored row per day per item.
        Assert.Equal({"20:NORMAL/Breakfast", "21:NORMAL/Breakfast"}, Stored(ip, 20, 21))
        Assert.Equal("Less salt", Summary(ip).Rows(0)("DietRemark"))
        ' The history shows only the new booking, and the entry grid is emptied.
        Assert.Equal({CStr(Summary(ip).Rows(0)("DietSlno"))}, Values(page, "RptrDietHistoryList", "hdndbslno"))
        Assert.Empty(Names(page, "RptrDietEntryTable", "hdndietLDietCode"))

        ' Day 21 is already booked, so this booking is refused.
        AddDiet(page, "SOFT", "L", Dates(21, 22))
        Save(page, Dates(21, 22))
        Assert.Contains("Diet already scheduled on selected period., Change Diet Type", page.Html)
        ' Only the earlier booking's day 21 is stored, and no second booking exists.
        Assert.Equal({"21:NORMAL/Breakfast"}, Stored(ip, 21, 22))
        Assert.Equal(1, Summary(ip).Rows.Count)
    End Sub

    <Fact>
    Public Sub ChangePlanBooksTheChangeDayAndTodaysRowsThenChangeDietReplacesADay()
        Dim ip = NewAdmission()
        ' "CP" with a change date two days after the booking's first day.
        Dim plan = Dates(21, 21, "Sel_DietSetting", "CP", "txt_CPDate", D(23))
        ' With nothing booked there is no plan to change.
        Dim page = AddDiet(Open(ip), "SOFT", "L", plan, addToday:="Y")
        ' With no stored booking, AddRow itself refuses and leaves both grids empty.
        Shows(page, "Warning", "Cannot change plan because diet is not scheduled.")
        Assert.Empty(Values(page, "RptrDietEntryTable", "hdndietLDietCode"))
        AddExtra(page, "MILK", "T", plan)
        Shows(page, "Warning", "Cannot change plan because diet is not scheduled.")
        Assert.Empty(Values(page, "RptrExtraDietList", "hidExtraItemCode"))

        Book(ip, 20, 22, "NORMAL", "B")
        ' Reopened after Book, so the page knows the stored booking.
        page = AddDiet(Open(ip), "SOFT", "L", plan, addToday:="Y")
        Save(page, plan)
        Shows(page, "Info", "Diet Saved Successfully")
        ' The NORMAL rows stay, and SOFT/Lunch is added on day 21 and on the change day 23.
        Assert.Equal({"20:NORMAL/Breakfast", "21:NORMAL/Breakfast", "21:SOFT/Lunch", "22:NORMAL/Breakfast", "23:SOFT/Lunch"}, Stored(ip, 20, 23))
        ' Latest first: the new booking is flagged "Y" and the stored one "N".
        Assert.Equal({"Y", "N"}, Summary(ip).AsEnumerable().Select(Function(r) CStr(r("DietChanged"))))

        ' "CD" for day 21 alone.
        Dim change = Dates(21, 21, "Sel_DietSetting", "CD")
        Save(AddDiet(page, "DIAB", "L", change), change)
        Shows(page, "Info", "Diet Changed Successfully")
        ' Day 21's SOFT/Lunch is replaced by DIAB/Lunch, and day 23 is untouched.
        Assert.Equal({"20:NORMAL/Breakfast", "21:DIAB/Lunch", "22:NORMAL/Breakfast", "23:SOFT/Lunch"}, Stored(ip, 20, 23))
        Assert.Equal(3, Summary(ip).Rows.Count)
    End Sub

    <Fact>
    Public Sub NpoNoFoodAndRestartAreStoredAndRepeatsRefused()
        Dim ip = NewAdmission()
        ' Joins the columns of the first status row. The assertions compare this string.
        Dim status = Function() String.Concat(bll.GetSpecialDietStatus(ip).Rows(0).ItemArray)
        ' Checkboxes post "on", as a browser sends them.
        Dim page = Save(Open(ip), Form("Sel_DietSetting", "CD", "chk_Npo", "on"))
        Shows(page, "Info", "Converted as NPO")
        Assert.Equal("YN", status())
        ' A second setting is refused while NPO holds, and the status is unchanged.
        Save(page, Form("Sel_DietSetting", "CD", "chk_nofood", "on"))
        Shows(page, "Warning", "Already converted as NPO")
        Assert.Equal("YN", status())

        Save(page, Form("Sel_DietSetting", "CD", "chk_Restart", "on"))
        Shows(page, "Info", "Diet Restarted")
        Assert.Equal("NY", status())
        ' Restarting twice is refused.
        Save(page, Form("Sel_DietSetting", "CD", "chk_Restart", "on"))
        Shows(page, "Warning", "Already Restarted")
        Assert.Equal("NY", status())

        ' The refused Restart box stays ticked; the user unticks it.
        Save(page, Form("Sel_DietSetting", "CD", "chk_Restart", Nothing, "chk_nofood", "on"))
        Shows(page, "Info", "Converted as NO FOOD")
        Assert.Equal("FN", status())
        ' NPO is refused while NO FOOD holds.
        Save(page, Form("Sel_DietSetting", "CD", "chk_Npo", "on"))
        Shows(page, "Warning", "Already converted as NO FOOD")
        Assert.Equal("FN", status())
    End Sub

    <Fact>
    Public Sub BookingEditedFromTheHistoryIsSavedOverTheStoredOne()
        Dim ip = NewAdmission()
        Dim slno = Book(ip, 20, 21, "NORMAL", "B", "SOFT", "D")
        ' The history's only row is opened into the edit state.
        Dim page = Click(Open(ip), "RptrDietHistoryList", "imgView")
        Assert.Equal("E", page.Value("hdnPageState"))
        Assert.Equal(slno, page.Value("hdnEditSlNo"))
        Assert.Equal({"NORMAL", "SOFT"}, Values(page, "RptrDietEntryTable", "hdndietLDietCode"))

        ' Deletes the first entry row, NORMAL.
        Click(page, "RptrDietEntryTable", "DietListingimgDelete")
        ' No dates are posted, so those loaded by the edit stay.
        Save(AddDiet(page, "LIQUID", "L"), Form("txt_remarks", "Edited"))
        Shows(page, "Info", "Diet Saved Successfully")
        ' NORMAL/Breakfast becomes LIQUID/Lunch on both days, and SOFT/Dinner is kept.
        Assert.Equal({"20:LIQUID/Lunch", "20:SOFT/Dinner", "21:LIQUID/Lunch", "21:SOFT/Dinner"}, Stored(ip, 20, 21))
        Dim booking = Summary(ip)
        Assert.Equal(1, booking.Rows.Count)
        ' Saved over the same number, not as a new booking.
        Assert.Equal(slno, booking.Rows(0)("DietSlno"))
        Assert.Equal("Edited", booking.Rows(0)("DietRemark"))
    End Sub

    <Fact>
    Public Sub ViewLoadsTheBookingOfTheDayOrWarnsWhenThereIsNone()
        Dim ip = NewAdmission()
        Dim slno = Book(ip, 20, 22, "NORMAL", "B")
        ' Day 21 falls inside the booking of days 20 to 22.
        Dim page = Open(ip).PostBackEvent("btnViewDiet", Form("txt_frmDate", D(21)))
        Assert.Equal(slno, page.Value("hdnEditSlNo"))
        Assert.Equal({"NORMAL"}, Values(page, "RptrDietEntryTable", "hdndietLDietCode"))
        ' The loaded booking is shown under the "CP" setting.
        Assert.Contains("$('#Sel_DietSetting').val('CP');", page.Html)

        page.PostBackEvent("btnViewDiet", Form("txt_frmDate", D(23)))
        ' Day 23 is outside the booking.
        Shows(page, "Warning", "No Diets Scheduled Today")
    End Sub

    <Fact>
    Public Sub StopListShowsARangeInDateOrderAndSavesATickedRowOnce()
        Dim ip = NewAdmission()
        Book(ip, 20, 20, "NORMAL", "B", "MILK", "T")
        Dim page = Open(ip).PostBackEvent("stopDietList")
        ' Nothing is booked for the range the list first shows.
        Shows(page, "Warning", "No Diets Scheduled")
        ' Text order and date order differ: 05/02 is after 10/01.
        page.PostBackEvent("btnShow", Form("txtStopFrom", "05/02/2031", "txtStopTo", "10/01/2031"))
        Shows(page, "Warning", "To Date should be greater than From Date")
        ' The refused range resets the from date to today.
        Assert.Equal(D(0), page.Value("txtStopFrom"))
        page.PostBackEvent("btnShow", Form("txtStopFrom", "10/01/2031", "txtStopTo", "05/02/2031"))
        Assert.DoesNotContain("To Date should be greater than From Date", page.Html)

        ' The range is exactly day 20.
        page.PostBackEvent("btnShow", Form("txtStopFrom", D(20), "txtStopTo", D(20)))
        ' One diet row is listed, not stopped.
        Assert.Equal({"N"}, Values(page, "RptrDietBook", "hdnDBC_STOP"))
        ' Ticks the first extra row, MILK.
        page.Post("SaveStop", Form(Names(page, "RptrDietBookExtra", "chkDietExtraStatus")(0), "on"), "Save")
        Shows(page, "Info", "Data Updated successfully")
        ' Only MILK is stopped, shown by "!".
        Assert.Equal({"20:NORMAL/Breakfast", "20:MILK/Tea!"}, Stored(ip, 20, 20))
        Assert.Equal({"Y"}, Values(page, "RptrDietBookExtra", "hdnExtraDBC_STOP"))

        ' Nothing changed since the last save, so the save is refused and the storage stays as it
        ' was.
        page.Post("SaveStop", Nothing, "Save")
        Shows(page, "Error", "No Changes Found")
        Assert.Equal({"20:NORMAL/Breakfast", "20:MILK/Tea!"}, Stored(ip, 20, 20))
    End Sub

    <Fact>
    Public Sub CancelPageMethodCancelsTheBooking()
        Dim ip = NewAdmission()
        Dim slno = Book(ip, 20, 21, "NORMAL", "B")
        ' JSON body for the page method, with its fields under "paramData".
        Dim body = "{""paramData"":{""Dbsno"":""" & slno & """,""dbddate"":""" & D(20) & """,""ipno"":""" & ip & """,""DietGroup"":""N"",""dietchange"":""N""}}"
        Using http As New HttpClient()
            ' A fresh client without cookies. The answer comes back wrapped in "d".
            Dim answer = http.PostAsync(PageClient.BaseUrl & "/NS/DietBooking.aspx/CancelDiet", New StringContent(body, Text.Encoding.UTF8, "application/json")).Result
            Assert.Equal("{""d"":""Success""}", answer.Content.ReadAsStringAsync().Result)
        End Using
        ' Both the summary and the detail rows are gone.
        Assert.Equal(0, Summary(ip).Rows.Count)
        Assert.Empty(Stored(ip, 20, 21))
    End Sub

    <Fact>
    Public Sub ReloadShowsBookingsStoredSinceThePageOpened()
        Dim ip = NewAdmission()
        Dim page = Open(ip)
        ' A new admission has no history.
        Assert.Empty(Names(page, "RptrDietHistoryList", "hdndbslno"))
        Dim slno = Book(ip, 20, 20, "NORMAL", "B")
        ' Stored after the page opened, so only this postback shows it.
        page.PostBackEvent("btnloaddiet")
        Assert.Equal({slno}, Values(page, "RptrDietHistoryList", "hdndbslno"))
    End Sub

    <Fact>
    Public Sub OpenedFromDietApprovalLoadsTheBookingForEditing()
        Dim ip = NewAdmission()
        Dim slno = Book(ip, 20, 21, "NORMAL", "B", "SOFT", "D", "MILK", "T")
        ' CallFrom=DtAppr with the booking number opens it for editing.
        Dim page = Open(ip, "&CallFrom=DtAppr&DBslno=" & slno)
        Assert.Equal("E", page.Value("hdnPageState"))
        Assert.Equal(slno, page.Value("hdnEditSlNo"))
        Assert.Equal(D(20), page.Value("txt_frmDate"))
        ' Diet codes fill the diet grid, and MILK goes to the extra grid, as Book filed them.
        Assert.Equal({"NORMAL", "SOFT"}, Values(page, "RptrDietEntryTable", "hdndietLDietCode"))
        Assert.Equal({"MILK"}, Values(page, "RptrExtraDietList", "hidExtraItemCode"))
    End Sub

End Class
