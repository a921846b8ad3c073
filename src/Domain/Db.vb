Imports Npgsql
Imports NpgsqlTypes

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Query and execute helpers over the "DietBooking" connection string. Arguments come in
    ''' name/value pairs ("ip", ipNo, "d", someDate, ...): a Date is sent as a date, Nothing as NULL.
    ''' Commands run in the connection's open transaction, if any.
    ''' </summary>
    Friend Module Db

        ''' <summary>A detail row joined to its line (l) and booking header (h).</summary>
        Friend Const DetailJoin As String = " diet_booking_detail d JOIN diet_booking_line l ON l.db_slno = d.db_slno AND l.dbn_order = d.dbn_order JOIN diet_booking h ON h.db_slno = d.db_slno "

        Friend Function Open() As NpgsqlConnection
            Dim cn As New NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("DietBooking").ConnectionString)
            cn.Open()
            Return cn
        End Function

        Private Function Command(cn As NpgsqlConnection, sql As String, args() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, cn)
            For i As Integer = 0 To args.Length - 1 Step 2
                Dim p = cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
                If TypeOf args(i + 1) Is Date Then p.NpgsqlDbType = NpgsqlDbType.Date
            Next
            Return cmd
        End Function

        Friend Function Query(sql As String, ParamArray args() As Object) As DataTable
            Using cn = Open()
                Return Query(cn, sql, args)
            End Using
        End Function

        Friend Function Query(cn As NpgsqlConnection, sql As String, ParamArray args() As Object) As DataTable
            Dim dt As New DataTable
            Using da As New NpgsqlDataAdapter(Command(cn, sql, args))
                da.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>The first column of the first row, Nothing when there is no row.</summary>
        Friend Function Scalar(sql As String, ParamArray args() As Object) As Object
            Using cn = Open()
                Return Scalar(cn, sql, args)
            End Using
        End Function

        Friend Function Scalar(cn As NpgsqlConnection, sql As String, ParamArray args() As Object) As Object
            Using cmd = Command(cn, sql, args)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Friend Function Exec(cn As NpgsqlConnection, sql As String, ParamArray args() As Object) As Integer
            Using cmd = Command(cn, sql, args)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Runs the work in one transaction: True when it committed, False (logged) on failure. The
        ''' scheduling clash is passed on to the caller, which shows its message.
        ''' </summary>
        Friend Function Save(work As Action(Of NpgsqlConnection)) As Boolean
            Try
                Using cn = Open(), tx = cn.BeginTransaction()
                    work(cn)
                    tx.Commit()
                End Using
                Return True
            Catch ex As InPatDietBookingBLLException_DietScheduled
                Throw
            Catch ex As Exception
                Call New GenFunction().AddToLogFile("Diet booking save failed: " & ex.Message, ex, "", "")
                Return False
            End Try
        End Function

        ''' <summary>Blank text is stored as NULL.</summary>
        Friend Function Nz(text As String) As Object
            Return If(String.IsNullOrEmpty(text), Nothing, text)
        End Function

    End Module

End Namespace
