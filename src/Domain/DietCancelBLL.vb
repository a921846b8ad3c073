Imports System.Globalization

Namespace Cylaza.Mediware.CAS.Domain

    Public Class DietBookCancelBLL
        ''' <summary>
        ''' The booked diet and extra-food detail rows of the admission on onDate, or from onDate to
        ''' toDateText (dd/MM/yyyy) when given.
        ''' </summary>
        Public Function LoadDietBookingList(ByVal ipNo As String, ByVal onDate As Date, ByVal mode As String, ByVal toDateText As String) As DataTable
            Dim toDate As Date = onDate
            If toDateText <> "" Then toDate = Date.ParseExact(toDateText, "dd/MM/yyyy", CultureInfo.InvariantCulture)
            Return Query("SELECT d.db_slno, d.dbd_date, l.dbc_type AS ""DBC_TYPE"", COALESCE(l.dt_code, '') AS ""DT_CODE"", t.dtc_desc AS ""DTC_DESC"", " &
                "COALESCE(l.fi_code, '') AS ""DB_FICODE"", f.fic_desc AS ""FIC_DESC"", s.csc_desc AS ""CSC_DESC"", s.csc_rank, l.dbn_qty AS ""DBN_QTY"", " &
                "d.dbn_order AS ""DBN_ORDER"", d.dbc_stop AS ""DBC_STOP"" FROM" & DetailJoin &
                "LEFT JOIN diet_type t ON t.dt_code = l.dt_code LEFT JOIN extra_food f ON f.fi_code = l.fi_code LEFT JOIN supply_time s ON s.cs_code = l.cs_code " &
                "WHERE h.ip_no = @ip AND l.dbc_linetype <> 'G' AND d.dbd_date BETWEEN @f AND @t ORDER BY d.dbd_date, s.csc_rank, d.db_slno, d.dbn_order",
                "ip", ipNo, "f", onDate, "t", toDate)
        End Function
    End Class

    Public Class DietApprovalBLL
        ''' <summary>
        ''' Cancels the booking with its lines and detail rows. With wholeGroup "Y" the admission's
        ''' bookings in the same diet group from that booking's first day on are cancelled too.
        ''' </summary>
        Public Function CancelDiet(ByVal dbSlNo As String, ByVal wholeGroup As String, ByVal ipNo As String) As Boolean
            Dim cancelled As Long = 0
            Return Save(Sub(cn)
                            cancelled = CLng(Scalar(cn, "WITH c AS (UPDATE diet_booking SET dbc_cancel = 'Y', us_eddate = now() WHERE ip_no = @ip AND dbc_cancel = 'N' AND (db_slno = @s OR (@all " &
                                "AND db_fromdate >= (SELECT db_fromdate FROM diet_booking WHERE db_slno = @s) AND db_slno IN (SELECT l.db_slno FROM diet_booking_line l WHERE l.dbc_linetype = 'G' " &
                                "AND l.dg_code IN (SELECT dg_code FROM diet_booking_line WHERE db_slno = @s AND dbc_linetype = 'G')))) RETURNING db_slno), " &
                                "cl AS (UPDATE diet_booking_line SET dbc_cancel = 'C' WHERE db_slno IN (SELECT db_slno FROM c)), " &
                                "cd AS (DELETE FROM diet_booking_detail WHERE db_slno IN (SELECT db_slno FROM c)) SELECT COUNT(*) FROM c",
                                "ip", ipNo, "s", CInt(dbSlNo), "all", wholeGroup = "Y"))
                        End Sub) AndAlso cancelled > 0
        End Function
    End Class

End Namespace
