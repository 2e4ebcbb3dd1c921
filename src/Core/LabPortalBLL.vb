Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>Lab requests of the lab portal and the sample numbers and labels of their tests.</summary>
    Public Class LabPortalBLL

        ''' <summary>A referring centre's requests of a hospital from fromDate to toDate (whole days), narrowed by each non-empty filter.</summary>
        Public Function GetPendingProcedureRequestsForSampleGeneration(ByVal rhCode As String, ByVal hoCode As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal patientNo As String, ByVal patientName As String, ByVal mobile As String, ByVal refClinicNo As String) As DataTable
            ' The date range is half open: from 5 Mar to 5 Mar selects prd_date from 5 Mar 00:00
            ' up to, but not including, 6 Mar 00:00. An empty filter makes its clause true. Name
            ' and mobile match anywhere in the text, name ignoring case, while patient and clinic
            ' numbers must match exactly. samplecount counts only lines that have a sample row and
            ' actualcount counts all lines, so equal counts mean every line is numbered.
            Return Db.Table("SELECT r.pr_slno, r.prd_date, r.pt_no, p.ptc_name AS ptname, p.ptc_mobile, r.refclinicptno, " &
                "count(s.smc_slno) AS samplecount, count(*) AS actualcount " &
                "FROM procedure_request r JOIN patient p ON p.pt_no = r.pt_no " &
                "JOIN procedure_request_line n ON n.pr_slno = r.pr_slno " &
                "LEFT JOIN sample_collection s ON s.pr_slno = n.pr_slno AND s.prn_itemslno = n.prn_itemslno " &
                "WHERE r.lprh_code = @p0 AND r.ho_code = @p1 AND r.prd_date >= @p2 AND r.prd_date < @p3 " &
                "AND (@p4 = '' OR r.pt_no = @p4) AND (@p5 = '' OR strpos(lower(p.ptc_name), lower(@p5)) > 0) " &
                "AND (@p6 = '' OR strpos(p.ptc_mobile, @p6) > 0) AND (@p7 = '' OR r.refclinicptno = @p7) " &
                "GROUP BY r.pr_slno, p.ptc_name, p.ptc_mobile ORDER BY r.prd_date, r.pr_slno",
                rhCode, hoCode, fromDate.Date, toDate.Date.AddDays(1), Unquote(patientNo), Unquote(patientName), Unquote(mobile), Unquote(refClinicNo))
        End Function

        ''' <summary>The test lines of the listed requests ('12','13'), with their sample numbers where given.</summary>
        Public Function GetPendingproceduresDetails(ByVal prSlNos As String, ByVal mhCode As String, ByVal rhCode As String) As DataTable
            ' QuotedList turns '12','13' into a text array matched with "pr_slno::text = ANY", so
            ' an empty list returns no rows. Empty or Nothing mhCode and rhCode drop the hospital
            ' and centre conditions. Lines without a sub-test or without a sample number still
            ' appear, with NULL in those columns.
            Return Db.Table("SELECT n.pr_slno AS promastslno, r.pt_no, p.ptc_name, r.prd_date, n.pd_code, n.tsc_pdcodesub, " &
                "m.pd_name AS main, t.tsc_name AS sub, st.sm_name AS sample, m.duration, m.dur_type, n.prn_itemslno, n.laboutlet, s.smc_slno " &
                "FROM procedure_request_line n JOIN procedure_request r ON r.pr_slno = n.pr_slno " &
                "JOIN patient p ON p.pt_no = r.pt_no JOIN procedure_master m ON m.pd_code = n.pd_code " &
                "JOIN sample_type st ON st.sm_code = m.sm_code " &
                "LEFT JOIN sub_test t ON t.pd_code = n.pd_code AND t.tsc_pdcodesub = n.tsc_pdcodesub " &
                "LEFT JOIN sample_collection s ON s.pr_slno = n.pr_slno AND s.prn_itemslno = n.prn_itemslno " &
                "WHERE n.pr_slno::text = ANY(@p0) AND (@p1 = '' OR r.ho_code = @p1) AND (@p2 = '' OR r.lprh_code = @p2) " &
                "ORDER BY n.pr_slno, n.prn_itemslno",
                QuotedList(prSlNos), If(mhCode, ""), If(rhCode, ""))
        End Function

        ''' <summary>Gives the lines sample numbers: the new lines of one request with the same sample type
        ''' and outlet share one new number; a line that has a number keeps it. True when saved.</summary>
        Public Function GenerateMutliSampleNumber(ByVal lines As List(Of SampleCollectionDto)) As Boolean
            ' Any exception is logged and the method returns False. Commit is the last step, so a
            ' failure leaves the transaction uncommitted, and disposing it saves no line of the
            ' batch.
            Try
                Using cn = Db.Open(), tx = cn.BeginTransaction()
                    ' Maps request, sample type and outlet to the number drawn for that group. It
                    ' lasts only for this call, so a later call for another line of the same group
                    ' draws a fresh number.
                    Dim numbers As New Dictionary(Of String, String)
                    For Each l As SampleCollectionDto In lines
                        ' Finds the line's sample type, but only when the request, item, main code
                        ' and sub code match and the line has no sample row yet. Otherwise the
                        ' result is Nothing. A Nothing sub code is compared as '' against
                        ' coalesce.
                        Dim sampleType = Db.Command(cn, "SELECT m.sm_code FROM procedure_request_line n JOIN procedure_master m ON m.pd_code = n.pd_code " &
                            "WHERE n.pr_slno::text = @p0 AND n.prn_itemslno::text = @p1 AND n.pd_code = @p2 AND coalesce(n.tsc_pdcodesub, '') = @p3 " &
                            "AND NOT EXISTS (SELECT 1 FROM sample_collection s WHERE s.pr_slno = n.pr_slno AND s.prn_itemslno = n.prn_itemslno)",
                            l.BillSlno, l.BillCnt, l.MainPdCode, If(l.SubPdCode, "")).ExecuteScalar()
                        ' A skipped line keeps any number it had and adds nothing. A batch made
                        ' only of such lines still commits and returns True.
                        If sampleType Is Nothing Then Continue For
                        ' Tabs keep the parts apart. Example: items 1 and 2 of request 12 (blood,
                        ' outlet OUT) share the key 12/TBLD/OUT and one number, while item 4
                        ' (urine) gets its own.
                        Dim key As String = l.BillSlno & vbTab & sampleType.ToString & vbTab & l.DestinationOutlet
                        If Not numbers.ContainsKey(key) Then
                            ' Numbers come from a database sequence, so they never repeat across
                            ' calls. A value taken by nextval is not given back on rollback.
                            numbers(key) = Db.Command(cn, "SELECT nextval('sample_number_seq')::text").ExecuteScalar().ToString
                        End If
                        ' BillSlno and BillCnt arrive as text and are cast to integer in SQL. Text
                        ' that is not digits makes the insert fail, so the whole call returns
                        ' False.
                        Db.Command(cn, "INSERT INTO sample_collection (pr_slno, prn_itemslno, smc_slno, pd_code, smc_tscpdcode, smc_marked, outside_test, " &
                            "outside_remarks, original_oucode, destination_outlet, user_code, ho_code, user_domain, machine_name, app_name) " &
                            "VALUES (@p0::integer, @p1::integer, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14)",
                            l.BillSlno, l.BillCnt, numbers(key), l.MainPdCode, l.SubPdCode, If(l.Marked, "Y"), l.OutsideTest, l.OutsideTestRemarks,
                            l.OriginalOuCode, l.DestinationOutlet, l.UserCode, l.MultiHospitalCode, l.UserDomainName, l.MachineName, l.AppName).ExecuteNonQuery()
                    Next
                    ' Committing only after every line is inserted saves the batch all or nothing.
                    tx.Commit()
                End Using
                Return True
            Catch ex As Exception
                Call New GenFunction().AddToLogFile("Method : GenerateMutliSampleNumber , Exception: " + ex.Message, ex, "", "")
                Return False
            End Try
        End Function

        ''' <summary>The sample rows of the listed requests ('12','13').</summary>
        Public Function GetSamples(ByVal prSlNos As String) As DataTable
            ' The text array is wrapped in an Object array on purpose. Passed alone, a String()
            ' would itself become the ParamArray, and its items would bind as @p0, @p1 and so on.
            Return Db.Table("SELECT s.smc_slno, s.pr_slno, st.sm_name AS sample, t.tsc_name AS sub, s.smc_marked, s.smc_date, s.pd_code, " &
                "s.smc_tscpdcode, s.prn_itemslno, s.smc_dispatched " &
                "FROM sample_collection s JOIN procedure_master m ON m.pd_code = s.pd_code JOIN sample_type st ON st.sm_code = m.sm_code " &
                "LEFT JOIN sub_test t ON t.pd_code = s.pd_code AND t.tsc_pdcodesub = s.smc_tscpdcode " &
                "WHERE s.pr_slno::text = ANY(@p0) ORDER BY s.pr_slno, s.smc_slno, s.prn_itemslno", New Object() {QuotedList(prSlNos)})
        End Function

        ''' <summary>What the labels of a request print: a row per line that has a sample number.</summary>
        Public Function GetSampleDetails(ByVal prSlNo As String) As DataTable
            ' Age is the years, months and days from birth to the request date. For example, born
            ' 1 May 1980 with a request on 5 Mar 2026 gives 45, 10 and 4, and a missing birth date
            ' gives zeros. Rows are ordered by sample number, so lines that share a number come
            ' together.
            Return Db.Table("SELECT r.pt_no, p.ptc_name, coalesce(p.prefix, '') AS prefix, p.ptc_sex, " &
                "coalesce(date_part('year', age(r.prd_date, p.ptd_dob)), 0) AS ptn_yearage, " &
                "coalesce(date_part('month', age(r.prd_date, p.ptd_dob)), 0) AS ptn_monthage, " &
                "coalesce(date_part('day', age(r.prd_date, p.ptd_dob)), 0) AS ptn_dayage, " &
                "p.ptc_servno, coalesce(d.doc_name, '') AS doc_name, r.pr_slno AS bmc_slno, r.bm_no, r.prd_date AS bmd_date, " &
                "r.bmc_cacr, r.bmc_ipop, m.pg_alias AS pgc_alias, s.smc_date, st.sm_barcodechar AS pdc_barcodechar, m.sm_code, m.pd_alias AS mainalias " &
                "FROM sample_collection s JOIN procedure_request r ON r.pr_slno = s.pr_slno JOIN patient p ON p.pt_no = r.pt_no " &
                "LEFT JOIN doctor d ON d.do_code = p.do_code JOIN procedure_master m ON m.pd_code = s.pd_code " &
                "JOIN sample_type st ON st.sm_code = m.sm_code " &
                "WHERE r.pr_slno::text = @p0 ORDER BY s.smc_slno, s.prn_itemslno", Unquote(prSlNo))
        End Function

        ''' <summary>Stores the labels for the label printer and returns their printable text, each label NoCopy times.</summary>
        Public Function SaveBarCodeData(ByVal labels As List(Of SampleCollectionPrintDto)) As String
            Dim text As New Text.StringBuilder
            ' Exceptions are not caught here. They reach the caller, and the uncommitted
            ' transaction is discarded when the Using ends, so no label row stays stored.
            Using cn = Db.Open(), tx = cn.BeginTransaction()
                For Each l As SampleCollectionPrintDto In labels
                    ' Each label has four lines followed by a blank line: sample number, barcode
                    ' character and optional sample type; patient number and name; age, gender,
                    ' patient type, bill type and bill number; then the 12-hour sample date,
                    ' doctor and service number.
                    Dim label As String = String.Join(vbLf, {
                        l.SampleNo & "  " & l.SampleChar & If(String.IsNullOrEmpty(l.SampleType), "", "  " & l.SampleType),
                        l.Ptno & "  " & l.Ptname,
                        l.Age & " / " & l.Gender & "  " & l.PType & " " & l.BillType & "  " & l.Bilno,
                        l.SampleDate.ToString("dd/MM/yyyy hh:mm tt", Globalization.CultureInfo.InvariantCulture) & "  " & l.DocName & "  " & l.ServiceNo}) & vbLf & vbLf
                    ' One row is stored per label with its copy count, not one row per copy, and
                    ' the stored text is a single label.
                    Db.Command(cn, "INSERT INTO barcode_print (smc_slno, pr_slno, pt_no, copies, label, user_code) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                        l.SampleNo, l.bmcslno, l.Ptno, l.NoCopy, label, l.UserCode).ExecuteNonQuery()
                    For i As Integer = 1 To l.NoCopy
                        text.Append(label)
                    Next
                Next
                tx.Commit()
            End Using
            Return text.ToString
        End Function

        ''' <summary>Takes the sample number off the lines and records each deletion; True when every line was removed.</summary>
        Public Function DeleteSampleNumber(ByVal lines As List(Of SampleCollectionDto)) As Boolean
            ' There is no Try here, so a database error reaches the caller. The transaction is
            ' never committed in that case and is rolled back when disposed.
            Using cn = Db.Open(), tx = cn.BeginTransaction()
                For Each l As SampleCollectionDto In lines
                    ' Deletes only when request, main code, sub code (Nothing counts as ''), item
                    ' and sample number all match. A stale sample number therefore removes
                    ' nothing.
                    Dim removed As Integer = Db.Command(cn, "DELETE FROM sample_collection WHERE pr_slno::text = @p0 AND pd_code = @p1 " &
                        "AND coalesce(smc_tscpdcode, '') = @p2 AND prn_itemslno::text = @p3 AND smc_slno = @p4",
                        l.BillSlno, l.MainPdCode, If(l.SubPdCode, ""), l.BillCnt, l.SampleNo).ExecuteNonQuery()
                    ' One unmatched line undoes every deletion and audit row made so far in the
                    ' call and returns False. Deleting the same line twice therefore fails.
                    If removed = 0 Then
                        tx.Rollback()
                        Return False
                    End If
                    ' Writes one audit row per deleted line, with the remarks, user and machine
                    ' details. Sampledate is bound as a timestamp.
                    Db.Command(cn, "INSERT INTO sample_deletion (pr_slno, prn_itemslno, pd_code, tsc_pdcode, smc_slno, remarks, user_code, ho_code, " &
                        "user_name, user_domain, machine_name, app_name, patient_id, patient_name, sample_date, sample_name) " &
                        "VALUES (@p0::integer, @p1::integer, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15)",
                        l.BillSlno, l.BillCnt, l.MainPdCode, l.SubPdCode, l.SampleNo, l.Remarks, l.UserCode, l.MultiHospitalCode,
                        l.UserName, l.UserDomainName, l.MachineName, l.AppName, l.PatientID, l.PatientName, l.Sampledate, l.SampleName).ExecuteNonQuery()
                Next
                ' This is reached only when every line removed a row. An empty list commits
                ' nothing and returns True.
                tx.Commit()
            End Using
            Return True
        End Function

    End Class

End Namespace
