Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>A browser on the running program (./run.sh start): signs in through the sign-in stand-in as the user, HoCode
''' and lab named by one code, opens the screen and posts its buttons as the page's async postbacks.</summary>
Public Class ScreenSession
    Public Const Site As String = "http://127.0.0.1:8090"
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False})
    Private url As String
    Public Html As String
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Sub New(Optional code As String = Nothing)
        If code IsNot Nothing Then
            Fetch("/Login.aspx?HoCode=" & code & "&UserCode=" & code & "&UserName=Tester&OutletCode=OUT1&LbCode=" & code & "&ReturnUrl=/")
        End If
    End Sub

    Public Function Fetch(path As String) As HttpResponseMessage
        Return client.GetAsync(Site & path).Result
    End Function

    ''' <summary>Opens the bill's urine microscopy line and keeps the inputs a browser would post.</summary>
    Public Sub Open(bill As String, Optional ptType As String = "")
        url = "/LabResult/ResultUrineMicroscopy.aspx?BmcSlno=" & bill & "&bmcCnt=1&Mainpro=URINE&Subpro=UM&namemainproc=Urine+Routine&TestName=Urine+Microscopy&ptType=" & ptType
        Html = Fetch(url).Content.ReadAsStringAsync().Result
        Fields.Clear()
        For Each input As Match In Regex.Matches(Html, "<input ([^>]*)/>")
            Dim attrs = Regex.Matches(input.Groups(1).Value, "([\w-]+)=""([^""]*)""").Cast(Of Match)().ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value))
            If attrs.ContainsKey("name") AndAlso attrs("type") <> "button" AndAlso attrs("type") <> "submit" AndAlso Not attrs.ContainsKey("disabled") AndAlso
                (attrs("type") <> "checkbox" OrElse attrs.ContainsKey("checked")) Then
                Fields(attrs("name")) = If(attrs.ContainsKey("value"), attrs("value"), "on")
            End If
        Next
        Fields("txtRemarks") = WebUtility.HtmlDecode(Regex.Match(Html, "<textarea name=""txtRemarks""[^>]*>([^<]*)<").Groups(1).Value).Trim()
    End Sub

    ''' <summary>The text of the element with that id.</summary>
    Public Function Text(id As String) As String
        Return Regex.Match(Html, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value
    End Function

    ''' <summary>The opening tag of the element with that id, or "" where it is not rendered.</summary>
    Public Function Tag(id As String) As String
        Return Regex.Match(Html, "<[^<>]*id=""" & id & """[^>]*>").Value
    End Function

    ''' <summary>What the last script that sets Print's state does to it: "attr" (disable) or "removeAttr" (enable).</summary>
    Public Function PrintState() As String
        Return Regex.Matches(Html, "\$\('#btnPrint'\)\.(\w+)\(").Cast(Of Match)().Last().Groups(1).Value
    End Function

    ''' <summary>Posts the button as an async postback and returns the scripts the answer registers.</summary>
    Public Function Post(button As String) As List(Of String)
        Dim form As New Dictionary(Of String, String)(Fields)
        form("__EVENTTARGET") = If(button = "btnTempSave", "", button)
        form("__EVENTARGUMENT") = ""
        form("__ASYNCPOST") = "true"
        form("ScriptManager1") = "updMessage|" & button
        If button = "btnTempSave" Then form("btnTempSave") = ""
        Dim request As New HttpRequestMessage(HttpMethod.Post, Site & url) With {.Content = New FormUrlEncodedContent(form)}
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Dim delta = client.SendAsync(request).Result.Content.ReadAsStringAsync().Result
        Return Regex.Matches(delta, "\|scriptBlock\|ScriptContentNoTags\|([^|]*)\|").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function
End Class
