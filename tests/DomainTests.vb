Imports System.Globalization
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

''' <summary>The booking rules of the domain layer, against the real PostgreSQL database.</summary>
Public Class DomainTests

    ''' <summary>
    ''' A single domain object serves every test in the class; each test takes its own admission
    ''' number from NewAdmission and books and reads only under that number.
    ''' </summary>
    Private ReadOnly bll As New InPatDietBookingBLL
    ''' <summary>
    ''' Ten days after today, so every range the tests book, at most four days past it, lies in the
    ''' future.
    ''' </summary>
    Private ReadOnly day As Date = Date.Today.AddDays(10)

    ''' <summary>
    ''' The patient number is set equal to the admission number, with fixed hospital and user codes.
    ''' fromDate and toDate both count, so day to day.AddDays(2) covers three days, which is why the
    ''' first test expects three detail rows for one line.
    ''' </summary>
    Private Shared Function Booking(ip As String, fromDate As Date, toDate As Date, ParamArray lines() As DietItem) As InPatDietBookingDto
        Dim dto As New InPatDietBookingDto With {.InPatNo = ip, .PatientNo = ip, .HospitalCode = "HO1", .UserCode = "U001", .BookedDate = fromDate, .BookedToDate = toDate}
        dto.DietList.AddRange(lines)
        Return dto
    End Function

    ''' <summary>
    ''' Quantity is always "1" and person defaults to "P"; the first test passes "By-Stander" to
    ''' book a second person type over the same days.
    ''' </summary>
    Private Shared Function Diet(code As String, supply As String, Optional person As String = "P") As DietItem
        Return New DietItem With {.DietBookedToPerson = person, .DietCode = code, .SupplyTimeCode = supply, .Qty = "1"}
    End Function

    ''' <summary>The booked detail rows of the admission between the dates.</summary>
    Private Shared Function Rows(ip As String, fromDate As Date, toDate As Date) As DataTable
        ' The end date goes in as a dd/MM/yyyy string formatted with the invariant culture, so its
        ' slashes stay literal under any current culture.
        Return New DietBookCancelBLL().LoadDietBookingList(ip, fromDate, "NSB", toDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
    End Function

    Private Shared Function Column(table As DataTable, name As String) As String()
        ' Values come back in the table's row order, and the asserts compare them position by
        ' position.
        Return table.AsEnumerable().Select(Function(r) CStr(r(name))).ToArray()
    End Function

    <Fact>
    Public Sub BookingOverDaysBookedForTheSamePersonTypeRaisesDietScheduled()
        Dim ip = NewAdmission()
        Assert.True(bll.InsertDietRequest(Booking(ip, day, day.AddDays(2), Diet("NORMAL", "B")), ""))
        Assert.Equal(3, Rows(ip, day, day.AddDays(2)).Rows.Count)

        ' The new range shares day+2 with the stored one for the same person type, so the insert
        ' throws rather than returning False.
        Dim ex = Assert.Throws(Of InPatDietBookingBLLException_DietScheduled)(
            Function() bll.InsertDietRequest(Booking(ip, day.AddDays(2), day.AddDays(4), Diet("SOFT", "L")), ""))
        Assert.Equal("Diet already scheduled on selected period.", ex.Message)
        ' The same dates with a different person type are accepted, so the overlap applies per
        ' person type.
        Assert.True(bll.InsertDietRequest(Booking(ip, day.AddDays(2), day.AddDays(4), Diet("SOFT", "L", "By-Stander")), ""))
    End Sub

    <Fact>
    Public Sub StopSaysNoneWhenNothingDiffersAndSuccessWhenARowChanges()
        Dim ip = NewAdmission()
        bll.InsertDietRequest(Booking(ip, day, day.AddDays(1), Diet("NORMAL", "B")), "")
        Dim row = Rows(ip, day, day).Rows(0)
        ' Each stop list holds one entry for the first day's stored row, keyed by its serial and
        ' order; only the stop flag varies.
        Dim stopList = Function(flag As String) New List(Of InPatDietBookingDto) From {
            New InPatDietBookingDto With {.DietBookSlNo = row("db_slno").ToString(), .DBN_ORDER = row("DBN_ORDER").ToString(), .DBC_STOP = flag, .UserCode = "U001"}}

        ' The stored row is not stopped, so flag "N" changes nothing and the result is "None".
        Assert.Equal("None", bll.StopDietBooked(stopList("N"), ip, day, Nothing, Nothing, ""))
        Assert.Equal("Success", bll.StopDietBooked(stopList("Y"), ip, day, Nothing, Nothing, ""))
        ' Only the first day was stopped: {"Y","N"} for day and day+1.
        Assert.Equal({"Y", "N"}, Column(Rows(ip, day, day.AddDays(1)), "DBC_STOP"))
        Assert.Equal("None", bll.StopDietBooked(stopList("Y"), ip, day, Nothing, Nothing, ""))
        ' With the single day left as Nothing and a from/to range given, the flag reaches the
        ' second day's row too.
        Assert.Equal("Success", bll.StopDietBooked(stopList("Y"), ip, Nothing, day, day.AddDays(1), ""))
        Assert.Equal({"Y", "Y"}, Column(Rows(ip, day, day.AddDays(1)), "DBC_STOP"))
    End Sub

    <Fact>
    Public Sub UpdateCancelsTheLineMarkedCAndAddsTheNewOne()
        Dim ip = NewAdmission()
        bll.InsertDietRequest(Booking(ip, day, day.AddDays(1), Diet("NORMAL", "B"), Diet("SOFT", "D")), "")
        Dim dto = Booking(ip, day, day.AddDays(1), Diet("NORMAL", "B"), Diet("SOFT", "D"), Diet("LIQUID", "L"))
        dto.DietBookSlNo = bll.GetDietSlno(ip, day)
        dto.DietList(0).DietBookOrders = "1"
        dto.DietList(0).ListDbState = "C"
        dto.DietList(1).DietBookOrders = "2"
        dto.DietList(2).ListDbState = "I"

        Assert.True(bll.UpdateToDietBookingDetailTab(dto))
        Assert.Equal({"C", "N", "N"}, Column(bll.getPatientDayDietList(dto, "D", "", "DIETBOOK"), "DietCancel"))
        ' Two days with two live lines each give four rows; the cancelled NORMAL no longer
        ' appears.
        Assert.Equal({"LIQUID", "SOFT", "LIQUID", "SOFT"}, Column(Rows(ip, day, day.AddDays(1)), "DT_CODE"))
    End Sub

    <Fact>
    Public Sub ChangeDietReplacesWhatWasBookedOnThoseDays()
        Dim ip = NewAdmission()
        bll.InsertDietRequest(Booking(ip, day, day.AddDays(2), Diet("NORMAL", "B")), "")

        Assert.True(bll.ChangeDiet(Booking(ip, day.AddDays(1), day.AddDays(2), Diet("DIAB", "L"))))
        ' The change covers day+1 and day+2 only, so day keeps NORMAL.
        Assert.Equal({"NORMAL", "DIAB", "DIAB"}, Column(Rows(ip, day, day.AddDays(2)), "DT_CODE"))
        Dim summary = bll.getDietBookedSummary(New InPatDietBookingDto With {.InPatNo = ip}, "")
        Assert.Equal({"Y", "N"}, Column(summary, "DietChanged"))
        ' The second summary row, not flagged as changed, now ends on day, just before the change
        ' begins.
        Assert.Equal(day, CDate(summary.Rows(1)("BookedToDate")))
    End Sub

    <Fact>
    Public Sub NpoThenRestartKeepsOneStatusRow()
        Dim ip = NewAdmission()
        Dim npo As New NPODto With {.IP_NO = ip, .DO_CODE = "D001", .OU_CODE = "OUT1", .SDC_NPO = "Y", .SDC_RESTART = "N"}
        Assert.True(bll.SaveNpo(npo, ""))
        Assert.Equal({"Y"}, Column(bll.GetSpecialDietStatus(ip), "SDC_NPO"))

        npo.SDC_NPO = "N"
        npo.SDC_RESTART = "Y"
        ' Restart is saved on the same NPO object, and the single-element asserts below show one
        ' status row before and after.
        Assert.True(bll.SaveRestart(npo))
        Dim status = bll.GetSpecialDietStatus(ip)
        Assert.Equal({"N"}, Column(status, "SDC_NPO"))
        Assert.Equal({"Y"}, Column(status, "sdc_restart"))
    End Sub

End Class
