''' <summary>
''' Searches the Review Cancel screen through async postbacks of btSearch and reads the bill numbers
''' out of the returned grid. A stage box is unticked by passing its name alone, so a search lists
''' the bills of the stages left ticked. Each test places its bills on its own date or finds them by
''' number, which keeps rows from other tests out of its results.
''' </summary>
Public Class SearchTests
    <Fact>
    Public Sub EachReviewStageListsItsBillsAndSkipsSubmittedClaims()
        Dim day As String = DateText(New Date(1991, 3, 4))
        AddBill("OPC", "910001", New Date(1991, 3, 4), "F")
        AddBill("OPC", "910002", New Date(1991, 3, 4), "S")
        AddBill("OPC", "910003", New Date(1991, 3, 4), "A")
        AddBill("OPC", "910004", New Date(1991, 3, 4), "S", topup:=True)
        AddBill("PBL", "910005", New Date(1991, 3, 4), "F")
        ' The new bill's id is given the e-claim status 'S', so it must not be listed even though
        ' it has a first review.
        Execute("INSERT INTO eclaim_status VALUES (@p0, 'OPC', 'S')", AddBill("OPC", "910006", New Date(1991, 3, 4), "F"))
        Dim screen As New Screen()
        screen.Open("TU1")
        ' With only the first-review box ticked, the search lists 910001. 910006 is left out by
        ' its claim status, and the PBL bill appears only under the rdoPBills filter.
        Assert.Equal({"910001"}, Bills(screen.Search("txtFDate=" & day, "txtTDate=" & day, "chkSecond", "chkAudit")))
        ' The second-review stage lists both the plain and the top-up second-review bill.
        Assert.Equal({"910002", "910004"}, Bills(screen.Search("txtFDate=" & day, "txtTDate=" & day, "chkFirst", "chkAudit")))
        Assert.Equal({"910003"}, Bills(screen.Search("txtFDate=" & day, "txtTDate=" & day, "chkFirst", "chkSecond")))
        Assert.Equal({"910005"}, Bills(screen.Search("txtFDate=" & day, "txtTDate=" & day, "Filter=rdoPBills")))
        ' The second-review bill can cancel its first and second review, not an audit it has not had.
        Dim grid As String = screen.Search("txtFDate=" & day, "txtTDate=" & day, "chkFirst", "chkAudit")
        ' After the grid is cut at tbody and split on "<tr>", the first data row is at index 1.
        Dim row As String = grid.Substring(grid.IndexOf("<tbody>")).Split({"<tr>"}, StringSplitOptions.None)(1)
        Assert.Matches("<input type='checkbox' id='chkFirst'[^>]*data-name=OPC", row)
        Assert.Matches("<input type='checkbox' id='chkSecond'", row)
        ' Only the audit box is disabled, because this bill has had no audit.
        Assert.Matches("<input disabled='disabled' type='checkbox' id='chkAudit'", row)
    End Sub

    <Fact>
    Public Sub IpBillsAreFoundByDischargeDate()
        AddBill("IPC", "920001", New Date(1992, 5, 10), "A", topup:=True)
        Dim screen As New Screen()
        screen.Open("TU1")
        ' IP bills are matched on the discharge date, which GetIPBills uses as its date column.
        Dim delta As String = screen.Search("Filter=rdoIPBills", "txtFDate=10/05/1992", "txtTDate=10/05/1992")
        Assert.Equal({"920001"}, Bills(delta))
        Assert.Contains("data-name=IPC data-topup=Y", delta)
        ' There is no discharge three days earlier, so the grid shows the empty message.
        Assert.Contains("No results found with the given criteria", screen.Search("Filter=rdoIPBills", "txtFDate=07/05/1992", "txtTDate=07/05/1992"))
    End Sub

    <Fact>
    Public Sub BillAndPatientNumbersArePaddedAndNotLimitedByDate()
        AddBill("OPC", "000931", New Date(1993, 1, 1), "F", patient:="0987000002")
        Dim screen As New Screen()
        screen.Open("TU1")
        ' No dates are set, yet the 1993 bill is found. The typed "931" matches "000931", and the
        ' patient number "987000002" matches "0987000002".
        Dim delta As String = screen.Search("txtBillno=931")
        Assert.Equal({"000931"}, Bills(delta))
        Assert.Contains("value=""000931""", delta)
        Assert.Equal({"000931"}, Bills(screen.Search("txtPatientIds=987000002")))
    End Sub

    <Fact>
    Public Sub NamesWithMarkupAreListedAsText()
        ' ON CONFLICT DO NOTHING lets the insert pass when the patient row already exists.
        Execute("INSERT INTO patients VALUES ('0987000003', 'Ms.', '<b>Jane</b> O''Neil', 'F', NULL, NULL) ON CONFLICT DO NOTHING")
        AddBill("OPC", "930002", New Date(1993, 2, 1), "F", patient:="0987000003")
        Dim screen As New Screen()
        screen.Open("TU1")
        Dim delta As String = screen.Search("txtFDate=01/02/1993", "txtTDate=01/02/1993")
        Assert.DoesNotContain("<b>Jane", delta)
        ' The name reaches the page only in encoded form, inside a title attribute, with the
        ' apostrophe as &#39;.
        Assert.Contains("title='&lt;b&gt;Jane&lt;/b&gt; O&#39;Neil'", delta)
    End Sub

    <Fact>
    Public Sub FiltersAreCheckedBeforeSearching()
        Dim screen As New Screen()
        screen.Open("TU1")
        Assert.Contains("Please select from date", screen.Search("txtFDate="))
        Assert.Contains("Invalid from date", screen.Search("txtFDate=31/02/2020"))
        Assert.Contains("Please select to date", screen.Search("txtTDate="))
        Assert.Contains("Invalid to Date.", screen.Search("txtTDate=2020-13-01"))
        Assert.Contains("To date is less than from date", screen.Search("txtFDate=02/01/2020", "txtTDate=01/01/2020"))
        ' Unticking all three stage boxes leaves no review type to search.
        Assert.Contains("Please select any review type", screen.Search("chkFirst", "chkSecond", "chkAudit"))
    End Sub

    <Fact>
    Public Sub RefreshSearchesAgainWithTheLockedFilters()
        Dim first As Integer = AddBill("OPC", "940001", New Date(1994, 2, 2), "F")
        AddBill("OPC", "940002", New Date(1994, 2, 2), "F")
        AddBill("OPC", "940003", New Date(1994, 2, 3), "F")
        Dim screen As New Screen()
        screen.Open("TU1")
        Assert.Equal({"940001", "940002"}, Bills(screen.Search("txtFDate=02/02/1994", "txtTDate=02/02/1994")))
        ' After a search the date box is no longer posted, because Screen drops disabled inputs,
        ' so the filters cannot change.
        Assert.False(screen.Fields.ContainsKey("txtFDate"))
        ' The first review is cleared directly in the database, which shows that Refresh runs the
        ' query again.
        Execute("UPDATE op_bills SET firstreviewdt = NULL, firstreviewuser = NULL WHERE moduleno = @p0", first)
        Assert.Equal({"940002"}, Bills(screen.Post("btnRefresh")))
    End Sub

    <Fact>
    Public Sub ClearOpensTheScreenAnew()
        Dim screen As New Screen()
        screen.Open("TU1")
        ' Clear answers with a pageRedirect to the page's own address.
        Assert.Contains("|pageRedirect||" & BaseUrl & PageUrl, screen.Post("btnClear"), StringComparison.OrdinalIgnoreCase)
    End Sub
End Class
