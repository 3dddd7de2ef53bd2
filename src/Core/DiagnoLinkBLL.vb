Imports Npgsql
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Bills under insurance review: OP and pharmacy bills (table op_bills, module name "OPC" or
    ''' "PBL") and IP bills (table ip_bills), with their review stages.
    ''' </summary>
    Public Class DiagnoLinkBLL
        ''' <summary>
        ''' Columns shared by the OP and IP queries. The tpup columns hold the same review stages
        ''' for the top-up part of a bill, and only the plain first and second review have a
        ''' reviewer name column.
        ''' </summary>
        Private Const BillColumns As String = "b.moduleno, b.do_code, d.doc_name, b.pt_no, p.sal, p.ptc_ptname, p.gender, p.patientphoto, p.ptype, " &
            "b.tp_code, t.tpadesc, i.insurancedesc, b.policyname, i.payerid, t.receiverid, b.topupbill, " &
            "b.firstreviewdt, b.firstreviewuser, b.firstreviewuscode, b.secreviewdt, b.secreviewuser, b.secreviewuscode, b.audits, b.audituscode, " &
            "b.tpupfirstreviewdt, b.tpupfirstreviewuscode, b.tpupsecreviewdt, b.tpupsecreviewuscode, b.tpupaudits, b.tpupaudituscode"
        ''' <summary>
        ''' Patients and doctors are inner joins, so a bill whose patient or doctor row is missing
        ''' is not listed. TPA and insurer are left joins, so their names are null when the bill has
        ''' none.
        ''' </summary>
        Private Const BillJoins As String = " JOIN patients p ON p.pt_no = b.pt_no JOIN doctors d ON d.do_code = b.do_code " &
            "LEFT JOIN tpas t ON t.tp_code = b.tp_code LEFT JOIN insurers i ON i.ins_code = b.ins_code"

        ''' <summary>
        ''' OP bills (module "OPC") or pharmacy bills ("PBL") by bill date, TPA, insurer, bill number
        ''' and patient number, each only when given.
        ''' </summary>
        Public Function GetOPBills(ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal tpaCode As String, ByVal insCode As String, ByVal unused5 As String, ByVal unused6 As String,
                                   ByVal moduleName As String, ByVal billNo As String, ByVal patientNo As String, ByVal unused10 As String, ByVal unused11 As String, ByVal unused12 As String) As DataTable
            ' The module name is the first value, @p0, so every filter that GetBills adds is
            ' numbered from @p1.
            Dim sql As New StringBuilder("SELECT b.modulename, b.billno, b.billdate, b.vsc_slno, b.vsd_date, b.ins_slno, b.topupbillinsslno, " & BillColumns &
                " FROM op_bills b" & BillJoins & " WHERE b.modulename = @p0")
            Return GetBills(sql, New List(Of Object) From {moduleName}, "billdate", "billno", fromDate, toDate, tpaCode, insCode, billNo, patientNo)
        End Function

        ''' <summary>
        ''' IP bills by discharge date, TPA, insurer, bill number and patient number, each only when given.
        ''' </summary>
        Public Function GetIPBills(ByVal fromDate As DateTime, ByVal toDate As DateTime, ByVal tpaCode As String, ByVal insCode As String, ByVal unused5 As String, ByVal unused6 As String,
                                   ByVal billNo As String, ByVal patientNo As String, ByVal unused9 As String, ByVal unused10 As String, ByVal unused11 As String) As DataTable
            ' WHERE TRUE lets every filter in GetBills begin with AND, even when the list of
            ' values starts empty.
            Dim sql As New StringBuilder("SELECT b.dm_no, b.ip_no, b.admitdate, b.disdate, b.ins_slno, " & BillColumns & " FROM ip_bills b" & BillJoins & " WHERE TRUE")
            Return GetBills(sql, New List(Of Object), "disdate", "dm_no", fromDate, toDate, tpaCode, insCode, billNo, patientNo)
        End Function

        ''' <summary>
        ''' Appends one condition for each filter given, in a fixed order, then sorts and runs the
        ''' query. The values list must already hold exactly one value for each placeholder in the
        ''' SQL.
        ''' </summary>
        Private Function GetBills(ByVal sql As StringBuilder, ByVal values As List(Of Object), ByVal dateColumn As String, ByVal billColumn As String, ByVal fromDate As DateTime, ByVal toDate As DateTime,
                                  ByVal tpaCode As String, ByVal insCode As String, ByVal billNo As String, ByVal patientNo As String) As DataTable
            ' DateTime.MinValue means no date, so that end of the range is left open.
            If fromDate <> DateTime.MinValue Then AddFilter(sql, values, "b." & dateColumn & " >= ", fromDate.Date)
            ' The to date is made inclusive by comparing below midnight of the next day. For
            ' example, from and to 10 May 1992 give disdate >= 10 May 00:00 and < 11 May 00:00,
            ' which also keeps rows that carry a time of day.
            If toDate <> DateTime.MinValue Then AddFilter(sql, values, "b." & dateColumn & " < ", toDate.Date.AddDays(1))
            ' In VB a Nothing string compares equal to "", so both an empty and a missing code
            ' skip the filter.
            If tpaCode <> "" Then AddFilter(sql, values, "b.tp_code = ", tpaCode)
            If insCode <> "" Then AddFilter(sql, values, "b.ins_code = ", insCode)
            If billNo <> "" Then AddFilter(sql, values, "b." & billColumn & " = ", billNo)
            If patientNo <> "" Then AddFilter(sql, values, "b.pt_no = ", patientNo)
            ' moduleno orders bills that share the same date.
            sql.Append(" ORDER BY b." & dateColumn & ", b.moduleno")
            Return GetDataTable(sql.ToString(), values.ToArray())
        End Function

        Private Sub AddFilter(ByVal sql As StringBuilder, ByVal values As List(Of Object), ByVal condition As String, ByVal value As Object)
            ' The placeholder number is the count before the value is added, so it always points
            ' at that value. For example, with "OPC" already at @p0, a TPA code becomes @p1 and an
            ' insurer code @p2.
            sql.Append(" AND " & condition & "@p" & values.Count)
            values.Add(value)
        End Sub

        ''' <summary>
        ''' The bill's e-claim status, "" when it has none.
        ''' </summary>
        Public Function GetClaimStatus(ByVal moduleNo As String, ByVal moduleName As String) As String
            ' CInt throws when moduleNo is not a whole number, before any query runs.
            Dim dt As DataTable = GetDataTable("SELECT status FROM eclaim_status WHERE module_no = @p0 AND module_name = @p1", CInt(moduleNo), moduleName)
            If dt.Rows.Count = 0 Then Return ""
            ' Joining with "" turns a null status into "".
            Return dt.Rows(0)("status") & ""
        End Function

        ''' <summary>
        ''' Clears the review stage ("F" first review, "S" second review, "A" audit) of the bill, and
        ''' the stages after it, on the top-up columns when topup is "Y", and writes the app log row,
        ''' in one transaction. False, with nothing written, when the bill has no such stage.
        ''' </summary>
        Public Function CancelReviewProcess(ByVal slno As String, ByVal moduleName As String, ByVal review As String, ByVal topup As String, ByVal applog As ApplogDto) As Boolean
            ' Only "Y" selects the top-up columns. Any other value, including Nothing, works on
            ' the plain columns.
            Dim columnPrefix As String = If(topup = "Y", "tpup", "")
            Dim auditClear As String = columnPrefix & "audits = 'N', " & columnPrefix & "audituscode = NULL"
            ' Each clause contains the clauses for the later stages, so cancelling a stage also
            ' clears every stage after it. With topup "Y" this gives "tpupsecreviewdt = NULL,
            ' tpupsecreviewuscode = NULL, tpupaudits = 'N', tpupaudituscode = NULL".
            Dim secondClear As String = columnPrefix & "secreviewdt = NULL, " & columnPrefix & "secreviewuscode = NULL, " & If(columnPrefix = "", "secreviewuser = NULL, ", "") & auditClear
            Dim firstClear As String = columnPrefix & "firstreviewdt = NULL, " & columnPrefix & "firstreviewuscode = NULL, " & If(columnPrefix = "", "firstreviewuser = NULL, ", "") & secondClear
            Dim setClause, stageDone As String
            ' stageDone limits the update to bills that have the stage. A bill without it matches
            ' no row, and the method answers False.
            Select Case review
                Case "F"
                    setClause = firstClear
                    stageDone = columnPrefix & "firstreviewdt IS NOT NULL"
                Case "S"
                    setClause = secondClear
                    stageDone = columnPrefix & "secreviewdt IS NOT NULL"
                Case "A"
                    setClause = auditClear
                    stageDone = columnPrefix & "audits <> 'N'"
                ' An unknown review code answers False before any connection is opened.
                Case Else
                    Return False
            End Select
            Using conn As NpgsqlConnection = OpenConnection()
                Using tran As NpgsqlTransaction = conn.BeginTransaction()
                    Dim cmd As NpgsqlCommand
                    ' IP bills are matched on moduleno alone. OP and pharmacy bills share
                    ' op_bills, so the module name is matched too, which keeps an OPC and a PBL
                    ' bill with the same number apart.
                    If moduleName = "IPC" Then
                        cmd = CreateCommand(conn, "UPDATE ip_bills SET " & setClause & " WHERE moduleno = @p0 AND " & stageDone, CInt(slno))
                    Else
                        cmd = CreateCommand(conn, "UPDATE op_bills SET " & setClause & " WHERE moduleno = @p0 AND modulename = @p1 AND " & stageDone, CInt(slno), moduleName)
                    End If
                    ' Leaving the Using blocks without Commit disposes the transaction, which
                    ' rolls it back. So no log row is written for a bill that was not changed.
                    If cmd.ExecuteNonQuery() = 0 Then Return False
                    ' The log row is inserted only after the update changed at least one row. Its
                    ' values go in as @p0 to @p11 in the order of the listed columns.
                    CreateCommand(conn, "INSERT INTO app_log (apc_action, apc_before, apc_after, apc_module, apc_modulefrom, us_code, created_us_code, apc_reason, apc_type, apd_docdate, pt_no, apc_docno) " &
                                  "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)",
                                  applog.APC_ACTION, applog.APC_BEFORE, applog.APC_AFTER, applog.APC_MODULE, applog.APC_MODULEFROM, applog.US_CODE, applog.CREATED_US_CODE,
                                  applog.APC_REASON, applog.APC_TYPE, applog.APD_DOCDATE, applog.PT_NO, applog.APC_DOCNO).ExecuteNonQuery()
                    ' A single commit makes the cleared stage and its log row appear together. An
                    ' exception before this point leaves neither written.
                    tran.Commit()
                End Using
            End Using
            Return True
        End Function
    End Class
End Namespace
