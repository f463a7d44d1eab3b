Imports System.Web
Imports System.Web.Script.Serialization

''' <summary>
''' One browser with its own session on the served screen: signs in through the stand-in, types
''' into the form, posts it back as a browser does (full postbacks, with __VIEWSTATE and
''' __EVENTVALIDATION, an image button as its .x and .y) and calls the page method.
''' </summary>
Public Class Browser
    Private ReadOnly _host As SiteHost
    Private ReadOnly _client As HttpClient
    Private ReadOnly _typed As New Dictionary(Of String, String)
    Private _url As Uri
    Public Html As String

    Public Sub New(ByVal host As SiteHost)
        _host = host
        _client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    End Sub

    Public Sub Open(ByVal store As String, ByVal itemId As String)
        Dim page As String = "/PharmacyStore/StoreOpeningStockEntry.aspx?ItemId=" & itemId
        Show(_client.GetAsync(_host.BaseUrl & "/SignIn.ashx?UserCode=TEST&HoCode=HO1&StoreCounter=" & store & "&ReturnUrl=" & Uri.EscapeDataString(page)).Result)
    End Sub

    Private Sub Show(ByVal response As HttpResponseMessage)
        _url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>
    ''' Sets, for the next click, each "id=value": the field whose name ends with the control id.
    ''' </summary>
    Public Sub Type(ByVal ParamArray fields() As String)
        For Each field In fields
            _typed(field.Split("="c)(0)) = field.Split("="c)(1)
        Next
    End Sub

    ''' <summary>Fills the entry row with a valid entry of supplier SU03, batch and tax TX01.</summary>
    Public Sub TypeEntry(ByVal batchNo As String, ByVal qty As String)
        Type("txtSupplier=Medline Traders", "hdnSuppCode=SU03", "txtBatchNo=" & batchNo, "txtExpDate=31/12/2027", "txtQty=" & qty,
             "txtRate=2", "txtOriginalMrp=3", "txtMrp=3", "txtTax=Gst 5%", "hidFtaxTypeCode=TX01")
    End Sub

    ''' <summary>Posts the form back through the index-th button whose name ends with the id.</summary>
    Public Sub Click(ByVal id As String, Optional ByVal index As Integer = 0)
        Dim posted = Fields(False)
        For Each typed In _typed
            Dim name = posted.Keys.Single(Function(n) n = typed.Key OrElse n.EndsWith("$" & typed.Key))
            posted(name) = typed.Value
        Next
        _typed.Clear()
        Dim button = Inputs().Where(Function(a) (a("type") = "image" OrElse a("type") = "submit") AndAlso (a("name") = id OrElse a("name").EndsWith("$" & id))).ElementAt(index)
        If button("type") = "image" Then
            posted(button("name") & ".x") = "5"
            posted(button("name") & ".y") = "5"
        Else
            posted(button("name")) = button("value")
        End If
        Dim body = String.Join("&", posted.Select(Function(f) HttpUtility.UrlEncode(f.Key) & "=" & HttpUtility.UrlEncode(f.Value)))
        Dim action = HttpUtility.HtmlDecode(Regex.Match(Html, "<form [^>]*action=""([^""]*)""").Groups(1).Value)
        Show(_client.PostAsync(New Uri(_url, action), New StringContent(body, Text.Encoding.UTF8, "application/x-www-form-urlencoded")).Result)
    End Sub

    Private Function Inputs() As IEnumerable(Of Dictionary(Of String, String))
        Return Regex.Matches(Html, "<input\b[^>]*>").Cast(Of Match)().Select(Function(m) Attributes(m.Value))
    End Function

    Private Shared Function Attributes(ByVal tag As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String) From {{"type", "text"}, {"value", ""}}
        For Each m As Match In Regex.Matches(tag, "(\w+)=""([^""]*)""")
            result(m.Groups(1).Value) = HttpUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return result
    End Function

    ''' <summary>The form's fields by name; without the disabled ones unless asked, as a browser posts them.</summary>
    Private Function Fields(ByVal withDisabled As Boolean) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For Each tag In Inputs().Where(Function(a) a("type") <> "image" AndAlso a("type") <> "submit" AndAlso (withDisabled OrElse Not a.ContainsKey("disabled")))
            result(tag("name")) = tag("value")
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim selected = Regex.Match(m.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If withDisabled OrElse Not m.Groups(1).Value.Contains("disabled") Then
                result(Attributes(m.Groups(1).Value)("name")) = If(selected.Success, selected.Groups(1).Value, Regex.Match(m.Groups(2).Value, "value=""([^""]*)""").Groups(1).Value)
            End If
        Next
        Return result
    End Function

    ''' <summary>The value of the field whose name ends with the control id.</summary>
    Public Function Value(ByVal id As String) As String
        Return Fields(True).Single(Function(f) f.Key = id OrElse f.Key.EndsWith("$" & id)).Value
    End Function

    Public Function IsDisabled(ByVal id As String) As Boolean
        Return Regex.IsMatch(Html, "<(input|select)\b[^>]*id=""(\w+_)?" & id & """[^>]*disabled=""disabled""|<(input|select)\b[^>]*disabled=""disabled""[^>]*id=""(\w+_)?" & id & """")
    End Function

    ''' <summary>The texts of the shown labels with this id: one a row for a grid label.</summary>
    Public Function Texts(ByVal id As String) As String()
        Return Regex.Matches(Html, "<span id=""(\w+_)?" & id & "(_\d+)?""[^>]*>([^<]*)</span>").Cast(Of Match)().Select(Function(m) m.Groups(3).Value).ToArray()
    End Function

    ''' <summary>What the server's ShowError calls show, as "Kind: text".</summary>
    Public Function Messages() As String()
        Return Regex.Matches(Html, "ShowError\('(\w+)','([^']*)'\)").Cast(Of Match)().Select(Function(m) m.Groups(1).Value & ": " & m.Groups(2).Value).ToArray()
    End Function

    ''' <summary>Calls the page method LoadAjax as the page's look-ups do and returns its list.</summary>
    Public Function LoadAjax(ByVal type As String, ByVal filter As String) As String
        Dim json = "{""paramData"":{""Type"":""" & type & """,""sFilter"":""" & filter & """,""CtrlId"":""rptSupplier_ctl01_txtTax""}}"
        Dim response = _client.PostAsync(_host.BaseUrl & "/PharmacyStore/StoreOpeningStockEntry.aspx/LoadAjax", New StringContent(json, Text.Encoding.UTF8, "application/json")).Result
        Return New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, String))(response.Content.ReadAsStringAsync().Result)("d")
    End Function
End Class
