<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The running site (bash scripts/site.sh start) and its database. The tests' own rows: users TU1
''' (group TG1, with rights on module TINS, submenu 9001), TU2 (group TG2, none), TU3 (group TG3, a
''' rights row of zeros) and TADM (SUPPORTADMIN, group TG2); patients 0987...; doctor TD1; TPA TT1;
''' insurer TI1.
''' </summary>
Public Module Site
    Public ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("REVIEWCANCEL_URL"), "http://127.0.0.1:8080")
    Public Const PageUrl As String = "/Insurance/ReviewDetails.aspx?Module=TINS&Nsubmenuid=9001"
    Public Const PatientNo As String = "0987000001"
    Private ReadOnly ConnectionString As String = If(Environment.GetEnvironmentVariable("REVIEWCANCEL_DB"),
        "Host=127.0.0.1;Port=5432;Database=reviewcancel;Username=reviewcancel;Password=reviewcancel")

    Sub New()
        Execute("DELETE FROM eclaim_status WHERE module_name = 'OPC' AND module_no IN (SELECT moduleno FROM op_bills WHERE pt_no LIKE '0987%')")
        Execute("DELETE FROM op_bills WHERE pt_no LIKE '0987%'")
        Execute("DELETE FROM ip_bills WHERE pt_no LIKE '0987%'")
        Execute("DELETE FROM app_log WHERE us_code = 'TU1'")
        Execute("INSERT INTO users VALUES ('TU1', 'Test Reviewer', 'TG1'), ('TU2', 'Test Clerk', 'TG2'), ('TU3', 'Test Viewer', 'TG3'), ('TADM', 'SUPPORTADMIN', 'TG2') ON CONFLICT DO NOTHING")
        Execute("INSERT INTO user_rights VALUES ('TG1', 'TINS', '9001', 1, 0, 0, 0), ('TG3', 'TINS', '9001', 0, 0, 0, 0) ON CONFLICT DO NOTHING")
        Execute("INSERT INTO patients VALUES ('0987000001', 'Mr.', 'Test Patient', 'M', NULL, 'Vi'), ('0987000002', '.', 'Second Patient', 'F', NULL, NULL) ON CONFLICT DO NOTHING")
        Execute("INSERT INTO doctors VALUES ('TD1', 'Test Doctor') ON CONFLICT DO NOTHING")
        Execute("INSERT INTO tpas VALUES ('TT1', 'Test TPA One', 'R1') ON CONFLICT DO NOTHING")
        Execute("INSERT INTO insurers VALUES ('TI1', 'Test Insurer One', 'P1') ON CONFLICT DO NOTHING")
    End Sub

    Public Function DateText(ByVal value As Date) As String
        Return value.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using conn As New NpgsqlConnection(ConnectionString)
            conn.Open()
            Using cmd As New NpgsqlCommand(sql, conn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Execute(ByVal sql As String, ByVal ParamArray values() As Object)
        Scalar(sql, values)
    End Sub

    ''' <summary>
    ''' A bill of patient 0987000001 and doctor TD1 ("OPC", "PBL", or "IPC" for an IP bill
    ''' discharged on billDate), reviewed up to the stage: "F" first review, "S" second review, "A"
    ''' audit; on the top-up columns when topup is set. Returns its moduleno.
    ''' </summary>
    Public Function AddBill(ByVal moduleName As String, ByVal billNo As String, ByVal billDate As Date, ByVal stage As String,
                            Optional ByVal topup As Boolean = False, Optional ByVal patient As String = PatientNo) As Integer
        Dim table As String = If(moduleName = "IPC", "ip_bills", "op_bills")
        Dim id As Integer = CInt(Scalar(If(moduleName = "IPC",
            "INSERT INTO ip_bills (dm_no, ip_no, admitdate, disdate, do_code, pt_no, tp_code, ins_code, topupbill) VALUES (@p0, 'IP' || @p0, @p1 - interval '3 days', @p1, 'TD1', @p2, 'TT1', 'TI1', @p3) RETURNING moduleno",
            "INSERT INTO op_bills (modulename, billno, billdate, do_code, pt_no, tp_code, ins_code, topupbill) VALUES (@p4, @p0, @p1, 'TD1', @p2, 'TT1', 'TI1', @p3) RETURNING moduleno"),
            billNo, billDate, patient, If(topup, "Y", "N"), moduleName))
        Dim columnPrefix As String = If(topup, "tpup", "")
        Dim sql As String = columnPrefix & "firstreviewdt = now(), " & columnPrefix & "firstreviewuscode = 'TU1'" & If(topup, "", ", firstreviewuser = 'Test Reviewer'")
        If stage <> "F" Then sql &= ", " & columnPrefix & "secreviewdt = now(), " & columnPrefix & "secreviewuscode = 'TU1'" & If(topup, "", ", secreviewuser = 'Test Reviewer'")
        If stage = "A" Then sql &= ", " & columnPrefix & "audits = 'Y', " & columnPrefix & "audituscode = 'TU1'"
        Execute("UPDATE " & table & " SET " & sql & " WHERE moduleno = @p0", id)
        Return id
    End Function

    ''' <summary>The bill numbers that the grid lists.</summary>
    Public Function Bills(ByVal html As String) As String()
        Return Regex.Matches(html, "id='hdn(?:OP|IP)BillNo' value='([^']*)'").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function
End Module
