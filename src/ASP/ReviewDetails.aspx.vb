' Builds the server control tree for a bill review search page and renders it inside markup kept
' in one shared string resource. The constructor loads that resource and the file dependency list
' once into shared fields. FrameworkInitialize then points the page at the resource before
' building the tree, since every resource-based literal reads slices of it. The tree is a single
' form holding a script manager, two hidden iframes, progress indicators and several update panels
' whose contents are built later through template delegates. Rendering writes resource text, the
' message button's client ID, more resource text, then the form.
Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class deriving from Insurance_ReviewDetails. Each Me.X = ctrl assignment below fills a
    ''' field this class doesn't declare, so it is inherited. That lets base-type code reach
    ''' controls by name once they exist.
    ''' </summary>
    <CompilerGlobalScope()>
    Public Class insurance_reviewdetails_aspx
        Inherits Insurance_ReviewDetails

        ''' <summary>
        ''' Set True by the first constructor run. Until then, each new instance reloads the string
        ''' resource and the dependency list.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource, shared by every instance. SetStringResourcePointer
        ''' hands it to each page with offset 0, and every resource-based literal and
        ''' WriteUTF8ResourceString call reads a slice of it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the two files the page depends on. It is built once and attached to each
        ''' instance in FrameworkInitialize by AddWrappedFileDependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Virtual path used to identify the page and resolve its relative URLs. It is assigned
            ' before the cache block reads the string resource.
            Me.AppRelativeVirtualPath = "~/Insurance/ReviewDetails.aspx"
            ' Caches per-type data on first construction only. The string resource and dependency
            ' list are the same for every instance, so later instances skip both reads.
            If Not insurance_reviewdetails_aspx.__initialized Then
                insurance_reviewdetails_aspx.__stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) makes a two-element array with indexes 0 and 1, one slot per
                ' file.
                Dim dependencies(1) As String
                dependencies(0) = "~/Insurance/ReviewDetails.aspx"
                dependencies(1) = "~/Insurance/ReviewDetails.aspx.vb"
                ' Converts the path array into the framework's wrapped form, ready to be
                ' re-attached to every instance without rebuilding it.
                insurance_reviewdetails_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                insurance_reviewdetails_aspx.__initialized = True
            End If
            ' Runs on every construction, outside the cache block. ScriptTimeout is in seconds, so
            ' 30,000,000 divided by 86,400 seconds per day gives roughly 347 days.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False switches off automatic wiring of Page_Load-style handlers by method
        ''' name. Any event handler in the base type must therefore be attached explicitly, for
        ''' example with a Handles clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            ' The control is stored in the inherited field before its ID is set. Every builder
            ' below follows the same create, store, configure, return order.
            Dim ctrl As ScriptManager = New ScriptManager()
            Me.ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCallingPageDivs() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("iframe")
            Me.CallingPageDivs = ctrl
            ctrl.ID = "CallingPageDivs"
            ' Static mode renders the id exactly as CallingPageDivs, with no naming-container
            ' prefix, so client script can find the frame by that literal id.
            ctrl.ClientIDMode = ClientIDMode.Static
            ' Starts hidden at 700 by 700 pixels; nothing in this class changes its display.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; width: 700px; height: 700px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCallingPageDivd() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("iframe")
            Me.CallingPageDivd = ctrl
            ctrl.ID = "CallingPageDivd"
            ctrl.ClientIDMode = ClientIDMode.Static
            ' Same hidden iframe pattern as CallingPageDivs, sized 1269 by 509 pixels.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; width: 1269px; height: 509px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            ' AddParsedSubObject appends to the container's Controls in call order, so literal
            ' text and controls render in the sequence they are added.
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div class=""divLoadStatus"">" & vbCrLf & "                        Processing.. Please Wait..." & vbCrLf & "                    </div>" & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdateProgress1() As UpdateProgress
            Dim ctrl As UpdateProgress = New UpdateProgress()
            Me.UpdateProgress1 = ctrl
            ' The delegate is only stored here; __BuildControl__control2 runs when the
            ' UpdateProgress instantiates ProgressTemplate. With no AssociatedUpdatePanelID set,
            ' the indicator is not tied to a single panel.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            ctrl.ID = "UpdateProgress1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel3() As UpdatePanel
            Dim ctrl As UpdatePanel = New UpdatePanel()
            Me.UpdatePanel3 = ctrl
            ' This content template adds only whitespace, so UpdatePanel3 renders empty unless
            ' other code adds controls to its ContentTemplateContainer.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control3))
            ctrl.ID = "UpdatePanel3"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPatientNo() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnPatientNo = ctrl
            ' TemplateControl ties the hidden field to this page for template-scoped resolution.
            ' The other hidden-field builders repeat the same steps with different IDs.
            ctrl.TemplateControl = Me
            ' The type attribute is written through IAttributeAccessor because HtmlInputHidden has
            ' no typed property for it.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnPatientNo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnVscSlNO() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnVscSlNO = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnVscSlNO"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnIpNo() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnIpNo = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnIpNo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidInsuNo() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidInsuNo = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidInsuNo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnuscode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnuscode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnuscode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As Control)
            ' Template body for the unnamed panel from __BuildControl__control4: a resource slice,
            ' five hidden fields separated by whitespace, then another resource slice. This runs
            ' only when the panel instantiates its template, so hdnPatientNo, hdnVscSlNO, hdnIpNo,
            ' hidInsuNo and hdnuscode stay Nothing until then.
            Dim patientNo, vscSlNo, ipNo, insuNo, usCode As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            ' CreateResourceBasedLiteralControl(offset, length, True) copies a slice of the shared
            ' resource. This slice covers characters 0 to 292, and the closing slice below starts
            ' at 293 (0 + 293 = 293), so the slices sit end to end.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 293, True))
            patientNo = Me.__BuildControlhdnPatientNo()
            parser.AddParsedSubObject(patientNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            vscSlNo = Me.__BuildControlhdnVscSlNO()
            parser.AddParsedSubObject(vscSlNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            ipNo = Me.__BuildControlhdnIpNo()
            parser.AddParsedSubObject(ipNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            insuNo = Me.__BuildControlhidInsuNo()
            parser.AddParsedSubObject(insuNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            usCode = Me.__BuildControlhdnuscode()
            parser.AddParsedSubObject(usCode)
            ' Slice from offset 293 with length 531. It ends at 824, where the bill-type cell's
            ' slice starts (293 + 531 = 824).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(293, 531, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As UpdatePanel
            ' This panel has no ID and no field. The framework gives it an automatic ID, and the
            ' page keeps no direct reference to it.
            Dim ctrl As UpdatePanel = New UpdatePanel()
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control5))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnInsSlNo() As HtmlInputHidden
            ' This hidden field sits directly in the form rather than in a panel template, so it
            ' exists as soon as the tree is built.
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdnInsSlNo = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnInsSlNo"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As UpdateProgress = New UpdateProgress()
            Me.divLoadMessage = ctrl
            ' Second progress indicator. Its template adds only whitespace, so it shows nothing
            ' visible while an asynchronous postback runs.
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control6))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        ''' <summary>
        ''' Label cell for the first column of tblSearch1. The ten cells in that row have widths 3 +
        ''' 4 + 1 + 4 + 2 + 4 + 3 + 4 + 3 + 10, which adds to 38 percent of the table width.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 3%; text-align: right")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("Billed From"))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedDate() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidSelectedDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSelectedDate"
            ' Starts as the string "true"; the To-date flag uses the same starting value.
            ctrl.Value = "true"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtFDate() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtFDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtFDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            ' On HTML input controls, Name reads back as UniqueID and the assigned value is not
            ' rendered. The posted field is therefore keyed by the control's ID path, so txtFDate
            ' and txtTDate don't share a posted name despite both being set to "name".
            ctrl.Name = "name"
            ctrl.Value = ""
            ' Many controls share tabindex 5, and browsers visit equal positive tabindex values in
            ' document order. Tabbing therefore follows the cell order built below, then moves to
            ' Save (6), Close (7) and Clear (8).
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", " width: 80%;")
            ' autofocus is a boolean attribute, so an empty value still makes the browser focus
            ' this From-date box on load; the To-date box lacks it.
            CType(ctrl, IAttributeAccessor).SetAttribute("autofocus", "")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 4%;")
            Dim selectedDate As HtmlInputHidden
            Dim fromDate As HtmlInputText
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            selectedDate = Me.__BuildControlhidSelectedDate()
            parser.AddParsedSubObject(selectedDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            fromDate = Me.__BuildControltxtFDate()
            parser.AddParsedSubObject(fromDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 1%; text-align: right")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("To"))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidSelectedToDate() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidSelectedToDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidSelectedToDate"
            ctrl.Value = "true"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTDate() As HtmlInputText
            ' Mirrors txtFDate, except that it has no autofocus attribute.
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtTDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtTDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            ctrl.Name = "name"
            ctrl.Value = ""
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", " width: 80%")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 4%;")
            Dim selectedToDate As HtmlInputHidden
            Dim toDate As HtmlInputText
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            selectedToDate = Me.__BuildControlhidSelectedToDate()
            parser.AddParsedSubObject(selectedToDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            toDate = Me.__BuildControltxtTDate()
            parser.AddParsedSubObject(toDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 2%; text-align: right")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("Bill#"))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtBillno() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtBillno = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            ctrl.Name = "txtBillno"
            ' pasteable is a non-standard attribute with an empty value. The browser gives it no
            ' behaviour, so only script or CSS selectors can act on it.
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            ctrl.ID = "txtBillno"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Bill#")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 95%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
            ' MaxLength renders as the maxlength attribute, so only the browser stops typing past
            ' 6 characters.
            ctrl.MaxLength = 6
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 4%")
            Dim billNo As HtmlInputText
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            billNo = Me.__BuildControltxtBillno()
            parser.AddParsedSubObject(billNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 3%; text-align: right")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("Patient ID"))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtPatientIds() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtPatientIds = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            ' The Name "txtPatientId" differs from the ID "txtPatientIds", but as with the date
            ' boxes, only the ID path reaches the rendered name.
            ctrl.Name = "txtPatientId"
            CType(ctrl, IAttributeAccessor).SetAttribute("pasteable", "")
            ctrl.ID = "txtPatientIds"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Patient ID")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
            ' Up to 10 characters, limited by the browser only.
            ctrl.MaxLength = 10
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 4%")
            Dim patientIds As HtmlInputText
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            patientIds = Me.__BuildControltxtPatientIds()
            parser.AddParsedSubObject(patientIds)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 3%; text-align: right")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("Bill Type"))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlrdoOPBills() As RadioButton
            Dim ctrl As RadioButton = New RadioButton()
            Me.rdoOPBills = ctrl
            ' ApplyStyleSheetSkin runs before the properties below, so the values set here
            ' override any stylesheet-theme skin for RadioButton.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "rdoOPBills"
            ' All three bill-type buttons share GroupName "Filter", so checking one unchecks the
            ' others in the browser. Only rdoOPBills starts checked, which makes OP bills the
            ' default choice.
            ctrl.GroupName = "Filter"
            ctrl.Checked = True
            ' The S suffix makes 5 a Short literal, matching the type of WebControl.TabIndex.
            ctrl.TabIndex = 5S
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlrdoIPBills() As RadioButton
            Dim ctrl As RadioButton = New RadioButton()
            Me.rdoIPBills = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "rdoIPBills"
            ctrl.GroupName = "Filter"
            ctrl.TabIndex = 5S
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlrdoPBills() As RadioButton
            Dim ctrl As RadioButton = New RadioButton()
            Me.rdoPBills = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "rdoPBills"
            ctrl.GroupName = "Filter"
            ctrl.TabIndex = 5S
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 10%; padding-left:5px;")
            Dim opBills, ipBills, pBills As RadioButton
            Dim parser As IParserAccessor = cell
            ' The literal label elements point their for attribute at "rdoOPBills" and
            ' "rdoIPBills". They are tied to the radio inputs only while the rendered ids match
            ' those strings.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <div id=""divBillType"">" & vbCrLf & "                                        "))
            opBills = Me.__BuildControlrdoOPBills()
            parser.AddParsedSubObject(opBills)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <label for=""rdoOPBills"" style=""cursor: pointer;"">" & vbCrLf & "                                            OP Bills</label>" & vbCrLf & "                                        "))
            ipBills = Me.__BuildControlrdoIPBills()
            parser.AddParsedSubObject(ipBills)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <label for=""rdoIPBills"" style=""cursor: pointer;"">" & vbCrLf & "                                            IP Bills" & vbCrLf & "                                        </label>" & vbCrLf & "                                        "))
            pBills = Me.__BuildControlrdoPBills()
            parser.AddParsedSubObject(pBills)
            ' The third button has no literal label here; its trailing markup comes from the slice
            ' at 824 of length 278. That slice ends at 1102, where the summary slice starts (824 +
            ' 278 = 1102).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(824, 278, True))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As HtmlTableCellCollection)
            Dim billedFromLabelCell As HtmlTableCell = Me.__BuildControl__control11()
            __ctrl.Add(billedFromLabelCell)
            Dim billTypeCell As HtmlTableCell
            Dim fromDateCell As HtmlTableCell = Me.__BuildControl__control12()
            __ctrl.Add(fromDateCell)
            Dim toLabelCell As HtmlTableCell = Me.__BuildControl__control13()
            __ctrl.Add(toLabelCell)
            Dim toDateCell As HtmlTableCell = Me.__BuildControl__control14()
            __ctrl.Add(toDateCell)
            Dim billNoLabelCell As HtmlTableCell = Me.__BuildControl__control15()
            __ctrl.Add(billNoLabelCell)
            Dim billNoCell As HtmlTableCell = Me.__BuildControl__control16()
            __ctrl.Add(billNoCell)
            Dim patientLabelCell As HtmlTableCell = Me.__BuildControl__control17()
            __ctrl.Add(patientLabelCell)
            Dim patientCell As HtmlTableCell = Me.__BuildControl__control18()
            __ctrl.Add(patientCell)
            Dim billTypeLabelCell As HtmlTableCell = Me.__BuildControl__control19()
            __ctrl.Add(billTypeLabelCell)
            billTypeCell = Me.__BuildControl__control20()
            __ctrl.Add(billTypeCell)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlTableRow
            Dim row As HtmlTableRow = New HtmlTableRow()
            ' Cells go straight into row.Cells, so the row is complete before it is handed back to
            ' __BuildControl__control8.
            Me.__BuildControl__control10(row.Cells)
            Return row
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As HtmlTableRowCollection)
            Dim row As HtmlTableRow = Me.__BuildControl__control9()
            __ctrl.Add(row)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControltblSearch1() As HtmlTable
            Dim ctrl As HtmlTable = New HtmlTable()
            Me.tblSearch1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "tblSearch1"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
            ' Rows are filled after the ID and style are set; the table holds exactly one row,
            ' built by __BuildControl__control9.
            Me.__BuildControl__control8(ctrl.Rows)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkFirst() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkFirst = ctrl
            ctrl.ID = "chkFirst"
            ' All three review checkboxes are given Name "chkIp", but each one's rendered name
            ' comes from its UniqueID. They therefore post as separate fields rather than as one
            ' group.
            ctrl.Name = "chkIp"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ' Every review checkbox starts checked, so first review, second review and audit are
            ' all selected on first load.
            ctrl.Checked = True
            ' The attribute is written as "TabIndex"; HTML attribute names are case-insensitive,
            ' so the browser reads it as tabindex 5.
            CType(ctrl, IAttributeAccessor).SetAttribute("TabIndex", "5")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkSecond() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkSecond = ctrl
            ctrl.ID = "chkSecond"
            ctrl.Name = "chkIp"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Checked = True
            CType(ctrl, IAttributeAccessor).SetAttribute("TabIndex", "5")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkAudit() As HtmlInputCheckBox
            Dim ctrl As HtmlInputCheckBox = New HtmlInputCheckBox()
            Me.chkAudit = ctrl
            ctrl.ID = "chkAudit"
            ctrl.Name = "chkIp"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Checked = True
            CType(ctrl, IAttributeAccessor).SetAttribute("TabIndex", "5")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 13%")
            Dim firstReview, secondReview, audit As HtmlInputCheckBox
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <span style=""margin-left: 2%"" class=""InsLabel"">                                            " & vbCrLf & "                                            "))
            firstReview = Me.__BuildControlchkFirst()
            parser.AddParsedSubObject(firstReview)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            First Review </span>" & vbCrLf & "                                        <span class=""InsLabel"" style=""padding-left: 4px;"">                                             " & vbCrLf & "                                            "))
            secondReview = Me.__BuildControlchkSecond()
            parser.AddParsedSubObject(secondReview)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            Second Review </span>" & vbCrLf & "                                        <span class=""InsLabel"" style=""padding-left: 4px;"">                                             " & vbCrLf & "                                            "))
            audit = Me.__BuildControlchkAudit()
            parser.AddParsedSubObject(audit)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            Audit </span>" & vbCrLf & "                                    "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 1%; text-align: right")
            Dim parser As IParserAccessor = cell
            ' The trailing spaces and line break in this label collapse to a single space in
            ' rendered HTML.
            parser.AddParsedSubObject(New LiteralControl("TPA                    " & vbCrLf & "                                    "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTPAName() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtTPAName = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            ctrl.Name = "txtTpaName"
            ctrl.ID = "txtTPAName"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "TPA")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidTPACode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidTPACode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidTPACode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As HtmlTableCell
            ' The TPA cell pairs the visible name box with a hidden code field. The second search
            ' row's widths add to 13 + 1 + 10 + 2 + 10 + 3 = 39 percent.
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 10%")
            Dim tpaName As HtmlInputText
            Dim tpaCode As HtmlInputHidden
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            tpaName = Me.__BuildControltxtTPAName()
            parser.AddParsedSubObject(tpaName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            tpaCode = Me.__BuildControlhidTPACode()
            parser.AddParsedSubObject(tpaCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 2%; text-align: right")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("Insurance                                " & vbCrLf & "                                    "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtInsurance() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.txtInsurance = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "")
            ctrl.Name = "txtInsurance"
            ctrl.ID = "txtInsurance"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Insurance")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 95%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidInsCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hidInsCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidInsCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            ' Uses the same visible-box-plus-hidden-code layout as the TPA cell.
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 10%")
            Dim insurance As HtmlInputText
            Dim insCode As HtmlInputHidden
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            insurance = Me.__BuildControltxtInsurance()
            parser.AddParsedSubObject(insurance)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            insCode = Me.__BuildControlhidInsCode()
            parser.AddParsedSubObject(insCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSearch() As Button
            Dim ctrl As Button = New Button()
            Me.btSearch = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btSearch"
            ' AccessKey "R" matches the caption Search[Alt+R]; the exact key combination depends
            ' on the browser.
            ctrl.AccessKey = "R"
            ctrl.CssClass = "NewButton"
            ' Style is written as a raw attribute, separate from CssClass, so the inline width and
            ' height apply on top of the NewButton class.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width:100px;height:30px;")
            ctrl.TabIndex = 5S
            ctrl.Text = "Search[Alt+R]"
            ctrl.ToolTip = "Show"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 3%;")
            Dim search As Button
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            search = Me.__BuildControlbtSearch()
            parser.AddParsedSubObject(search)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control23(ByVal __ctrl As HtmlTableCellCollection)
            Dim reviewCell As HtmlTableCell = Me.__BuildControl__control24()
            __ctrl.Add(reviewCell)
            Dim tpaLabelCell As HtmlTableCell = Me.__BuildControl__control25()
            __ctrl.Add(tpaLabelCell)
            Dim tpaCell As HtmlTableCell = Me.__BuildControl__control26()
            __ctrl.Add(tpaCell)
            Dim insuranceLabelCell As HtmlTableCell = Me.__BuildControl__control27()
            __ctrl.Add(insuranceLabelCell)
            Dim insuranceCell As HtmlTableCell = Me.__BuildControl__control28()
            __ctrl.Add(insuranceCell)
            Dim searchCell As HtmlTableCell = Me.__BuildControl__control29()
            __ctrl.Add(searchCell)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As HtmlTableRow
            Dim row As HtmlTableRow = New HtmlTableRow()
            Me.__BuildControl__control23(row.Cells)
            Return row
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control21(ByVal __ctrl As HtmlTableRowCollection)
            Dim row As HtmlTableRow = Me.__BuildControl__control22()
            __ctrl.Add(row)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControltblSearch2() As HtmlTable
            Dim ctrl As HtmlTable = New HtmlTable()
            Me.tblSearch2 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "tblSearch2"
            ' Only height is set on this table, whereas tblSearch1 is given full width.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 30px")
            Me.__BuildControl__control21(ctrl.Rows)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As Control)
            ' Content of UpdatePanel1: a divSearch wrapper holding tblSearch1, an empty div, then
            ' a padded div holding tblSearch2. Both tables, and every field reached through them,
            ' exist only after UpdatePanel1 instantiates this template.
            Dim search1, search2 As HtmlTable
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div id=""divSearch"" class=""LGBorder SearchDiv"">" & vbCrLf & "                        "))
            search1 = Me.__BuildControltblSearch1()
            parser.AddParsedSubObject(search1)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        <div></div>" & vbCrLf & vbCrLf & "                        <div style=""width: 99%; padding: 5px;"">" & vbCrLf & "                            "))
            search2 = Me.__BuildControltblSearch2()
            parser.AddParsedSubObject(search2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </div>" & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & vbCrLf & "                    " & vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As UpdatePanel = New UpdatePanel()
            Me.UpdatePanel1 = ctrl
            ' The template delegate is stored before the ID is assigned; __BuildControl__control7
            ' does not run here.
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control7))
            ctrl.ID = "UpdatePanel1"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivItemSelection() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divItemSelection = ctrl
            ' Starts with only whitespace inside. TemplateControl links it to this page even
            ' though it is placed inside the template of the unnamed panel from
            ' __BuildControl__control30.
            ctrl.TemplateControl = Me
            ctrl.ID = "divItemSelection"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder ContentDiv")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control31(ByVal __ctrl As Control)
            Dim itemSelection As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            itemSelection = Me.__BuildControldivItemSelection()
            parser.AddParsedSubObject(itemSelection)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As UpdatePanel
            ' Another unnamed, unstored panel. Its only server child is divItemSelection, which
            ' the page reaches through its divItemSelection field.
            Dim ctrl As UpdatePanel = New UpdatePanel()
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control31))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCloseButton() As HtmlInputButton
            Dim ctrl As HtmlInputButton = New HtmlInputButton()
            Me.CloseButton = ctrl
            ctrl.TemplateControl = Me
            ' Rendered as input type=button, which does not submit the form, so clicking it causes
            ' no postback on its own.
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "CloseButton"
            ctrl.Value = "Close[Alt+O]"
            CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "O")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton FooterButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "7")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Close")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim ctrl As Button = New Button()
            Me.btSave = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btSave"
            ' Hidden with display:none, so the user never sees it. The visible Save in the footer
            ' is a plain HTML input with id btnSave and no server control behind it.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnClear() As Button
            Dim ctrl As Button = New Button()
            Me.btnClear = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnClear"
            ctrl.CssClass = "NewButton FooterButton"
            ctrl.Text = "Clear[Alt+C]"
            ctrl.AccessKey = "C"
            ' Tab index 8 places Clear after Save (6) and Close (7) among the footer buttons.
            ctrl.TabIndex = 8S
            ctrl.ToolTip = "Clear"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnRefresh() As Button
            Dim ctrl As Button = New Button()
            Me.btnRefresh = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnRefresh"
            ctrl.CssClass = "NewButton"
            ctrl.Text = "Refresh"
            ctrl.TabIndex = 10S
            ' Hidden, with tab index 10. Browsers skip display:none elements in keyboard
            ' navigation, so it never takes focus.
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none")
            ctrl.ToolTip = "Refresh"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlMsgButton() As Button
            Dim ctrl As Button = New Button()
            Me.MsgButton = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "MsgButton"
            ' Empty text and hidden style. Its ClientID is written into the page output by
            ' __Render__control1, so renaming this control or moving it between naming containers
            ' changes that rendered value.
            ctrl.Text = ""
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control33(ByVal __ctrl As Control)
            Dim close As HtmlInputButton
            Dim save, clear, refresh, message As Button
            Dim parser As IParserAccessor = __ctrl
            ' Footer template, in document order: Close, the literal Save input, then the hidden
            ' btSave, Clear, the hidden Refresh and the hidden MsgButton.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        " & vbCrLf & "                            " & vbCrLf & "                    "))
            close = Me.__BuildControlCloseButton()
            parser.AddParsedSubObject(close)
            ' This Save button is plain markup, not a server control, so server code can neither
            ' read nor change it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    <input type=""button"" id=""btnSave"" value=""Save[Alt+S]"" accesskey=""S"" class=""NewButton FooterButton"" tabindex=""6"" title=""Cancel Review""/>" & vbCrLf & "                    "))
            save = Me.__BuildControlbtSave()
            parser.AddParsedSubObject(save)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
            clear = Me.__BuildControlbtnClear()
            parser.AddParsedSubObject(clear)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
            refresh = Me.__BuildControlbtnRefresh()
            parser.AddParsedSubObject(refresh)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    "))
            message = Me.__BuildControlMsgButton()
            parser.AddParsedSubObject(message)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As UpdatePanel
            Dim ctrl As UpdatePanel = New UpdatePanel()
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control33))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDailyVisitEntry() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            Me.DailyVisitEntry = ctrl
            ctrl.ID = "DailyVisitEntry"
            ' Method "get" makes a full form submission send its fields in the query string rather
            ' than the request body.
            ctrl.Method = "get"
            Dim scriptManager As ScriptManager
            Dim contentPanel, footerPanel As UpdatePanel
            Dim callingPageS, callingPageD As HtmlGenericControl
            Dim progress As UpdateProgress
            Dim summaryPanel, hiddenPanel As UpdatePanel
            Dim insSlNo As HtmlInputHidden
            Dim loadMessage As UpdateProgress
            Dim searchPanel As UpdatePanel
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            ' The ScriptManager is added first in the form, ahead of every UpdatePanel and
            ' UpdateProgress, which depend on one being present on the page.
            scriptManager = Me.__BuildControlScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        " & vbCrLf & "        "))
            callingPageS = Me.__BuildControlCallingPageDivs()
            parser.AddParsedSubObject(callingPageS)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            callingPageD = Me.__BuildControlCallingPageDivd()
            parser.AddParsedSubObject(callingPageD)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        <div id=""SummaryDiv"" class=""SummaryInfo LGBorder"">" & vbCrLf & "            "))
            progress = Me.__BuildControlUpdateProgress1()
            parser.AddParsedSubObject(progress)
            ' Slice from 1102 with length 515. It ends at 1617, where the slice before the search
            ' panel begins (1102 + 515 = 1617).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1102, 515, True))
            summaryPanel = Me.__BuildControlUpdatePanel3()
            parser.AddParsedSubObject(summaryPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & vbCrLf & "            <div style=""height: 0px; top: 0px; left: 0px;""></div>" & vbCrLf & "            " & vbCrLf & "            <div class=""Clear"">" & vbCrLf & "            </div>" & vbCrLf & vbCrLf & "            "))
            hiddenPanel = Me.__BuildControl__control4()
            parser.AddParsedSubObject(hiddenPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            "))
            insSlNo = Me.__BuildControlhdnInsSlNo()
            parser.AddParsedSubObject(insSlNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            loadMessage = Me.__BuildControldivLoadMessage()
            parser.AddParsedSubObject(loadMessage)
            ' Slice from 1617 with length 368. It ends at 1985, exactly where __Render__control1
            ' starts its first resource write (1617 + 368 = 1985).
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1617, 368, True))
            searchPanel = Me.__BuildControlUpdatePanel1()
            parser.AddParsedSubObject(searchPanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "            "))
            contentPanel = Me.__BuildControl__control30()
            parser.AddParsedSubObject(contentPanel)
            ' Literal tags here open and close across server controls and resource slices, so
            ' markup edits must keep the pairs balanced across these strings.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>        " & vbCrLf & vbCrLf & "        <div class=""FooterTools LGBorder"">" & vbCrLf & "            "))
            footerPanel = Me.__BuildControl__control32()
            parser.AddParsedSubObject(footerPanel)
            ' divSaveMessage and divErrorMessage are plain markup that server code cannot toggle.
            ' divSaveMessage always carries the text "Data Saved.".
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & vbCrLf & "        <div id=""divSaveMessage"" style="""">" & vbCrLf & "            Data Saved." & vbCrLf & "        </div>" & vbCrLf & "        <div id=""divErrorMessage"" style="""">" & vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As insurance_reviewdetails_aspx)
            ' InitializeCulture runs before any control is created, so culture settings are
            ' already in place while the controls are built.
            Me.InitializeCulture()
            Dim form As HtmlForm = Me.__BuildControlDailyVisitEntry()
            Dim parser As IParserAccessor = __ctrl
            ' The form is the page's first and only parsed child, which __Render__control1 relies
            ' on when it renders Controls(0).
            parser.AddParsedSubObject(form)
            ' The render delegate replaces the page's default child rendering, so all page output
            ' comes from __Render__control1.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes four parts: resource text from 1985 of length 30850, MsgButton's ClientID,
        ''' resource text from 32835 of length 5150, then the form. The offsets chain, since 1985 +
        ''' 30850 = 32835. The final True marks each slice as ASCII-only.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 1985, 30850, True)
            __w.Write(Me.MsgButton.ClientID)
            Me.WriteUTF8ResourceString(__w, 32835, 5150, True)
            ' parameterContainer is the page itself, so Controls(0) is the form added in
            ' __BuildControlTree. Any control inserted ahead of the form would be rendered in its
            ' place.
            parameterContainer.Controls(0).RenderControl(__w)
            ' The closing body and html tags are written right after the form; this method writes
            ' no matching opening tags.
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(insurance_reviewdetails_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(insurance_reviewdetails_aspx.__fileDependencies)
            ' ValidateInput turns on request validation for form, query string and cookie values.
            ' Each collection is checked when first read, and potentially dangerous input then
            ' raises HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 877594266
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
