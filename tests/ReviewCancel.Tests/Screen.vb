''' <summary>
''' One browser on the Review Cancel screen: its cookies, the fields that its form would post, and
''' the async postbacks of the page's UpdatePanels.
''' </summary>
Public Class Screen
    Public ReadOnly Client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False}) With {.BaseAddress = New Uri(BaseUrl)}
    Public ReadOnly Fields As New Dictionary(Of String, String)
    Public Url As String = PageUrl

    ''' <summary>Signs in through the sign-in page and opens the screen.</summary>
    Public Function Open(ByVal userCode As String) As String
        Client.GetAsync("/Login.aspx?UserCode=" & userCode & "&ReturnUrl=" & Uri.EscapeDataString(Url)).Wait()
        Return Load(Url)
    End Function

    Public Function Load(ByVal address As String) As String
        Url = address
        Fields.Clear()
        Dim html As String = Client.GetStringAsync(address).Result
        ReadInputs(html)
        Return html
    End Function

    ''' <summary>
    ''' An async postback by the button, with changes to the form as "name=value", or "name" for a
    ''' box to untick. Answers the delta text.
    ''' </summary>
    Public Function Post(ByVal button As String, ByVal ParamArray changes() As String) As String
        For Each change As String In changes
            Dim parts() As String = change.Split({"="c}, 2)
            If parts.Length = 1 Then Fields.Remove(parts(0)) Else Fields(parts(0)) = parts(1)
        Next
        Dim form As New Dictionary(Of String, String)(Fields)
        form("ScriptManager1") = "UpdatePanel1|" & button
        form("__ASYNCPOST") = "true"
        form(button) = ""
        Dim request As New HttpRequestMessage(HttpMethod.Post, Url) With {.Content = New FormUrlEncodedContent(form)}
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Dim delta As String = Client.SendAsync(request).Result.Content.ReadAsStringAsync().Result
        Dim pos As Integer = 0
        While pos < delta.Length
            Dim length As Integer = CInt(NextPart(delta, pos))
            Dim type As String = NextPart(delta, pos)
            Dim id As String = NextPart(delta, pos)
            Dim content As String = delta.Substring(pos, length)
            pos += length + 1
            If type = "hiddenField" Then Fields(id) = content
            If type = "updatePanel" Then ReadInputs(content)
        End While
        Return delta
    End Function

    ''' <summary>A search from a freshly loaded screen.</summary>
    Public Function Search(ByVal ParamArray changes() As String) As String
        Load(Url)
        Return Post("btSearch", changes)
    End Function

    ''' <summary>Calls a page method of the screen with a JSON body; answers the "d" value.</summary>
    Public Function CallMethod(ByVal method As String, ByVal json As String) As String
        Dim response As String = Client.PostAsync("/Insurance/ReviewDetails.aspx/" & method, New StringContent(json, Text.Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result
        Return Regex.Match(response, "^\{""d"":(.*)\}$").Groups(1).Value
    End Function

    Private Shared Function NextPart(ByVal delta As String, ByRef pos As Integer) As String
        Dim bar As Integer = delta.IndexOf("|"c, pos)
        Dim part As String = delta.Substring(pos, bar - pos)
        pos = bar + 1
        Return part
    End Function

    ' The inputs that a browser posts: no disabled ones, and boxes only when ticked.
    Private Sub ReadInputs(ByVal html As String)
        For Each tag As Match In Regex.Matches(html, "<input\b[^>]*>")
            Dim name As String = Attribute(tag.Value, "name")
            Dim type As String = Attribute(tag.Value, "type")
            If name Is Nothing OrElse type = "submit" Then Continue For
            If tag.Value.Contains("disabled=") OrElse (type = "checkbox" AndAlso Not tag.Value.Contains("checked=")) Then
                Fields.Remove(name)
            ElseIf type = "checkbox" Then
                Fields(name) = "on"
            ElseIf type <> "radio" OrElse tag.Value.Contains("checked=") Then
                Fields(name) = If(Attribute(tag.Value, "value"), "")
            End If
        Next
    End Sub

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Dim found As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        Return If(found.Success, Net.WebUtility.HtmlDecode(found.Groups(1).Value), Nothing)
    End Function
End Class
