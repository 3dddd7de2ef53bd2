''' <summary>
''' Drives the CancelReview page method of the Review Cancel screen over HTTP and checks the outcome
''' in the database rather than on the page. CancelReview signs TU1 in and posts through Send, which
''' packs the ticked rows into the JSON body that the page script sends. Stages reads a bill's
''' review columns back as one comma-joined string. Each test gives its bills their own dates and
''' numbers, and its app_log checks filter on those dates.
''' </summary>
Public Class CancelReviewTests
    ''' <summary>
    ''' Posts ticked rows to the CancelReview page method as the page script does: each row is slno,
    ''' module, topup, review and bill date; the remaining lists get one value per row. The screen is
    ''' opened by TU1, while the posted user code names TU2.
    ''' </summary>
    Private Shared Function CancelReview(ByVal ParamArray rows()() As String) As String
        Dim screen As New Screen()
        screen.Open("TU1")
        Return Send(screen, rows)
    End Function

    ''' <summary>
    ''' Each key's value is the rows' values, each followed by "~". A row with fewer than eleven
    ''' values fills the rest with "T" and the key's index, so two short rows give "slno":"12~34~"
    ''' and "breview":"T5~T5~". The posted uscode is always TU2.
    ''' </summary>
    Private Shared Function Send(ByVal screen As Screen, ByVal ParamArray rows()() As String) As String
        Dim keys() As String = {"slno", "module", "topup", "review", "billdate", "breview", "areview", "ptno", "remarks", "billno", "createuscode"}
        Dim json As New Text.StringBuilder("{""paramData"":{""uscode"":""TU2""")
        For key As Integer = 0 To keys.Length - 1
            Dim k As Integer = key
            json.Append(",""" & keys(k) & """:""" & String.Concat(rows.Select(Function(r) If(k < r.Length, r(k), "T" & k) & "~")) & """")
        Next
        Return screen.CallMethod("CancelReview", json.Append("}}").ToString())
    End Function

    ''' <summary>
    ''' concat_ws skips nulls, so the length of the string varies. A bill with only a first review
    ''' reads "t,Test Reviewer,f,N,f,f,N", because its null user and audit code columns drop out.
    ''' </summary>
    Private Shared Function Stages(ByVal table As String, ByVal id As Integer) As String
        Return CStr(Scalar("SELECT concat_ws(',', firstreviewdt IS NOT NULL, firstreviewuser, secreviewdt IS NOT NULL, secreviewuser, audits, audituscode, " &
                           "tpupfirstreviewdt IS NOT NULL, tpupsecreviewdt IS NOT NULL, tpupsecreviewuscode, tpupaudits, tpupaudituscode) FROM " & table & " WHERE moduleno = @p0", id))
    End Function

    <Fact>
    Public Sub TwoTickedBillsAreCancelledAndNoLongerListedAtThatStage()
        Dim first As Integer = AddBill("OPC", "950001", New Date(1995, 2, 1), "F")
        Dim second As Integer = AddBill("PBL", "950002", New Date(1995, 2, 1), "S")
        ' CallMethod returns the JSON value of "d", so the expected message keeps its quotes.
        Assert.Equal("""Review cancelled successfully.""", CancelReview({CStr(first), "OPC", "N", "F", "01/02/1995 00:00:00"}, {CStr(second), "PBL", "N", "S", "01/02/1995 00:00:00"}))
        Dim screen As New Screen()
        screen.Open("TU1")
        Assert.Empty(Bills(screen.Search("txtFDate=01/02/1995", "txtTDate=01/02/1995")))
        ' Cancelling the pharmacy bill's second review keeps its first review, so the bill is
        ' listed again when only the first-review box stays ticked.
        Assert.Equal({"950002"}, Bills(screen.Search("txtFDate=01/02/1995", "txtTDate=01/02/1995", "Filter=rdoPBills", "chkSecond", "chkAudit")))
        ' The log rows name TU1, the signed-in user of the session, not the TU2 posted in the
        ' body, with one row for each bill.
        Assert.Equal("OP,PH", Scalar("SELECT string_agg(apc_module, ',' ORDER BY apc_module) FROM app_log WHERE us_code = 'TU1' AND apc_type = 'Review Cancel' AND apd_docdate = '1995-02-01'"))
    End Sub

    <Fact>
    Public Sub AMalformedBillDateIsRefused()
        Dim id As Integer = AddBill("OPC", "950003", New Date(1995, 2, 2), "F")
        ' "1995-02-31" is refused as a bill date, and the bill keeps its first review.
        Assert.Equal("""Invalid bill date.""", CancelReview({CStr(id), "OPC", "N", "F", "1995-02-31"}))
        Assert.Equal("t,Test Reviewer,f,N,f,f,N", Stages("op_bills", id))
    End Sub

    <Fact>
    Public Sub CancellingAStageClearsItAndTheStagesAfterIt()
        Dim audit As Integer = AddBill("OPC", "960001", New Date(1996, 1, 1), "A")
        Dim second As Integer = AddBill("OPC", "960002", New Date(1996, 1, 1), "A")
        Dim first As Integer = AddBill("IPC", "960003", New Date(1996, 1, 1), "A")
        Dim topup As Integer = AddBill("OPC", "960004", New Date(1996, 1, 1), "A", topup:=True)
        ' Gives the top-up bill a plain first review under another name, so the last check shows
        ' that cancelling on the top-up columns leaves the plain columns alone.
        Execute("UPDATE op_bills SET firstreviewdt = now(), firstreviewuser = 'Plain' WHERE moduleno = @p0", topup)
        Assert.Equal("""Review cancelled successfully.""", CancelReview({CStr(audit), "OPC", "N", "A", "01/01/1996 00:00:00"},
            {CStr(second), "OPC", "N", "S", "01/01/1996 00:00:00"}, {CStr(first), "IPC", "N", "F", "01/01/1996 00:00:00"}, {CStr(topup), "OPC", "Y", "S", "01/01/1996 00:00:00"}))
        Assert.Equal("t,Test Reviewer,t,Test Reviewer,N,f,f,N", Stages("op_bills", audit))
        Assert.Equal("t,Test Reviewer,f,N,f,f,N", Stages("op_bills", second))
        ' Cancelling the IP bill's first review also clears its second review and audit, leaving
        ' only six values.
        Assert.Equal("f,f,N,f,f,N", Stages("ip_bills", first))
        Assert.Equal("t,Plain,f,N,t,f,N", Stages("op_bills", topup))
    End Sub

    <Fact>
    Public Sub AStageNotThereIsNotCancelledAndNothingIsWritten()
        Dim id As Integer = AddBill("OPC", "970001", New Date(1997, 1, 1), "F")
        ' The bill has no second review, and in the next call it is not a pharmacy bill, so
        ' CancelReviewProcess matches no row either time.
        Assert.Equal("""Some bills cannot be cancelled""", CancelReview({CStr(id), "OPC", "N", "S", "01/01/1997 00:00:00"}))
        Assert.Equal("""Some bills cannot be cancelled""", CancelReview({CStr(id), "PBL", "N", "F", "01/01/1997 00:00:00"}))
        Assert.Equal("t,Test Reviewer,f,N,f,f,N", Stages("op_bills", id))
        ' No log row is written either, since the log row follows only an update that changed a
        ' row.
        Assert.Equal(0L, Scalar("SELECT count(*) FROM app_log WHERE us_code = 'TU1' AND apd_docdate = '1997-01-01'"))
    End Sub

    <Fact>
    Public Sub OnlyASessionThatTheScreenWasOpenedForCanCancel()
        Dim id As Integer = AddBill("OPC", "970002", New Date(1997, 1, 2), "F")
        Dim clerk As New Screen()
        clerk.Open("TU2")
        ' A session that was never signed in and a signed-in user without rights on the screen are
        ' both refused.
        For Each screen As Screen In {New Screen(), clerk}
            Assert.Equal("""Permission denied""", Send(screen, {CStr(id), "OPC", "N", "F", "02/01/1997 00:00:00"}))
        Next
        Assert.Equal("t,Test Reviewer,f,N,f,f,N", Stages("op_bills", id))
    End Sub

    <Fact>
    Public Sub AnErrorGoesToTheErrorLog()
        ' The error log is found relative to the test output folder. Its length before the call is
        ' kept, so that only text added by this call is searched.
        Dim log As String = IO.Path.Combine(AppContext.BaseDirectory, "../../../../../src/App_Data/ErrorLog.txt")
        Dim before As Long = If(IO.File.Exists(log), New IO.FileInfo(log).Length, 0)
        ' A slno that is not a number fails on conversion. The failure is answered as a bill that
        ' cannot be cancelled and is written to the log.
        Assert.Equal("""Some bills cannot be cancelled""", CancelReview({"not a number", "OPC", "N", "F", "01/01/1997 00:00:00"}))
        Assert.Contains("Method : CancelReview", IO.File.ReadAllText(log).Substring(CInt(before)))
    End Sub

    <Fact>
    Public Sub TheTpaAndInsuranceBoxesOfferMatchingNames()
        ' The lookups match any part of the name regardless of case, so "tpa one" finds "Test TPA
        ' One".
        Assert.Contains("[""TT1"",""Test TPA One""]", New Screen().CallMethod("GetTPAList", "{""name"":""tpa one""}"))
        Assert.Contains("[""TI1"",""Test Insurer One""]", New Screen().CallMethod("GetInsuranceList", "{""name"":""INSURER o""}"))
    End Sub
End Class
