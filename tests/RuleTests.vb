Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

''' <summary>The rules the jobs rest on, through the Core classes against the test database.</summary>
Public Class RuleTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own pair of codes from
    ''' NewCode, and each query below is scoped to them.
    ''' </summary>
    Private ReadOnly rh As String = NewCode("R"), ho As String = NewCode("H")
    Private ReadOnly bll As New LabPortalBLL

    ''' <summary>
    ''' Returns the PR_SLNO values in the order the rows come back. Empty filter strings leave that
    ''' filter off, as the unfiltered calls below show.
    ''' </summary>
    Private Function Listed(ByVal fromDate As Date, ByVal toDate As Date, Optional ByVal ptNo As String = "", Optional ByVal name As String = "", Optional ByVal mobile As String = "", Optional ByVal clinic As String = "") As Integer()
        Return bll.GetPendingProcedureRequestsForSampleGeneration(rh, ho, fromDate, toDate, ptNo, name, mobile, clinic).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("PR_SLNO"))).ToArray
    End Function

    <Fact>
    Public Sub Requests_DateRangeTakesWholeDays_AndFiltersNarrow()
        ' One minute before midnight falls on yesterday. The apostrophe in the name exercises
        ' quoting in the name filter.
        Dim lateYesterday = NewRequest(rh, ho, "Mary D'Souza", Date.Today.AddMinutes(-1))
        Dim today = NewRequest(rh, ho, "Peter Pan")
        ' This request shares ho but has a different first code, so it must never appear in these
        ' lists.
        NewRequest(NewCode("R"), ho)
        ' Yesterday-to-yesterday must still include 23:59, so toDate has to cover the whole day.
        Assert.Equal({lateYesterday.PrSlno}, Listed(Date.Today.AddDays(-1), Date.Today.AddDays(-1)))
        Assert.Equal({today.PrSlno}, Listed(Date.Today, Date.Today))
        Assert.Equal({lateYesterday.PrSlno, today.PrSlno}, Listed(Date.Today.AddDays(-1), Date.Today))
        ' The filter is given in lower case with the apostrophe doubled, and it still matches the
        ' stored name.
        Assert.Equal({lateYesterday.PrSlno}, Listed(Date.Today.AddDays(-1), Date.Today, name:="mary d''souza"))
        Assert.Equal({today.PrSlno}, Listed(Date.Today.AddDays(-1), Date.Today, ptNo:=today.PtNo))
        ' Dropping the first three digits still matches, so the mobile filter matches part of the
        ' number.
        Assert.Equal({today.PrSlno}, Listed(Date.Today.AddDays(-1), Date.Today, mobile:=today.Mobile.Substring(3)))
        Assert.Equal({today.PrSlno}, Listed(Date.Today.AddDays(-1), Date.Today, clinic:=today.Clinic))
        ' Dropping one character from the clinic matches nothing, so the clinic filter must be
        ' exact.
        Assert.Empty(Listed(Date.Today.AddDays(-1), Date.Today, clinic:=today.Clinic.Substring(1)))
    End Sub

    <Fact>
    Public Sub QuotedLists_AreDecoded_AndAnEmptyListMatchesNothing()
        Dim a = NewRequest(rh, ho), b = NewRequest(rh, ho)
        ' The ids go in as one string of single-quoted values joined by commas. The result is
        ' eight rows across the two requests.
        Dim lines = bll.GetPendingproceduresDetails("'" & a.PrSlno & "','" & b.PrSlno & "'", ho, rh)
        Assert.Equal(8, lines.Rows.Count)
        Dim first = lines.Rows(0)
        ' The first row belongs to request a. Duration is decimal, so it is formatted to a whole
        ' number before comparing.
        Assert.Equal("Blood|Complete Blood Count|Haemoglobin|2|H|" & a.PtNo, String.Join("|", first("Sample"), first("Main"), first("Sub"), CDec(first("Duration")).ToString("0"), first("Dur_Type"), first("PT_NO")))
        ' A different first code hides request a, even though its id is listed.
        Assert.Empty(bll.GetPendingproceduresDetails("'" & a.PrSlno & "'", ho, NewCode("R")).Rows)
        ' An unmatched quoted value gives no rows, and neither does an empty list below.
        Assert.Empty(bll.GetPendingproceduresDetails("'x''y'", ho, rh).Rows)
        Assert.Empty(bll.GetPendingproceduresDetails("", ho, rh).Rows)
        Assert.Empty(bll.GetSamples("").Rows)
    End Sub

    <Fact>
    Public Sub Generate_SharesANumberPerSampleTypeOfARequest_AndKeepsGivenNumbers()
        Dim a = NewRequest(rh, ho), b = NewRequest(rh, ho)
        Assert.True(bll.GenerateMutliSampleNumber(a.Lines(1, 2)))
        Dim first = SampleNumber(a.PrSlno, 1)
        Assert.Equal(first, SampleNumber(a.PrSlno, 2))
        Assert.True(bll.GenerateMutliSampleNumber(a.Lines(1, 3, 4).Concat(b.Lines(1)).ToList))
        Assert.Equal(first, SampleNumber(a.PrSlno, 1))
        Assert.NotEqual(first, SampleNumber(a.PrSlno, 3))
        Assert.NotEqual(SampleNumber(a.PrSlno, 3), SampleNumber(a.PrSlno, 4))
        Assert.NotEqual(SampleNumber(a.PrSlno, 3), SampleNumber(b.PrSlno, 1))
        Dim samples = bll.GetSamples("'" & a.PrSlno & "'")
        Assert.Equal(4, samples.Rows.Count)
        Assert.Equal({"Haemoglobin", "Y"}, {samples.Rows(0)("SUB"), samples.Rows(0)("SMC_MARKED")})
    End Sub

    <Fact>
    Public Sub Generate_SavesNothingWhenALineFails()
        Dim r = NewRequest(rh, ho)
        Dim lines = r.Lines(1, 4)
        lines(1).UserCode = New String("U"c, 30)
        Assert.False(bll.GenerateMutliSampleNumber(lines))
        Assert.Null(SampleNumber(r.PrSlno, 1))
    End Sub

    <Fact>
    Public Sub Delete_RemovesAllOrNothing_AndRecordsEachLine()
        Dim r = NewRequest(rh, ho)
        Assert.True(bll.GenerateMutliSampleNumber(r.Lines(1, 2, 4)))
        Dim lines = r.Lines(1, 2)
        For Each l In lines
            l.SampleNo = SampleNumber(r.PrSlno, 1)
            l.Remarks = "clotted"
        Next
        Dim missing = r.Lines(3)(0)
        missing.SampleNo = SampleNumber(r.PrSlno, 1)
        Assert.False(bll.DeleteSampleNumber(lines.Concat({missing}).ToList))
        Assert.NotNull(SampleNumber(r.PrSlno, 1))
        Assert.True(bll.DeleteSampleNumber(lines))
        Assert.Null(SampleNumber(r.PrSlno, 1))
        Assert.Null(SampleNumber(r.PrSlno, 2))
        Assert.NotNull(SampleNumber(r.PrSlno, 4))
        ' Each deleted line writes its own sample_deletion row with its remarks, giving two here.
        Assert.Equal(2L, Sql("SELECT count(*) FROM sample_deletion WHERE pr_slno = @p0 AND remarks = 'clotted'", r.PrSlno))
    End Sub

    <Fact>
    Public Sub Labels_ArePrintedNoCopyTimes_AndStored()
        Dim r = NewRequest(rh, ho)
        Dim label = New SampleCollectionPrintDto With {.SampleNo = "S" & r.PrSlno, .SampleChar = "HEM(B)", .Ptno = r.PtNo, .NoCopy = 3, .bmcslno = r.PrSlno.ToString, .SampleDate = New Date(2026, 12, 31, 14, 5, 0)}
        ' The entry with NoCopy 0 must produce no output.
        Dim printed = bll.SaveBarCodeData(New List(Of SampleCollectionPrintDto) From {label, New SampleCollectionPrintDto With {.SampleNo = "none", .NoCopy = 0}})
        ' Each copy is one output line: the sample number, two spaces, then the sample characters.
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(printed, "^S" & r.PrSlno & "  HEM\(B\)$", Text.RegularExpressions.RegexOptions.Multiline).Count)
        Assert.Contains("31/12/2026 02:05 PM", printed)
        Assert.DoesNotContain("none", printed)
        Assert.Equal(3, Sql("SELECT copies FROM barcode_print WHERE pr_slno = @p0", r.PrSlno.ToString))
    End Sub

    <Fact>
    Public Sub Dates_AreReadExactlyInTheirFormat()
        Dim gen As New GenFunction
        Dim value As Date = New Date(2000, 1, 1)
        gen.ConvertToDate("31/12/2026", value, "dd/MM/yyyy")
        Assert.Equal(New Date(2026, 12, 31), value)
        ' Text that does not fit the format leaves value as it was from the previous parse.
        gen.ConvertToDate("12/31/2026", value, "dd/MM/yyyy")
        Assert.Equal(New Date(2026, 12, 31), value)
        ' With hh and tt, "09:15:00 PM" reads as 21:15.
        gen.ConvertToDate("05/03/2026 09:15:00 PM", value, "dd/MM/yyyy hh:mm:ss tt")
        Assert.Equal(New Date(2026, 3, 5, 21, 15, 0), value)
        Assert.Equal("05/03/2026 09:15 PM", gen.GetDateString(value, "dd/MM/yyyy hh:mm tt"))
    End Sub
End Class
