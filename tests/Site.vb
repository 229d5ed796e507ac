Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Script.Serialization
Imports Npgsql
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The site as a browser reaches it (127.0.0.1:8080), and the database the tests put their data in.
Public Class Site
    ''' <summary>
    ''' Every request path is appended to this root, so callers pass paths that begin with "/".
    ''' </summary>
    Public Const Root As String = "http://127.0.0.1:8080"
    Private ReadOnly client As HttpClient

    ' A browser signed in through the sign-in stand-in.
    Public Sub New(Optional userCode As String = "CASH1", Optional hoCode As String = "01")
        ' The cookie container keeps the session cookie from the login request, so later calls on
        ' the same Site run signed in; each Site has its own container and therefore its own
        ' session.
        client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
        ' An empty userCode skips the login request and leaves a client with no session cookie.
        If userCode <> "" Then
            GetPage("/Login.aspx?UserCode=" & userCode & "&HoCode=" & hoCode & "&OpCounter=OPC&IpCounter=IPC&CounterCode=BLC&PHCounter=PHC&BLCode=B1&ReturnUrl=%2F")
        End If
    End Sub

    ''' <summary>
    ''' Takes the first 8 hex characters of a dashless GUID in upper case, for example "3F2A9C1B",
    ''' which callers use as a key suffix.
    ''' </summary>
    Public Shared Function Unique() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
    End Function

    Public Function GetResponse(path As String) As HttpResponseMessage
        ' Blocks on Result, and an error status is not thrown: the response comes back as it is.
        Return client.GetAsync(Root & path).Result
    End Function

    Public Function GetPage(path As String) As String
        Return GetResponse(path).Content.ReadAsStringAsync().Result
    End Function

    ' A page method, as the page's script calls it: the answer's "d".
    Public Function PageMethod(name As String, paramData As Dictionary(Of String, String)) As Dictionary(Of String, Object)
        ' The page method expects its argument nested under the key "paramData", so the request
        ' body is shaped like {"paramData":{...}}.
        Dim json = New JavaScriptSerializer().Serialize(New Dictionary(Of String, Object) From {{"paramData", paramData}})
        ' Every page method is posted to /OP/AdvanceRefund.aspx, whichever page the test last
        ' loaded.
        Dim answer = client.PostAsync(Root & "/OP/AdvanceRefund.aspx/" & name, New StringContent(json, Encoding.UTF8, "application/json")).Result
        ' A reply whose "d" is missing or is not a JSON object throws here.
        Return CType(New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, Object))(answer.Content.ReadAsStringAsync().Result)("d"), Dictionary(Of String, Object))
    End Function

    ' Posts the page's form back, as the browser would with the given fields changed, to run the server click of target.
    Public Function PostBack(path As String, page As String, target As String, changes As Dictionary(Of String, String)) As String
        Dim fields As New Dictionary(Of String, String)
        ' Buttons and disabled inputs are skipped because a browser would not submit them; an
        ' input without a double-quoted value attribute posts "".
        For Each input As Match In Regex.Matches(page, "<input [^>]*>")
            Dim name = Regex.Match(input.Value, "name=""([^""]+)""").Groups(1).Value
            If name <> "" AndAlso Not input.Value.Contains("type=""button""") AndAlso Not input.Value.Contains("disabled=") Then
                fields(name) = HttpUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
            End If
        Next
        For Each list As Match In Regex.Matches(page, "<select name=""([^""]+)""[\s\S]*?</select>")
            ' Matches only when selected="selected" comes before value; otherwise the first
            ' option's value is posted, as a browser does for a list with nothing selected.
            Dim selected = Regex.Match(list.Value, "<option selected=""selected"" value=""([^""]*)""")
            fields(list.Groups(1).Value) = If(selected.Success, selected.Groups(1).Value, Regex.Match(list.Value, "<option[^>]* value=""([^""]*)""").Groups(1).Value)
        Next
        ' Only textareas whose text contains no "<" are picked up.
        For Each area As Match In Regex.Matches(page, "<textarea name=""([^""]+)""[^>]*>([^<]*)</textarea>")
            fields(area.Groups(1).Value) = HttpUtility.HtmlDecode(area.Groups(2).Value)
        Next
        ' Changes are applied after the scraped fields, so they override them; keys the page lacks
        ' are added.
        For Each change In changes
            fields(change.Key) = change.Value
        Next
        ' ASP.NET reads __EVENTTARGET to decide which control's postback event to raise.
        fields("__EVENTTARGET") = target
        Return client.PostAsync(Root & path, New FormUrlEncodedContent(fields)).Result.Content.ReadAsStringAsync().Result
    End Function

End Class

' The test data, written straight into the hospital database.
Public Class Db
    Public Const ConnectionString As String = "Host=127.0.0.1;Port=5432;Database=hospital;Username=hospital;Password=hospital"

    Public Shared Function Value(sql As String, ParamArray values() As Object) As Object
        Using connection As New NpgsqlConnection(ConnectionString)
            connection.Open()
            Dim cmd As New NpgsqlCommand(sql, connection)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' A patient with an advance of the given amount paid today at the OP counter; returns its AR_SLNO.
    Public Shared Function AddAdvance(advNo As String, amount As Decimal, Optional hoCode As String = "01") As String
        ' The patient key is "T" plus a Unique suffix, and the advance key is "A" plus that key,
        ' for example "AT3F2A9C1B".
        Dim ptNo = "T" & Site.Unique()
        Value("INSERT INTO patient (pt_no, ptc_name, ptc_sex, ptn_yearage, ptc_loadd1, ptc_mobile) VALUES (@p0, 'Test Patient ' || @p0, 'F', 30, '1 Test Street', '9000000000')", ptNo)
        ' @p4 fills both arn_amount and arn_cash, so the whole advance is recorded as cash.
        Value("INSERT INTO advance (ar_slno, ar_no, ard_date, pt_no, mh_code, cn_code, arn_amount, arn_cash, arc_description) VALUES (@p0, @p1, current_date, @p2, @p3, 'OPC', @p4, @p4, 'Test advance')", "A" & ptNo, advNo, ptNo, hoCode, amount)
        Return "A" & ptNo
    End Function

    ' A six-digit advance number not used yet.
    Public Shared Function NewAdvanceNo() As String
        ' Adds one to the highest ar_no read as an integer and pads it to six digits: "000041"
        ' gives "000042", and an empty table gives "000001".
        Return CInt(Value("SELECT COALESCE(MAX(CAST(ar_no AS integer)), 0) + 1 FROM advance")).ToString("000000")
    End Function

    ' A refund of the advance, saved earlier today at the OP counter; returns its RFC_SLNO.
    Public Shared Function AddRefund(arSlno As String, amount As Decimal, Optional cancelled As String = "N") As String
        Dim slno = "R" & Site.Unique()
        ' rf_no is computed inside the insert as the next padded number; the '01' and 'CASH1'
        ' codes match Site's default sign-in.
        Value("INSERT INTO refund (rfc_slno, rf_no, rfd_date, ar_slno, mh_code, cn_code, us_code, rfn_amt, rfc_cacr, rfc_finyear, rfc_cancel) VALUES (@p0, (SELECT LPAD((COALESCE(MAX(CAST(rf_no AS integer)), 0) + 1)::text, 6, '0') FROM refund), now() - interval '1 minute', @p1, '01', 'OPC', 'CASH1', @p2, 'C', '2627', @p3)", slno, arSlno, amount, cancelled)
        Return slno
    End Function

End Class
