''' <summary>
''' Checks how the Review Cancel screen opens: with rights, without rights, before sign-in, and when
''' reached from the clinical module with a user code in the address. Each Screen keeps its own
''' cookies and so its own session, which lets one test compare several users.
''' </summary>
Public Class OpenScreenTests
    <Fact>
    Public Sub SignedInWithRightsShowsTheSearchFormFromToday()
        Dim screen As New Screen()
        Dim html As String = screen.Open("TU1")
        Assert.Contains("id=""btSearch""", html)
        Assert.DoesNotContain("Permission denied", html)
        Assert.Equal(DateText(Date.Today), screen.Fields("txtFDate"))
        Assert.Equal(DateText(Date.Today), screen.Fields("txtTDate"))
        Assert.Equal("TU1", screen.Fields("hdnuscode"))
    End Sub

    <Fact>
    Public Sub WithoutRightsPermissionIsDeniedUnlessSupportAdmin()
        Dim html As String = New Screen().Open("TU2")
        Assert.Contains("ShowError('Warning','Permission denied')", html)
        ' Without rights, the Insurance box is hidden as well.
        Assert.Matches("id=""txtInsurance""[^>]*display:none", html)
        Assert.Contains("ShowError('Warning','Permission denied')", New Screen().Open("TU3"))
        Assert.DoesNotContain("Permission denied", New Screen().Open("TADM"))
    End Sub

    <Fact>
    Public Sub NotSignedInGoesToTheSignInPageAndBack()
        Dim screen As New Screen()
        Dim response As HttpResponseMessage = screen.Client.GetAsync(PageUrl).Result
        Assert.Equal(Net.HttpStatusCode.Found, response.StatusCode)
        Dim signIn As String = response.Headers.Location.OriginalString
        ' The sign-in address carries the page address, escaped, as ReturnUrl. Case is ignored in
        ' the comparison.
        Assert.Equal("/Login.aspx?ReturnUrl=" & Uri.EscapeDataString(PageUrl), signIn, ignoreCase:=True)
        ' Signing in through that address answers a redirect straight back to the page.
        response = screen.Client.GetAsync(signIn & "&UserCode=TU1").Result
        Assert.Equal(PageUrl, response.Headers.Location.OriginalString)
        Assert.Contains("id=""btSearch""", screen.Load(PageUrl))
    End Sub

    <Fact>
    Public Sub OpensFromTheClinicalModuleForTheSignedInUserOnly()
        Dim screen As New Screen() With {.Url = "/Insurance/ReviewDetails.aspx?DModule=CLINICAL&UserCode=TU1"}
        ' Without a session, even an address that names the user is first sent to sign in.
        Assert.Equal(Net.HttpStatusCode.Found, screen.Client.GetAsync(screen.Url).Result.StatusCode)
        Dim html As String = screen.Open("TU1")
        Assert.Contains("id=""btSearch""", html)
        Assert.DoesNotContain("Connection to clinical database not found", html)
        Assert.Equal(DateText(Date.Today), screen.Fields("txtFDate"))
        Assert.Equal(DateText(Date.Today), screen.Fields("txtTDate"))
        ' The same session, with TU2 named in the address, is refused.
        Assert.Contains("ShowError('Warning','Permission denied')", screen.Load("/Insurance/ReviewDetails.aspx?DModule=CLINICAL&UserCode=TU2"))
    End Sub
End Class
