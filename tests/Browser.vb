''' <summary>
''' Opens the started site and posts its form back as a browser does: its hidden fields (view state, event validation),
''' the checked radio, the event target and argument, and the button pressed; follows redirects with the page as referrer.
''' </summary>
Public Class Browser

    Private ReadOnly client As New HttpClient(New HttpClientHandler() With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = False})

    Public Property Url As Uri

    Public Property Html As String

    Public Sub New(Optional ByVal port As Integer = 8080, Optional ByVal query As String = "")
        Open(New Uri($"http://127.0.0.1:{port}/MiniStatement.aspx{query}"), Nothing)
    End Sub

    Private Sub Open(ByVal target As Uri, ByVal form As HttpContent)
        Do
            Dim request As New HttpRequestMessage(If(form Is Nothing, HttpMethod.Get, HttpMethod.Post), target) With {.Content = form}
            request.Headers.Referrer = Url
            Dim response As HttpResponseMessage = client.SendAsync(request).Result
            If response.StatusCode <> HttpStatusCode.Found Then
                Assert.Equal(HttpStatusCode.OK, response.StatusCode)
                Html = response.Content.ReadAsStringAsync().Result
                Url = target
                Return
            End If
            target = New Uri(target, response.Headers.Location)
            form = Nothing
        Loop
    End Sub

    ''' <summary>Posts the form back; radio names the radio clicked, button the button pressed.</summary>
    Public Function Post(Optional ByVal eventTarget As String = "", Optional ByVal eventArgument As String = "",
                         Optional ByVal radio As String = Nothing, Optional ByVal button As String = Nothing) As String
        Dim fields As New List(Of String) From {"__EVENTTARGET=" & WebUtility.UrlEncode(eventTarget), "__EVENTARGUMENT=" & WebUtility.UrlEncode(eventArgument)}
        For Each input As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim name As String = Attribute(input.Value, "name")
            Dim type As String = Attribute(input.Value, "type")
            If (type = "hidden" AndAlso name <> "__EVENTTARGET" AndAlso name <> "__EVENTARGUMENT") OrElse
               (type = "radio" AndAlso If(radio Is Nothing, input.Value.Contains("checked="), name = radio)) Then
                fields.Add(WebUtility.UrlEncode(name) & "=" & WebUtility.UrlEncode(Attribute(input.Value, "value")))
            End If
        Next
        If button IsNot Nothing Then fields.Add(WebUtility.UrlEncode(button) & "=pressed")
        Dim action As String = Attribute(Regex.Match(Html, "<form [^>]*>").Value, "action")
        Open(New Uri(Url, action), New StringContent(String.Join("&", fields), Text.Encoding.UTF8, "application/x-www-form-urlencoded"))
        Return Html
    End Function

    ''' <summary>The text of the master's message board, Nothing when it is hidden.</summary>
    Public ReadOnly Property MessageBoard As String
        Get
            Dim board As Match = Regex.Match(Html, "<div id=""ctl00_uxMessageBoardDiv""[^>]*>(.*?)</div>", RegexOptions.Singleline)
            Return If(board.Success, WebUtility.HtmlDecode(board.Groups(1).Value), Nothing)
        End Get
    End Property

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(tag, " " & name & "=""([^""]*)""").Groups(1).Value)
    End Function

End Class
