Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class lp_lplabsamplecollection_aspx
        Inherits Global.LP_LPLabSampleCollection
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/LP/LPLabSampleCollection.aspx"
            If (lp_lplabsamplecollection_aspx.__initialized = False) Then
                lp_lplabsamplecollection_aspx.__stringResource = Me.ReadStringResource()
                Dim dependencies() As String
                ReDim dependencies(7)
                dependencies(0) = "~/LP/LPLabSampleCollection.aspx"
                dependencies(1) = "~/LP/LabPortal.master"
                dependencies(2) = "~/LP/LabPortal.master.vb"
                dependencies(3) = "~/UIComponents/Alerts.ascx"
                dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
                dependencies(5) = "~/UIComponents/ToolBar.ascx"
                dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
                dependencies(7) = "~/LP/LPLabSampleCollection.aspx.vb"
                lp_lplabsamplecollection_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                lp_lplabsamplecollection_aspx.__initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As System.Web.UI.Control)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent1))
        End Sub

        Private Sub __RenderContent1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            Me.WriteUTF8ResourceString(__w, 0, 2844, True)
            __w.Write(BarCodePopup)
            Me.WriteUTF8ResourceString(__w, 2844, 15991, True)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.Control)
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                    <div class=""divNormalMessage"">" & vbCrLf & "                        Processing.. Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As System.Web.UI.UpdateProgress
            Dim __ctrl As System.Web.UI.UpdateProgress
            __ctrl = New System.Web.UI.UpdateProgress()
            Me.divLoadMessage = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ProgressTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            __ctrl.ID = "divLoadMessage"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtFdate() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtFdate = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtFdate"
            __ctrl.Name = "txtFDate"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 70px; margin-left: 5px; font-size: 12px;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "1")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "datepick")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtTdate() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtTdate = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtTdate"
            __ctrl.Name = "txtTDate"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 70px; margin-left: 5px; font-size: 12px;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "2")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "datepick")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("autocomplete", "off")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnshow() As System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnshow = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btnshow"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "margin-left: 2px;")
            __ctrl.Value = "Show"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidbmcslno() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hidbmcslno = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidbmcslno"
            __ctrl.Value = "''"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidbillno() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hidbillno = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidbillno"
            __ctrl.Value = "''"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnSlno() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hdnSlno = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hdnSlno"
            __ctrl.Value = "F"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidaccepted() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hidaccepted = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidaccepted"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDivDate() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.DivDate = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "DivDate"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "position: absolute; top: 67px; left: 12%; width: 39%;")
            Dim fromDateBox, toDateBox As System.Web.UI.HtmlControls.HtmlInputText
            Dim showButton As System.Web.UI.HtmlControls.HtmlInputButton
            Dim bmcSlnoField, billNoField, slnoField, acceptedField As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                <label style=""cursor: default; margin-left: 10px; font-size: 12px; font-weight: bold;"">From</label>" & vbCrLf & "                "))
            fromDateBox = Me.__BuildControltxtFdate()
            __parser.AddParsedSubObject(fromDateBox)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                <label style=""cursor: default; margin-left: 10px; font-size: 12px; font-weight: bold;"">To</label>" & vbCrLf & "                "))
            toDateBox = Me.__BuildControltxtTdate()
            __parser.AddParsedSubObject(toDateBox)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
            showButton = Me.__BuildControlbtnshow()
            __parser.AddParsedSubObject(showButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                " & vbCrLf & "                "))
            bmcSlnoField = Me.__BuildControlhidbmcslno()
            __parser.AddParsedSubObject(bmcSlnoField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
            billNoField = Me.__BuildControlhidbillno()
            __parser.AddParsedSubObject(billNoField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
            slnoField = Me.__BuildControlhdnSlno()
            __parser.AddParsedSubObject(slnoField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                "))
            acceptedField = Me.__BuildControlhidaccepted()
            __parser.AddParsedSubObject(acceptedField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSampleAllButton() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("span")
            Me.SampleAllButton = __ctrl
            __ctrl.ID = "SampleAllButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "All")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "IOButtonLeft")
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("All"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSamplePartialButton() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("span")
            Me.SamplePartialButton = __ctrl
            __ctrl.ID = "SamplePartialButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 60px;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Partially Generated")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "DPButtonMiddle")
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Pending"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSampleGeneratedButton() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("span")
            Me.SampleGeneratedButton = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 90px;")
            __ctrl.ID = "SampleGeneratedButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Fully Generated")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "OIButtonRight")
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Generated"))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidverification() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hidverification = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidverification"
            __ctrl.Value = "All"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtID() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtID = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtID"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "tstInput")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("pasteable", "true")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 16%;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Patient ID [Alt+1]")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "1")
            __ctrl.MaxLength = 10
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtPatName() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtPatName = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtPatName"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "tstInput")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("pasteable", "true")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 20%;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Patient Name [Alt+2]")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "2")
            __ctrl.MaxLength = 75
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtmobileno() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtmobileno = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtmobileno"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "tstInput")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("pasteable", "true")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 14%;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Mobile No [Alt+3]")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "3")
            __ctrl.MaxLength = 15
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtrefclinicmrnno() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputText()
            Me.txtrefclinicmrnno = __ctrl
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            __ctrl.ID = "txtrefclinicmrnno"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "tstInput")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("pasteable", "true")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "width: 14%;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("placeholder", "Ref. Clinic MRN ID [Alt+4]")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "4")
            __ctrl.MaxLength = 15
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSearch() As System.Web.UI.WebControls.Image
            Dim __ctrl As System.Web.UI.WebControls.Image
            __ctrl = New System.Web.UI.WebControls.Image()
            Me.btnSearch = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btnSearch"
            __ctrl.AccessKey = "R"
            __ctrl.CssClass = "NewButton"
            __ctrl.ImageUrl = "~/img/search.png"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "SearchData();")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "top: 8px;")
            __ctrl.ToolTip = "Search [Alt+R]"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlInputCheckBox
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputCheckBox
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputCheckBox()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
            __ctrl.ID = "chkAll"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "CheckAll(this);")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As System.Web.UI.Control)
            Dim checkAllBox As System.Web.UI.HtmlControls.HtmlInputCheckBox
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18835, 568, True))
            checkAllBox = Me.__BuildControl__control5()
            __parser.AddParsedSubObject(checkAllBox)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19403, 1556, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As System.Web.UI.HtmlControls.HtmlInputCheckBox
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputCheckBox
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputCheckBox()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
            __ctrl.ID = "chkItems"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "GetCheckedItems(this);")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl
            __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
            __ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control8
            Return __ctrl
        End Function

        Public Sub __DataBind__control8(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Convert.ToString((container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hidSlno"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control9
            Return __ctrl
        End Function

        Public Sub __DataBinding__control9(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString((container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hidPrSlno"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control10
            Return __ctrl
        End Function

        Public Sub __DataBinding__control10(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("pR_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl
            __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
            __ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control11
            Return __ctrl
        End Function

        Public Sub __DataBind__control11(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Convert.ToString(CDate(container.DataItem("PRD_DATE")).ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hidBillDate"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control12
            Return __ctrl
        End Function

        Public Sub __DataBinding__control12(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("PRD_DATE"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl
            __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class=""EnableSelection"">" & vbCrLf & "                                                ")
            __ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control13
            Return __ctrl
        End Function

        Public Sub __DataBind__control13(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(container.DataItem("PT_NO"), System.Globalization.CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hidPatientNo"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control14
            Return __ctrl
        End Function

        Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("PT_NO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl
            __ctrl = New System.Web.UI.DataBoundLiteralControl(6, 5)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td class=""EnableSelection"" title='")
            __ctrl.SetStaticString(1, "' style=""max-width: 85px; text-overflow: ellipsis; overflow: hidden; white-space: nowrap;"">" & vbCrLf & "                                                ")
            __ctrl.SetStaticString(2, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
            __ctrl.SetStaticString(3, vbCrLf & "                                            </td>" & vbCrLf & "                                             <td>" & vbCrLf & "                                                ")
            __ctrl.SetStaticString(4, vbCrLf & "                                            </td>" & vbCrLf & "                                             <td style =""text-align:center;"">" & vbCrLf & "                                                  ")
            __ctrl.SetStaticString(5, vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control15
            Return __ctrl
        End Function

        Public Sub __DataBind__control15(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(container.DataItem("PtName"), System.Globalization.CultureInfo.CurrentCulture)))
            target.SetDataBoundString(1, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(container.DataItem("PtName"), System.Globalization.CultureInfo.CurrentCulture)))
            target.SetDataBoundString(2, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(container.DataItem("PTC_MOBILE"), System.Globalization.CultureInfo.CurrentCulture)))
            target.SetDataBoundString(3, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(container.DataItem("REFCLINICPTNO"), System.Globalization.CultureInfo.CurrentCulture)))
            target.SetDataBoundString(4, System.Convert.ToString(IIf((container.DataItem("SampleCount") = container.DataItem("ActualCount")) And (container.DataItem("SampleCount") <> 0), "Yes", ""), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As System.Web.UI.Control)
            Dim itemCheckBox As System.Web.UI.HtmlControls.HtmlInputCheckBox
            Dim rowNumberLiteral As System.Web.UI.DataBoundLiteralControl
            Dim slnoField, prSlnoField As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim billDateLiteral As System.Web.UI.DataBoundLiteralControl
            Dim billDateField As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim patientNoLiteral As System.Web.UI.DataBoundLiteralControl
            Dim patientNoField As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim patientDetailsLiteral As System.Web.UI.DataBoundLiteralControl
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                "))
            itemCheckBox = Me.__BuildControl__control7()
            __parser.AddParsedSubObject(itemCheckBox)
            rowNumberLiteral = Me.__BuildControl__control8()
            __parser.AddParsedSubObject(rowNumberLiteral)
            slnoField = Me.__BuildControl__control9()
            __parser.AddParsedSubObject(slnoField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
            prSlnoField = Me.__BuildControl__control10()
            __parser.AddParsedSubObject(prSlnoField)
            billDateLiteral = Me.__BuildControl__control11()
            __parser.AddParsedSubObject(billDateLiteral)
            billDateField = Me.__BuildControl__control12()
            __parser.AddParsedSubObject(billDateField)
            patientNoLiteral = Me.__BuildControl__control13()
            __parser.AddParsedSubObject(patientNoLiteral)
            patientNoField = Me.__BuildControl__control14()
            __parser.AddParsedSubObject(patientNoField)
            patientDetailsLiteral = Me.__BuildControl__control15()
            __parser.AddParsedSubObject(patientDetailsLiteral)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(ByVal __ctrl As System.Web.UI.Control)
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRptBillDetails() As System.Web.UI.WebControls.Repeater
            Dim __ctrl As System.Web.UI.WebControls.Repeater
            __ctrl = New System.Web.UI.WebControls.Repeater()
            Me.RptBillDetails = __ctrl
            __ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control4))
            __ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control6))
            __ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control16))
            __ctrl.ID = "RptBillDetails"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlplhtests() As System.Web.UI.WebControls.PlaceHolder
            Dim __ctrl As System.Web.UI.WebControls.PlaceHolder
            __ctrl = New System.Web.UI.WebControls.PlaceHolder()
            Me.plhtests = __ctrl
            __ctrl.ID = "plhtests"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal __ctrl As System.Web.UI.Control)
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20959, 1611, True))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl
            __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                        <tr>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
            __ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control19
            Return __ctrl
        End Function

        Public Sub __DataBind__control19(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Convert.ToString((container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            __ctrl.ID = "hidSlno"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control20
            Return __ctrl
        End Function

        Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString((container.ItemIndex + 1), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl
            __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                ")
            __ctrl.SetStaticString(1, vbCrLf & "                                                ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control21
            Return __ctrl
        End Function

        Public Sub __DataBind__control21(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Web.HttpUtility.HtmlEncode(System.Convert.ToString(Me.TrimData(container.DataItem("SUB")), System.Globalization.CultureInfo.CurrentCulture)))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidSubName"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control22
            Return __ctrl
        End Function

        Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("SUB"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As System.Web.UI.HtmlControls.HtmlInputText
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputText
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputText()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "text")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "border: none; width: 40%;")
            __ctrl.ID = "txtSampleNo"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("readonly", "readonly")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control23
            Return __ctrl
        End Function

        Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputText = CType(sender, System.Web.UI.HtmlControls.HtmlInputText)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("SMC_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As System.Web.UI.HtmlControls.HtmlInputCheckBox
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputCheckBox
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputCheckBox()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "checkbox")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "chkAll")
            __ctrl.ID = "ChkGenSlno"
            __ctrl.Checked = True
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As System.Web.UI.DataBoundLiteralControl
            Dim __ctrl As System.Web.UI.DataBoundLiteralControl
            __ctrl = New System.Web.UI.DataBoundLiteralControl(2, 1)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & "                                                <!-- ")
            __ctrl.SetStaticString(1, "-->" & vbCrLf & "                                                ")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control25
            Return __ctrl
        End Function

        Public Sub __DataBind__control25(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.DataBoundLiteralControl = CType(sender, System.Web.UI.DataBoundLiteralControl)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.SetDataBoundString(0, System.Convert.ToString(If(container.DataItem("SMC_MARKED") = "Y", True, False), System.Globalization.CultureInfo.CurrentCulture))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidsmcmarked"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control26
            Return __ctrl
        End Function

        Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("SMC_MARKED"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As System.Web.UI.WebControls.TextBox
            Dim __ctrl As System.Web.UI.WebControls.TextBox
            __ctrl = New System.Web.UI.WebControls.TextBox()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "txtreason"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "resize: none; width: 96%; height: 16px;")
            __ctrl.TextMode = System.Web.UI.WebControls.TextBoxMode.MultiLine
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidSampleDate"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control28
            Return __ctrl
        End Function

        Public Sub __DataBinding__control28(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(System.Web.UI.DataBinder.Eval(container.DataItem, "SMC_DATE", "{0:d/M/yyyy hh:mm:ss tt}"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidbmc_slno"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control29
            Return __ctrl
        End Function

        Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("PR_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidMainpdcode"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control30
            Return __ctrl
        End Function

        Public Sub __DataBinding__control30(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("PD_CODE"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidsubpdcode"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control31
            Return __ctrl
        End Function

        Public Sub __DataBinding__control31(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("SMC_TSCPDCODE"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidbmccount"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control32
            Return __ctrl
        End Function

        Public Sub __DataBinding__control32(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("PRN_ITEMSLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidSmcSlno"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control33
            Return __ctrl
        End Function

        Public Sub __DataBinding__control33(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim container As System.Web.UI.WebControls.RepeaterItem
            Dim target As System.Web.UI.HtmlControls.HtmlInputHidden = CType(sender, System.Web.UI.HtmlControls.HtmlInputHidden)
            container = CType(target.BindingContainer, System.Web.UI.WebControls.RepeaterItem)
            target.Value = System.Convert.ToString(container.DataItem("SMC_SLNO"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As System.Web.UI.Control)
            Dim rowNumberLiteral As System.Web.UI.DataBoundLiteralControl = Me.__BuildControl__control19()
            Dim sampleDateField, bmcSlnoField, mainPdCodeField, subPdCodeField, bmcCountField, smcSlnoField, slnoField As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim subNameLiteral As System.Web.UI.DataBoundLiteralControl
            Dim subNameField As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim sampleNoBox As System.Web.UI.HtmlControls.HtmlInputText
            Dim generateCheckBox As System.Web.UI.HtmlControls.HtmlInputCheckBox
            Dim markedLiteral As System.Web.UI.DataBoundLiteralControl
            Dim markedField As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim reasonBox As System.Web.UI.WebControls.TextBox
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(rowNumberLiteral)
            slnoField = Me.__BuildControl__control20()
            __parser.AddParsedSubObject(slnoField)
            subNameLiteral = Me.__BuildControl__control21()
            __parser.AddParsedSubObject(subNameLiteral)
            subNameField = Me.__BuildControl__control22()
            __parser.AddParsedSubObject(subNameField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                "))
            sampleNoBox = Me.__BuildControl__control23()
            __parser.AddParsedSubObject(sampleNoBox)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
            generateCheckBox = Me.__BuildControl__control24()
            __parser.AddParsedSubObject(generateCheckBox)
            markedLiteral = Me.__BuildControl__control25()
            __parser.AddParsedSubObject(markedLiteral)
            markedField = Me.__BuildControl__control26()
            __parser.AddParsedSubObject(markedField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                            <td>" & vbCrLf & "                                                "))
            reasonBox = Me.__BuildControl__control27()
            __parser.AddParsedSubObject(reasonBox)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl("                                                    " & vbCrLf & "                                                "))
            sampleDateField = Me.__BuildControl__control28()
            __parser.AddParsedSubObject(sampleDateField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
            bmcSlnoField = Me.__BuildControl__control29()
            __parser.AddParsedSubObject(bmcSlnoField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
            mainPdCodeField = Me.__BuildControl__control30()
            __parser.AddParsedSubObject(mainPdCodeField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
            subPdCodeField = Me.__BuildControl__control31()
            __parser.AddParsedSubObject(subPdCodeField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
            bmcCountField = Me.__BuildControl__control32()
            __parser.AddParsedSubObject(bmcCountField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                                "))
            smcSlnoField = Me.__BuildControl__control33()
            __parser.AddParsedSubObject(smcSlnoField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                            </td>" & vbCrLf & "                                        </tr>" & vbCrLf & "                                    "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control34(ByVal __ctrl As System.Web.UI.Control)
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                        </table>" & vbCrLf & "                                    "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRptSample() As System.Web.UI.WebControls.Repeater
            Dim __ctrl As System.Web.UI.WebControls.Repeater
            __ctrl = New System.Web.UI.WebControls.Repeater()
            Me.RptSample = __ctrl
            __ctrl.HeaderTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control17))
            __ctrl.ItemTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control18))
            __ctrl.FooterTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control34))
            __ctrl.ID = "RptSample"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltbdybarcode() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("tbody")
            Me.tbdybarcode = __ctrl
            __ctrl.ID = "tbdybarcode"
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDivMainCont() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
            __ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.DivMainCont = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ID = "DivMainCont"
            Dim allButton As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim billRepeater As System.Web.UI.WebControls.Repeater
            Dim testsHolder As System.Web.UI.WebControls.PlaceHolder
            Dim sampleRepeater As System.Web.UI.WebControls.Repeater
            Dim barcodeBody, partialButton, generatedButton As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim verificationField As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim idBox, nameBox, mobileBox, clinicMrnBox As System.Web.UI.HtmlControls.HtmlInputText
            Dim searchImage As System.Web.UI.WebControls.Image
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                        <div style=""background-color: rgb(228, 228, 228); line-height: 30px; padding-left: 10px; color: rgb(6, 54, 82); height: 37px;"">" & vbCrLf & vbCrLf & "                            Sample " & vbCrLf & "                        "))
            allButton = Me.__BuildControlSampleAllButton()
            __parser.AddParsedSubObject(allButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            partialButton = Me.__BuildControlSamplePartialButton()
            __parser.AddParsedSubObject(partialButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(" "))
            generatedButton = Me.__BuildControlSampleGeneratedButton()
            __parser.AddParsedSubObject(generatedButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                             </span>" & vbCrLf & vbCrLf & "                      "))
            verificationField = Me.__BuildControlhidverification()
            __parser.AddParsedSubObject(verificationField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                     " & vbCrLf & vbCrLf & "                            "))
            idBox = Me.__BuildControltxtID()
            __parser.AddParsedSubObject(idBox)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            nameBox = Me.__BuildControltxtPatName()
            __parser.AddParsedSubObject(nameBox)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            mobileBox = Me.__BuildControltxtmobileno()
            __parser.AddParsedSubObject(mobileBox)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                             "))
            clinicMrnBox = Me.__BuildControltxtrefclinicmrnno()
            __parser.AddParsedSubObject(clinicMrnBox)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            "))
            searchImage = Me.__BuildControlbtnSearch()
            __parser.AddParsedSubObject(searchImage)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(22570, 1752, True))
            billRepeater = Me.__BuildControlRptBillDetails()
            __parser.AddParsedSubObject(billRepeater)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </div>" & vbCrLf & vbCrLf & "                            <div id=""DivRightContent"" class=""InnerHeight"" style=""overflow: auto; width: 53%; position: relative; float: right; margin-left: 5px;"">" & vbCrLf & "                                "))
            testsHolder = Me.__BuildControlplhtests()
            __parser.AddParsedSubObject(testsHolder)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                            </div>" & vbCrLf & vbCrLf & "                             <div id=""divSample"" style=""display: none; width: 100%;background-color:#fff;"">" & vbCrLf & "                                "))
            sampleRepeater = Me.__BuildControlRptSample()
            __parser.AddParsedSubObject(sampleRepeater)
            __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(24322, 680, True))
            barcodeBody = Me.__BuildControltbdybarcode()
            __parser.AddParsedSubObject(barcodeBody)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                </table>" & vbCrLf & "                            </div>" & vbCrLf & vbCrLf & "                        </div>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                    "))
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnTempButton() As System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnTempButton = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Name = "btnTempButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton eventgenerate")
            __ctrl.ID = "btnTempButton"
            __ctrl.Value = " Generate [Alt+G]"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("title", "Generate Sample Number")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding: 0px; height: 27px; width: 109px; margin-top: 5px; margin-right: 15px;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "5")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onclick", "GenerateSample(this);")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "G")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As System.Web.UI.WebControls.Button
            Dim __ctrl As System.Web.UI.WebControls.Button
            __ctrl = New System.Web.UI.WebControls.Button()
            Me.btSave = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btSave"
            __ctrl.CssClass = "NewButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("Style", "padding: 5px;" & vbCrLf & "                                    height: 37px; width: 100px; display: none;")
            __ctrl.TabIndex = 4S
            __ctrl.Text = " Generate "
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnbarCode() As System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnbarCode = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Name = "BarCodeButton"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton eventbarcode")
            __ctrl.ID = "btnbarCode"
            __ctrl.Value = " BarCode [Alt+B] "
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding: 0px; height: 27px;" & vbCrLf & "                                    width: 109px; display: none;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "5")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "B")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtndel() As System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btndel = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            __ctrl.ID = "btndel"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton eventdelete")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding: 0px;" & vbCrLf & "                                    height: 27px; width: 109px; display: none;")
            __ctrl.Value = "Delete [Alt+L]"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "L")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnDispatch() As System.Web.UI.HtmlControls.HtmlInputButton
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputButton
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputButton()
            Me.btnDispatch = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.Name = "DispatchSample"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "button")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "NewButton eventDispatch")
            __ctrl.ID = "btnDispatch"
            __ctrl.Value = " Dispatch Sample [Alt+D] "
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "padding: 0px; height: 27px;")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("tabindex", "5")
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("accesskey", "D")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtdummy() As System.Web.UI.HtmlControls.HtmlInputSubmit
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputSubmit
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputSubmit()
            Me.btdummy = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "submit")
            __ctrl.Value = "text"
            __ctrl.ID = "btdummy"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "display: none;")
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhidPrslno() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim __ctrl As System.Web.UI.HtmlControls.HtmlInputHidden
            __ctrl = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.hidPrslno = __ctrl
            __ctrl.TemplateControl = Me
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "hidPrslno"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As System.Web.UI.Control)
            Dim loadMessage As System.Web.UI.UpdateProgress
            Dim prSlnoField As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim dateDiv, mainDiv As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim generateButton As System.Web.UI.HtmlControls.HtmlInputButton
            Dim saveButton As System.Web.UI.WebControls.Button
            Dim barcodeButton, deleteButton, dispatchButton As System.Web.UI.HtmlControls.HtmlInputButton
            Dim dummySubmit As System.Web.UI.HtmlControls.HtmlInputSubmit
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "            "))
            loadMessage = Me.__BuildControldivLoadMessage()
            __parser.AddParsedSubObject(loadMessage)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "            <div id=""divLoadStatus"" class=""divLoadStatus"" style=""display: none;"">" & vbCrLf & "                Refreshing...." & vbCrLf & "            </div>" & vbCrLf & vbCrLf & "            "))
            dateDiv = Me.__BuildControlDivDate()
            __parser.AddParsedSubObject(dateDiv)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "            <div id=""DivContent"" style=""width: 100%;"">" & vbCrLf & "                <div id='DivDashBoardIP' style=""width: 98.5%!important;height:75vh;"" class='LGShadow Heightclass'>" & vbCrLf & "                    "))
            mainDiv = Me.__BuildControlDivMainCont()
            __parser.AddParsedSubObject(mainDiv)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "                <div id='DivFooterButtons' style=""width: 98.5%!important;"" class='LGShadow Heightclass'>" & vbCrLf & "                    <div style=""width: 100%; text-align: right;"">" & vbCrLf & "                        "))
            generateButton = Me.__BuildControlbtnTempButton()
            __parser.AddParsedSubObject(generateButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            saveButton = Me.__BuildControlbtSave()
            __parser.AddParsedSubObject(saveButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                        "))
            barcodeButton = Me.__BuildControlbtnbarCode()
            __parser.AddParsedSubObject(barcodeButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "                                      "))
            deleteButton = Me.__BuildControlbtndel()
            __parser.AddParsedSubObject(deleteButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                                     "))
            dispatchButton = Me.__BuildControlbtnDispatch()
            __parser.AddParsedSubObject(dispatchButton)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "            </div>" & vbCrLf & "             "))
            dummySubmit = Me.__BuildControlbtdummy()
            __parser.AddParsedSubObject(dummySubmit)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "             "))
            prSlnoField = Me.__BuildControlhidPrslno()
            __parser.AddParsedSubObject(prSlnoField)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As System.Web.UI.UpdatePanel
            Dim __ctrl As System.Web.UI.UpdatePanel
            __ctrl = New System.Web.UI.UpdatePanel()
            Me.UpdatePanel1 = __ctrl
            __ctrl.TemplateControl = Me
            __ctrl.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            __ctrl.ID = "UpdatePanel1"
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As System.Web.UI.Control)
            Dim updatePanel As System.Web.UI.UpdatePanel
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "    "))
            updatePanel = Me.__BuildControlUpdatePanel1()
            __parser.AddParsedSubObject(updatePanel)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As lp_lplabsamplecollection_aspx)
            __ctrl.Title = ""
            __ctrl.MasterPageFile = "~/LP/LabPortal.master"
            Me.InitializeCulture()
            Me.AddContentTemplate("head", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent1)))
            Me.AddContentTemplate("ContentPlaceHolder1", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent2)))
            Dim __parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(lp_lplabsamplecollection_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(lp_lplabsamplecollection_aspx.__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1776729521
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
