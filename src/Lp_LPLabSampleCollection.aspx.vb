Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.IO
Imports System.Web.UI.WebControls
Imports System.Linq
Imports System.Reflection

''' <summary>
''' Code-behind for a lab sample collection page, built around two pieces of shared state. The user
''' filters pending procedure requests by date and patient fields and checks rows in RptBillDetails.
''' LoadDetlRep turns the checked rows into a quoted serial list kept in hidbmcslno and draws one
''' table of tests for them. btSave then generates sample numbers for the ticked tests, and
''' LoadSampleCollectionGrid lists the undispatched samples for barcode printing. The other shared
''' state is the ViewState entries HeaderTable and TotalCount, which DrawTest writes and
''' ValidatePage and GenerateSampleNumber read. Two shared page methods print barcodes and delete
''' sample numbers.
''' </summary>
Public Class LP_LPLabSampleCollection
    Inherits System.Web.UI.Page

    Protected WithEvents divLoadMessage As System.Web.UI.UpdateProgress
    Protected WithEvents txtFdate As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtTdate As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnshow As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents hidbmcslno As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidbillno As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnSlno As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidaccepted As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents DivDate As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents SampleAllButton As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents SamplePartialButton As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents SampleGeneratedButton As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hidverification As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtID As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtPatName As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtmobileno As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtrefclinicmrnno As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnSearch As System.Web.UI.WebControls.Image
    Protected WithEvents RptBillDetails As System.Web.UI.WebControls.Repeater
    Protected WithEvents plhtests As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents RptSample As System.Web.UI.WebControls.Repeater
    Protected WithEvents tbdybarcode As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents DivMainCont As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnTempButton As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btSave As System.Web.UI.WebControls.Button
    Protected WithEvents btnbarCode As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btndel As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnDispatch As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btdummy As System.Web.UI.HtmlControls.HtmlInputSubmit
    Protected WithEvents hidPrslno As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents UpdatePanel1 As System.Web.UI.UpdatePanel

    Public BarCodePopup As String
    Private mhCode As String
    Private counterCode As String
    Private hdprSlno As String = ""
    Private userCode As String
    Private billDate As DateTime
    Private decimalCount As Int32 = 2
    ''' <summary>
    ''' Helper instance used across the page for session checks, client script injection, date
    ''' conversion and error logging.
    ''' </summary>
    Dim _genFn As New GenFunction
    Dim FinYr As String
    Public Timeval As String = ""
    Private dSender As System.Web.UI.WebControls.Button
    Private DE As System.EventArgs

    ''' <summary>
    ''' The lab portal session is checked on every request before anything else runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _genFn.CheckLPSession()
        ' On first load both date boxes default to today in the dd/MM/yyyy form, which
        ' LoadRequestDetails parses back with the same pattern.
        If Not IsPostBack Then
            txtFdate.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            txtTdate.Value = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
            Call LoadRequestDetails()
            _genFn.RunScript(Me, "CheckActive();", True)
        Else
            ' On postback the dynamic test table is rebuilt from the checked repeater rows before
            ' any click handler runs. GenerateSampleNumber and ValidatePage find the generated
            ' checkboxes and hidden inputs by ID inside that table. Without this rebuild the table
            ' would not exist when they look.
            Call LoadDetlRep()
        End If
    End Sub
    ''' <summary>
    ''' Rebinds the request list with the current filters and then redraws the test table. Only rows
    ''' checked in the freshly bound repeater are used, so the table matches the new list rather
    ''' than the earlier selection.
    ''' </summary>
    Protected Sub btnshow_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnshow.ServerClick
        Call LoadRequestDetails()
        plhtests.Controls.Clear()
        Call LoadDetlRep()
    End Sub
    ''' <summary>
    ''' Page_Load has already rebuilt the table once. This handler rebuilds it again, which
    ''' refreshes hidbmcslno, and then loads the sample grid for that serial list.
    ''' </summary>
    Protected Sub btdummy_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btdummy.ServerClick
        Call LoadDetlRep()
        LoadSampleCollectionGrid(hidbmcslno.Value)
    End Sub
    ''' <summary>
    ''' Loads pending requests for the date range and the optional patient filters into
    ''' RptBillDetails. The result is then narrowed by the Partial or Generated mode held in
    ''' hidverification. Any exception is logged and shown to the user as a generic warning instead
    ''' of propagating.
    ''' </summary>
    Sub LoadRequestDetails()
        Try
            Dim PendingReq As DataTable
            PendingReq = New DataTable
            Dim FromD, ToD As New Date, dtChecked As New DataTable
            _genFn.ConvertToDate(txtFdate.Value, FromD, "dd/MM/yyyy")
            _genFn.ConvertToDate(txtTdate.Value, ToD, "dd/MM/yyyy")

            ' A reversed range is refused. Both dates reset to today and the method returns before
            ' the query, so the repeater keeps whatever it was bound to before.
            If FromD > ToD Then
                _genFn.RunScript(Me, "ShowError('Warning','From date should not be greater than To date')", True)
                txtFdate.Value = _genFn.GetDateString(Date.Now, "dd/MM/yyyy")
                txtTdate.Value = _genFn.GetDateString(Date.Now, "dd/MM/yyyy")

                Exit Sub
            End If
            Dim PatNumber As String = ""
            ' A typed patient ID is normalised through PatientBLL and written back to the box, so
            ' the user sees the form that was searched.
            If txtID.Value.Trim.Length > 0 Then
                PatNumber = txtID.Value
                Dim vbll As New PatientBLL
                PatNumber = vbll.PatientNumberConvert(PatNumber)

                txtID.Value = PatNumber
            End If
            ' Embedded single quotes in every text filter are doubled before the values go to the
            ' query.
            Dim dtList As DataTable = New LabPortalBLL().GetPendingProcedureRequestsForSampleGeneration(Session("LPRHCode"), Session("HoCode"), FromD, ToD, PatNumber.Replace("'", "''"), txtPatName.Value.Replace("'", "''"), txtmobileno.Value.Replace("'", "''"), txtrefclinicmrnno.Value.Replace("'", "''"))
            Dim dtpatList As New DataTable()
            ' With no matching rows, dtpatList stays an empty table and the repeater renders
            ' nothing.
            If dtList.Rows.Count > 0 Then

                ' Partial keeps requests whose SampleCount differs from ActualCount or is zero;
                ' for example 2 of 3 or 0 of 0. Generated keeps requests where the two counts
                ' match and are non-zero, such as 3 of 3. Any other mode value shows every row.
                ' The match count is checked first because CopyToDataTable throws on an empty
                ' sequence.
                If hidverification.Value = "Partial" Then
                    If dtList.Select("SampleCount<>ActualCount or SampleCount=0").Length > 0 Then
                        dtpatList = dtList.Select("SampleCount<>ActualCount or SampleCount=0").CopyToDataTable
                    End If

                ElseIf hidverification.Value = "Generated" Then
                    If dtList.Select("SampleCount=ActualCount and SampleCount<>0").Length > 0 Then
                        dtpatList = dtList.Select("SampleCount=ActualCount and SampleCount<>0").CopyToDataTable
                    End If
                Else
                    dtpatList = dtList
                End If
            End If

            RptBillDetails.DataSource = dtpatList
            RptBillDetails.DataBind()
        Catch ex As Exception
            ' The log entry records the current method name and the raw request URL with the
            ' exception.
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Warning','Error on loading results ');", True)
        End Try

    End Sub
    ''' <summary>
    ''' Collects the checked repeater rows into comma-separated lists of quoted values, doubling any
    ''' embedded quote. For example, rows with request serials 101 and 105 give '101','105'. The
    ''' request list is stored in hidbmcslno for later IN filters and grid loading. With nothing
    ''' checked both lists are empty and LoadTest draws a header-only table.
    ''' </summary>
    Sub LoadDetlRep()
        Dim PrSlNo As String = ""
        Dim PtNo As String = ""
        For i As Int32 = 0 To RptBillDetails.Items.Count - 1
            Dim chk As System.Web.UI.HtmlControls.HtmlInputCheckBox
            chk = CType(RptBillDetails.Items(i).FindControl("chkItems"), System.Web.UI.HtmlControls.HtmlInputCheckBox)
            If chk.Checked Then
                PrSlNo = PrSlNo + "'" + CType(RptBillDetails.Items(i).FindControl("hidPrSlno"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Replace("'", "''") + "'" + ","
                PtNo = PtNo + "'" + CType(RptBillDetails.Items(i).FindControl("hidPatientNo"), System.Web.UI.HtmlControls.HtmlInputHidden).Value.Replace("'", "''") + "'" + ","
            End If
        Next
        Dim trimchar() As Char = {Convert.ToChar(",")}
        ' Removes the trailing comma left by the last appended value.
        PrSlNo = PrSlNo.TrimEnd(trimchar)
        hidbmcslno.Value = PrSlNo
        PtNo = PtNo.TrimEnd(trimchar)

        Call LoadTest(PtNo, PrSlNo)
    End Sub
    ''' <summary>
    ''' A non-empty serial list loads test details. Otherwise an empty table is drawn, so the
    ''' placeholder still holds a header-only table and the HeaderTable ViewState entry is reset.
    ''' </summary>
    Private Sub LoadTest(Optional ByVal PtNo As String = "", Optional ByVal PrSlNo As String = "")
        Dim sampleBLL As New SampleCollectionBLL
        If PrSlNo <> "" Then
            Call GetBillDetailsByBillNo(PrSlNo, Session("HoCode"), Session("LPRHCode"))
        Else
            Call DrawTest(New DataTable)
        End If

    End Sub
    ''' <summary>
    ''' Fetches the test rows for the quoted serial list and adds a duration in minutes to each. It
    ''' draws the test table from a distinct projection and then sets the generate and delete
    ''' buttons from whether any selected test still lacks a sample number. Errors are logged and
    ''' shown as a generic warning.
    ''' </summary>
    Private Sub GetBillDetailsByBillNo(ByVal PrSlNo As String, Optional ByVal MhCode As String = "", Optional ByVal RhCode As String = "")
        Dim ctr As Integer = 0
        Dim slno As Integer = 0
        Dim dtPtDetl As New DataTable
        Dim dtPrdetl As New DataTable
        Dim Ptno As String = ""
        Dim Ptcname As String = ""
        Dim docCode As String = ""
        Dim DocName As String = ""
        Dim sampleBLL As New SampleCollectionBLL
        Dim RequestBLL As New LabPortalBLL
        Try
            _genFn.CheckSession()
            Dim dtBillDetl As DataTable
            Dim drPtrdt As DataRow = Nothing
            Dim chkforEmergency As String = "N"
            Dim dtPrAdd As New DataTable
            dtBillDetl = RequestBLL.GetPendingproceduresDetails(PrSlNo, MhCode, RhCode)

            ' The calcduration column is added before the loop, so rows with a null Dur_Type keep
            ' it empty.
            dtBillDetl.Columns.Add("calcduration")
            If dtBillDetl.Rows.Count > 0 Then
                For i As Integer = 0 To dtBillDetl.Rows.Count - 1
                    drPtrdt = dtBillDetl.Rows(i)
                    If Not IsDBNull(dtBillDetl.Rows(i).Item("Dur_Type")) Then
                        ' D is treated as days and H as hours; any other type copies Duration
                        ' unchanged. For example, Duration 2 with type D gives 2 × 24 × 60 = 2880,
                        ' and Duration 3 with type H gives 180.
                        If dtBillDetl.Rows(i).Item("Dur_Type") = "D" Then
                            drPtrdt("calcduration") = drPtrdt("Duration") * 24 * 60
                        ElseIf dtBillDetl.Rows(i).Item("Dur_Type") = "H" Then
                            drPtrdt("calcduration") = drPtrdt("Duration") * 60
                        Else
                            drPtrdt("calcduration") = drPtrdt("Duration")
                        End If
                    End If
                Next
                Dim DVdtBillDetl As New DataView(dtBillDetl)
                Dim DtHeader As DataTable = DVdtBillDetl.ToTable(True, "PT_NO", "PRD_DATE", "PROMASTSLNO", "SMC_SLNO")
                Dim DV As New DataView(dtBillDetl)
                ' The distinct projection over these columns collapses identical detail rows, so
                ' each test appears once in the drawn table.
                Dim dt As DataTable = DV.ToTable(True, "Sample", "Main", "Sub", "SMC_SLNO", "Dur_Type", "PROMASTSLNO", "PD_CODE", "TSC_PDCODESUB", "calcduration", "Duration", "PRN_ITEMSLNO", "LABOUTLET", "PT_NO", "PTC_NAME")
                Call DrawTest(dt, Nothing)
                ' Counts tests in the selected requests whose SMC_SLNO is still null. The filter
                ' reuses the quoted list in hidbmcslno as an IN clause.
                Dim Cnt As Int32 = dtBillDetl.Select("[PROMASTSLNO] IN (" + hidbmcslno.Value + ") AND [SMC_SLNO] IS NULL").Count
                ' If any test is still pending, the generate button is enabled and delete is
                ' hidden. If every test already has a sample number, generating is disabled and
                ' the delete and barcode buttons are shown.
                If Cnt > 0 Then
                    btnTempButton.Disabled = False
                    btndel.Visible = False
                Else
                    btnTempButton.Disabled = True
                    btndel.Visible = True
                    btndel.Style("display") = "inline-block"
                    btnbarCode.Style("display") = "inline-block"
                End If
            End If
            slno = 0
            ctr = 0
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Warning','Error on loading results ');", True)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the single test table inside plhtests. The table has a header row, then a grouping
    ''' row per distinct request, patient and name, each followed by one row per test. A running
    ''' Slno, starting at 1 and shared by all groups, suffixes every control ID. For example, two
    ''' requests with 3 and 2 tests produce IDs _1 to _5, and TotalCount is stored as 6.
    ''' </summary>
    Private Sub DrawTest(ByVal DtData As DataTable, Optional ByVal DtSub As DataTable = Nothing)
        Dim tblTests As New Table
        ' The placeholder is cleared because this method can run more than once per request, for
        ' example from Page_Load and then from a click handler. Clearing it prevents duplicate
        ' tables with clashing IDs.
        plhtests.Controls.Clear()
        tblTests.CellPadding = "5"
        tblTests.CellSpacing = "0"
        tblTests.Attributes.Add("class", "CommonTable TblDetl")
        ' This fixed ID is how GenerateSampleNumber and ValidatePage locate the table through
        ' plhtests.FindControl.
        tblTests.ID = "tblRequestDetails"
        tblTests.Style.Add("margin-bottom", "25px")
        tblTests.Style.Add("margin-top", "2px")
        tblTests.Style.Add("line-height", "15px")
        tblTests.Style.Add("cursor", "pointer")
        tblTests.Style.Add("text-align", "left")
        tblTests.Style.Add("width", "100%")

        Dim trHead As New TableRow
        Dim TcHead As TableCell

        trHead.Style.Add("background-color", "#e3e2e2")
        trHead.TableSection = TableRowSection.TableHeader

        Dim TcSLNo As New TableCell
        TcSLNo.Style.Add("width", "4%")
        TcSLNo.Text = "<b>Sl#</b>"
        trHead.Controls.Add(TcSLNo)

        Dim TcSample As New TableCell
        TcSample.Style.Add("width", "10%")
        TcSample.Text = "<b>Sample</b>"
        trHead.Controls.Add(TcSample)
        Dim TcMain As New TableCell
        TcMain.Style.Add("width", "10%")
        TcMain.Text = "<b>Main</b>"
        trHead.Controls.Add(TcMain)

        Dim TcSub As New TableCell
        TcSub.Style.Add("width", "10%")
        TcSub.Text = "<b>Sub</b>"
        trHead.Controls.Add(TcSub)

        TcHead = New TableCell
        TcHead.Style.Add("width", "10%")
        TcHead.Text = "<b>Generate Sample#</b>"
        trHead.Controls.Add(TcHead)

        Dim tchdTestdur As New TableCell
        tchdTestdur.Style.Add("width", "10%")
        tchdTestdur.Text = "<b>Duration</b>"
        trHead.Controls.Add(tchdTestdur)

        Dim Enablevalue As Boolean = False
        tblTests.Controls.Add(trHead)
        ' HeaderTable is cleared first, so an empty draw makes the save path report "No selection
        ' found".
        Me.ViewState("HeaderTable") = Nothing

        If Not IsNothing(DtData) AndAlso DtData.Rows.Count > 0 Then
            Dim DV As New DataView(DtData)
            ' One entry per distinct request, patient and name triple drives the grouping rows. It
            ' is also saved in ViewState as the marker that a selection exists.
            Dim DTHeder As DataTable = DV.ToTable(True, "PROMASTSLNO", "PT_NO", "PTC_NAME")
            Me.ViewState("HeaderTable") = DTHeder
            Dim Slno As Integer = 1
            If Not IsNothing(DTHeder) Then
                For i As Int32 = 0 To DTHeder.Rows.Count - 1
                    Dim DrColl As New ArrayList
                    DrColl.Clear()
                    Dim ColCount As Integer = 1
                    Dim tbrow As New TableRow
                    Dim Tcell As New TableCell
                    Dim PatID_intro As String = ""
                    Dim docName As String = ""
                    Dim dt As DataTable
                    Dim PatientID As Object = Nothing
                    Tcell.Style.Add("padding", "2px")
                    Tcell.Style.Add("font-size", "12px")
                    Tcell.Style.Add("text-align", "left")
                    Tcell.Style.Add("background-color", "#dddddd8f")
                    Tcell.Attributes.Add("class", "EnableSelection HeadClass")

                    PatientID = DTHeder.Rows(i).Item("PT_NO")
                    If Not IsDBNull(PatientID) Then
                        Dim patientMaster As New PatientBLL
                        ' Looks up the patient by number and reads DO_CODE from the first returned
                        ' row into docName. A DBNull code leaves docName empty.
                        dt = patientMaster.GetPatientById(PatientID, "", "", "", "")

                        If Not IsDBNull(dt.Rows(0).Item("DO_CODE")) Then
                            docName = dt.Rows(0).Item("DO_CODE")
                        End If
                    End If

                    ' The grouping cell spans the full width of the test rows beneath it.
                    Tcell.ColumnSpan = "9"

                    ' The patient number is written as is, while the patient name is HTML-encoded
                    ' both in the tooltip and in the visible text.
                    Tcell.Text = "<div style='float:left;'> <b>Patient ID </b>" & DTHeder.Rows(i).Item("PT_NO") & " -  " &
                             "</div>" & "<div style='margin-left: 5px;max-width:150px;overflow:hidden;text-overflow:ellipsis;float:left;' title='" + HttpUtility.HtmlEncode(DTHeder.Rows(i).Item("PTC_NAME").ToString()) + "'>" + HttpUtility.HtmlEncode(DTHeder.Rows(i).Item("PTC_NAME").ToString()) + "</div>"
                    tbrow.Controls.Add(Tcell)

                    tblTests.Controls.Add(tbrow)

                    Dim DTDetail As DataTable
                    Dim colIndex As Int32 = 0
                    Dim sourceIndex As Integer = 0
                    Dim DrTest As New ArrayList
                    DrTest.Clear()

                    ' Rows are matched on PROMASTSLNO compared as text. Each key comes from this
                    ' same table, so at least one row always matches and CopyToDataTable has rows
                    ' to copy.
                    DTDetail = DtData.Select("PROMASTSLNO='" & DTHeder.Rows(i).Item("PROMASTSLNO").ToString() & "'").CopyToDataTable
                    If Not IsNothing(DTDetail) Then
                        For Each Dr As DataRow In DTDetail.Rows

                            Dim trMain As New TableRow


                            Dim tdSampleslno As New TableCell
                            tdSampleslno.Style.Add("width", "4%")
                            tdSampleslno.Text = Slno.ToString

                            trMain.Controls.Add(tdSampleslno)


                            Dim tdSample As New TableCell
                            tdSample.Style.Add("width", "10%")
                            tdSample.Attributes.Add("valign", "top")
                            Dim lblSample As New Label
                            Dim stext As String = Dr.Item("Sample").ToString
                            ' Values longer than 10 characters after trimming are cut to their
                            ' first 10 characters plus "...". The full value stays in the tooltip.
                            ' For example, "Whole Blood EDTA" (16 characters) becomes "Whole
                            ' Bloo..." before the proper-case conversion.
                            If stext.Trim.Length > 10 Then
                                stext = Left(stext, 10).Trim + "..."
                            End If
                            lblSample.Text = StrConv(stext, VbStrConv.ProperCase)
                            lblSample.ID = "lblSample_" & Slno
                            lblSample.Attributes.Add("title", Dr.Item("Sample").ToString)
                            tdSample.Controls.Add(lblSample)
                            trMain.Controls.Add(tdSample)


                            Dim tdMain As New TableCell
                            tdMain.Style.Add("width", "10%")
                            tdMain.Attributes.Add("valign", "top")
                            Dim lblMain As New HtmlGenericControl("div")
                            Dim mtext As String = Dr.Item("Main").ToString
                            If mtext.Trim.Length > 10 Then
                                mtext = Left(mtext, 10).Trim + "..."
                            End If


                            lblMain.Style.Add("max-width", "60px")
                            lblMain.Style.Add("text-overflow", "ellipsis")
                            lblMain.Style.Add("overflow", "hidden")
                            lblMain.Style.Add("white-space", "nowrap")
                            ' Main text is set as InnerHtml, while the Sub column below uses
                            ' InnerText, which encodes markup.
                            lblMain.InnerHtml = StrConv(mtext, VbStrConv.ProperCase)
                            lblMain.ID = "lblMain_" & Slno
                            lblMain.Attributes.Add("title", Dr.Item("Main").ToString)
                            tdMain.Controls.Add(lblMain)
                            trMain.Controls.Add(tdMain)

                            Dim tdSub As New TableCell
                            tdSub.Style.Add("width", "10%")
                            tdSub.Attributes.Add("valign", "top")
                            tdSub.Attributes.Add("class", "EnableSelection")

                            Dim lblSub As New HtmlGenericControl("div")
                            Dim subtext As String = Dr.Item("Sub").ToString
                            If subtext.Trim.Length > 10 Then
                                subtext = Left(subtext, 10).Trim + "..."
                            End If

                            lblSub.Style.Add("max-width", "60px")
                            lblSub.Style.Add("text-overflow", "ellipsis")
                            lblSub.Style.Add("overflow", "hidden")
                            lblSub.Style.Add("white-space", "nowrap")
                            lblSub.InnerText = StrConv(subtext, VbStrConv.ProperCase)
                            lblSub.ID = "lblSub_" & Slno
                            lblSub.Attributes.Add("title", Dr.Item("Sub").ToString)
                            tdSub.Controls.Add(lblSub)
                            trMain.Controls.Add(tdSub)

                            Dim txtSampleNo As New TableCell
                            txtSampleNo.Style.Add("width", "10%")
                            txtSampleNo.Attributes.Add("valign", "top")
                            Dim txtSampleNumber As New TextBox
                            ' An existing sample number is shown read-only in the text box. A null
                            ' SMC_SLNO leaves the box blank.
                            If Not IsDBNull(Dr.Item("SMC_SLNO")) Then
                                txtSampleNumber.Text = Dr.Item("SMC_SLNO")
                            Else
                                txtSampleNumber.Text = ""
                            End If
                            txtSampleNumber.ID = "txtSampleNo_" & Slno
                            txtSampleNumber.Style.Add("width", "45%")
                            txtSampleNumber.Style.Add("border", "none")

                            txtSampleNumber.Style.Add("box-shadow", "none")
                            txtSampleNumber.Style.Add("background", "white")
                            txtSampleNumber.ReadOnly = True
                            txtSampleNo.Controls.Add(txtSampleNumber)


                            Dim Chksel As New HtmlInputCheckBox
                            ' Tests that already have a sample number get a disabled, unchecked
                            ' box, and browsers do not post disabled inputs, so generation skips
                            ' them. Pending tests start checked, so by default every pending test
                            ' is generated.
                            If Not IsDBNull(Dr.Item("SMC_SLNO")) Then
                                Chksel.Checked = False
                                Chksel.Disabled = True
                            Else
                                Chksel.Checked = True
                            End If
                            Chksel.ID = "ChkGenSlno_" & Slno
                            Chksel.Attributes.Add("class", "chkselall")
                            Chksel.Style.Add("margin-bottom", "2px")

                            txtSampleNo.Controls.Add(Chksel)
                            trMain.Controls.Add(txtSampleNo)

                            Dim tddurn As New TableCell
                            tddurn.Style.Add("width", "10%")
                            tddurn.Attributes.Add("valign", "top")
                            Dim lbldurn As New Label
                            Dim txtdur As String = Dr.Item("Duration").ToString
                            If txtdur.Trim.Length > 10 Then
                                txtdur = Left(txtdur, 10).Trim + "..."
                            End If
                            Dim txtDurtype As String = Dr.Item("Dur_Type").ToString
                            If txtDurtype.Trim.Length > 10 Then
                                txtDurtype = Left(txtDurtype, 10).Trim + "..."
                            End If
                            ' Shows the raw duration followed by its type code, for example "2"
                            ' and "D" give "2D".
                            lbldurn.Text = txtdur + txtDurtype
                            tddurn.Controls.Add(lbldurn)
                            trMain.Controls.Add(tddurn)
                            ' This cell carries the hidden keys that GenerateSampleNumber reads by
                            ' the same numeric suffix. Both hidMainpdcode and hidpdcodemn hold
                            ' PD_CODE, and both hidOuCode and hidLocation hold LABOUTLET.
                            Dim tdhid As New TableCell
                            tdhid.Style.Add("width", "0.01%")
                            tdhid.Attributes.Add("valign", "top")


                            Dim hidPrslno As New HtmlInputHidden
                            hidPrslno.ID = "hidpr_slno_" & Slno
                            hidPrslno.Value = Dr.Item("PROMASTSLNO").ToString
                            tdhid.Controls.Add(hidPrslno)

                            Dim hidMainpdcode As New HtmlInputHidden
                            hidMainpdcode.ID = "hidMainpdcode_" & Slno
                            hidMainpdcode.Value = Dr.Item("PD_CODE").ToString
                            tdhid.Controls.Add(hidMainpdcode)

                            Dim hidpdcodemn As New HtmlInputHidden
                            hidpdcodemn.ID = "hidpdcodemn_" & Slno
                            hidpdcodemn.Value = Dr.Item("PD_CODE").ToString
                            tdhid.Controls.Add(hidpdcodemn)

                            Dim hidtestsubcode As New HtmlInputHidden
                            hidtestsubcode.ID = "hidsubpdcode_" & Slno
                            hidtestsubcode.Value = Dr.Item("TSC_PDCODESUB").ToString
                            tdhid.Controls.Add(hidtestsubcode)

                            Dim hidBmccount As New HtmlInputHidden
                            hidBmccount.ID = "hidbmccount_" & Slno
                            hidBmccount.Value = Dr.Item("PRN_ITEMSLNO").ToString
                            tdhid.Controls.Add(hidBmccount)

                            Dim hidsmcslno As New HtmlInputHidden
                            hidsmcslno.ID = "hidSmcSlno_" & Slno
                            hidsmcslno.Value = Dr.Item("SMC_SLNO").ToString
                            tdhid.Controls.Add(hidsmcslno)

                            Dim hidOuCode As New HtmlInputHidden
                            hidOuCode.ID = "hidOuCode_" & Slno
                            hidOuCode.Value = Dr.Item("LABOUTLET").ToString
                            tdhid.Controls.Add(hidOuCode)


                            Dim hidLocation As New HtmlInputHidden
                            hidLocation.ID = "hidLocation_" & Slno
                            hidLocation.Value = Dr.Item("LABOUTLET").ToString
                            tdhid.Controls.Add(hidLocation)

                            trMain.Controls.Add(tdhid)
                            tblTests.Controls.Add(trMain)
                            Slno = Slno + 1
                        Next
                    End If
                Next
                ' TotalCount is one more than the number of test rows drawn. Readers therefore
                ' loop from 1 to TotalCount - 1.
                Me.ViewState("TotalCount") = Slno
            End If
        End If
        ' The table is added even when empty, so the fixed-ID lookup still finds it.
        plhtests.Controls.Add(tblTests)
    End Sub
    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSave.Click
        Call GenerateSampleNumber()
    End Sub
    ''' <summary>
    ''' Loads the samples for the given request list and keeps only those with SMC_DISPATCHED null.
    ''' It fills RptSample and writes raw HTML rows into tbdybarcode for printing. When no
    ''' undispatched sample remains, both are emptied.
    ''' </summary>
    Private Sub LoadSampleCollectionGrid(ByVal prSlno As String)
        Dim sampleBLL As New SampleCollectionBLL
        Dim RequestBLL As New LabPortalBLL
        Dim dtPtDetl As DataTable = RequestBLL.GetSamples(prSlno)

        If Not IsNothing(dtPtDetl) AndAlso dtPtDetl.Rows.Count > 0 Then
            If dtPtDetl.Select("SMC_DISPATCHED is null").Count > 0 Then
                ' CopyToDataTable is only reached when the filter matched, because it throws on an
                ' empty sequence. When nothing matched, the table is set to Nothing instead.
                dtPtDetl = dtPtDetl.Select("SMC_DISPATCHED is null").CopyToDataTable
            Else
                dtPtDetl = Nothing
            End If

        End If
        ' The barcode body is cleared first, so rows from an earlier load never linger.
        tbdybarcode.InnerHtml = String.Empty
        Dim tbdata As String = ""
        If Not IsNothing(dtPtDetl) AndAlso dtPtDetl.Rows.Count > 0 Then
            btndel.Style("display") = "inline-block"
            btnbarCode.Style("display") = "inline-block"
            Dim slno As Int32 = 0
            ' One print row is built per distinct sample number, request and sample type, indexed
            ' from 0. Each row has a print quantity box defaulting to 1, plus hidden inputs
            ' holding the request serial and the sample type.
            For Each Dr As DataRow In New DataView(dtPtDetl).ToTable(True, "SMC_SLNO", "PR_SLNO", "SAMPLE").Rows
                tbdata = tbdata + "<tr><td><input type='text' id='txtsampleNo_" & slno & "' value='" & Dr.Item("SMC_SLNO") & "' style='border: none;width: 80%;' /> </td><td><input type='text' id='txtprintqty_" & slno & "'style='width: 25%;' value='1' /></td><td><input type='hidden' id='hidbmcslno_" & slno & "'style='width: 25%;' value='" & Dr.Item("PR_SLNO") & "' /></td><td><input type='hidden' id='hidSampleType_" & slno & "'style='width: 25%;' value='" & Dr.Item("SAMPLE") & "' /></td></tr>"

                slno = slno + 1
            Next
            tbdybarcode.InnerHtml = tbdata
            RptSample.DataSource = dtPtDetl
            RptSample.DataBind()
        Else
            RptSample.DataSource = Nothing
            RptSample.DataBind()
            tbdybarcode.InnerHtml = tbdata
        End If
    End Sub

    ''' <summary>
    ''' Generates sample numbers for every checked test row in one call to
    ''' GenerateMutliSampleNumber. Each checked row becomes one DTO built from its hidden inputs and
    ''' the session user and hospital codes. Any exception is logged and reported to the user as a
    ''' generation failure.
    ''' </summary>
    Private Sub GenerateSampleNumber()
        Dim RequestBLL As New LabPortalBLL
        Try
            If ValidatePage() Then
                Dim smclist As New List(Of SampleCollectionDto)
                Dim tblRequestDetails As Table = plhtests.FindControl("tblRequestDetails")
                ' HeaderTable is Nothing whenever the last draw was empty, which means no request
                ' was selected.
                Dim dtPtDetl As DataTable = ViewState("HeaderTable")

                If IsNothing(dtPtDetl) Then
                    _genFn.RunScript(Me, "ShowError('Warning','No selection found');", False)
                    Exit Sub
                End If
                Dim count As Double = Val(ViewState("TotalCount"))
                ' The loop walks suffixes 1 to TotalCount - 1, matching the IDs that DrawTest
                ' assigned.
                For slno As Integer = 1 To count - 1
                    Dim smc As New SampleCollectionDto
                    Dim chk As HtmlInputCheckBox = CType(tblRequestDetails.FindControl("ChkGenSlno_" & slno), HtmlInputCheckBox)
                    If (chk.Checked) Then

                        smc.BillSlno = CType(tblRequestDetails.FindControl("hidpr_slno_" & slno), HtmlInputHidden).Value
                        smc.MainPdCode = CType(tblRequestDetails.FindControl("hidMainpdcode_" & slno), HtmlInputHidden).Value
                        smc.SubPdCode = CType(tblRequestDetails.FindControl("hidsubpdcode_" & slno), HtmlInputHidden).Value
                        smc.UserCode = Session("UserCode").ToString.Trim
                        smc.MultiHospitalCode = Session("HoCode").ToString.Trim
                        smc.OriginalOuCode = CType(tblRequestDetails.FindControl("hidOuCode_" & slno), HtmlInputHidden).Value
                        smc.BillCnt = CType(tblRequestDetails.FindControl("hidbmccount_" & slno), HtmlInputHidden).Value
                        ' Each entry is sent as marked and as an in-house test with empty remarks.
                        ' The client IP address is used as the machine name.
                        smc.Marked = "Y"
                        smc.OutsideTest = "N"
                        smc.OutsideTestRemarks = ""
                        smc.DestinationOutlet = CType(tblRequestDetails.FindControl("hidLocation_" & slno), HtmlInputHidden).Value.Trim
                        smc.UserDomainName = Environment.UserDomainName
                        smc.MachineName = _genFn.GetClientIPAddress()
                        smc.AppName = "LR"
                        smclist.Add(smc)


                    End If

                Next

                ' All checked tests are submitted together, and a single Boolean result decides
                ' the success or failure path.
                Dim tempresult As Boolean = RequestBLL.GenerateMutliSampleNumber(smclist)
                If tempresult Then
                    _genFn.RunScript(Me, "ShowError('Info','Sample Number Generated Successfully.')", False)
                    ' On success the table is redrawn from fresh data, so the new sample numbers
                    ' appear with their boxes disabled. The same redraw refreshes hidbmcslno
                    ' before the barcode grid is loaded from it.
                    Call LoadDetlRep()
                    LoadSampleCollectionGrid(hidbmcslno.Value)

                Else
                    ' On failure the error is shown, divExpTime is hidden on the client, and
                    ' btnTempButton is re-enabled so the user can try again.
                    _genFn.RunScript(Me, "ShowError('Error','Failed to Generate Sample Number.')", False)
                    _genFn.RunScript(Me, "$('#divExpTime').hide();", True)
                    btnTempButton.Disabled = False
                End If
            Else
                Exit Sub
            End If

        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFn.RunScript(Me, "ShowError('Error','Failed to Generate Sample Number.')", False)
        End Try
    End Sub
    ''' <summary>
    ''' Shortens a value for display. DBNull gives an empty string. A value longer than 30
    ''' characters after trimming returns the first 30 characters of the untrimmed text plus "...",
    ''' so a 35-character value becomes 33 characters. Shorter values are returned unchanged.
    ''' </summary>
    Public Function TrimData(ByVal Val As Object) As String
        If IsDBNull(Val) Then
            Return ""
        End If
        If Val.ToString.Trim.Length > 30 Then
            Return Val.ToString.Substring(0, 30) + "..."
        End If
        Return Val
    End Function
    ''' <summary>
    ''' Counts the unchecked test boxes. It fails when every row is unchecked, for example 3 drawn
    ''' rows (TotalCount 4) with 3 unchecked. Disabled boxes for tests that already have numbers
    ''' count as unchecked, so a fully generated table also fails with "Please select a procedure".
    ''' </summary>
    Private Function ValidatePage() As Boolean
        Dim DrColl As New ArrayList
        Dim tblRequestDetails As Table = plhtests.FindControl("tblRequestDetails")

        Dim dtPtDetl As DataTable = ViewState("HeaderTable")

        ' With no HeaderTable the check stops before looking up any checkbox.
        If IsNothing(dtPtDetl) Then
            _genFn.RunScript(Me, "ShowError('Warning','No selection found');", False)
            Return False
        End If
        Dim count As Double = Val(ViewState("TotalCount"))
        For slno As Integer = 1 To count - 1
            Dim chk As HtmlInputCheckBox = CType(tblRequestDetails.FindControl("ChkGenSlno_" & slno), HtmlInputCheckBox)
            If Not chk.Checked Then
                DrColl.Add(1)
            End If
        Next
        If DrColl.Count = count - 1 Then
            _genFn.RunScript(Me, "ShowError('Error','Please select a procedure')", False)
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Page method called from client script that builds label DTOs from the submitted entries and
    ''' saves them through SaveBarCodeData. It returns that call's trimmed result, or an empty
    ''' string. Each entry is expected to carry BmcSl, BmcSlno, PrintQty and SampleNo keys, plus
    ''' sampletype when the setting is 0. Session values come through HttpContext because the method
    ''' is shared.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    Public Shared Function BarCodePrint(ByVal SubData As List(Of Dictionary(Of String, String))) As String
        Dim MsgValue As String = ""
        Dim _genFn As New GenFunction
        Dim Flag As Integer = 0
        Dim lboutlet As String = ""
        Dim strLabGrouping As String = ""
        Dim lpBLL = New LabPortalBLL
        ' The lab outlet comes from the LbCode session value when present. Otherwise it is looked
        ' up from the hospital code.
        If IsNothing(HttpContext.Current.Session("LbCode")) Then
            lboutlet = New LabResultBLL().GetLabOutLet(HttpContext.Current.Session("HoCode").ToString.Trim).Trim
        Else
            lboutlet = HttpContext.Current.Session("LbCode").ToString
        End If
        Dim vobjLabParameter As Object = New LabResultBLL().GetLabParameter(HttpContext.Current.Session("HoCode"), lboutlet)

        strLabGrouping = vobjLabParameter.GroupwiseView

        ' A missing app setting converts to 0, which selects the branch that creates one label per
        ' entry. Any other value builds one label per sample code for each entry.
        Flag = System.Configuration.ConfigurationManager.AppSettings("LabResultBarcodeBasedonSample")
        If IsNothing(Flag) Then
            Flag = 0
        End If
        Dim dtBarcode As New List(Of SampleCollectionPrintDto)
        If Flag = 0 Then
            Dim dtData As DataTable
            ' Only the first distinct BmcSl value is used to fetch details, and every entry is
            ' then looked up inside that one result.
            Dim Prslno = (From dict In SubData Where dict.ContainsKey("BmcSl") Select dict("BmcSl")).Distinct().ToList()

            dtData = lpBLL.GetSampleDetails(Prslno(0).ToString)
            If dtData.Rows.Count > 0 Then
                Dim dv As New DataView(dtData)

                For Each s As Dictionary(Of String, String) In SubData

                    Dim scd As New SampleCollectionPrintDto
                    ' The distinct projection is filtered to the entry's BmcSlno, and only its
                    ' first row is read for the label fields.
                    Dim ptData As DataTable = dv.ToTable(True, "PT_NO", "PTC_NAME", "BMD_DATE", "PTN_YEARAGE", "PTN_MONTHAGE", "PTN_DAYAGE", "PTC_SEX", "BMC_SLNO", "BM_NO", "BMC_CACR", "Prefix", "BMC_IPOP", "PGC_ALIAS", "SMC_DATE", "PDC_BARCODECHAR", "DOC_NAME", "PTC_SERVNO").Select("[BMC_SLNO]='" + s("BmcSlno").ToString.Trim + "'").CopyToDataTable()

                    Dim gender As String = ""
                    Dim age As String = ""
                    Dim PT_Type As String = ""
                    Dim PatientType As String = ""
                    Dim serviceNo As String = ""
                    Dim docname As String = ""

                    docname = ptData.Rows(0).Item("DOC_NAME")
                    serviceNo = If(Not IsDBNull(ptData.Rows(0).Item("PTC_SERVNO")), ptData.Rows(0).Item("PTC_SERVNO"), "")

                    If (Not IsDBNull(ptData.Rows(0).Item("PTC_SEX"))) Then

                        ' M maps to Male and F to Female; any other non-null code maps to Others,
                        ' and a null leaves gender empty.
                        Select Case ptData.Rows(0).Item("PTC_SEX")
                            Case "M"
                                gender = "Male"
                            Case "F"
                                gender = "Female"
                            Case Else
                                gender = "Others"
                        End Select

                    End If

                    If (Not IsDBNull(ptData.Rows(0).Item("BMC_CACR"))) Then

                        ' Unlisted bill codes leave the bill type empty.
                        Select Case ptData.Rows(0).Item("BMC_CACR")
                            Case "C"
                                PT_Type = "Cash"
                            Case "R"
                                PT_Type = "Credit"
                            Case "M"
                                PT_Type = "Complimentary"
                            Case "I"
                                PT_Type = "IP"
                            Case "O"
                                PT_Type = "OP Credit"

                        End Select

                    End If
                    ' A positive year age gives only "nY", and months and days are ignored.
                    ' Otherwise positive months and days are joined with a space. For example, 0
                    ' years, 3 months and 12 days give "3M 12D", and all zeros give an empty age.
                    If (ptData.Rows(0).Item("PTN_YEARAGE") > 0) Then
                        If age <> "" Then age += " / "
                        age = age & ptData.Rows(0).Item("PTN_YEARAGE") & "Y"
                    Else
                        If (ptData.Rows(0).Item("PTN_MONTHAGE") > 0) Then
                            If age <> "" Then age += " "
                            age = age & ptData.Rows(0).Item("PTN_MONTHAGE") & "M"
                        End If
                        If (ptData.Rows(0).Item("PTN_DAYAGE") > 0) Then
                            If age <> "" Then age += " "
                            age = age & ptData.Rows(0).Item("PTN_DAYAGE") & "D"
                        End If

                    End If

                    ' Any value other than I, including a different code, is labelled OP.
                    If (ptData.Rows(0).Item("BMC_IPOP") = "I") Then
                        PatientType = "IP"
                    Else
                        PatientType = "OP"
                    End If
                    Dim SampleType As String = ""
                    ' The barcode character is wrapped in parentheses and appended to PGC_ALIAS.
                    ' For example, alias HEM with character E gives "HEM(E)".
                    If (Not IsDBNull(ptData.Rows(0).Item("PDC_BARCODECHAR"))) Then
                        SampleType = "(" & ptData.Rows(0).Item("PDC_BARCODECHAR") & ")"
                    Else
                        SampleType = ""
                    End If

                    scd.Age = age
                    scd.BillType = PT_Type
                    scd.Gender = gender
                    ' The number of copies comes from the PrintQty value typed on the client.
                    scd.NoCopy = CInt(s("PrintQty").ToString.Trim)
                    scd.Ptno = If(IsDBNull(ptData.Rows(0).Item("PT_NO").ToString), "", ptData.Rows(0).Item("PT_NO").ToString)
                    scd.Ptname = ptData.Rows(0).Item("Prefix").ToString() + "." + ptData.Rows(0).Item("PTC_NAME").ToString()
                    scd.SampleNo = s("SampleNo").ToString.Trim
                    scd.Bilno = ptData.Rows(0).Item("BM_NO").ToString
                    scd.UserCode = HttpContext.Current.Session("UserCode").ToString.Trim
                    scd.PType = PatientType
                    scd.SampleChar = ptData.Rows(0).Item("PGC_ALIAS").ToString() + SampleType

                    ' SMC_DATE is formatted with the dd/MM/yyyy hh:mm tt pattern and converted
                    ' back into scd.SampleDate using the same pattern.
                    _genFn.ConvertToDate(_genFn.GetDateString(CDate(ptData.Rows(0).Item("SMC_DATE").ToString), "dd/MM/yyyy hh:mm tt"), scd.SampleDate, "dd/MM/yyyy hh:mm tt")
                    scd.ServiceNo = serviceNo
                    scd.DocName = docname
                    scd.bmcslno = ptData.Rows(0).Item("BMC_SLNO").ToString()
                    scd.SampleType = s("sampletype")
                    dtBarcode.Add(scd)

                Next
            End If
            ' All collected labels are saved together. A blank result is returned as an empty
            ' string.
            Dim strbarcode As String = lpBLL.SaveBarCodeData(dtBarcode)
            If strbarcode.Trim.Length > 0 Then
                MsgValue = strbarcode.Trim
            Else
                MsgValue = ""
            End If
        Else
            Dim Prslno = (From dict In SubData Where dict.ContainsKey("BmcSl") Select dict("BmcSl")).Distinct().ToList()

            Dim dtData As DataTable = lpBLL.GetSampleDetails(Prslno(0).ToString)
            If dtData.Rows.Count > 0 Then
                Dim dv As New DataView(dtData)

                For Each s As Dictionary(Of String, String) In SubData
                    Dim ptData As DataTable = dv.ToTable(True, "PT_NO", "PTC_NAME", "BMD_DATE", "PTN_YEARAGE", "PTN_MONTHAGE", "PTN_DAYAGE", "PTC_SEX", "BMC_SLNO", "BM_NO", "BMC_CACR", "Prefix", "BMC_IPOP", "PGC_ALIAS", "SMC_DATE", "PDC_BARCODECHAR", "DOC_NAME", "PTC_SERVNO").Select("[BMC_SLNO]='" + s("BmcSlno").ToString.Trim + "'").CopyToDataTable()

                    ' The distinct SM_CODE list is taken from the whole fetched table, not the
                    ' entry's own rows. Each entry therefore yields one label per sample code; two
                    ' codes and three entries give six labels.
                    Dim mainAlias As DataTable = dv.ToTable(True, "SM_CODE")

                    Dim gender As String = ""
                    Dim age As String = ""
                    Dim PT_Type As String = ""
                    Dim PatientType As String = ""
                    Dim serviceno As String = ""
                    Dim docname As String = ""
                    docname = ptData.Rows(0).Item("DOC_NAME")
                    serviceno = If(Not IsDBNull(ptData.Rows(0).Item("PTC_SERVNO")), ptData.Rows(0).Item("PTC_SERVNO"), "")
                    If (Not IsDBNull(ptData.Rows(0).Item("PTC_SEX"))) Then

                        Select Case ptData.Rows(0).Item("PTC_SEX")
                            Case "M"
                                gender = "Male"
                            Case "F"
                                gender = "Female"
                            Case Else
                                gender = "Others"
                        End Select

                    End If

                    If (Not IsDBNull(ptData.Rows(0).Item("BMC_CACR"))) Then

                        Select Case ptData.Rows(0).Item("BMC_CACR")
                            Case "C"
                                PT_Type = "Cash"
                            Case "R"
                                PT_Type = "Credit"
                            Case "M"
                                PT_Type = "Complimentary"
                            Case "I"
                                PT_Type = "IP"
                            Case "O"
                                PT_Type = "OP Credit"

                        End Select

                    End If
                    If (ptData.Rows(0).Item("PTN_YEARAGE") > 0) Then
                        If age <> "" Then age += " / "
                        age = age & ptData.Rows(0).Item("PTN_YEARAGE") & "Y"
                    Else
                        If (ptData.Rows(0).Item("PTN_MONTHAGE") > 0) Then
                            If age <> "" Then age += " "
                            age = age & ptData.Rows(0).Item("PTN_MONTHAGE") & "M"
                        End If
                        If (ptData.Rows(0).Item("PTN_DAYAGE") > 0) Then
                            If age <> "" Then age += " "
                            age = age & ptData.Rows(0).Item("PTN_DAYAGE") & "D"
                        End If

                    End If

                    If (ptData.Rows(0).Item("BMC_IPOP") = "I") Then
                        PatientType = "IP"
                    Else
                        PatientType = "OP"
                    End If

                    Dim SampleType As String = ""
                    If (Not IsDBNull(ptData.Rows(0).Item("PDC_BARCODECHAR"))) Then
                        SampleType = "(" & ptData.Rows(0).Item("PDC_BARCODECHAR") & ")"
                    Else
                        SampleType = ""
                    End If

                    For Each dr As DataRow In mainAlias.Rows
                        Dim scd As New SampleCollectionPrintDto
                        Dim centerAlias As String = ""
                        ' Joins every MAINALIAS for the sample code with commas, for example "CBC"
                        ' and "ESR" give "CBC,ESR". The trailing comma is trimmed below.
                        For Each item As DataRow In dtData.Select("[SM_CODE]='" & dr("SM_CODE") & "'")
                            centerAlias = centerAlias & item("MAINALIAS") & ","
                        Next
                        Dim trimchar() As Char = {Convert.ToChar(",")}
                        centerAlias = centerAlias.TrimEnd(trimchar)
                        scd.Age = age
                        scd.BillType = PT_Type
                        scd.Gender = gender
                        scd.NoCopy = CInt(s("PrintQty").ToString.Trim)
                        scd.Ptno = If(IsDBNull(ptData.Rows(0).Item("PT_NO").ToString), "", ptData.Rows(0).Item("PT_NO").ToString)
                        scd.Ptname = ptData.Rows(0).Item("Prefix").ToString() + "." + ptData.Rows(0).Item("PTC_NAME").ToString()
                        scd.SampleNo = s("SampleNo").ToString.Trim
                        scd.Bilno = ptData.Rows(0).Item("BM_NO").ToString
                        scd.UserCode = HttpContext.Current.Session("UserCode").ToString.Trim
                        scd.PType = PatientType
                        scd.SampleChar = centerAlias

                        _genFn.ConvertToDate(_genFn.GetDateString(CDate(ptData.Rows(0).Item("SMC_DATE").ToString), "dd/MM/yyyy hh:mm tt"), scd.SampleDate, "dd/MM/yyyy hh:mm tt")
                        scd.ServiceNo = serviceno
                        scd.DocName = docname
                        scd.bmcslno = ptData.Rows(0).Item("BMC_SLNO").ToString()
                        dtBarcode.Add(scd)

                    Next
                Next

            End If

            ' The labels for all entries and sample codes are saved in one call.
            Dim strbarcode As String = lpBLL.SaveBarCodeData(dtBarcode)
            If strbarcode.Trim.Length > 0 Then
                MsgValue = strbarcode.Trim
            Else
                MsgValue = ""
            End If
            Return MsgValue

        End If

        Return MsgValue
    End Function
    ''' <summary>
    ''' Page method that deletes sample numbers. Each submitted entry becomes one DTO, and all are
    ''' passed to DeleteSampleNumber together. It returns "Success" only when that call reports
    ''' true. A missing key or any other exception is logged and returns "Failure".
    ''' </summary>
    <System.Web.Services.WebMethod()>
    Public Shared Function DeleteEntry(ByVal Data As List(Of Dictionary(Of String, String))) As String
        Dim smcLst As New List(Of SampleCollectionDto)
        Dim _genFn As New GenFunction
        Dim RequestBLL As New LabPortalBLL
        Try

            For Each s As Dictionary(Of String, String) In Data
                Dim smc As New SampleCollectionDto
                smc.BillSlno = s("BillSlno").Trim.ToString
                smc.MainPdCode = s("MainPdCode").Trim.ToString
                smc.SubPdCode = s("SubPdCode").Trim.ToString
                smc.UserCode = HttpContext.Current.Session("UserCode").ToString.Trim
                smc.MultiHospitalCode = HttpContext.Current.Session("HoCode").ToString.Trim
                smc.BillCnt = s("BillCnt").Trim.ToString
                smc.SampleNo = s("SampleNo").Trim.ToString
                ' Environment user and domain names describe the server process account, while the
                ' machine name comes from the client IP address.
                smc.UserName = Environment.UserName
                smc.UserDomainName = Environment.UserDomainName
                smc.MachineName = _genFn.GetClientIPAddress()
                smc.Remarks = s("Remarks").Trim.ToString
                smc.PatientName = s("PatientName").Trim.ToString
                smc.PatientID = s("PatientID").Trim.ToString
                ' The sample date must use the dd/MM/yyyy hh:mm:ss tt pattern, which includes
                ' seconds, unlike the minute-precision pattern used for labels.
                _genFn.ConvertToDate(s("Sampledate").Trim.ToString, smc.Sampledate, "dd/MM/yyyy hh:mm:ss tt")
                smc.AppName = "Lab Result " + AssemblyInfo.GetVersionNumber() + " MSC"
                smc.SampleName = s("SampleName").Trim.ToString
                smcLst.Add(smc)
            Next
            ' All entries are deleted in a single call, whose Boolean result maps to the returned
            ' text.
            Dim iResult As Boolean = RequestBLL.DeleteSampleNumber(smcLst)
            If iResult Then
                Return "Success"
            Else
                Return "Failure"
            End If
        Catch ex As Exception
            _genFn.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Failure"
        End Try
    End Function
End Class
