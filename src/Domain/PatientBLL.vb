Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>Admission header, patient search and the hospital's diet settings.</summary>
    Public Class DiataryBLL

        ''' <summary>The admission's header row: patient, age, doctor, ward, room, bed, diet preference.</summary>
        Public Function GetInPatientInfo(ByVal ipNo As String) As DataTable
            Return Query("SELECT a.pt_no AS ""PatientNo"", a.ip_no AS ""InPatient_ID"", p.pt_name AS ""PatientName"", p.pt_sex AS ""Sex"", " &
                "date_part('year', age(current_date, p.pt_dob))::int AS ""YearAge"", " &
                "date_part('month', age(current_date, p.pt_dob))::int AS ""MonthAge"", " &
                "date_part('day', age(current_date, p.pt_dob))::int AS ""DayAge"", " &
                "a.admit_date AS ""AdmitDate"", a.admit_reason AS ""AdmitReason"", o.do_name AS ""DoctorName"", a.do_code AS ""DoCode"", " &
                "n.nsc_desc AS ""NursingStation"", r.rmc_desc AS ""RMC_DESC"", b.bed_no AS ""BedNo"", a.bed_code AS ""BedCode"", " &
                "(SELECT h.dbc_diettype FROM diet_booking h WHERE h.ip_no = a.ip_no AND h.dbc_cancel = 'N' ORDER BY h.db_slno DESC LIMIT 1) AS ""DBC_DIETTYPE"" " &
                "FROM admission a JOIN patient p ON p.pt_no = a.pt_no LEFT JOIN doctor o ON o.do_code = a.do_code " &
                "LEFT JOIN bed b ON b.bed_code = a.bed_code LEFT JOIN room r ON r.rm_code = b.rm_code LEFT JOIN nursing_station n ON n.ns_code = b.ns_code " &
                "WHERE a.ip_no = @ip", "ip", ipNo)
        End Function

        ''' <summary>IP_NO of the current admission; sqlCondition is the caller's SQL (" AND PT_NO='...'"), used as given.</summary>
        Public Function chkIPPatient(ByVal sqlCondition As String) As DataTable
            Return Query("SELECT ip_no AS ""IP_NO"" FROM admission WHERE discharge_date IS NULL " & sqlCondition & " ORDER BY admit_date DESC")
        End Function

        Public Function Chkdietcharge(ByVal hoCode As String) As DataTable
            Return Query("SELECT dpc_ptdietchargewithroom FROM diet_settings WHERE ho_code = @ho", "ho", hoCode)
        End Function

        Public Function HOCautoschedule() As DataTable
            Return Query("SELECT dpc_autodietschedule FROM diet_settings ORDER BY ho_code")
        End Function

    End Class

    Public Class InPatientBLL
        Public Function GetInPatientInfo(ByVal ipNo As String) As DataTable
            Return New DiataryBLL().GetInPatientInfo(ipNo)
        End Function
    End Class

    Public Class PatientBLL
        ''' <summary>The stored patient number matching what was typed (any case); the typed text when none does.</summary>
        Public Function PatientNumberConvert(ByVal typed As String) As String
            Return If(Scalar("SELECT pt_no FROM patient WHERE upper(pt_no) = upper(@no)", "no", typed.Trim()), typed.Trim())
        End Function
    End Class

    Public Class RegistrationBLL
        ''' <summary>The patient number when it is stored, "False" when not.</summary>
        Public Function CheckValidOpNumber(ByVal ptNo As String) As String
            Return If(Scalar("SELECT pt_no FROM patient WHERE pt_no = @no", "no", ptNo), "False")
        End Function
    End Class

    Public Class MenuBLL
        ''' <summary>The menus (CMENU_UNIQUEID) the user holds in the module.</summary>
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String, ByVal moduleCode As String, ByVal menuType As String, ByVal parentMenu As String) As DataTable
            Return Query("SELECT cmenu_uniqueid AS ""CMENU_UNIQUEID"" FROM user_menu_right WHERE ho_code = @ho AND user_code = @us AND module_code = @mo AND menu_type = @ty",
                         "ho", hoCode, "us", userCode, "mo", moduleCode, "ty", menuType)
        End Function
    End Class

End Namespace
