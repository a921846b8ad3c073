Imports Npgsql
Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>Raised when a booking covers days already booked for the same admission and person type.</summary>
    Public Class InPatDietBookingBLLException_DietScheduled
        Inherits Exception
        Public Sub New()
            MyBase.New("Diet already scheduled on selected period.")
        End Sub
    End Class

    ''' <summary>
    ''' Diet bookings of an admission: a header (db_slno) with its lines (G diet group, D diet,
    ''' E extra food, each for one person type) and one detail row per booked day and line.
    ''' </summary>
    Public Class InPatDietBookingBLL

        ''' <summary>Detail rows of the admission (@ip) for the person types (@types) between @f and @t.</summary>
        Private Const BookedRows As String = DetailJoin & "WHERE h.ip_no = @ip AND l.dbc_type = ANY(@types) AND d.dbd_date BETWEEN @f AND @t"

        ''' <summary>The latest booking of the admission (@ip) that has a detail row on @d.</summary>
        Private Const SlnoOnDate As String = "SELECT d.db_slno FROM diet_booking_detail d JOIN diet_booking h ON h.db_slno = d.db_slno WHERE h.ip_no = @ip AND d.dbd_date = @d ORDER BY d.db_slno DESC LIMIT 1"

#Region "Reads"

        ''' <summary>
        ''' Booking dto.DietBookSlNo when no admission is given; else the admission's bookings (of that person
        ''' type when given) other than dto.DietBookSlNo, which the page checks a new line's dates against.
        ''' </summary>
        Public Function getDietBookedSummary(ByVal dto As InPatDietBookingDto, ByVal personType As String) As DataTable
            Dim sql As String = "SELECT h.db_slno::text AS ""DietSlno"", a.pt_no AS ""PatNo"", h.ip_no AS ""IpNo"", h.db_fromdate AS ""BookedFromDate"", h.db_todate AS ""BookedToDate"", " &
                "n.nsc_desc AS ""Ward"", (SELECT g.dgc_desc FROM diet_booking_line gl JOIN diet_group g ON g.dg_code = gl.dg_code WHERE gl.db_slno = h.db_slno AND gl.dbc_cancel <> 'C' ORDER BY gl.dbn_order LIMIT 1) AS ""DGC_DESC"", " &
                "h.dbc_remarks AS ""DietRemark"", h.dbc_disposable AS ""Disposable"", h.dbc_diettype AS ""DietType"", h.dbc_totalcalorie AS ""TotalCalorie"", " &
                "h.dbc_dietchanged AS ""DietChanged"", h.dbc_approved AS ""DietApprovel"" " &
                "FROM diet_booking h JOIN admission a ON a.ip_no = h.ip_no LEFT JOIN bed b ON b.bed_code = COALESCE(h.bed_code, a.bed_code) LEFT JOIN nursing_station n ON n.ns_code = b.ns_code "
            If dto.InPatNo = "" Then
                Return Query(sql & "WHERE h.db_slno = @s", "s", CInt(dto.DietBookSlNo))
            End If
            Return Query(sql & "WHERE h.ip_no = @ip AND h.dbc_cancel = 'N' AND h.db_slno::text <> @s " &
                         "AND (@pt = '' OR EXISTS (SELECT 1 FROM diet_booking_line pl WHERE pl.db_slno = h.db_slno AND pl.dbc_type = @pt AND pl.dbc_cancel <> 'C')) " &
                         "ORDER BY h.db_fromdate DESC, h.db_slno DESC", "ip", dto.InPatNo, "s", dto.DietBookSlNo, "pt", personType)
        End Function

        ''' <summary>The diet ("D") or extra-food ("E") lines of booking dto.DietBookSlNo.</summary>
        Public Function getPatientDayDietList(ByVal dto As InPatDietBookingDto, ByVal mode As String, ByVal filter As String, ByVal callFrom As String) As DataTable
            Dim sql As String = "SELECT row_number() OVER (ORDER BY l.dbn_order) AS ""RowSlno"", row_number() OVER (ORDER BY l.dbn_order) AS ""DefaultCount"", " &
                "l.db_slno::text AS ""DietSlno"", l.dbc_type AS ""DietPersonType"", "
            If mode = "E" Then
                sql &= "f.fic_desc AS ""FdDesc"", l.fi_code AS ""ExtraFoodCode"", l.dbn_qty AS ""Qty"", s.csc_desc AS ""SuplyTime"", l.cs_code AS ""SupplyTimeCode"", " &
                    "l.dbc_chargeable AS ""DiatChargable"", l.dbc_cancel AS ""DietCancel"", l.dbn_order AS ""DietOrder"", l.dbc_billed AS ""DietIfBilled"", l.dbc_remarks AS ""ItemRemarks"" " &
                    "FROM diet_booking_line l JOIN extra_food f ON f.fi_code = l.fi_code "
            Else
                sql &= "t.dtc_desc AS ""DietDesc"", l.dt_code AS ""DietCode"", s.csc_desc AS ""SuplyTime"", l.cs_code AS ""SupplyTimeCode"", " &
                    "l.dbc_cancel AS ""DietCancel"", l.dbn_order AS ""DietOrder"", l.dbc_billed AS ""DietIfBilled"", l.dbn_qty AS ""Qty"" " &
                    "FROM diet_booking_line l JOIN diet_type t ON t.dt_code = l.dt_code "
            End If
            Return Query(sql & "LEFT JOIN supply_time s ON s.cs_code = l.cs_code WHERE l.db_slno = @s ORDER BY l.dbn_order", "s", CInt(dto.DietBookSlNo))
        End Function

        ''' <summary>The diet-group lines of booking dto.DietBookSlNo.</summary>
        Public Function LoadDietGroupList(ByVal dto As InPatDietBookingDto, ByVal mode As String, ByVal filter As String, ByVal callFrom As String) As DataTable
            Return Query("SELECT row_number() OVER (ORDER BY l.dbn_order) AS ""slno"", row_number() OVER (ORDER BY l.dbn_order) AS ""ItemSlno"", l.db_slno::text AS ""DbSerialNo"", " &
                "l.dbc_type AS ""PersonType"", g.dgc_desc AS ""DgDesc"", l.dg_code AS ""DgCode"", l.dbc_cancel AS ""ItemCancel"", l.dbn_order AS ""DgOrder"" " &
                "FROM diet_booking_line l JOIN diet_group g ON g.dg_code = l.dg_code WHERE l.db_slno = @s AND l.dbc_linetype = 'G' ORDER BY l.dbn_order", "s", CInt(dto.DietBookSlNo))
        End Function

        ''' <summary>Every day the patient (dto.PatientNo) has something booked.</summary>
        Public Function getDietBookedDates(ByVal dto As InPatDietBookingDto) As DataTable
            Return Query("SELECT DISTINCT d.dbd_date AS ""BookedDate"" FROM diet_booking_detail d JOIN diet_booking h ON h.db_slno = d.db_slno " &
                         "JOIN admission a ON a.ip_no = h.ip_no WHERE a.pt_no = @pt ORDER BY 1", "pt", dto.PatientNo)
        End Function

        ''' <summary>The users who last edited the admission's last booking (NSEditUser: from the nursing station).</summary>
        Public Function GetEditUsers(ByVal dto As InPatDietBookingDto) As DataTable
            Return Query("SELECT us_code AS ""EditUser"", ns_uscode AS ""NSEditUser"" FROM diet_booking WHERE ip_no = @ip AND dbc_cancel = 'N' ORDER BY db_slno DESC LIMIT 1", "ip", dto.InPatNo)
        End Function

        Public Function GetPresetDailyDietList() As DataTable
            Return Query("SELECT ddc_code AS ""DDC_CODE"", ddc_description AS ""DDC_DESCRIPTION"" FROM daily_diet ORDER BY ddc_code")
        End Function

        Public Function GetPresetDailyDietDetails(ByVal code As String) As DataTable
            Return Query("SELECT t.dtc_desc AS ""DietDesc"", l.dt_code AS ""DietCode"", s.csc_desc AS ""SuplyTimDesc"", l.cs_code AS ""SuplyCode"" " &
                "FROM daily_diet_line l JOIN diet_type t ON t.dt_code = l.dt_code JOIN supply_time s ON s.cs_code = l.cs_code WHERE l.ddc_code = @c ORDER BY s.csc_rank, l.ddn_order", "c", code)
        End Function

        ''' <summary>CS_CODE of the supply times in rank order; codes is the caller's SQL list ('B','L'), used as given.</summary>
        Public Function GetSupplyRank(ByVal codes As String) As DataTable
            Return Query("SELECT cs_code AS ""CS_CODE"" FROM supply_time WHERE cs_code IN (" & codes & ") ORDER BY csc_rank")
        End Function

        Public Function GetSpecialDietStatus(ByVal ipNo As String) As DataTable
            Return Query("SELECT sdc_npo AS ""SDC_NPO"", sdc_restart FROM special_diet_status WHERE ip_no = @ip", "ip", ipNo)
        End Function

        ''' <summary>The booking that covers the date, "" when none.</summary>
        Public Function GetDietSlno(ByVal ipNo As String, ByVal onDate As Date) As String
            Return If(Scalar(SlnoOnDate, "ip", ipNo, "d", onDate), "").ToString()
        End Function

        ''' <summary>Whether the diet (or extra item) at that supply time is already booked today in the admission's diet group.</summary>
        Public Function Getdietexist(ByVal dietCode As String, ByVal extraCode As String, ByVal supplyCode As String, ByVal dgCode As String, ByVal ipNo As String) As Boolean
            Return CInt(Scalar("SELECT COUNT(*) FROM" & DetailJoin & "WHERE h.ip_no = @ip AND l.dg_code = @dg AND l.cs_code = @cs AND (@dt = '' OR l.dt_code = @dt) AND (@fi = '' OR l.fi_code = @fi) AND d.dbd_date = @d",
                                "ip", ipNo, "dg", dgCode, "cs", supplyCode, "dt", dietCode, "fi", extraCode, "d", Date.Today)) > 0
        End Function

#End Region

#Region "Writes"

        ''' <summary>
        ''' Stores a new booking from BookedDate to BookedToDate; raises the clash exception when a day of
        ''' it is already booked for a person type of its lines. A change of plan also books the lines
        ''' marked AddDietToday for CpCurdate.
        ''' </summary>
        Public Function InsertDietRequest(ByVal dto As InPatDietBookingDto, ByVal reqId As String) As Boolean
            Return Save(Sub(cn)
                            If dto.DietList.Count > 0 Then
                                If CInt(Scalar(cn, "SELECT COUNT(*) FROM" & BookedRows, BookedArgs(dto))) > 0 Then
                                    Throw New InPatDietBookingBLLException_DietScheduled()
                                End If
                                AddLines(cn, AddHeader(cn, dto, reqId, dto.BookedDate, dto.BookedToDate, dto.DietChange), dto.DietList, dto.BookedDate, dto.BookedToDate)
                            End If
                            BookToday(cn, dto)
                            RestartIfAsked(cn, dto)
                        End Sub)
        End Function

        ''' <summary>
        ''' Updates booking dto.DietBookSlNo: its header values and its lines by DietBookOrders. A line
        ''' with ListDbState "C" is cancelled with its detail rows; a line not stored yet is added for
        ''' the booking's days from BookedDate on.
        ''' </summary>
        Public Function UpdateToDietBookingDetailTab(ByVal dto As InPatDietBookingDto) As Boolean
            Return Save(Sub(cn)
                            Dim slno As Integer = CInt(dto.DietBookSlNo)
                            Exec(cn, "UPDATE diet_booking SET dbc_diettype = @ty, dbc_remarks = @re, dbc_disposable = @di, dbc_totalcalorie = @ca, us_code = @us, us_eddate = now(), " &
                                 "ns_uscode = COALESCE(@ns, ns_uscode), ns_eddate = CASE WHEN @ns::varchar IS NULL THEN ns_eddate ELSE now() END WHERE db_slno = @s",
                                 "s", slno, "ty", If(dto.DietType = "N", "N", "V"), "re", Nz(dto.DietRemarks), "di", If(dto.NeedDisposable, "Y", "N"),
                                 "ca", Nz(dto.TOTALCALORIE), "us", Nz(dto.UserCode), "ns", Nz(dto.NSUSCODE))
                            Dim seen As New List(Of Integer)
                            Dim added As New List(Of DietItem)
                            For Each item In dto.DietList
                                Dim order As Integer
                                If Integer.TryParse(item.DietBookOrders, order) AndAlso Not seen.Contains(order) AndAlso
                                   CInt(Scalar(cn, "SELECT COUNT(*) FROM diet_booking_line WHERE db_slno = @s AND dbn_order = @o", "s", slno, "o", order)) > 0 Then
                                    seen.Add(order)
                                    If item.ListDbState = "C" Then
                                        Exec(cn, "UPDATE diet_booking_line SET dbc_cancel = 'C' WHERE db_slno = @s AND dbn_order = @o; " &
                                             "DELETE FROM diet_booking_detail WHERE db_slno = @s AND dbn_order = @o", "s", slno, "o", order)
                                    Else
                                        Exec(cn, "UPDATE diet_booking_line SET dbc_type = @p, dg_code = @dg, dt_code = @dt, fi_code = @fi, cs_code = @cs, dbn_qty = @q, " &
                                             "dbc_chargeable = @c, dbc_remarks = @r WHERE db_slno = @s AND dbn_order = @o", LineArgs(slno, item).Concat({"o", order}).ToArray())
                                    End If
                                ElseIf item.ListDbState <> "C" Then
                                    added.Add(item)
                                End If
                            Next
                            AddLines(cn, slno, added, dto.BookedDate, Date.MaxValue)
                            BookToday(cn, dto)
                        End Sub)
        End Function

        ''' <summary>
        ''' Books the lines from BookedDate to BookedToDate in place of what the admission had booked on
        ''' those days for the same person types; the new booking is flagged DietChanged "Y".
        ''' </summary>
        Public Function ChangeDiet(ByVal dto As InPatDietBookingDto) As Boolean
            Return Save(Sub(cn)
                            If dto.DietList.Count > 0 Then
                                Exec(cn, "DELETE FROM diet_booking_detail WHERE (db_slno, dbn_order, dbd_date) IN (SELECT d.db_slno, d.dbn_order, d.dbd_date FROM" & BookedRows & ")", BookedArgs(dto))
                                ' The bookings keep the span of the days left to them; one left with none is cancelled.
                                Exec(cn, "UPDATE diet_booking h SET db_fromdate = x.f, db_todate = x.t FROM (SELECT d.db_slno, MIN(d.dbd_date) AS f, MAX(d.dbd_date) AS t " &
                                     "FROM diet_booking_detail d JOIN diet_booking b ON b.db_slno = d.db_slno WHERE b.ip_no = @ip GROUP BY d.db_slno) x WHERE h.db_slno = x.db_slno; " &
                                     "UPDATE diet_booking h SET dbc_cancel = 'Y' WHERE h.ip_no = @ip AND h.dbc_cancel = 'N' AND NOT EXISTS (SELECT 1 FROM diet_booking_detail d WHERE d.db_slno = h.db_slno)",
                                     "ip", dto.InPatNo)
                                AddLines(cn, AddHeader(cn, dto, "", dto.BookedDate, dto.BookedToDate, True), dto.DietList, dto.BookedDate, dto.BookedToDate)
                            End If
                            RestartIfAsked(cn, dto)
                        End Sub)
        End Function

        ''' <summary>Stores the admission's special diet status (NPO Y, no food F, or N) and whether the bystander diet goes on.</summary>
        Public Function SaveNpo(ByVal npo As NPODto, ByVal bystanderFlag As String) As Boolean
            Return Save(Sub(cn) SaveStatus(cn, npo.IP_NO, npo.SDC_NPO, npo.SDC_RESTART, bystanderFlag, npo.DO_CODE, npo.OU_CODE))
        End Function

        Public Function SaveRestart(ByVal npo As NPODto) As Boolean
            Return SaveNpo(npo, "N")
        End Function

        ''' <summary>
        ''' Sets DBC_STOP of the listed detail lines (DietBookSlNo + DBN_ORDER) on onDate, or from fromDate
        ''' to toDate when onDate is Nothing: "Success" when a row changed, "None" when none differed,
        ''' "Error" on failure.
        ''' </summary>
        Public Function StopDietBooked(ByVal list As List(Of InPatDietBookingDto), ByVal ipNo As String, ByVal onDate As Date, ByVal fromDate As Date, ByVal toDate As Date, ByVal reqId As String) As String
            If onDate <> Date.MinValue Then
                fromDate = onDate
                toDate = onDate
            End If
            Dim changed As Integer = 0
            If Not Save(Sub(cn)
                            For Each row In list
                                changed += Exec(cn, "UPDATE diet_booking_detail d SET dbc_stop = @st, stop_user = @us, stop_reqid = @rq FROM diet_booking h " &
                                                "WHERE h.db_slno = d.db_slno AND h.ip_no = @ip AND d.db_slno = @s AND d.dbn_order = @o AND d.dbd_date BETWEEN @f AND @t AND d.dbc_stop <> @st",
                                                "st", row.DBC_STOP, "us", Nz(row.UserCode), "rq", Nz(reqId), "ip", ipNo, "s", CInt(row.DietBookSlNo), "o", CInt(row.DBN_ORDER), "f", fromDate, "t", toDate)
                            Next
                        End Sub) Then
                Return "Error"
            End If
            Return If(changed > 0, "Success", "None")
        End Function

#End Region

#Region "Helpers"

        Private Shared Function BookedArgs(ByVal dto As InPatDietBookingDto) As Object()
            Return {"ip", dto.InPatNo, "types", dto.DietList.Select(Function(i) i.DietBookedToPerson).Distinct().ToArray(), "f", dto.BookedDate, "t", dto.BookedToDate}
        End Function

        Private Shared Function AddHeader(ByVal cn As NpgsqlConnection, ByVal dto As InPatDietBookingDto, ByVal reqId As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal changed As Boolean) As Integer
            Return CInt(Scalar(cn, "INSERT INTO diet_booking (ip_no, ho_code, ou_code, bed_code, db_fromdate, db_todate, dbc_diettype, dbc_remarks, dbc_disposable, dbc_totalcalorie, " &
                "dbc_dietchanged, req_id, us_code, ns_uscode, ns_eddate) VALUES (@ip, @ho, @ou, @be, @f, @t, @ty, @re, @di, @ca, @ch, @rq, @us, @ns, " &
                "CASE WHEN @ns::varchar IS NULL THEN NULL ELSE now() END) RETURNING db_slno",
                "ip", dto.InPatNo, "ho", Nz(dto.HospitalCode), "ou", Nz(dto.OutLetCode), "be", Nz(dto.Bedcode), "f", fromDate, "t", toDate,
                "ty", If(dto.DietType = "N", "N", "V"), "re", Nz(dto.DietRemarks), "di", If(dto.NeedDisposable, "Y", "N"), "ca", Nz(dto.TOTALCALORIE),
                "ch", If(changed, "Y", "N"), "rq", Nz(reqId), "us", Nz(dto.UserCode), "ns", Nz(dto.NSUSCODE)))
        End Function

        Private Shared Function LineArgs(ByVal slno As Integer, ByVal item As DietItem) As Object()
            Return {"s", slno, "k", If(item.DietCode <> "", "D", If(item.ExtraFoodCode <> "", "E", "G")), "p", item.DietBookedToPerson,
                    "dg", Nz(item.DgCode), "dt", Nz(item.DietCode), "fi", Nz(item.ExtraFoodCode), "cs", Nz(item.SupplyTimeCode),
                    "q", If(String.IsNullOrEmpty(item.Qty), Nothing, CObj(Decimal.Parse(item.Qty, Globalization.CultureInfo.InvariantCulture))),
                    "c", If(item.Chargeable, "Y", "N"), "r", Nz(item.ItemRemarks)}
        End Function

        ''' <summary>Adds the items as new lines of the booking, each with a detail row for the days of fromDate..toDate within the booking's span.</summary>
        Private Shared Sub AddLines(ByVal cn As NpgsqlConnection, ByVal slno As Integer, ByVal items As IEnumerable(Of DietItem), ByVal fromDate As Date, ByVal toDate As Date)
            For Each item In items
                Dim order As Object = Scalar(cn, "INSERT INTO diet_booking_line (db_slno, dbn_order, dbc_linetype, dbc_type, dg_code, dt_code, fi_code, cs_code, dbn_qty, dbc_chargeable, dbc_remarks) " &
                    "SELECT @s, COALESCE(MAX(dbn_order), 0) + 1, @k, @p, @dg, @dt, @fi, @cs, @q, @c, @r FROM diet_booking_line WHERE db_slno = @s RETURNING dbn_order", LineArgs(slno, item))
                Exec(cn, "INSERT INTO diet_booking_detail (db_slno, dbn_order, dbd_date) SELECT h.db_slno, @o, g::date FROM diet_booking h, " &
                     "generate_series(GREATEST(h.db_fromdate, @f), LEAST(h.db_todate, @t), interval '1 day') g WHERE h.db_slno = @s", "s", slno, "o", order, "f", fromDate, "t", toDate)
            Next
        End Sub

        ''' <summary>On a change of plan, books the lines marked AddDietToday for CpCurdate, into the booking that covers that day if any.</summary>
        Private Shared Sub BookToday(ByVal cn As NpgsqlConnection, ByVal dto As InPatDietBookingDto)
            Dim items = dto.DietList.Where(Function(i) i.AddDietToday AndAlso i.ListDbState <> "C").ToList()
            If dto.ChangePlan <> "Y" OrElse items.Count = 0 Then Return
            Dim slno As Object = If(Scalar(cn, SlnoOnDate, "ip", dto.InPatNo, "d", dto.CpCurdate), AddHeader(cn, dto, "", dto.CpCurdate, dto.CpCurdate, True))
            AddLines(cn, CInt(slno), items, dto.CpCurdate, dto.CpCurdate)
        End Sub

        ''' <summary>A booking saved with NpoRestart "Y" also restarts the diet of the admission.</summary>
        Private Shared Sub RestartIfAsked(ByVal cn As NpgsqlConnection, ByVal dto As InPatDietBookingDto)
            If dto.NpoRestart = "Y" Then SaveStatus(cn, dto.InPatNo, "N", "Y", "N", dto.DocodeNp, dto.OutLetCode)
        End Sub

        Private Shared Sub SaveStatus(ByVal cn As NpgsqlConnection, ByVal ipNo As String, ByVal npo As String, ByVal restart As String, ByVal bystander As String, ByVal doCode As String, ByVal ouCode As String)
            Exec(cn, "INSERT INTO special_diet_status (ip_no, sdc_npo, sdc_restart, sdc_bystander, do_code, ou_code) VALUES (@ip, @np, @rs, @by, @do, @ou) " &
                 "ON CONFLICT (ip_no) DO UPDATE SET sdc_npo = EXCLUDED.sdc_npo, sdc_restart = EXCLUDED.sdc_restart, sdc_bystander = EXCLUDED.sdc_bystander, " &
                 "do_code = EXCLUDED.do_code, ou_code = EXCLUDED.ou_code, sdc_eddate = now()",
                 "ip", ipNo, "np", npo, "rs", If(restart = "Y", "Y", "N"), "by", If(bystander = "Y", "Y", "N"), "do", Nz(doCode), "ou", Nz(ouCode))
        End Sub

#End Region

    End Class

End Namespace
