Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' Drives the running site (SITE_URL) as a browser does: it keeps the session cookie and the hidden fields
' of the last answer, and posts the TV rooms page back inside its UpdatePanel as the page's script does.
Public Class Browser
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Private fields As New Dictionary(Of String, String)
    Public Property Path As String

    Public Function [Get](ByVal url As String) As String
        Return Keep(client.GetAsync(Environment.GetEnvironmentVariable("SITE_URL") & url).Result)
    End Function

    ' Signs in through the sign-in stand-in, which opens the TV rooms page.
    Public Function SignIn(Optional ByVal hoCode As String = "H01") As String
        [Get]("/Login.aspx")
        Return Send("/Login.aspx", False, "txtUserCode", "ADMIN", "txtHoCode", hoCode, "btnSignIn", "Sign in")
    End Function

    ' A partial postback of the TV rooms page by the control, with the fields that the user filled in.
    Public Function Post(ByVal control As String, ParamArray ByVal pairs() As String) As String
        Return Send("/TV/TVRooms.aspx", True, pairs.Concat({"ScriptManager1", "UpdatePanel1|" & control, "__ASYNCPOST", "true"}).ToArray())
    End Function

    Public Function ClickImage(ByVal control As String) As String
        Return Post(control, control & ".x", "4", control & ".y", "4")
    End Function

    Private Function Send(ByVal url As String, ByVal isPartial As Boolean, ParamArray ByVal pairs() As String) As String
        For i As Integer = 0 To pairs.Length - 1 Step 2
            fields(pairs(i)) = pairs(i + 1)
        Next
        Dim request As New HttpRequestMessage(HttpMethod.Post, Environment.GetEnvironmentVariable("SITE_URL") & url) With {.Content = New FormUrlEncodedContent(fields)}
        If isPartial Then request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Return Keep(client.SendAsync(request).Result)
    End Function

    Private Function Keep(ByVal response As HttpResponseMessage) As String
        response.EnsureSuccessStatusCode()
        Path = response.RequestMessage.RequestUri.AbsolutePath
        Dim text As String = response.Content.ReadAsStringAsync().Result
        fields = New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(text, "<input (?=[^>]*type=""hidden"")[^>]*name=""([^""]+)""[^>]*value=""([^""]*)""|\|hiddenField\|(\w+)\|([^|]*)\|")
            fields(m.Groups(1).Value & m.Groups(3).Value) = WebUtility.HtmlDecode(m.Groups(2).Value) & m.Groups(4).Value
        Next
        Return text
    End Function
End Class
