Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' In-patient admissions and their canteen bills, read from PostgreSQL (connection string "CAS" in web.config).
    ''' </summary>
    Public Class IPAdmissionBLL
        ' An admission is open at @at when it began by then and was not yet discharged.
        Private Const OpenAt As String = "a.ipd_admdate <= @at AND (a.ipd_disdate IS NULL OR a.ipd_disdate > @at)"

        Private Function GetTable(ByVal sql As String, ByVal ParamArray parameters() As NpgsqlParameter) As DataTable
            Dim dt As New DataTable
            Using con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
                Using cmd As New NpgsqlCommand(sql, con)
                    cmd.Parameters.AddRange(parameters)
                    Using da As New NpgsqlDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
            End Using
            Return dt
        End Function

        Private Function GetValue(ByVal sql As String, ByVal ParamArray parameters() As NpgsqlParameter) As String
            Dim dt As DataTable = GetTable(sql, parameters)
            If dt.Rows.Count = 0 Then Return ""
            Return dt.Rows(0)(0).ToString()
        End Function

        Public Function GetPatientName(ByVal PtNo As String) As String
            Return GetValue("SELECT ptc_ptname FROM patient WHERE ptc_ptno = @ptno", New NpgsqlParameter("ptno", PtNo))
        End Function

        ''' <summary>
        ''' The number of the patient's admission that is open at AtTime (dd/MM/yyyy hh:mm:ss tt), or "".
        ''' </summary>
        Public Function GetValidIpNo(ByVal PtNo As String, ByVal AtTime As String) As String
            Dim at As Date = DateTime.ParseExact(AtTime, "dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture)
            Return GetValue("SELECT a.ipc_ipno FROM ip_admission a WHERE a.ipc_ptno = @ptno AND " & OpenAt & " ORDER BY a.ipd_admdate DESC LIMIT 1",
                            New NpgsqlParameter("ptno", PtNo), New NpgsqlParameter("at", at))
        End Function

        ''' <summary>
        ''' The patient of that hospital, with today's age from the date of birth and the bed of the open admission.
        ''' </summary>
        Public Function GetPatientInfo(ByVal PtNo As String, ByVal HoCode As String) As DataTable
            Return GetTable("SELECT p.ptc_ptname, p.ptc_sex, date_part('year', age(p.ptd_dob))::int AS ptn_yearage," &
                            " date_part('month', age(p.ptd_dob))::int AS ptn_monthage, date_part('day', age(p.ptd_dob))::int AS ptn_dayage, a.bdc_no" &
                            " FROM patient p LEFT JOIN ip_admission a ON a.ipc_ptno = p.ptc_ptno AND " & OpenAt &
                            " WHERE p.ptc_ptno = @ptno AND p.hoc_code = @hocode",
                            New NpgsqlParameter("ptno", PtNo), New NpgsqlParameter("hocode", HoCode), New NpgsqlParameter("at", DateTime.Now))
        End Function

        Public Function ipCanteenBillDetails(ByVal IpNo As String) As DataTable
            Return GetTable("SELECT to_char(b.cmd_date, 'DD/MM/YYYY') AS cmd_date, b.cm_no, f.fic_desc, d.cdn_qty, d.cdn_rate" &
                            " FROM canteen_bill b JOIN canteen_bill_detail d ON d.cm_no = b.cm_no JOIN food_item f ON f.fic_code = d.fic_code" &
                            " WHERE b.ipc_ipno = @ipno ORDER BY b.cmd_date, b.cm_no", New NpgsqlParameter("ipno", IpNo))
        End Function
    End Class
End Namespace
