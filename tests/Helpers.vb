Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A browser's session on the started site: sign-in, GET, postbacks with the form's fields, page methods.</summary>
Friend Class Site
    ''' <summary>
    ''' The BASE_URL environment variable overrides the site address; without it, tests use local
    ''' port 8080.
    ''' </summary>
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("BASE_URL"), "http://127.0.0.1:8080")
    Public Const PagePath As String = "/LP/LPLabSampleCollection.aspx"
    ''' <summary>
    ''' One cookie container keeps the session cookie set at sign-in and sends it on every later
    ''' request, as a browser does.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Public Html As String
    Public Url As Uri

    Public Sub Open()
        ' HttpClient follows redirects, so without a session the response is the sign-in page.
        Dim response = client.GetAsync(BaseUrl & PagePath).Result
        ' RequestMessage holds the last request after any redirects, so Url is where the browser
        ' ended up.
        Url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
    End Sub

    Public Sub SignIn(ByVal user As String, ByVal ho As String, ByVal rh As String)
        ' Posts the sign-in form directly, with ReturnUrl set to the page. The redirect back
        ' leaves the page's HTML in Html.
        Send(BaseUrl & "/SignIn.aspx", New Dictionary(Of String, String) From {
            {"UserCode", user}, {"HoCode", ho}, {"LPRHCode", rh}, {"ReturnUrl", PagePath}})
    End Sub

    ''' <summary>Posts the form as a browser would: its text and hidden fields, ticked boxes, then the given fields
    ''' (a value of Nothing unticks or drops a field).</summary>
    Public Sub PostBack(ByVal fields As Dictionary(Of String, String))
        Dim form As New Dictionary(Of String, String)
        ' Reads only input tags, and only attributes written in double quotes are captured.
        For Each m As Match In Regex.Matches(Html, "<input\b([^>]*)>")
            ' Attribute names are lower-cased and values HTML-decoded, so a field posts back the
            ' text a browser would.
            Dim a = Regex.Matches(m.Groups(1).Value, "(\w+)=""([^""]*)""").Cast(Of Match).ToDictionary(Function(x) x.Groups(1).Value.ToLower, Function(x) WebUtility.HtmlDecode(x.Groups(2).Value))
            If Not a.ContainsKey("name") Then Continue For
            Dim kind = If(a.ContainsKey("type"), a("type"), "text")
            ' Buttons are left out so that only a button named in fields counts as pressed.
            ' Unticked boxes are not sent, as in a browser.
            If kind = "button" OrElse kind = "submit" OrElse (kind = "checkbox" AndAlso Not a.ContainsKey("checked")) Then Continue For
            ' A ticked box always posts "on", whatever its value attribute says.
            form(a("name")) = If(kind = "checkbox", "on", If(a.ContainsKey("value"), a("value"), ""))
        Next
        For Each f In fields
            ' A Nothing value removes a field; for example, {ChkGenSlno_3, Nothing} unticks that
            ' box.
            If f.Value Is Nothing Then form.Remove(f.Key) Else form(f.Key) = f.Value
        Next
        ' Always posts to the page itself, with the hidden view state fields read from its last
        ' HTML.
        Send(BaseUrl & PagePath, form)
    End Sub

    Private Sub Send(ByVal address As String, ByVal form As Dictionary(Of String, String))
        Dim response = client.PostAsync(address, New FormUrlEncodedContent(form)).Result
        Url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
        ' A status that is not a success fails the test, with the response body as the message.
        Assert.True(response.IsSuccessStatusCode, Html)
    End Sub

    ''' <summary>Calls a page method as PageMethods does and returns its result.</summary>
    Public Function PageMethod(ByVal name As String, ByVal args As Object) As String
        Dim json As New JavaScriptSerializer
        ' The arguments go as a JSON object keyed by parameter name, posted to the page path plus
        ' "/" and the method name.
        Dim response = client.PostAsync(BaseUrl & PagePath & "/" & name, New StringContent(json.Serialize(args), Text.Encoding.UTF8, "application/json")).Result
        Dim body = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, body)
        ' ASP.NET wraps the result under the key "d". It is read as text, so only methods that
        ' return a string fit this helper.
        Return json.Deserialize(Of Dictionary(Of String, String))(body)("d")
    End Function

    ''' <summary>The form names of the request rows' boxes, in list order.</summary>
    Public Function RequestBoxes() As List(Of String)
        ' Matches the names ending in $chkItems in the order they appear in the HTML, which is the
        ' list's order.
        Return Regex.Matches(Html, "name=""([^""]*\$chkItems)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList
    End Function

    Public Function Scripts() As String
        ' Collects ShowError calls with a level and a single-quoted message. A message that itself
        ' contains a quote is not matched.
        Return String.Join(vbLf, Regex.Matches(Html, "ShowError\('(Warning|Error|Info)',\s*'[^']*'\)").Cast(Of Match).Select(Function(m) m.Value))
    End Function
End Class

''' <summary>Test data of the tests' own, under codes no other test uses.</summary>
Friend Module Data
    ''' <summary>
    ''' Module state, so seeding runs once per test run. ON CONFLICT makes the inserts do nothing
    ''' when earlier runs left the rows.
    ''' </summary>
    Private seeded As Boolean

    ''' <summary>
    ''' Opens its own connection on each call. Unlike Db.Command, a Nothing value is passed through
    ''' unchanged.
    ''' </summary>
    Function Sql(ByVal text As String, ByVal ParamArray values() As Object) As Object
        Using cn As New NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LabPortal").ConnectionString)
            cn.Open()
            Dim cmd As New NpgsqlCommand(text, cn)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Function NewCode(ByVal prefix As String) As String
        ' The prefix plus eight upper-case hex digits of a new Guid, so each test gets codes no
        ' other test uses.
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper
    End Function

    ''' <summary>A request of a new patient with four lines: CBC/HB and CBC/WBC and LFT/ALT (blood), URE/PH (urine).</summary>
    Function NewRequest(ByVal rh As String, ByVal ho As String, Optional ByVal name As String = "John O'Brien", Optional ByVal onDate As Date = Nothing) As Request
        If Not seeded Then
            Sql("INSERT INTO doctor VALUES ('TD1', 'Dr. Rao') ON CONFLICT DO NOTHING; " &
                "INSERT INTO sample_type VALUES ('TBLD', 'Blood', 'B'), ('TURN', 'Urine', 'U') ON CONFLICT DO NOTHING; " &
                "INSERT INTO procedure_master VALUES ('TCBC', 'Complete Blood Count', 'CBC', 'HEM', 'TBLD', 2, 'H'), " &
                "('TLFT', 'Liver Function', 'LFT', 'BIO', 'TBLD', 1, 'D'), ('TURE', 'Urine Routine', 'URE', 'CLP', 'TURN', 30, 'M') ON CONFLICT DO NOTHING; " &
                "INSERT INTO sub_test VALUES ('TCBC', 'HB', 'Haemoglobin'), ('TCBC', 'WBC', 'WBC Count'), ('TLFT', 'ALT', 'ALT'), ('TURE', 'PH', 'Urine pH') ON CONFLICT DO NOTHING")
            seeded = True
        End If
        ' NewCode("9") is already nine characters, so the mobile number is all of it and starts
        ' with 9.
        Dim r As New Request With {.PtNo = NewCode("P"), .Mobile = NewCode("9").Substring(0, 9), .Clinic = NewCode("RC")}
        Sql("INSERT INTO patient VALUES (@p0, 'Mr', @p1, 'M', '1980-05-01', @p2, 'S-1', 'TD1')", r.PtNo, name, r.Mobile)
        ' One outlet per hospital, named L followed by the hospital code.
        Sql("INSERT INTO lab_outlet VALUES (@p0, @p1, 'N') ON CONFLICT DO NOTHING", "L" & ho, ho)
        ' An onDate equal to Date's default means "now".
        r.PrSlno = CInt(Sql("INSERT INTO procedure_request (prd_date, pt_no, lprh_code, ho_code, refclinicptno, bm_no, bmc_cacr) " &
            "VALUES (@p0, @p1, @p2, @p3, @p4, 'B-77', 'C') RETURNING pr_slno", If(onDate = Nothing, Date.Now, onDate), r.PtNo, rh, ho, r.Clinic))
        ' Items 1 to 4 all go to outlet L plus the hospital code. Items 1 to 3 are blood tests and
        ' item 4 is urine, matching the codes in Request.Lines.
        Sql("INSERT INTO procedure_request_line VALUES (@p0, 1, 'TCBC', 'HB', @p1), (@p0, 2, 'TCBC', 'WBC', @p1), (@p0, 3, 'TLFT', 'ALT', @p1), (@p0, 4, 'TURE', 'PH', @p1)", r.PrSlno, "L" & ho)
        Return r
    End Function

    Function SampleNumber(ByVal prSlno As Integer, ByVal item As Integer) As String
        ' Gives Nothing when the line has no sample row, since CStr keeps Nothing as Nothing.
        Return CStr(Sql("SELECT smc_slno FROM sample_collection WHERE pr_slno = @p0 AND prn_itemslno = @p1", prSlno, item))
    End Function
End Module

Friend Class Request
    Public PrSlno As Integer
    Public PtNo, Mobile, Clinic As String

    ''' <summary>The lines as the page sends them to GenerateMutliSampleNumber.</summary>
    Function Lines(ByVal ParamArray items() As Integer) As List(Of Cylaza.Mediware.CAS.Domain.SampleCollectionDto)
        ' Index 0 is a placeholder so that the codes line up with item numbers 1 to 4; only those
        ' items may be asked for.
        Dim codes = {"", "TCBC|HB", "TCBC|WBC", "TLFT|ALT", "TURE|PH"}
        ' Every line uses outlet OUT, user U1 and mark Y, so GenerateMutliSampleNumber groups
        ' these lines only by request and sample type.
        Return items.Select(Function(i) New Cylaza.Mediware.CAS.Domain.SampleCollectionDto With {
            .BillSlno = PrSlno.ToString, .BillCnt = i.ToString, .MainPdCode = codes(i).Split("|"c)(0), .SubPdCode = codes(i).Split("|"c)(1),
            .DestinationOutlet = "OUT", .UserCode = "U1", .Marked = "Y"}).ToList
    End Function
End Class
