Imports Npgsql

''' <summary>Data the tests store for themselves.</summary>
Public Module TestData

    Private counter As Integer

    ''' <summary>Stores a patient (no birth date) with a current admission, both numbered with the returned number.</summary>
    Public Function NewAdmission(Optional name As String = "Test Patient") As String
        Dim no As String = "T" & DateTime.Now.ToString("MMddHHmmssfff") & Threading.Interlocked.Increment(counter)
        Using cn As New NpgsqlConnection(Configuration.ConfigurationManager.ConnectionStrings("DietBooking").ConnectionString)
            cn.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO patient (pt_no, pt_name, pt_sex) VALUES (@n, @name, 'F'); " &
                                           "INSERT INTO admission (ip_no, pt_no, do_code, bed_code) VALUES (@n, @n, 'D001', 'B101A')", cn)
                cmd.Parameters.AddWithValue("n", no)
                cmd.Parameters.AddWithValue("name", name)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return no
    End Function

End Module
