Imports System.Text.RegularExpressions
Imports Cylaza.Mediware.CAS.Core

''' <summary>The jobs, through the started site as a browser uses them.</summary>
Public Class PageTests
    ''' <summary>
    ''' The prefix that the master page adds to the posted form names of the page's controls.
    ''' </summary>
    Private Const Prefix As String = "ctl00$ContentPlaceHolder1$"
    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets fresh centre and hospital
    ''' codes and lists only its own requests.
    ''' </summary>
    Private ReadOnly rh As String = NewCode("R"), ho As String = NewCode("H")
    Private ReadOnly site As New Site

    Private Function SignedIn() As Site
        ' Signs in as U1 for this test's hospital and centre, which lands on the page.
        site.SignIn("U1", ho, rh)
        Return site
    End Function

    ''' <summary>
    ''' Posts the form with every given request box ticked.
    ''' </summary>
    Private Sub Tick(ByVal ParamArray boxes() As String)
        Dim fields = boxes.ToDictionary(Function(b) b, Function(b) "on")
        fields(Prefix & "btdummy") = "text"
        site.PostBack(fields)
    End Sub

    ''' <summary>Presses Show with the given boxes (name, value, name, value, ...) filled in.</summary>
    Private Sub Show(ByVal ParamArray boxesAndValues() As String)
        ' __EVENTTARGET names btnshow so that ASP.NET raises that button's event.
        Dim fields As New Dictionary(Of String, String) From {{"__EVENTTARGET", Prefix & "btnshow"}}
        ' Reads the arguments in pairs: Show("txtID", "P1") posts the prefixed txtID field with
        ' the value P1.
        For i = 0 To boxesAndValues.Length - 1 Step 2
            fields(Prefix & boxesAndValues(i)) = boxesAndValues(i + 1)
        Next
        site.PostBack(fields)
    End Sub

    <Fact>
    Public Sub Job1_OpenScreen_SendsToSignInThenListsTodaysRequests()
        Dim r = NewRequest(rh, ho)
        site.Open()
        ' With no session yet, opening the page ends on sign-in.
        Assert.Contains("/SignIn.aspx", site.Url.AbsolutePath)
        SignedIn()
        Assert.EndsWith(Site.PagePath, site.Url.AbsolutePath)
        Dim today = Date.Now.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        ' The default range is today to today, in dd/MM/yyyy.
        Assert.Matches("txtFdate""[^>]*value=""" & today, site.Html)
        Assert.Matches("txtTdate""[^>]*value=""" & today, site.Html)
        ' The apostrophe appears HTML-encoded as &#39; in the page.
        For Each expected In {r.PtNo, "John O&#39;Brien", r.Mobile, r.Clinic}
            Assert.Contains(expected, site.Html)
        Next
        ' Whitespace is removed so that a Yes cell is found however it is laid out. Before
        ' generation, no request shows Yes.
        Assert.DoesNotContain(">Yes<", Regex.Replace(site.Html, "\s+", ""))
        ' After generating every line outside the page, reopening the page must show Yes.
        Assert.True(New LabPortalBLL().GenerateMutliSampleNumber(r.Lines(1, 2, 3, 4)))
        site.Open()
        Assert.Contains(">Yes<", Regex.Replace(site.Html, "\s+", ""))
    End Sub

    <Fact>
    Public Sub Job2_Search_ByEachFilter_AndRefusesFromAfterTo()
        ' Two patients, so each filter must narrow the list to exactly one request.
        Dim a = NewRequest(rh, ho, "Anne Smith"), b = NewRequest(rh, ho, "Bob O'Neil")
        SignedIn()
        ' A lower-case ID with spaces must still match, and the box must show it back in upper
        ' case.
        Show("txtID", " " & a.PtNo.ToLower & " ")
        Assert.Equal(1, site.RequestBoxes.Count)
        Assert.Contains(a.PtNo, site.Html)
        Assert.Matches("txtID""[^>]*value=""" & a.PtNo & """", site.Html)
        ' Searches the name in lower case with a quote, the mobile number by a five-digit middle
        ' part, and the clinic number exactly.
        For Each criterion In {New KeyValuePair(Of String, String)("txtPatName", "o'neil"), New KeyValuePair(Of String, String)("txtmobileno", b.Mobile.Substring(2, 5)), New KeyValuePair(Of String, String)("txtrefclinicmrnno", b.Clinic)}
            ' Reopening the page clears the previous filter.
            site.Open()
            Show(criterion.Key, criterion.Value)
            Assert.Equal(1, site.RequestBoxes.Count)
            Assert.Contains(b.PtNo, site.Html)
        Next
        site.Open()
        ' When From is after To, the page shows the warning and resets From to today.
        Show("txtFdate", "02/01/2026", "txtTdate", "01/01/2026")
        Assert.Contains("ShowError('Warning','From date should not be greater than To date')", site.Html)
        Assert.Matches("txtFdate""[^>]*value=""" & Date.Now.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), site.Html)
    End Sub

    <Fact>
    Public Sub Job3_StatusFilter_PendingAndGenerated()
        ' "done" has every line numbered, "partly" has only item 4, and "none" has no numbers.
        Dim done = NewRequest(rh, ho), partly = NewRequest(rh, ho), none = NewRequest(rh, ho)
        Dim bll As New LabPortalBLL
        Assert.True(bll.GenerateMutliSampleNumber(done.Lines(1, 2, 3, 4)))
        Assert.True(bll.GenerateMutliSampleNumber(partly.Lines(4)))
        SignedIn()
        Dim listed = Function(status As String)
                         ' The status filter is posted through the hidden field hidverification.
                         Show("hidverification", status)
                         Return {done, partly, none}.Where(Function(r) site.Html.Contains(r.PtNo)).ToArray
                     End Function
        ' Partial lists every request that is not fully numbered, including requests with no
        ' numbers at all.
        Assert.Equal({partly, none}, listed("Partial"))
        Assert.Equal({done}, listed("Generated"))
        Assert.Equal({done, partly, none}, listed("All"))
    End Sub

    <Fact>
    Public Sub Job4_TickRequests_ListsTheirTestsAndUndispatchedSamples()
        ' The second patient's name contains markup, to check that the page shows it encoded.
        Dim a = NewRequest(rh, ho), b = NewRequest(rh, ho, "Second <i>Patient</i>")
        Assert.True(New LabPortalBLL().GenerateMutliSampleNumber(a.Lines(4)))
        Assert.True(New LabPortalBLL().GenerateMutliSampleNumber(b.Lines(4)))
        ' Marks b's sample as dispatched.
        Sql("UPDATE sample_collection SET smc_dispatched = now() WHERE pr_slno = @p0", b.PrSlno)
        SignedIn()
        Tick(site.RequestBoxes.ToArray)
        Dim tests = site.Html.Substring(site.Html.IndexOf("tblRequestDetails"))
        ' Durations appear as value plus unit: CBC's 2 and H give 2H, and urine's 30 and M give
        ' 30M.
        For Each expected In {"Patient ID </b>" & a.PtNo, "Patient ID </b>" & b.PtNo, "title=""Blood""", "title=""Urine""", "title=""Complete Blood Count""", "title=""WBC Count""", "2H", "30M",
                                 "title='Second &lt;i&gt;Patient&lt;/i&gt;'>Second &lt;i&gt;Patient&lt;/i&gt;</div>"}
            Assert.Contains(expected, tests)
        Next
        Assert.DoesNotContain("<i>Patient</i>", site.Html)
        ' Eight lines, four from each request, and each line has its own generate box.
        Assert.Equal(8, Regex.Matches(tests, "name=""[^""]*ChkGenSlno_\d+""").Count)
        ' Only a's undispatched sample gets a sample box; b's dispatched sample gets none.
        Assert.Contains("id='txtsampleNo_0' value='" & SampleNumber(a.PrSlno, 4) & "'", site.Html)
        Assert.DoesNotContain("txtsampleNo_1", site.Html)
    End Sub

    <Fact>
    Public Sub Job5_Generate_GivesTickedTestsSampleNumbers()
        Dim r = NewRequest(rh, ho)
        SignedIn()
        Tick(site.RequestBoxes.ToArray)
        ' With ChkGenSlno_3 unticked, item 3 must stay without a number. Items 1 and 2, both
        ' blood, must share one number, and item 4, urine, must get a different one.
        site.PostBack(New Dictionary(Of String, String) From {{Prefix & "btSave", " Generate "}, {Prefix & "ChkGenSlno_3", Nothing}})
        Assert.Contains("ShowError('Info','Sample Number Generated Successfully.')", site.Html)
        Assert.NotNull(SampleNumber(r.PrSlno, 1))
        Assert.Equal(SampleNumber(r.PrSlno, 1), SampleNumber(r.PrSlno, 2))
        Assert.NotEqual(SampleNumber(r.PrSlno, 1), SampleNumber(r.PrSlno, 4))
        Assert.Null(SampleNumber(r.PrSlno, 3))
        ' Posting Generate again with the same form must give an error.
        site.PostBack(New Dictionary(Of String, String) From {{Prefix & "btSave", " Generate "}, {Prefix & "ChkGenSlno_3", Nothing}})
        Assert.Contains("ShowError('Error','Please select a procedure')", site.Html)
    End Sub

    <Fact>
    Public Sub Job6_BarCode_LabelsInBothModes()
        Dim r = NewRequest(rh, ho)
        Assert.True(New LabPortalBLL().GenerateMutliSampleNumber(r.Lines(1, 2, 3, 4)))
        Dim blood = SampleNumber(r.PrSlno, 1), urine = SampleNumber(r.PrSlno, 4)
        ' Asks for two copies of the blood label and one of the urine label.
        Dim rows = {New Dictionary(Of String, String) From {{"SampleNo", blood}, {"PrintQty", "2"}, {"BmcSl", r.PrSlno.ToString}, {"BmcSlno", r.PrSlno.ToString}, {"sampletype", "Blood"}},
                    New Dictionary(Of String, String) From {{"SampleNo", urine}, {"PrintQty", "1"}, {"BmcSl", r.PrSlno.ToString}, {"BmcSlno", r.PrSlno.ToString}, {"sampletype", "Urine"}}}
        SignedIn()
        Dim labels = site.PageMethod("BarCodePrint", New With {.SubData = rows})
        ' each label's first line ends with the sample type the page handed in
        Assert.Equal(2, Regex.Matches(labels, "^" & blood & "  \S+  Blood$", RegexOptions.Multiline).Count)
        Assert.Equal(1, Regex.Matches(labels, "^" & urine & "  \S+  Urine$", RegexOptions.Multiline).Count)
        Assert.Contains(r.PtNo & "  Mr.John O'Brien", labels)
        ' B-77 is the bm_no seeded for the request, and the request is on cash.
        Assert.Contains("46Y / Male  OP Cash  B-77", labels)
        ' barcode_print stores one row per label with its copies, so the sum is 2 + 1 = 3.
        Assert.Equal(3, CInt(Sql("SELECT sum(copies) FROM barcode_print WHERE pr_slno = @p0", r.PrSlno.ToString)))

        ' web.config sits four folders above the test binaries, under src.
        Dim config = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "web.config"))
        Dim original = IO.File.ReadAllText(config)
        Try
            ' Switches the setting to 1. Rewriting web.config restarts the site, which ends the
            ' session, so the test signs in again.
            IO.File.WriteAllText(config, original.Replace("key=""LabResultBarcodeBasedonSample"" value=""0""", "key=""LabResultBarcodeBasedonSample"" value=""1"""))
            WaitForRestart(site)
            SignedIn()
            labels = site.PageMethod("BarCodePrint", New With {.SubData = rows})
        Finally
            ' Restores the file even if the call failed, then waits for the site to restart again.
            IO.File.WriteAllText(config, original)
            WaitForRestart(site)
        End Try
        ' a label per sample code of the request, each with that code's tests' aliases
        Assert.Equal(2, Regex.Matches(labels, "^" & blood & "  CBC,CBC,LFT$", RegexOptions.Multiline).Count)
        Assert.Equal(2, Regex.Matches(labels, "^" & blood & "  URE$", RegexOptions.Multiline).Count)
        Assert.Equal(1, Regex.Matches(labels, "^" & urine & "  CBC,CBC,LFT$", RegexOptions.Multiline).Count)
        Assert.Equal(1, Regex.Matches(labels, "^" & urine & "  URE$", RegexOptions.Multiline).Count)
    End Sub

    ''' <summary>Waits until a changed web.config has restarted the site, which ends the signed-in session.</summary>
    Private Shared Sub WaitForRestart(ByVal signedIn As Site)
        ' Tries up to 120 times, 500 ms apart, which is about one minute in all.
        For i = 1 To 120
            Try
                signedIn.Open()
                ' Ending on the sign-in page shows the session is gone, so the restart has
                ' happened.
                If signedIn.Url.AbsolutePath.EndsWith("/SignIn.aspx") Then Return
            Catch ex As AggregateException
                ' the host answers badly while the application restarts
            End Try
            Threading.Thread.Sleep(500)
        Next
        Assert.True(False, "the site did not restart after web.config changed")
    End Sub

    <Fact>
    Public Sub Job7_Delete_RemovesSampleNumberAndRecordsWhy()
        Dim r = NewRequest(rh, ho)
        ' Numbers only item 4, the urine line.
        Assert.True(New LabPortalBLL().GenerateMutliSampleNumber(r.Lines(4)))
        Dim sample = SampleNumber(r.PrSlno, 4)
        ' Sampledate is read day first, so 05/03/2026 is stored as 5 March.
        Dim row = New Dictionary(Of String, String) From {{"BillSlno", r.PrSlno.ToString}, {"MainPdCode", "TURE"}, {"SubPdCode", "PH"}, {"BillCnt", "4"}, {"SampleNo", sample},
            {"Remarks", "haemolysed"}, {"PatientName", "John O'Brien"}, {"PatientID", r.PtNo}, {"Sampledate", "05/03/2026 09:15:00 AM"}, {"SampleName", "Urine"}}
        SignedIn()
        Assert.Equal("Success", site.PageMethod("DeleteEntry", New With {.Data = {row}}))
        Assert.Null(SampleNumber(r.PrSlno, 4))
        ' The user and hospital come from the session, because the posted row carries neither.
        Assert.Equal("haemolysed|U1|" & ho & "|John O'Brien|2026-03-05 09:15|Urine",
            Sql("SELECT concat_ws('|', remarks, user_code, ho_code, patient_name, to_char(sample_date, 'YYYY-MM-DD HH24:MI'), sample_name) FROM sample_deletion WHERE smc_slno = @p0", sample))
        ' Deleting the same line again matches no row, so the call reports Failure.
        Assert.Equal("Failure", site.PageMethod("DeleteEntry", New With {.Data = {row}}))
    End Sub
End Class
