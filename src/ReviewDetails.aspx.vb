Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Web.UI
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Web.HttpContext
Imports System.IO
Imports System.Web.Services
Imports System.IO.Directory
Imports System.Web.Services.Protocols
Imports System.Transactions
Imports System.Configuration

Partial Class Insurance_ReviewDetails
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Lists insurance bills that have a first review, second review or audit recorded, and lets a
    ''' permitted user cancel those review steps. Page_Load checks access in one of two ways: it
    ''' matches the Clinical hand-off user code against the session, or it reads the rights for the
    ''' session's group. Only when that check passes does it set the session flag that CancelReview
    ''' later tests. btSearch_Click and btnRefresh_Click validate the date range and the review-type
    ''' checkboxes, then pass the dates to BindGrid. BindGrid queries IP, OPC or PBL bills, filters
    ''' them by review stage and writes an HTML table into divItemSelection. CancelReview is a page
    ''' method that receives parallel '~'-separated lists, one entry per bill, and cancels each
    ''' entry through DiagnoLinkBLL with an audit-log record; the _genFun field serves the instance
    ''' members for session checks, date parsing, scripts and logging.
    ''' </summary>
    Private _genFun As New GenFunction
#Region "PageLoad Events"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' All access checks and the default dates run only on the first GET. A postback keeps
        ' whatever state that first load set up, including the session flag.
        If Not IsPostBack Then
            ' DModule selects the access path. The value "CLINICAL" means the page was opened from
            ' the Clinical module and skips the group-rights lookup below.
            Dim ModuleName As String = Request.QueryString("DModule")
            If ModuleName = "CLINICAL" Then  'Redirect from Clinical
                _genFun.CheckSession()
                Dim ClinicalUserCode As String = Request.QueryString("UserCode")
                'Only the signed-in user is handed on from Clinical
                If ClinicalUserCode <> Session("UserCode") Then
                    ' The True argument wraps the dialog in a document-ready handler, so the error
                    ' shows after the DOM exists. Hiding txtInsurance and exiting early also skips
                    ' setting ReviewCancelAllowed, so CancelReview refuses this session.
                    RunScript("ShowError('Warning','Permission denied');", True)
                    txtInsurance.Style("display") = "none"
                    Exit Sub
                End If
                ' The Clinical user code is copied into the session under "uId" only after it has
                ' been matched against Session("UserCode").
                Session("uId") = ClinicalUserCode
                'Donot Allow If clinical database connection not available Connectionstring
                Dim keys As String() = ConfigurationManager.AppSettings.AllKeys
                ' InStr returns the 1-based position of "ClinicalUser" in the space-joined list of
                ' appSettings key names, or 0 when it is absent. Any key whose name contains that
                ' text counts, for example a key named "ClinicalUserConn".
                Dim isFound = InStr(1, Join(keys, " "), "ClinicalUser")
                If isFound > 0 Then
                Else
                    ' Exiting here also leaves ReviewCancelAllowed unset, so a Clinical hand-off
                    ' without the setting cannot cancel reviews.
                    RunScript("ShowError('Warning','Connection to clinical database not found');", True)
                    Exit Sub
                End If
            Else
                _genFun.CheckSession()
                ' Assign Session value into hidden field in order to avoid security alert for live site
                hdnuscode.Value = Session("UserCode")

                'Exclude the User Rights for the support user
                If Session("UserName") = "SUPPORTADMIN" Then
                Else
                    Dim clsEclaim As EClaimBLL = New EClaimBLL
                    ' Rights are looked up by the Module and Nsubmenuid query values and the
                    ' session's group id. Only the first returned row is examined.
                    Dim dtRights As DataTable = clsEclaim.GetUserRights(Request.QueryString("Module"), Request.QueryString("Nsubmenuid"), Session("grpID"))
                    If Not IsNothing(dtRights) Then
                        If dtRights.Rows.Count > 0 Then
                            ' Access is refused only when all four flags (add, edit, delete, pdf)
                            ' are 0; any single non-zero flag lets the user in.
                            If dtRights.Rows(0)("Nadd") = 0 And dtRights.Rows(0)("Nedit") = 0 And dtRights.Rows(0)("Ndelete") = 0 And dtRights.Rows(0)("Npdf") = 0 Then 'Check edit privilege
                                RunScript("ShowError('Warning','Permission denied');", True)
                                txtInsurance.Style("display") = "none"
                                Exit Sub
                            End If
                        Else
                            ' An empty rights table is treated the same as a row with every flag
                            ' at zero.
                            RunScript("ShowError('Warning','Permission denied');", True)
                            txtInsurance.Style("display") = "none"
                            Exit Sub
                        End If
                    Else
                        ' A Nothing result from GetUserRights is also a denial, so only an
                        ' explicit rights row with some flag set passes.
                        RunScript("ShowError('Warning','Permission denied');", True)
                        txtInsurance.Style("display") = "none"
                        Exit Sub
                    End If
                End If

            End If
            'The CancelReview page method serves only the sessions that the screen was opened for
            Session("ReviewCancelAllowed") = True
            ' '/' in a custom format is the culture's date separator, so the text follows
            ' InstalledUICulture. Both boxes default to today, giving a one-day range; the search
            ' handlers parse them back with the same "dd/MM/yyyy" pattern.
            txtFDate.Value = DateTime.Now.ToString("dd/MM/yyyy", Globalization.CultureInfo.InstalledUICulture) & ""
            txtTDate.Value = DateTime.Now.ToString("dd/MM/yyyy", Globalization.CultureInfo.InstalledUICulture) & ""
        End If
        ' This sits outside the IsPostBack block, so the date-picker script is registered on every
        ' request and the pickers are re-initialised after each postback.
        RunScript("DatePicker();")
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Validates the search inputs, then hands the parsed dates to BindGrid.
    ''' </summary>
    Protected Sub btSearch_Click(sender As Object, e As EventArgs) Handles btSearch.Click
        Dim frmdate As DateTime
        Dim todate As DateTime
        Dim isReviewfound = False
        ' Dates are required only when both the bill number and the patient ID are blank.
        ' Otherwise frmdate and todate keep their default value, DateTime.MinValue, and are passed
        ' to BindGrid unchanged.
        If txtBillno.Value = "" And txtPatientIds.Value = "" Then
            If txtFDate.Value = "" Then
                RunScript("ShowError('Warning','Please select from date');")
                txtFDate.Focus()
                Exit Sub
            End If
            ' ConvertToDate reports failure through its return value and fills frmdate by
            ' reference. The range check further down relies on that filled value.
            If _genFun.ConvertToDate(txtFDate.Value, frmdate, "dd/MM/yyyy") = False Then
                RunScript("ShowError('Warning','Invalid from date');")
                Exit Sub
            End If

            If txtTDate.Value = "" Then
                RunScript("ShowError('Warning','Please select to date');")
                txtTDate.Focus()
                Exit Sub
            End If
            If _genFun.ConvertToDate(txtTDate.Value, todate, "dd/MM/yyyy") = False Then
                RunScript("ShowError('Warning','Invalid to Date.');")
                Exit Sub
            End If
            ' DateTime.Compare returns a positive value only when the from date is later, so equal
            ' dates pass. An example is the default one-day range from Page_Load.
            If DateTime.Compare(frmdate, todate) > 0 Then
                RunScript("ShowError('Warning','To date is less than from date');")
                Exit Sub
            End If
        End If

        ' At least one review-type box must be ticked. BindGrid applies one filter per ticked box
        ' and merges the results, so ticking none would return nothing.
        If chkFirst.Checked = True Then
            isReviewfound = True
        ElseIf chkSecond.Checked = True Then
            isReviewfound = True
        ElseIf chkAudit.Checked = True Then
            isReviewfound = True
        End If

        If isReviewfound = False Then
            RunScript("ShowError('Error','Please select any review type');")
            chkFirst.Focus()
            Exit Sub
        End If
        BindGrid(frmdate, todate)
        ' After a successful bind, focus moves to the save button through the helper's
        ' document-ready wrapper.
        _genFun.RunScript(Me, "$('#btnSave').focus();", True)
    End Sub
    Protected Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        ' Redirecting to the page's own URL starts a fresh GET. Page_Load then re-runs the access
        ' checks and resets the dates. The new render also brings back the search controls that
        ' BindGrid disabled.
        Response.Redirect(HttpContext.Current.Request.Url.ToString(), True)
    End Sub
    ''' <summary>
    ''' Registers a client script for the current render. With addScriptTag the script runs on
    ''' document ready and then fires a change event on #rmbType.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});$('#rmbType').trigger('change');"
        End If
        ' RegisterClientScriptBlock ignores a second block with the same type and key. The key
        ' joins a per-second timestamp with a Rnd value so that several calls in one request each
        ' get their own key.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' Queries bills for the selected type, keeps those at the ticked review stages, and builds the
    ''' results table as an HTML string. It also locks the search inputs once rows exist.
    ''' </summary>
    Private Sub BindGrid(ByVal frmdate As DateTime, ByVal todate As DateTime)
        Try
            Dim clsDiag As DiagnoLinkBLL
            Dim dt As DataTable
            Dim dtOPB As DataTable
            Dim strbilldt As DateTime
            Dim dischargedt As DateTime
            Dim str As StringBuilder
            ' The TPA and insurance codes come from hidden fields, not from the visible name
            ' boxes, and are passed to both bill queries.
            Dim stpacode As String = hidTPACode.Value
            Dim sinsucode As String = hidInsCode.Value
            Dim billNoLength As Integer
            Dim dr As DataRow
            dt = New DataTable
            dtOPB = New DataTable
            clsDiag = New DiagnoLinkBLL
            str = New StringBuilder
            Dim i = 0
            Dim objsettings As HospitalSettingsDto
            Dim clsSettings As SettingsBLL
            Dim objPatient As PatientBLL
            Dim billNo As String
            billNo = txtBillno.Value
            billNoLength = txtBillno.Value.Length
            clsSettings = New SettingsBLL
            ' The hospital settings supply WebImagePath for the patient photo URLs built in the
            ' row loop.
            objsettings = clsSettings.GetHospitalSettings()

            If txtBillno.Value = "" Then
            Else
                ' Short bill numbers are left-padded with zeros to six characters, so "123"
                ' becomes "000123". Numbers of six or more characters stay as typed, and a blank
                ' stays blank.
                If billNoLength = 6 Then
                Else
                    If billNoLength < 6 Then
                        While billNo.Length < 6
                            billNo = "0" & billNo
                        End While
                    End If
                End If
            End If
            ' The padded number is written back to the textbox, so the query uses it and the user
            ' sees it.
            txtBillno.Value = billNo
            objPatient = New PatientBLL
            If txtPatientIds.Value.Trim <> "" Then
                ' PatientNumberConvert normalises the trimmed patient ID. The result replaces the
                ' textbox value and is what the query receives.
                txtPatientIds.Value = objPatient.PatientNumberConvert(txtPatientIds.Value.Trim())
            Else
                txtPatientIds.Value = ""
            End If

            ' The three radio buttons choose the query. IP bills use GetIPBills, and OPC and PBL
            ' bills both use GetOPBills with the module code as the only difference. If none is
            ' checked, dtOPB stays the empty table created above, and the "No results found"
            ' branch runs.
            If rdoIPBills.Checked = True Then
                dtOPB = clsDiag.GetIPBills(frmdate, todate, stpacode, sinsucode, "", "", txtBillno.Value, txtPatientIds.Value, "", "", "")
            ElseIf rdoOPBills.Checked = True Then
                dtOPB = clsDiag.GetOPBills(frmdate, todate, stpacode, sinsucode, "", "", "OPC", txtBillno.Value, txtPatientIds.Value, "", "", "")
            ElseIf rdoPBills.Checked = True Then
                dtOPB = clsDiag.GetOPBills(frmdate, todate, stpacode, sinsucode, "", "", "PBL", txtBillno.Value, txtPatientIds.Value, "", "", "")
            End If
            If dtOPB.Rows.Count > 0 Then
                If chkFirst.Checked = True Then
                    ' In a RowFilter expression AND binds tighter than OR, so this reads as
                    ' (non-top-up columns match) OR (top-up columns match). A row qualifies here
                    ' when its first review is recorded, its second is not, and its audit flag is
                    ' 'N'.
                    dtOPB.DefaultView.RowFilter = "TOPUPBILL='N' AND FIRSTREVIEWDT IS NOT NULL AND SECREVIEWDT IS NULL AND AUDITS = 'N' AND FIRSTREVIEWUSER IS NOT NULL AND SECREVIEWUSER IS NULL " & _
                        " or TOPUPBILL='Y' AND TPUPFIRSTREVIEWDT IS NOT NULL AND TPUPSECREVIEWDT IS NULL AND TPUPAUDITS = 'N' AND TPUPFIRSTREVIEWUSCODE IS NOT NULL AND TPUPSECREVIEWUSCODE IS NULL "
                    ' ToTable copies only the rows the current RowFilter lets through, and Merge
                    ' appends them to dt. Each stage filter is applied in turn to the same view
                    ' before its copy is taken.
                    dt.Merge(dtOPB.DefaultView.ToTable)
                End If
                If chkSecond.Checked = True Then
                    ' A row qualifies when both reviews are recorded and the audit flag is still
                    ' 'N'. The stages differ on the second-review date and the audit flag, so no
                    ' row matches two filters and the merges add no duplicates.
                    dtOPB.DefaultView.RowFilter = "TOPUPBILL='N' AND FIRSTREVIEWDT IS NOT NULL AND SECREVIEWDT IS NOT NULL AND AUDITS = 'N' AND FIRSTREVIEWUSER IS NOT NULL AND SECREVIEWUSER IS NOT NULL" & _
                            " or TOPUPBILL='Y' AND TPUPFIRSTREVIEWDT IS NOT NULL AND TPUPSECREVIEWDT IS NOT NULL AND TPUPAUDITS = 'N' AND TPUPFIRSTREVIEWUSCODE IS NOT NULL AND TPUPSECREVIEWUSCODE IS NOT NULL"
                    dt.Merge(dtOPB.DefaultView.ToTable)
                End If
                If chkAudit.Checked = True Then
                    ' A row qualifies when both reviews are recorded and the audit flag is 'Y'.
                    dtOPB.DefaultView.RowFilter = "TOPUPBILL='N' AND FIRSTREVIEWDT IS NOT NULL AND SECREVIEWDT IS NOT NULL AND AUDITS = 'Y' AND FIRSTREVIEWUSER IS NOT NULL AND SECREVIEWUSER IS NOT NULL" & _
                        " or TOPUPBILL='Y' AND TPUPFIRSTREVIEWDT IS NOT NULL AND TPUPSECREVIEWDT IS NOT NULL AND TPUPAUDITS = 'Y' AND TPUPFIRSTREVIEWUSCODE IS NOT NULL AND TPUPSECREVIEWUSCODE IS NOT NULL"
                    dt.Merge(dtOPB.DefaultView.ToTable)
                End If

                ' The serial column is added after the merges, so it exists only in dt. It is
                ' filled per row in the loop.
                dt.Columns.Add("SerialNo")
                str.AppendLine("<table id='tblOPBills' style='width:100%; margin-left:-14px;' border='0' cellspacing='0' cellpadding='4' class='CommonTable dataTable'>")
                str.AppendLine("<thead>")
                str.AppendLine("<tr>")
                str.AppendLine("<th style='width:3%'>Sl#</th> ")
                ' IP results get two date columns (admission and discharge), while OPC and PBL
                ' results get a single bill-date column. Each row below must emit the same number
                ' of cells.
                If rdoIPBills.Checked = True Then
                    str.AppendLine("<th style='width:5%' align='left'>Admit Date</th>")
                    str.AppendLine("<th style='width:5%' align='left'>Disch Date</th>")
                Else
                    str.AppendLine("<th  style='width:5%'>Bill Date</th>")
                End If
                str.AppendLine("<th style='width:5%;padding-left:0px;'>Bill#</th>")
                str.AppendLine("<th style='width:9%;'>Doctor</th>")
                str.AppendLine("<th style='width:6%;padding-left:1px'>Patient ID</th>")
                str.AppendLine("<th style='width:12%;'>Patient Name</th>")
                ' The header checkboxes chkFirstAll, chkSecondAll and chkAuditAll sit above the
                ' per-row chkFirst, chkSecond and chkAudit checkboxes rendered for each bill.
                str.AppendLine("<th style='width:10%;text-align:center'><input type='checkbox' id='chkFirstAll' ></input>&nbsp;Cancel 1st Review</th>")
                str.AppendLine("<th style='width:10%;text-align:center'><input type='checkbox' id='chkSecondAll' ></input>&nbsp;Cancel 2nd Review</th>")
                str.AppendLine("<th style='width:10%;text-align:center'><input type='checkbox' id='chkAuditAll' ></input>&nbsp;Cancel Audit</th>")
                str.AppendLine("<th style='width:10%;'>Remarks</th>")
                str.AppendLine("</tr>")
                str.AppendLine("</thead>")
                str.AppendLine("<tbody>")

                If (dt.Rows.Count > 0) Then
                    ' The serial starts at 1. It is incremented only at the end of a rendered row,
                    ' so skipped rows use no number. For rows A (status "S"), B and C, B gets 1
                    ' and C gets 2.
                    i += 1
                    For Each dr In dt.Rows
                        'Skip the Module No which is in Clinical
                        Dim ModuleNumber As String = dr("moduleNo")
                        Dim ModuleName As String
                        ' IP rows are always treated as module "IPC". Other rows take their module
                        ' name from the data. The name feeds the claim-status lookup and the
                        ' checkbox data-name.
                        If rdoIPBills.Checked Then
                            ModuleName = "IPC"
                        Else
                            ModuleName = dr("moduleName")
                        End If
                        ' GetClaimStatus is called once per row. Rows whose status is "S" are left
                        ' out of the table and cannot be selected for cancellation.
                        Dim claimStatus As String = clsDiag.GetClaimStatus(ModuleNumber, ModuleName)
                        If claimStatus = "S" Then
                            Continue For
                        End If


                        dr("SerialNo") = i
                        Dim ptphoto As String = ""
                        Dim patientType As Object
                        ' A missing photo shows the placeholder image. Otherwise the URL is
                        ' WebImagePath + "/PatientPhoto/" + the stored file name.
                        If IsDBNull(dr("PATIENTPHOTO")) Then
                            ptphoto = "<img src='../img/nophoto.png' style='width:20px;' id='imgPatient'/>"
                        Else
                            ptphoto = "<img src='" & objsettings.WebImagePath & "/PatientPhoto/" & dr("PATIENTPHOTO") & "' style='width:20px;vertical-align: bottom;' id='imgPatient'/>"
                        End If
                        str.AppendLine("<tr>")
                        str.AppendLine("<td style='width:3%' class='content'>" & dr("SerialNo") & "</td>")
                        If rdoIPBills.Checked = True Then
                            ' These hidden inputs repeat the same ids in every row, so each id
                            ' names a field within its row rather than a unique element on the
                            ' page.
                            str.AppendLine("<input type='hidden' id='hdnIPAdmitDate' value='" & dr("admitdate").ToString() & "' />")
                            str.AppendLine("<input type='hidden' id='hdnIPDisDate' value='" & dr("DisDate").ToString() & "' />")
                            str.AppendLine("<input type='hidden' id='hdnIPBillNo' value='" & dr("dm_no") & "' />")
                            str.AppendLine("<input type='hidden' id='hdnIPNo' value='" & dr("ip_no") & "' />")
                        Else
                            str.AppendLine("<input type='hidden' id='hdnOPBillDate' value='" & dr("BILLDATE").ToString() & "' />")
                            str.AppendLine("<input type='hidden' id='hdnOPBillNo' value='" & dr("BILLNO") & "' />")
                            str.AppendLine("<input type='hidden' id='hdnOPvscslno' value='" & dr("VSC_SLNO") & "' />")
                        End If
                        str.AppendLine("<input type='hidden' id='hdnmoduleno' value='" & dr("MODULENO") & "' />")
                        ' Free-text values such as doctor, salutation, patient name, insurance,
                        ' TPA and policy are passed through HtmlEncode before they go into
                        ' attribute values.
                        str.AppendLine("<input type='hidden' id='hdnDoctor' value='" & HttpUtility.HtmlEncode(dr("Doc_Name")) & "' />")
                        str.AppendLine("<input type='hidden' id='hdnDoCode' value='" & dr("DO_CODE") & "' />")
                        str.AppendLine("<input type='hidden' id='hdnPatientNo' value='" & dr("PT_NO") & "' />")
                        str.AppendLine("<input type='hidden' id='hdnSal' value='" & HttpUtility.HtmlEncode(dr("Sal")) & "' />")
                        str.AppendLine("<input type='hidden' id='hdnName' value='" & HttpUtility.HtmlEncode(dr("PTC_PTNAME")) & "' />")
                        str.AppendLine("<input type='hidden' id='hdnGender' value='" & dr("GENDER") & "' />")
                        ' For IP rows the hidden module value is the fixed "IPC", which matches
                        ' the ModuleName used above.
                        If rdoIPBills.Checked = True Then
                            str.AppendLine("<input type='hidden' id='hdnBills' value='IPC' />")
                        Else
                            str.AppendLine("<input type='hidden' id='hdnBills' value='" & dr("moduleName") & "' />")
                        End If
                        str.AppendLine("<input type='hidden' id='hdnInsuranceDesc' value='" & HttpUtility.HtmlEncode(dr("InsuranceDesc")) & "' />")
                        str.AppendLine("<input type='hidden' id='hdnTPADesc' value='" & HttpUtility.HtmlEncode(dr("TPADesc")) & "' />")
                        str.AppendLine("<input type='hidden' id='hdnPolicyName' value='" & HttpUtility.HtmlEncode(dr("Policyname")) & "' />")
                        str.AppendLine("<input type='hidden' id='hdnPayerID' value='" & dr("PayerID") & "' />")
                        str.AppendLine("<input type='hidden' id='hdnReceiverID' value='" & dr("ReceiverID") & "' />")
                        str.AppendLine("<input type='hidden' id='hdnTopupbill' value='" & dr("TOPUPBILL") & "' />")
                        If rdoIPBills.Checked = True Then
                            ' IP rows always read the plain review-user columns. For OPC and PBL
                            ' rows, the top-up flag chooses between the top-up columns and the
                            ' plain columns. A DBNull becomes an empty string.
                            str.AppendLine("<input type='hidden' id='hdnInsslno' value='" & dr("Ins_slno") & "' />")
                            str.AppendLine("<input type='hidden' id='hdnfirstuscode' value='" & IIf(IsDBNull(dr("FIRSTREVIEWUSCODE")) = True, "", dr("FIRSTREVIEWUSCODE")) & "' />")
                            str.AppendLine("<input type='hidden' id='hdnseconduscode' value='" & IIf(IsDBNull(dr("SECREVIEWUSCODE")) = True, "", dr("SECREVIEWUSCODE")) & "' />")
                            str.AppendLine("<input type='hidden' id='hdnaudituscode' value='" & IIf(IsDBNull(dr("AUDITUSCODE")) = True, "", dr("AUDITUSCODE")) & "' />")
                        Else
                            If dr("TOPUPBILL") = "Y" Then
                                str.AppendLine("<input type='hidden' id='hdnInsslno' value='" & IIf(IsDBNull(dr("TOPUPBILLINSSLNO")) = True, "", dr("TOPUPBILLINSSLNO")) & "' />")
                                str.AppendLine("<input type='hidden' id='hdnfirstuscode' value='" & IIf(IsDBNull(dr("TPUPFIRSTREVIEWUSCODE")) = True, "", dr("TPUPFIRSTREVIEWUSCODE")) & "' />")
                                str.AppendLine("<input type='hidden' id='hdnseconduscode' value='" & IIf(IsDBNull(dr("TPUPSECREVIEWUSCODE")) = True, "", dr("TPUPSECREVIEWUSCODE")) & "' />")
                                str.AppendLine("<input type='hidden' id='hdnaudituscode' value='" & IIf(IsDBNull(dr("TPUPAUDITUSCODE")) = True, "", dr("TPUPAUDITUSCODE")) & "' />")

                            Else
                                str.AppendLine("<input type='hidden' id='hdnInsslno' value='" & IIf(IsDBNull(dr("INS_SLNO")) = True, "", dr("INS_SLNO")) & "' />")
                                str.AppendLine("<input type='hidden' id='hdnfirstuscode' value='" & IIf(IsDBNull(dr("FIRSTREVIEWUSCODE")) = True, "", dr("FIRSTREVIEWUSCODE")) & "' />")
                                str.AppendLine("<input type='hidden' id='hdnseconduscode' value='" & IIf(IsDBNull(dr("SECREVIEWUSCODE")) = True, "", dr("SECREVIEWUSCODE")) & "' />")
                                str.AppendLine("<input type='hidden' id='hdnaudituscode' value='" & IIf(IsDBNull(dr("AUDITUSCODE")) = True, "", dr("AUDITUSCODE")) & "' />")
                            End If
                        End If

                        str.AppendLine("<input type='hidden' id='hdnTPCode' value='" & dr("TP_CODE") & "' />")
                        If rdoIPBills.Checked = True Then
                            ' IP dates are parsed into strbilldt and dischargedt, and the DateTime
                            ' values are then concatenated into the cells with their default
                            ' string form.
                            _genFun.ConvertToDate(dr("admitdate"), strbilldt, "dd/MM/yyyy")
                            _genFun.ConvertToDate(dr("DisDate"), dischargedt, "dd/MM/yyyy")

                            str.AppendLine("<td style='width:5%' class='content'>" & strbilldt & "</td>")
                            str.AppendLine("<td style='width:5%' class='content'>" & dischargedt & "</td>")
                        Else
                            If Not IsDBNull(dr("BILLDATE")) Then
                                ' The OPC/PBL bill date is parsed with a 12-hour time pattern and
                                ' then re-rendered through GetDateString as "dd/MM/yyyy", so the
                                ' cell shows only the date part.
                                _genFun.ConvertToDate(dr("BILLDATE"), strbilldt, "dd/MM/yyyy hh:mm:ss tt")
                                str.AppendLine("<td style='width:5%' class='content'>" & _genFun.GetDateString(strbilldt, "dd/MM/yyyy") & "</td>")
                            Else
                                str.AppendLine("<td style='width:5%' class='content'></td>")
                            End If


                            ' The visit date is emitted only when present. Rows with no VSD_DATE
                            ' have no hdnVisitdate input at all.
                            If Not IsDBNull(dr("VSD_DATE")) Then
                                str.AppendLine("<input type='hidden' id='hdnVisitdate' value='" & dr("VSD_DATE") & "' />")
                            End If
                        End If
                        If rdoIPBills.Checked = True Then
                            str.AppendLine("<td style='width:4%;font-weight:bold;' class=''>" & dr("dm_no") & "</td>")
                        Else
                            str.AppendLine("<td style='width:5%;font-weight:bold;padding-left:5px;' class='content'>" & dr("BILLNO") & "</td>")
                        End If

                        str.AppendLine("<td style='width:9%;text-overflow: ellipsis;max-width: 150px;' class='content' title='Dr." & HttpUtility.HtmlEncode(dr("Doc_Name")) & "'>Dr. " & HttpUtility.HtmlEncode(dr("Doc_Name")) & "</td>")
                        str.AppendLine("<td style='width:6%;font-weight:bold;' class=''>" & dr("PT_NO") & "</td>")
                        ' A salutation of "." is shown as nothing. The cell's HTML is built from
                        ' the photo tag, the salutation, the name and an optional VIP icon, and is
                        ' closed after the icon check.
                        str.AppendLine("<td style='width:12%;font-weight:bold;text-overflow: ellipsis;max-width: 150px;' class='contentval' title='" & HttpUtility.HtmlEncode(dr("PTC_PTNAME")) & "'>" & ptphoto + " " + IIf(dr("Sal") = ".", "", HttpUtility.HtmlEncode(dr("Sal"))) + " " + HttpUtility.HtmlEncode(dr("PTC_PTNAME")))

                        ' DBNull ptype becomes "". Only "Vi" and "Vv" add an icon; any other value
                        ' leaves the name cell without one.
                        patientType = IIf(IsDBNull(dr("ptype")) = True, "", dr("ptype"))
                        If patientType = "Vi" Then

                            str.AppendLine(" <img src='../Img/vip.png' title='' style='width:20px'>")
                        ElseIf patientType = "Vv" Then
                            str.AppendLine(" <img src='../Img/vvip.png' title='' style='width:20px'>")
                        End If
                        str.AppendLine("</td>") 'ptype

                        ' Top-up rows base each checkbox on the TPUP columns, and other rows use
                        ' the plain columns. Each cancel box is enabled only when its stage is
                        ' recorded: a review date for first and second, an audit flag other than
                        ' "N" for audit. Otherwise it is rendered disabled.
                        If dr("TOPUPBILL") = "Y" Then
                            If rdoIPBills.Checked = True Then
                                '' If topup bill disable the First review if it is already done

                                If Not IsDBNull(dr("TPUPFIRSTREVIEWDT")) Then
                                    ' data-slno, data-name and data-topup carry the module number,
                                    ' module name and top-up flag. These correspond to the slno,
                                    ' module and topup lists that CancelReview reads.
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkFirst' style='text-align:center' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input disabled='disabled' type='checkbox' id='chkFirst' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If

                                If Not IsDBNull(dr("TPUPSECREVIEWDT")) Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkSecond' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input disabled='disabled' type='checkbox' id='chkSecond' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If

                                If Not IsDBNull(dr("TPUPAUDITS")) And dr("TPUPAUDITS") <> "N" Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkAudit' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input disabled='disabled' type='checkbox' id='chkAudit' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")

                                End If
                            Else
                                If Not IsDBNull(dr("TPUPFIRSTREVIEWDT")) Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkFirst' style='text-align:center' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input disabled='disabled' type='checkbox' id='chkFirst' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If
                                If Not IsDBNull(dr("TPUPSECREVIEWDT")) Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkSecond' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input disabled='disabled' type='checkbox' id='chkSecond' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If

                                If Not IsDBNull(dr("TPUPAUDITS")) And dr("TPUPAUDITS") <> "N" Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkAudit' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input disabled='disabled' type='checkbox' id='chkAudit' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If
                            End If
                        Else
                            ' Non-top-up rows use the same enable rules, applied to FIRSTREVIEWDT,
                            ' SECREVIEWDT and AUDITS.
                            If rdoIPBills.Checked = True Then

                                If Not IsDBNull(dr("FIRSTREVIEWDT")) Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkFirst' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center'  class='content'><input disabled='disabled' type='checkbox' id='chkFirst' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If

                                If Not IsDBNull(dr("SECREVIEWDT")) Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkSecond' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center'  class='content'><input disabled='disabled' type='checkbox' id='chkSecond' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If

                                If Not IsDBNull(dr("AUDITS")) And dr("AUDITS") <> "N" Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkAudit' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center'  class='content'><input disabled='disabled' type='checkbox' id='chkAudit' data-slno=" & dr("MODULENO") & " data-name=" & ModuleName & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If
                            Else

                                If Not IsDBNull(dr("FIRSTREVIEWDT")) Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkFirst' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center'  class='content'><input disabled='disabled' type='checkbox' id='chkFirst' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If

                                If Not IsDBNull(dr("SECREVIEWDT")) Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkSecond' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center'  class='content'><input disabled='disabled' type='checkbox' id='chkSecond' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If

                                If Not IsDBNull(dr("AUDITS")) And dr("AUDITS") <> "N" Then
                                    str.AppendLine("<td style='width:10%;text-align:center' class='content'><input type='checkbox' id='chkAudit' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                Else
                                    str.AppendLine("<td style='width:10%;text-align:center'  class='content'><input disabled='disabled' type='checkbox' id='chkAudit' data-slno=" & dr("MODULENO") & " data-name=" & dr("moduleName") & " data-topup=" & dr("TOPUPBILL") & " ></input></td>")
                                End If
                            End If
                        End If

                        ' Each row gets a free-text remarks box limited to 250 characters. The
                        ' text corresponds to the "remarks" list in CancelReview, which is stored
                        ' as the log reason.
                        str.AppendLine("<td style='width:10%;text-align:center'><textarea id='txtRemarks' class='remarks' type='text' maxlength='250' pasteable autocomplete='off' style='width: 90%; height: 25px; white-space: nowrap;'></textarea> </td>")
                        str.AppendLine("</tr>")
                        i += 1
                    Next
                    ' Once the merged table has rows, every search input is disabled so the
                    ' criteria cannot change while results are shown. btnClear reloads the page to
                    ' unlock them.
                    btSearch.Enabled = False
                    txtBillno.Disabled = True
                    txtPatientIds.Disabled = True
                    txtTPAName.Disabled = True
                    txtInsurance.Disabled = True
                    txtFDate.Disabled = True
                    txtTDate.Disabled = True
                    chkAudit.Disabled = True
                    chkFirst.Disabled = True
                    chkSecond.Disabled = True
                    rdoIPBills.Enabled = False
                    rdoOPBills.Enabled = False
                    rdoPBills.Enabled = False
                    ' Passing False registers scrolltbl() as it is, without the document-ready
                    ' wrapper and #rmbType trigger.
                    RunScript("scrolltbl();", False)
                Else
                    str.AppendLine("<tr>")
                    ' colspan 16 spans more than the rendered header columns, so the message
                    ' covers the full table width.
                    str.AppendLine("<td colspan='16' style='text-align:center;'>No Results Found..</td>")
                    str.AppendLine("</tr>")

                End If
                str.AppendLine("</tbody>")
                str.AppendLine("</table>")
                RunScript("$('#tblOPBills_filter').attr('style', 'z-index:1000');")
            Else
                ' This branch runs when the query itself returned no rows. Here no table is built,
                ' only a message and a warning dialog.
                str.AppendLine("<span style='color:black; margin-left: 45%;'>No results found.</span>")
                _genFun.RunScript(Me, "ShowError('Warning', 'No results found with the given criteria');", True)
            End If
            ' The HTML replaces the container's content only when building finished. After an
            ' exception this line is skipped and the previous content stays.
            divItemSelection.InnerHtml = str.ToString
        Catch ex As Exception
            ' The log entry records the method name, the exception message and the raw request URL
            ' along with the exception object.
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Results');")
        End Try
    End Sub

    ''' <summary>
    ''' Page method called from the browser with parallel '~'-separated lists, where index i of each
    ''' list describes the same bill. Each entry is cancelled separately and logged through an
    ''' ApplogDto.
    ''' </summary>
    <WebMethod(EnableSession:=True)> Public Shared Function CancelReview(ByVal paramData As Dictionary(Of String, String)) As String
        Dim objOutPatient As New OutPatientBLL
        Dim objDiag As DiagnoLinkBLL
        Dim _genFun As New GenFunction
        Dim objConsult As OpConsultDto
        Dim objApplog As ApplogDto
        Dim bSuccess As Boolean = False
        objDiag = New DiagnoLinkBLL
        objConsult = New OpConsultDto
        objApplog = New ApplogDto
        Try
            ' The flag is set only by Page_Load after its access checks pass, so a session that
            ' never opened the page successfully gets "Permission denied" before any list is read.
            If HttpContext.Current.Session("ReviewCancelAllowed") Is Nothing Then Return "Permission denied"
            Dim selectedDate As DateTime
            ' Every key read below must be present in paramData. The dictionary indexer throws for
            ' a missing key, and the catch block then returns the generic failure message.
            Dim strslno As String() = paramData("slno").Trim().Split("~")
            Dim strTopup As String() = paramData("topup").Trim().Split("~")
            Dim strreview As String() = paramData("review").Trim().Split("~")
            Dim strareview As String() = paramData("areview").Trim().Split("~")
            Dim strbreview As String() = paramData("breview").Trim().Split("~")
            Dim strptno As String() = paramData("ptno").Trim().Split("~")
            Dim strreason As String() = paramData("remarks").Trim().Split("~")
            Dim bills As String() = paramData("billno").Trim().Split("~")
            Dim slistbilldate As String() = paramData("billdate").Trim().Split("~")
            ' The acting user comes from the session, not from the request. Only the creating user
            ' code is taken from the posted lists.
            Dim uscode As String = HttpContext.Current.Session("UserCode")
            Dim usercreate As String() = paramData("createuscode").Trim().Split("~")
            Dim moduleNames As String() = paramData("module").Trim().Split("~")
            Dim outval As String = ""
            Dim i As Integer = 0
            Dim strmodule = ""
            ' The loop stops before the last split element. For slno "a~b~", Split gives "a", "b",
            ' "" and only "a" and "b" are processed; an empty slno gives one element, so the loop
            ' body never runs.
            For i = 0 To strslno.Length - 2
                bSuccess = False
                ' An entry with a blank serial, module, top-up flag or review value is not sent
                ' for cancellation. bSuccess stays False, so the reply reports that some bills
                ' could not be cancelled.
                If strslno(i) <> "" And moduleNames(i) <> "" And strTopup(i) <> "" And strreview(i) <> "" Then
                    objApplog.APC_ACTION = "C"
                    ' breview and areview are recorded as the log's before and after values. The
                    ' posted review value itself goes to CancelReviewProcess.
                    objApplog.APC_BEFORE = strbreview(i)
                    objApplog.APC_AFTER = strareview(i)
                    ' Module codes are mapped to short log codes: IPC to IP, OPC to OP, PBL to PH,
                    ' BIL to BL. strmodule is declared outside the loop, so any other name keeps
                    ' the previous entry's code, or "" on the first entry.
                    If moduleNames(i) = "IPC" Then
                        strmodule = "IP"
                    ElseIf moduleNames(i) = "OPC" Then
                        strmodule = "OP"
                    ElseIf moduleNames(i) = "PBL" Then
                        strmodule = "PH"
                    ElseIf moduleNames(i) = "BIL" Then
                        strmodule = "BL"
                    End If
                    objApplog.APC_MODULE = strmodule
                    objApplog.APC_MODULEFROM = "Insurance - Review Cancel"
                    objApplog.US_CODE = uscode
                    objApplog.CREATED_US_CODE = usercreate(i)
                    objApplog.APC_REASON = strreason(i)
                    objApplog.APC_TYPE = "Review Cancel"
                    ' A bad bill date ends the whole request with this message. Entries already
                    ' processed earlier in the loop stay cancelled.
                    If Not _genFun.ConvertToDate(slistbilldate(i), selectedDate, "dd/MM/yyyy hh:mm:ss tt") Then
                        Return "Invalid bill date."
                    End If
                    objApplog.APD_DOCDATE = selectedDate
                    objApplog.PT_NO = strptno(i)
                    objApplog.APC_DOCNO = bills(i)
                    ' The same ApplogDto instance is reused for every entry, and its fields are
                    ' overwritten before each call.
                    bSuccess = objDiag.CancelReviewProcess(strslno(i), moduleNames(i), strreview(i), strTopup(i), objApplog)
                End If
                ' Any failed or skipped entry sets outval, and later successes do not clear it.
                ' One failure anywhere produces the partial-failure message.
                If bSuccess = False Then
                    outval = "Some bills cannot be cancelled"
                End If
            Next
            If outval = "" Then
                ' Reaching here means no entry failed. bSuccess is then True whenever at least one
                ' entry was processed, so "" is returned only when the loop never ran.
                If bSuccess = True Then
                    Return "Review cancelled successfully."
                End If
            Else
                Return outval
            End If
            Return ""
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Any exception, including a list shorter than slno, is logged and reported with the
            ' same partial-failure message as a failed entry.
            Return "Some bills cannot be cancelled"
        End Try
    End Function
    ''' <summary>
    ''' Repeats btSearch_Click's validation and rebinds with the same criteria. Unlike
    ''' btSearch_Click, it does not move focus to the save button afterwards.
    ''' </summary>
    Protected Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Dim frmdate As DateTime
        Dim todate As DateTime
        Dim isReviewfound = False
        ' As in the search handler, dates are validated only when neither a bill number nor a
        ' patient ID is given. Otherwise BindGrid receives DateTime.MinValue for both.
        If txtBillno.Value = "" And txtPatientIds.Value = "" Then
            If txtFDate.Value = "" Then
                RunScript("ShowError('Warning','Please select from date');")
                txtFDate.Focus()
                Exit Sub
            End If
            If _genFun.ConvertToDate(txtFDate.Value, frmdate, "dd/MM/yyyy") = False Then
                RunScript("ShowError('Wwarning','Invalid from date');")
                Exit Sub
            End If

            If txtTDate.Value = "" Then
                RunScript("ShowError('Warning','Please select to date');")
                txtTDate.Focus()
                Exit Sub
            End If
            If _genFun.ConvertToDate(txtTDate.Value, todate, "dd/MM/yyyy") = False Then
                RunScript("ShowError('Warning','Invalid to date');")
                Exit Sub
            End If
            ' Equal from and to dates are accepted. Only a from date later than the to date is
            ' rejected.
            If DateTime.Compare(frmdate, todate) > 0 Then
                RunScript("ShowError('Warning','To date is less than from date');")
                Exit Sub
            End If
        End If

        If chkFirst.Checked = True Then
            isReviewfound = True
        ElseIf chkSecond.Checked = True Then
            isReviewfound = True
        ElseIf chkAudit.Checked = True Then
            isReviewfound = True
        End If


        ' With no review type ticked, BindGrid would merge nothing, so the refresh stops here with
        ' a warning.
        If isReviewfound = False Then
            RunScript("ShowError('Warning','Please select any review type');")
            chkFirst.Focus()
            Exit Sub
        End If
        ' The rebuilt table replaces divItemSelection's content, so it reflects the reviews that
        ' remain after cancellation.
        BindGrid(frmdate, todate)

    End Sub

#End Region

End Class
