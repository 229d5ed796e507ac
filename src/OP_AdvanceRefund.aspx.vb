#Region "NameSpace"

Imports System
Imports System.Reflection
Imports System.Globalization
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports Cylaza.Mediware.CAS.SqlDataLayer
Imports System.Text


#End Region

''' <summary>
''' Code-behind for the advance refund page. It looks up an advance, shows the patient and the
''' balance, and validates the refund details on one postback (btnadventry). It then saves a new
''' refund or cancels a loaded one on a second postback (btnadvsav), picking the path from hdnedit.
''' GetAdvance serves the same lookup to client script as a dictionary, and GetAdvanceAfEntry
''' repeats it on the server so the labels are filled again after each postback.
''' </summary>
Public Class OP_AdvanceRefund
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents hidOpnKey As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Carries the hospital decimal count between requests, because decimalCount is only computed
    ''' on the first load; SaveRefundEntry reads it back from here.
    ''' </summary>
    Protected WithEvents hidDecimal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidArnCash As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidArnCheque As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidArnCard As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnUserShift As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Set to "Y" on first load when the hospital requires an approved refund request before an
    ''' advance can be refunded.
    ''' </summary>
    Protected WithEvents hidReqRequired As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidApprovedAmt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtArddate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtadvanceID As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Advance serial used for the lookup and by DeleteRefundEntry. It is filled from the query
    ''' string on first load or by LoadRefund, and it is separate from hdnarslno, which
    ''' SaveRefundEntry uses.
    ''' </summary>
    Protected WithEvents hidArslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hidCheck As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents imgPhoto As Global.System.Web.UI.HtmlControls.HtmlImage
    ''' <summary>
    ''' Advance date as dd/MM/yyyy, written by GetAdvanceAfEntry; btnadventry checks that the
    ''' instrument date is not earlier than it.
    ''' </summary>
    Protected WithEvents hidAdvdate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents advdate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ptno As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hidPtno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ptname As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblGender As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblAge As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblAddress As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblMobile As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents refno As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Advance serial written by GetAdvanceAfEntry and LoadRefund; SaveRefundEntry stores it as
    ''' AR_SLNO on the new refund.
    ''' </summary>
    Protected WithEvents hdnarslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Serial of the refund shown on the page. EditDelRights checks whether it is empty, and the
    ''' cancel path uses it for the day-close check and to reload the refund after cancelling; Clear
    ''' leaves it in place.
    ''' </summary>
    Protected WithEvents hdnrefslno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnrefcancel As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnFinYear As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Mode flag read by btnadvsav_ServerClick: "S" saves a new refund and "D" cancels the loaded
    ''' one. LoadRefund sets "D"; SaveRefundEntry and DeleteRefundEntry set it again before calling
    ''' the business layer.
    ''' </summary>
    Protected WithEvents hdnedit As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnrefno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents refdate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Cancel reason; no server code shown writes it, and DeleteRefundEntry copies it, with quotes
    ''' stripped, into the app log reason.
    ''' </summary>
    Protected WithEvents hdnreason As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Authority code sent both as RFC_CCAUTHCODE and appended to the app log reason when a refund
    ''' is cancelled.
    ''' </summary>
    Protected WithEvents hdnauthcode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents advamt As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblCancel As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents balamt As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtDescription As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtRefundAmt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents DdlType As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblInstrumentNo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtInstrumentNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblDateOnInstrument As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtDateOnInstrument As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblBankName As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtBankName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlBank As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlSwipe As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents trSwipe As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents txtRefundRemarks As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents btDelete As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btSave As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnCancel As Global.System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents btnadvsav As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnadventry As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtreason As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DdlAuthority As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Dim _SettingsBLL As New SettingsBLL
    Dim OPRefundBLL As New OPRefundBLL
    Dim _genFun As New GenFunction
    ''' <summary>
    ''' Shared, so one instance serves every request in the application. It is assigned on each
    ''' first page load, and LoadRefund reads its WebImagePath, so it holds whatever settings the
    ''' latest load fetched.
    ''' </summary>
    Public Shared _HospSettingDto As New HospitalSettingsDto
    ''' <summary>
    ''' Decimal places for amounts. Set on first load and in SaveRefundEntry; on other postbacks it
    ''' keeps the Decimal default of zero until one of those runs.
    ''' </summary>
    Private decimalCount As Decimal
    ''' <summary>
    ''' Counter for the current module, chosen again on every request in Page_Load from the Module
    ''' query value; it stays empty when Module is not OP, IP, BL or PB. SaveRefundEntry sends it as
    ''' CN_CODE.
    ''' </summary>
    Dim counterCode As String = ""

    ''' <summary>
    ''' Runs on every request, postbacks included, before the button click handlers. The work under
    ''' Not IsPostBack builds the initial form; the counter code, client formatting and button
    ''' rights are refreshed each time.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Dim genClass As New GenFunction
            genClass.CheckSession()
            ' The financial year is recomputed on every request from the current refund date;
            ' LoadRefund later replaces it with the year stored on an existing refund.
            hdnFinYear.Value = GetFinYear()

            Dim _hospitalDto As New HospitalDto
            Dim _hospitalBL As New HospitalBLL
            Dim Criteria As New Criteria
            Dim _HospitalDt As New DataTable
            _HospitalDt = _hospitalBL.RetrieveAsDt(Criteria, Session("HOCODE"))

            ' Type value "0" is the one SaveRefundEntry stores as RFC_CACR "C". It needs no
            ' instrument details, so the three instrument boxes are enabled only for the other
            ' types, and this is reapplied on every postback from the posted selection.
            If DdlType.SelectedValue = 0 Then
                txtInstrumentNo.Enabled = False
                txtDateOnInstrument.Enabled = False
                txtBankName.Enabled = False
            Else
                txtInstrumentNo.Enabled = True
                txtDateOnInstrument.Enabled = True
                txtBankName.Enabled = True
            End If

            If Not IsPostBack Then

                ' The swipe machine row only matters for the card type, so it starts hidden;
                ' LoadRefund shows it when a saved card refund is opened.
                _genFun.RunScript(Me, "$('#trSwipe').hide();", True)
                txtadvanceID.Focus()

                Dim _billingBLL As New BillingBLL
                Dim dtBillType As New DataTable
                dtBillType = _billingBLL.GetAssameBillType(Session("HoCode"))
                If dtBillType.Rows.Count > 0 Then
                    ' When this flag is "Y", btnadvsav_ServerClick checks the user's cash shift
                    ' before saving; the trailing & "" turns a DBNull value into an empty string.
                    hdnUserShift.Value = dtBillType.Rows(0)("MHC_USERCASHSHIFT") & ""
                End If

                If _HospitalDt IsNot Nothing AndAlso _HospitalDt.Rows.Count > 0 Then
                    ' With refund requests required, the page starts with Save disabled and the
                    ' advance number locked, so a refund can only be started through the request
                    ' flow; GetAdvance also reports a blocking message while no approved request
                    ' exists.
                    If _HospitalDt.Rows(0)("ADVANCEREFUNDREQ").ToString = "Y" Then
                        hidReqRequired.Value = "Y"

                        btSave.Disabled = True
                        txtadvanceID.Enabled = False
                    End If
                End If

                _HospSettingDto = _SettingsBLL.GetHospitalSettings()
                ' Takes the first hospital row. An empty result throws here, and the catch below
                ' logs it and shows the load error.
                _hospitalDto = _hospitalBL.Retrieve(Criteria)(0)
                ' Val reads the leading number of the setting, so "2" gives two decimal places and
                ' text without digits gives 0.
                decimalCount = Val(_hospitalDto.HospitalDecimal)
                hidDecimal.Value = decimalCount

                genClass.RunScript(Me, "$('#btnPrint').attr('disabled', 'disabled'); $('#btDelete').attr('disabled', 'disabled');", True)
                ' The refund date comes from the business layer, goes through a dd/MM/yyyy string
                ' and is parsed back to a DateTime, with today's date used when the string is
                ' empty. The same round trip appears wherever the refund date is refreshed.
                Dim refDatestring As String = OPRefundBLL.GetRefDate().ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                Dim refDateValue As New DateTime
                If refDatestring <> "" Then
                    _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
                Else
                    refDatestring = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
                End If
                txtArddate.Text = refDateValue.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                refdate.InnerText = refDateValue.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                ' Shows the next refund number for this hospital; SaveRefundEntry later reads the
                ' number back from this label as RF_NO.
                refno.InnerText = OPRefundBLL.GetRefNo(Session("HoCode").ToString)


                LoadAuthority(Session("UserCode").ToString)

                ' Opening with advno in the query prefills the advance number and serial and asks
                ' the client-side Patientinfo() to fetch the details.
                If Request("advno") <> "" Then
                    txtadvanceID.Text = Request("advno")
                    hidArslno.Value = Request("ArSlno")

                    _genFun.RunScript(Me, "Patientinfo();", False)
                End If

                Dim DtBank As New DataTable
                Dim adv As New OPAdvanceBLL

                'Bank Name Details
                DtBank.Clear()
                ' Bank list for cheque refunds. The "--Select--" item with value "0" is inserted
                ' after binding so it is always first, even when no banks are returned.
                DtBank = adv.GetBankDetails()
                If DtBank.Rows.Count > 0 Then
                    ddlBank.DataSource = DtBank
                    ddlBank.DataTextField = "Bkc_Desc"
                    ddlBank.DataValueField = "Bkc_Code"
                    ddlBank.DataBind()
                End If
                ddlBank.Items.Insert(0, New ListItem("--Select--", "0"))

                'Swipe Machine BanK
                DtBank.Clear()
                ' The swipe list binds its value to the Bkc_Code column. SaveRefundEntry splits
                ' the selected value on a comma into bank and swipe codes, and LoadRefund selects
                ' values built as BKC_CODE,SW_CODE, so values here must have that paired form.
                DtBank = adv.GetSwipemachines()
                If DtBank.Rows.Count > 0 Then
                    ddlSwipe.DataSource = DtBank
                    ddlSwipe.DataTextField = "Swc_Desc"
                    ddlSwipe.DataValueField = "Bkc_Code"
                    ddlSwipe.DataBind()
                End If
                ddlSwipe.Items.Insert(0, New ListItem("--Select--", "0"))

                If Request("ReqType") <> "" Then

                    ' A pending-advance request locks the advance number and the amount.
                    ' LoadRefundRequest fills in the requested amount, relying on decimalCount
                    ' having been set a few steps earlier in this same load, and Cancel is
                    ' disabled.
                    If Request("ReqType") = "PendAdv" Then

                        txtadvanceID.Enabled = False
                        txtRefundAmt.Disabled = True
                        LoadRefundRequest(Request("ArSlno").Trim, Request("RRC_SLNO").Trim)
                        btnCancel.Disabled = True
                    End If

                End If


                ' Zero placeholders, which LoadRefund overwrites when an existing refund is opened
                ' just below.
                advamt.InnerText = 0
                balamt.InnerText = 0

                ' rfslno opens a saved refund read-only so it can be printed or cancelled.
                If Request("rfslno") <> "" Then
                    LoadRefund(Request("rfslno"))
                End If

            End If

            If Request("Module") = "OP" Then
                counterCode = Session("OpCounter").ToString()
            ElseIf Request("Module") = "IP" Then
                counterCode = Session("IpCounter").ToString()
            ElseIf Request("Module") = "BL" Then
                counterCode = Session("CounterCode").ToString()
            ElseIf Request("Module") = "PB" Then
                counterCode = Session("PHCounter").ToString()
            End If

            _genFun.RunScript(Me, "FormatValues();", True)

            ' Called after LoadRefund so that hdnrefslno already tells whether an existing refund
            ' is shown when the buttons are decided.
            EditDelRights()

        Catch ex As Exception
            ' Any failure during load is logged with the method name and URL, and the user gets a
            ' generic load error.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Error','Failed to load data');", True)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the authority list allowed for the given user, with a "--Select--" item of value "0"
    ''' at the top. It is called only on first load, and view state keeps the items on later
    ''' postbacks.
    ''' </summary>
    Private Sub LoadAuthority(ByVal usercode As String)
        Dim advancebll As New OPAdvanceBLL
        Dim DtAuthority As New DataTable
        DtAuthority = advancebll.GetDiscountAuthority(usercode)
        DdlAuthority.DataSource = DtAuthority
        DdlAuthority.DataTextField = "DAC_DESC"
        DdlAuthority.DataValueField = "DA_CODE"
        DdlAuthority.DataBind()
        DdlAuthority.Items.Insert(0, New ListItem("--Select--", "0"))
    End Sub

    ''' <summary>
    ''' Builds the financial-year code from the refund date and the month the financial year starts.
    ''' A start month of 1 gives the four-digit calendar year. Otherwise two two-digit years are
    ''' joined: with start month 4 and yy = 23, refund month 5 gives "2324" and refund month 2 gives
    ''' "2223". On any exception it logs and returns Nothing.
    ''' </summary>
    Private Function GetFinYear() As String
        Dim objOPRefundBLL As New OPRefundBLL
        Dim FinYr As String = ""
        Dim currDate As Date
        Dim refDatestring As String
        Dim refDateValue As New DateTime
        Try
            refDatestring = objOPRefundBLL.GetRefDate().ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            If refDatestring <> "" Then
                _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
            Else
                refDatestring = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
            End If
            currDate = refDateValue
            Dim FinStartMonth As Integer = objOPRefundBLL.GetHON_FMONTH()
            If FinStartMonth = 1 Then
                FinYr = currDate.Year
            ElseIf currDate.Month >= FinStartMonth Then
                ' The month is on or after the start month, so the current two-digit year is
                ' followed by the next year.
                FinYr = currDate.ToString("yy") & (Convert.ToInt64(currDate.ToString("yy")) + 1).ToString()
            Else
                ' The month is before the start month, so the previous year comes first, then the
                ' current two-digit year.
                FinYr = (Convert.ToInt64(currDate.ToString("yy")) - 1).ToString() & currDate.ToString("yy")
            End If
            Return FinYr
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Page method called by client script with session access. It returns a string dictionary
    ''' describing the advance: patient details, amounts, refund date and number, and a msg entry
    ''' that holds blocking text or is empty when the refund may go ahead. It returns Nothing when
    ''' the session is missing, when the hospital code differs from the session, or on any error.
    ''' </summary>
    <WebMethod(EnableSession:=True)>
    Public Shared Function GetAdvance(paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)


        Dim OPRefundBLL As New OPRefundBLL
        Dim advNo As String = ""
        Dim arSlno As String = ""
        Dim AdvanceDateValue As DateTime
        Dim AdvanceDate As String

        Dim response As New Dictionary(Of String, String)
        Dim Dtadvance As New DataTable

        Dim _hospitalDto As New HospitalDto
        Dim _hospitalBL As New HospitalBLL
        Dim Criteria As New Criteria
        Dim _genFun As New GenFunction
        Dim _settings As New SettingsBLL
        Dim _Hospsettings As New HospitalSettingsDto
        _Hospsettings = _settings.GetHospitalSettings()
        Dim _refundreq_bll As New RefundRequestBLL
        Dim _billbll As New BillingBLL
        Dim decimalCount As Decimal

        Dim moduleColumn As String = ""

        Dim _validateAdvanceRefundReq As Boolean = False

        Try
            ' Rejects calls without a logged-in user or for a hospital other than the session's. A
            ' key missing from paramData throws, and the catch then returns Nothing.
            If System.Web.HttpContext.Current.Session("UserCode") Is Nothing OrElse paramData("hocode") <> System.Web.HttpContext.Current.Session("HoCode").ToString Then Return Nothing
            _hospitalDto = _hospitalBL.Retrieve(Criteria)(0)
            decimalCount = Val(_hospitalDto.HospitalDecimal)

            Dim dtHos As New DataTable

            dtHos = _hospitalBL.RetrieveAsDt(Criteria, paramData("hocode"))

            arSlno = paramData("arSlno")
            advNo = paramData("adno")

            ' Without an advance serial, the lookup falls back to the advance number plus the
            ' advance date sent as dd/MM/yyyy; with a serial, the date keeps its default value.
            If arSlno = "" Then

                AdvanceDate = paramData("ardDate")
                Call _genFun.ConvertToDate(AdvanceDate, AdvanceDateValue, "dd/MM/yyyy")

            End If

            If dtHos IsNot Nothing AndAlso dtHos.Rows.Count > 0 Then

                If dtHos.Rows(0)("ADVANCEREFUNDREQ") = "Y" Then
                    _validateAdvanceRefundReq = True
                End If

            End If

            ' Maps the calling module to the column name passed to GetPatientInfo; an unknown
            ' module passes an empty string.
            If paramData("module") = "OP" Then
                moduleColumn = "OPC_OP"
            ElseIf paramData("module") = "IP" Then
                moduleColumn = "OPC_IP"
            ElseIf paramData("module") = "BL" Then
                moduleColumn = "OPC_BILL"
            ElseIf paramData("module") = "PB" Then
                moduleColumn = "OPC_PHARM"
            End If

            Dtadvance = OPRefundBLL.GetPatientInfo(advNo, paramData("hocode"), arSlno, AdvanceDateValue, moduleColumn)

            If Dtadvance.Rows.Count > 0 Then

                ' FormatNumber rounds the balance to the hospital's decimals before it is compared
                ' with zero, so with two decimals a balance of 0.004 becomes 0.00 and counts as
                ' nothing left to refund. Mode "D" skips this so an advance can still be shown
                ' when an existing refund is being cancelled.
                If (FormatNumber(Dtadvance.Rows(0)("balance").ToString, decimalCount) <> 0) Or paramData("mode") = "D" Then

                    response.Add("adno", advNo) ' Adding a row to Dictionaly
                    response.Add("ptno", Dtadvance.Rows(0)("PT_NO").ToString) ' Adding a row to Dictionaly
                    If Dtadvance.Rows(0)("PtPhoto").ToString <> "" Then
                        ' The photo path is the configured web image folder plus the PatientPhoto
                        ' subfolder and the stored file name; a placeholder image is used when no
                        ' file name is stored.
                        response.Add("photo", _Hospsettings.WebImagePath & "\PatientPhoto\" & Dtadvance.Rows(0)("PtPhoto").ToString)
                    Else
                        response.Add("photo", "../img/nophoto.png")
                    End If

                    ' The approval checks run only when the hospital requires refund requests, and
                    ' never in mode "D".
                    If _validateAdvanceRefundReq = True And paramData("mode") <> "D" Then
                        Dim ArdRefCount = _billbll.RefundRequestCount(Dtadvance.Rows(0)("AR_SLNO").ToString, paramData("hocode"), "ADV")
                        Dim CriteriaReq As String = ""
                        ' The advance serial is embedded in a SQL criteria string with single
                        ' quotes doubled, and the request serial is added only when the caller
                        ' supplies one.
                        CriteriaReq = "  REFUNDREQMAST.RFC_MODULESLNO='" & Dtadvance.Rows(0)("AR_SLNO").ToString.Replace("'", "''") & "' "
                        If paramData("RRCSlno") <> "" Then
                            CriteriaReq = CriteriaReq & " AND   REFUNDREQMAST.RRC_SLNO='" & paramData("RRCSlno").ToString.Replace("'", "''") & "' "
                        End If

                        Dim dtReq As DataTable = _refundreq_bll.GetProcedureForRefundRequestApproval(CriteriaReq, paramData("hocode"), "ADV", "N", "ALL")

                        ' No refund request recorded for this advance stops the refund with a
                        ' message.
                        If ArdRefCount <= 0 Then
                            response.Add("msg", "Refund request required for refund")
                        Else
                            If dtReq IsNot Nothing AndAlso dtReq.Rows.Count > 0 Then
                                ' Any matching request whose RFC_APPROVED is null or 'N' blocks
                                ' the refund, even if other requests are approved.
                                Dim dr = dtReq.Select("RFC_APPROVED is null or RFC_APPROVED='N'")
                                If dr.Count > 0 Then
                                    response.Add("msg", "Refund cannot proceed without request approval")
                                Else
                                    Dim dttotref As DataTable = _billbll.GetTotalQuantityRequestedForRefund(Dtadvance.Rows(0)("AR_SLNO").ToString, "ADV", paramData("hocode"), paramData("RRCSlno"))

                                    If dttotref IsNot Nothing AndAlso dttotref.Rows.Count > 0 Then
                                        If Not IsDBNull(dttotref.Rows(0)("RFN_RATE")) Then
                                            ' With approval in place, the approved amount is
                                            ' returned formatted to the hospital decimals, or zero
                                            ' when RFN_RATE is null.
                                            response.Add("approveamt", FormatNumber(dttotref.Rows(0)("RFN_RATE").ToString, decimalCount))
                                        Else
                                            response.Add("approveamt", FormatNumber(0, decimalCount))
                                        End If
                                    End If

                                    response.Add("msg", "")

                                End If
                            Else
                                response.Add("msg", "")
                            End If
                        End If
                    Else
                        response.Add("msg", "") ' Adding a row to Dictionaly
                    End If


                    response.Add("name", Dtadvance.Rows(0)("PTC_NAME").ToString) ' Adding a row to Dictionaly
                    ' Advance date is reformatted as dd/MM/yyyy with the invariant culture so the
                    ' client always gets the same layout.
                    response.Add("advdate", CDate(Dtadvance.Rows(0)("ARD_DATE").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)) ' Adding a row to Dictionaly
                    response.Add("advamt", FormatNumber(Dtadvance.Rows(0)("ARN_AMOUNT").ToString, decimalCount)) ' Adding a row to Dictionaly
                    response.Add("balamt", FormatNumber(Dtadvance.Rows(0)("balance").ToString, decimalCount)) ' Adding a row to Dictionaly
                    response.Add("descr", Dtadvance.Rows(0)("arc_description").ToString) ' Adding a row to Dictionaly
                    response.Add("arslno", Dtadvance.Rows(0)("AR_SLNO").ToString)
                    Dim refDatestring As String = OPRefundBLL.GetRefDate().ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    Dim refDateValue As New DateTime
                    If refDatestring <> "" Then
                        _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
                    Else
                        refDatestring = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                        _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
                    End If
                    response.Add("refdate", refDateValue.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture))
                    response.Add("refno", OPRefundBLL.GetRefNo(paramData("hocode")))

                    ' Age is built from the non-null, positive parts only: year 5, month 0 and day
                    ' 3 gives "5Y 3D " with a trailing space, and all parts zero or null give an
                    ' empty string.
                    Dim yearage As String = ""
                    If Not IsDBNull(Dtadvance.Rows(0)("ptn_yearage")) Then
                        If Dtadvance.Rows(0)("ptn_yearage") > 0 Then
                            yearage = Dtadvance.Rows(0)("ptn_yearage") & "Y "
                        End If
                    End If
                    If Not IsDBNull(Dtadvance.Rows(0)("ptn_monthage")) Then
                        If Dtadvance.Rows(0)("ptn_monthage") > 0 Then
                            yearage = yearage & Dtadvance.Rows(0)("ptn_monthage") & "M "
                        End If
                    End If
                    If Not IsDBNull(Dtadvance.Rows(0)("ptn_dayage")) Then
                        If Dtadvance.Rows(0)("ptn_dayage") > 0 Then
                            yearage = yearage & Dtadvance.Rows(0)("ptn_dayage") & "D "
                        End If
                    End If

                    response.Add("age", yearage)
                    ' Address lines are joined with a comma and a line break, skipping empty
                    ' lines. The first line must be non-empty for any later line to be added:
                    ' lines "A", "" and "C" give "A," newline "C", while an empty first line gives
                    ' an empty address.
                    Dim Address As String = Dtadvance.Rows(0)("ptc_loadd1").ToString
                    Address = Address & If(Address = "", "", If(Dtadvance.Rows(0)("ptc_loadd2").ToString = "", "", "," & System.Environment.NewLine & Dtadvance.Rows(0)("ptc_loadd2").ToString))
                    Address = Address & If(Address = "", "", If(Dtadvance.Rows(0)("ptc_loadd3").ToString = "", "", "," & System.Environment.NewLine & Dtadvance.Rows(0)("ptc_loadd3").ToString))
                    Address = Address & If(Address = "", "", If(Dtadvance.Rows(0)("ptc_loadd4").ToString = "", "", "," & System.Environment.NewLine & Dtadvance.Rows(0)("ptc_loadd4").ToString))
                    response.Add("address", Address)

                    response.Add("mobile", IIf(IsDBNull(Dtadvance.Rows(0)("ptc_mobile")), "", Dtadvance.Rows(0)("ptc_mobile").ToString))
                    response.Add("gender", GetGender(Dtadvance.Rows(0)("ptc_sex")))
                    ' The cash, cheque and card portions of the advance are sent as "0" when null.
                    response.Add("ArnCash", IIf(IsDBNull(Dtadvance.Rows(0)("ARN_CASH")), "0", Dtadvance.Rows(0)("ARN_CASH").ToString))
                    response.Add("ArnCheque", IIf(IsDBNull(Dtadvance.Rows(0)("ARN_CHEQUE")), "0", Dtadvance.Rows(0)("ARN_CHEQUE").ToString))
                    response.Add("ArnCard", IIf(IsDBNull(Dtadvance.Rows(0)("ARN_CARD")), "0", Dtadvance.Rows(0)("ARN_CARD").ToString))

                Else
                    ' An advance found with nothing left to refund returns only its number, the
                    ' placeholder photo and the message.
                    response.Add("adno", advNo) ' Adding a row to Dictionaly
                    response.Add("photo", "../img/nophoto.png") ' Adding a row to Dictionaly
                    response.Add("msg", "No balance amount to return")

                End If
            Else
                ' No matching advance returns adno "0" with an empty message.
                response.Add("adno", "0") ' Adding a row to Dictionaly
                response.Add("photo", "../img/nophoto.png") ' Adding a row to Dictionaly
                response.Add("msg", "") ' Adding a row to Dictionaly
            End If
            Return response
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Turns the stored sex code into a display word; any code other than M, F or T, including O,
    ''' gives "Other".
    ''' </summary>
    Private Shared Function GetGender(ByVal GenderCode As String) As String
        Dim gen As String

        Select Case GenderCode
            Case "M"
                gen = "Male"
            Case "F"
                gen = "Female"
            Case "T"
                gen = "Transgender"
            Case "O"
                gen = "Other"
            Case Else
                gen = "Other"
        End Select

        Return gen
    End Function

    ''' <summary>
    ''' Shows a saved refund read-only: it locks the entry controls, copies the patient, advance and
    ''' refund details into the labels, and sets hdnedit to "D" so the next confirm posts a
    ''' cancellation. It is used on first load and again after a cancel succeeds. Errors are only
    ''' logged, so the page keeps whatever was filled before the failure.
    ''' </summary>
    Private Sub LoadRefund(ByVal rfslno As String)

        Dim refundbll As New OPRefundBLL
        Dim dtadvance As New DataTable

        Try

            dtadvance = refundbll.RefundDetails(rfslno)

            If dtadvance.Rows.Count > 0 Then


                txtRefundAmt.Disabled = True
                DdlType.Enabled = False
                txtInstrumentNo.Enabled = False
                txtDateOnInstrument.Enabled = False
                txtBankName.Enabled = False
                ddlSwipe.Enabled = False
                btSave.Disabled = True
                ddlBank.Enabled = False

                ptno.InnerText = dtadvance.Rows(0)("PT_NO").ToString
                hidPtno.Value = dtadvance.Rows(0)("PT_NO").ToString

                ptname.InnerText = dtadvance.Rows(0)("PTC_NAME").ToString
                ' DeleteRefundEntry reads this serial when it builds the cancellation.
                hidArslno.Value = dtadvance.Rows(0)("Ar_Slno").ToString

                Dim Age As String = ""
                If Not IsDBNull(dtadvance.Rows(0)("ptn_yearage")) Then
                    If dtadvance.Rows(0)("ptn_yearage") > 0 Then
                        Age = dtadvance.Rows(0)("ptn_yearage") & "Y "
                    End If
                End If
                If Not IsDBNull(dtadvance.Rows(0)("ptn_monthage")) Then
                    If dtadvance.Rows(0)("ptn_monthage") > 0 Then
                        Age = Age & dtadvance.Rows(0)("ptn_monthage") & "M "
                    End If
                End If
                If Not IsDBNull(dtadvance.Rows(0)("ptn_dayage")) Then
                    If dtadvance.Rows(0)("ptn_dayage") > 0 Then
                        Age = Age & dtadvance.Rows(0)("ptn_dayage") & "D "
                    End If
                End If

                lblAge.InnerText = Age
                Dim address = dtadvance.Rows(0)("ptc_loadd1").ToString
                address = address & If(address = "", "", If(dtadvance.Rows(0)("ptc_loadd2").ToString = "", "", "," & System.Environment.NewLine & dtadvance.Rows(0)("ptc_loadd2").ToString))
                address = address & If(address = "", "", If(dtadvance.Rows(0)("ptc_loadd3").ToString = "", "", "," & System.Environment.NewLine & dtadvance.Rows(0)("ptc_loadd3").ToString))
                address = address & If(address = "", "", If(dtadvance.Rows(0)("ptc_loadd4").ToString = "", "", "," & System.Environment.NewLine & dtadvance.Rows(0)("ptc_loadd4").ToString))
                lblAddress.InnerText = address

                lblMobile.InnerText = IIf(IsDBNull(dtadvance.Rows(0)("ptc_mobile")), "", dtadvance.Rows(0)("ptc_mobile").ToString)
                lblGender.InnerText = GetGender(dtadvance.Rows(0)("ptc_sex"))
                txtadvanceID.Text = dtadvance.Rows(0)("AR_NO").ToString
                If dtadvance.Rows(0)("PTC_PATIENTIMAGENAME").ToString <> "" Then

                    ' Uses the Shared settings object, which Page_Load fills on first load before
                    ' this method is called there.
                    imgPhoto.Src = _HospSettingDto.WebImagePath + "\PatientPhoto\" + dtadvance.Rows(0)("PTC_PATIENTIMAGENAME").ToString
                Else
                    imgPhoto.Src = "../img/nophoto.png"

                End If

                advdate.InnerText = CDate(dtadvance.Rows(0)("ARD_DATE").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                txtArddate.Text = CDate(dtadvance.Rows(0)("ARD_DATE").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

                refno.InnerText = dtadvance.Rows(0)("RF_NO").ToString
                refdate.InnerText = CDate(dtadvance.Rows(0)("RFD_DATE").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)

                ' Commas are stripped after formatting so the amounts read as plain numbers, for
                ' example "1,250.00" becomes "1250.00".
                advamt.InnerText = FormatNumber(dtadvance.Rows(0)("ARN_AMOUNT").ToString, decimalCount).Replace(",", "")
                balamt.InnerText = FormatNumber(dtadvance.Rows(0)("balance").ToString, decimalCount).Replace(",", "")
                txtDescription.InnerText = dtadvance.Rows(0)("ARC_DESCRIPTION").ToString

                txtRefundRemarks.Value = dtadvance.Rows(0)("Rfc_Description").ToString

                ' Maps the stored payment type back to the list: "C" selects 0, "Q" selects 1, and
                ' any other value selects 2 with card labels. This is the reverse of the mapping
                ' in SaveRefundEntry.
                If dtadvance.Rows(0)("RFC_CACR").ToString = "C" Then
                    DdlType.SelectedValue = 0
                    txtRefundAmt.Value = FormatNumber(dtadvance.Rows(0)("RFN_AMT").ToString, decimalCount).Replace(",", "")
                ElseIf dtadvance.Rows(0)("RFC_CACR").ToString = "Q" Then
                    DdlType.SelectedValue = 1
                    txtRefundAmt.Value = FormatNumber(dtadvance.Rows(0)("RFN_AMT").ToString, decimalCount).Replace(",", "")
                    txtInstrumentNo.Text = dtadvance.Rows(0)("RFC_CHEQUNO").ToString
                    txtDateOnInstrument.Text = CDate(dtadvance.Rows(0)("RFC_CHEQDATE").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    txtBankName.Text = dtadvance.Rows(0)("RFC_BANK").ToString
                    ddlBank.SelectedValue = dtadvance.Rows(0)("Bkc_Code").ToString

                    lblInstrumentNo.InnerHtml = "Cheque/DD No"
                    lblDateOnInstrument.InnerHtml = "Cheque/DD Date"
                    lblBankName.InnerHtml = "Bank Name"
                    ' For cheque refunds the bank is shown through the bank list instead of the
                    ' free-text bank name.
                    _genFun.RunScript(Me, "$('#txtBankName').attr('style', 'display:none');$('#ddlBank').attr('style', 'display:block;width:150px');", True)
                Else
                    DdlType.SelectedValue = 2
                    txtRefundAmt.Value = FormatNumber(dtadvance.Rows(0)("RFN_AMT").ToString, decimalCount).Replace(",", "")
                    txtInstrumentNo.Text = dtadvance.Rows(0)("RFC_CHEQUNO").ToString
                    txtDateOnInstrument.Text = CDate(dtadvance.Rows(0)("RFC_CHEQDATE").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    txtBankName.Text = dtadvance.Rows(0)("RFC_BANK").ToString
                    lblInstrumentNo.InnerHtml = "Credit Card No"
                    lblDateOnInstrument.InnerHtml = "Expiry Date"
                    lblBankName.InnerHtml = "Credit Card Name"

                    ' The swipe list is selected as "bank,swipe" only when both codes are present,
                    ' which matches the value format the list is bound with; otherwise the
                    ' "--Select--" item is chosen.
                    If IIf(IsDBNull(dtadvance.Rows(0)("BKC_CODE")), "", dtadvance.Rows(0)("BKC_CODE")) <> "" And IIf(IsDBNull(dtadvance.Rows(0)("SW_CODE")), "", dtadvance.Rows(0)("SW_CODE")) <> "" Then
                        ddlSwipe.SelectedValue = dtadvance.Rows(0)("BKC_CODE") & "," & dtadvance.Rows(0)("SW_CODE")
                    Else
                        ddlSwipe.SelectedValue = "0"
                    End If

                    _genFun.RunScript(Me, "$('#trSwipe').show();", True)
                End If
                hdnrefslno.Value = dtadvance.Rows(0)("RFC_SLNO").ToString
                hdnarslno.Value = dtadvance.Rows(0)("AR_SLNO").ToString
                hdnrefno.Value = dtadvance.Rows(0)("RF_NO").ToString
                hdnrefcancel.Value = dtadvance.Rows(0)("RFC_CANCEL").ToString
                ' A refund already cancelled shows the Cancelled label; btnadvsav_ServerClick also
                ' refuses to cancel it again.
                If hdnrefcancel.Value = "Y" Then
                    lblCancel.InnerText = "Cancelled"
                    lblCancel.Visible = True
                End If
                ' Replaces the year computed in Page_Load with the year stored on this refund.
                hdnFinYear.Value = dtadvance.Rows(0)("RFC_FINYEAR").ToString
                hdnedit.Value = "D"

                ' Turns on print and delete on the client and locks the advance number and date so
                ' a different advance cannot be loaded over the saved refund.
                _genFun.RunScript(Me, "$('#btnPrint').removeAttr('disabled'); $('#btDelete').removeAttr('disabled');$('#txtadvanceID,#txtArddate').attr('disabled', 'disabled');", True)


            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")


        End Try


    End Sub
    ''' <summary>
    ''' Does the actual work after the user confirms. hdnedit "S" saves a new refund, after an
    ''' optional cash-shift check. hdnedit "D" cancels the loaded one, unless it is already
    ''' cancelled or the counter's cash is closed. Both paths reset the form and show the next
    ''' refund date and number.
    ''' </summary>
    Protected Sub btnadvsav_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnadvsav.ServerClick
        Try

            ' Single quotes are stripped and the entry fields trimmed before they are copied into
            ' the refund.
            txtRefundAmt.Value = txtRefundAmt.Value.Replace("'", "").Trim
            txtInstrumentNo.Text = txtInstrumentNo.Text.Replace("'", "").Trim
            txtDateOnInstrument.Text = txtDateOnInstrument.Text.Replace("'", "").Trim
            txtBankName.Text = txtBankName.Text.Replace("'", "").Trim

            Dim _inPatientBLL As New InPatientBLL
            Dim adbll As New IPAdmissionBLL

            ' The patient's current IP number is used when one exists, otherwise the discharged
            ' one. "N" from either call means none, which becomes an empty string.
            Dim ipNo As String = If(_inPatientBLL.GetCurrentIpNumber(hidPtno.Value, Session("HoCode").ToString()) = "N", adbll.GetDischargedIpNumber(hidPtno.Value, Session("HoCode").ToString()), _inPatientBLL.GetCurrentIpNumber(hidPtno.Value, Session("HoCode").ToString()))
            If ipNo = "N" Then
                ipNo = ""
            End If

            If hdnedit.Value = "S" Then

                If hdnUserShift.Value = "Y" Then

                    Dim chkshift As String = ""
                    Dim billingbll As New BillingBLL
                    ' The shift check returns "0" when the user may proceed; any other text is
                    ' shown as the warning, with quotes removed so it fits inside the script
                    ' string.
                    chkshift = billingbll.CheckUserShift(System.DateTime.Now, Session("UserCode"), Session("HoCode"))

                    If chkshift <> "0" Then
                        _genFun.RunScript(Me, "ShowError('Warning','" & chkshift.Replace("'", "") & "');", False)
                        Exit Sub
                    End If
                End If

                If SaveRefundEntry(ipNo) Then
                    RunScript(" $('#divPrint').text('Data saved successfully. Do you want to print?'); ShowPrintDialog(); ")
                    RunScript("PreventText();dateload();")

                    ' Clear resets the displayed fields; the refund date and number are then
                    ' reloaded so the form is ready for the next entry.
                    Clear()


                    Dim refDatestring As String = OPRefundBLL.GetRefDate().ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    Dim refDateValue As New DateTime
                    If refDatestring <> "" Then
                        _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
                    Else
                        refDatestring = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                        _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
                    End If
                    refdate.InnerText = refDateValue.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    refno.InnerText = OPRefundBLL.GetRefNo(Session("HoCode").ToString)
                Else
                    RunScript("ShowError('Error','Data cannot be saved')")
                End If
            ElseIf hdnedit.Value = "D" Then

                ' A refund marked cancelled cannot be cancelled again.
                If hdnrefcancel.Value = "Y" Then
                    RunScript("ShowError('Info','Refund already cancelled. Cannot delete')")
                    Exit Sub
                End If

                Dim Dtcheck As String
                Dim CshDtcheck As String

                Dim Rdate As Date

                Dtcheck = "0"
                CshDtcheck = "0"

                Call _genFun.ConvertToDate(refdate.InnerText, Rdate, "dd/MM/yyyy")

                'Cash close confirmation
                If Request("Module") = "OP" Then
                    Dtcheck = OPRefundBLL.GetOPdaycloseRefAdvance(hdnrefslno.Value, Session("OpCounter").ToString)

                ElseIf Request("Module") = "BL" Then

                    CshDtcheck = OPRefundBLL.GetOPdaycloseRefAdvance(hdnrefslno.Value, Session("CounterCode").ToString)

                ElseIf Request("Module") = "PB" Then

                    CshDtcheck = OPRefundBLL.GetOPdaycloseRefAdvance(hdnrefslno.Value, Session("PHCounter").ToString)

                ElseIf Request("Module") = "IP" Then

                    CshDtcheck = OPRefundBLL.GetOPdaycloseRefAdvance(hdnrefslno.Value, Session("IpCounter").ToString)
                End If

                If Dtcheck = "" Then Dtcheck = "0"
                If CshDtcheck = "" Then CshDtcheck = "0"

                ' A positive count from either check means cash has been closed for the counter,
                ' and the cancel is refused.
                If Val(Dtcheck) > 0 Or Val(CshDtcheck) > 0 Then
                    RunScript("ShowError('Warning','Cancel not possible. Cash close is done')")
                    Exit Sub
                Else
                    If DeleteRefundEntry(ipNo) Then
                        RunScript("PreventText();dateload();")

                        Clear()

                        Dim refDatestring As String = OPRefundBLL.GetRefDate().ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                        If refDatestring <> "" Then
                            _genFun.ConvertToDate(refDatestring, Rdate, "dd/MM/yyyy")
                        Else
                            refDatestring = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                            _genFun.ConvertToDate(refDatestring, Rdate, "dd/MM/yyyy")
                        End If
                        refdate.InnerText = Rdate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                        refno.InnerText = OPRefundBLL.GetRefNo(Session("HoCode").ToString)

                        ' hdnrefslno survives Clear, so the cancelled refund is reloaded and now
                        ' shows its Cancelled state.
                        LoadRefund(hdnrefslno.Value)
                        Dim script As String = "ShowError('Info','Data deleted successfully')"
                        ' The key is built from the time plus Rnd so each registration differs; a
                        ' repeated key for the same type would make the page skip the block.
                        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(10).ToString(), script, True)
                    Else
                        RunScript("ShowError('Error','Data cannot be deleted')")
                    End If
                End If
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            ' A lower-layer error whose message contains "no sufficient amount" is shown as an
            ' insufficient-balance warning, and the advance details are reloaded into the labels.
            If ex.Message.Contains("no sufficient amount") Then
                RunScript("ShowError('Warning','Insufficent amount for doing this refund')")
                GetAdvanceAfEntry()
            Else
                RunScript("ShowError('Error','Failed to save data')")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Builds the refund record from the form and session and saves it through OPRefundBLL in mode
    ''' "S", linking it to the pending refund request when the page was opened for one. It returns
    ''' the business layer's result, and the new refund serial is kept in hdnrefslno.
    ''' </summary>
    Private Function SaveRefundEntry(ByVal ipNo As String) As Boolean

        Dim Applogdto As New ApplogDto

        RunScript("PreventText();dateload();")
        Dim chqDate As DateTime
        Dim refdatestring As String
        Dim OpRefundDto As New OPRefundDto
        ' Restores the decimal count from the hidden field because the field is not carried
        ' between postbacks.
        decimalCount = hidDecimal.Value
        Dim _result As Boolean
        Dim refid As String = ""
        Dim IsReqAuth As Boolean = False
        Dim refDateValue As DateTime

        OpRefundDto.Ip_No = ipNo
        ' Val reads the leading number of the text and FormatNumber rounds it, so "125.456" with
        ' two decimals gives 125.46, and text without a leading number gives 0.
        OpRefundDto.RFN_AMT = FormatNumber(Val(txtRefundAmt.Value), decimalCount)
        ' List values 0, 1 and 2 map to the stored types "C", "Q" and "R"; any other value leaves
        ' RFC_CACR unset.
        Select Case DdlType.SelectedValue
            Case "0"
                OpRefundDto.RFC_CACR = "C"
            Case "1"
                OpRefundDto.RFC_CACR = "Q"
            Case "2"
                OpRefundDto.RFC_CACR = "R"
        End Select
        OpRefundDto.RFC_CHEQUNO = IIf(txtInstrumentNo.Text <> "", txtInstrumentNo.Text, "")
        _genFun.ConvertToDate(txtDateOnInstrument.Text, chqDate, "dd/MM/yyyy")
        OpRefundDto.RFC_CHEQDATE = chqDate
        OpRefundDto.RFC_BANK = IIf(txtBankName.Text <> "", txtBankName.Text, "")
        ' The bank list value is used by default, with "0" when nothing is chosen. A chosen swipe
        ' machine replaces it with the parts of its "bank,swipe" value, so "B1,S2" gives Bkc_Code
        ' "B1" and Sw_Code "S2".
        OpRefundDto.Bkc_Code = ddlBank.SelectedValue
        If ddlSwipe.SelectedValue <> "0" Then
            Dim Code As String() = ddlSwipe.SelectedValue.Split(",")
            If Code.Length > 0 Then
                If Code(0) <> "" Then
                    OpRefundDto.Bkc_Code = Code(0)
                Else
                    OpRefundDto.Bkc_Code = ""
                End If
                If Code(1) <> "" Then
                    OpRefundDto.Sw_Code = Code(1)
                Else
                    OpRefundDto.Sw_Code = ""
                End If
            End If
        End If

        OpRefundDto.CN_CODE = counterCode
        ' The refund number saved is the one currently shown in the label, and it is also copied
        ' into hdnrefno.
        OpRefundDto.RF_NO = refno.InnerText
        hdnrefno.Value = refno.InnerText
        ' The displayed refund date is combined with the current time in 12-hour form with AM/PM
        ' and parsed with the matching pattern.
        refdatestring = refdate.InnerText & " " & TimeOfDay.ToString("hh:mm:ss tt")
        _genFun.ConvertToDate(refdatestring, refDateValue, "dd/MM/yyyy hh:mm:ss tt")
        OpRefundDto.RFD_DATE = refDateValue
        ' The first two characters of the next serial for the current year are replaced by the
        ' hospital code: "AB00123" with hospital code "07" becomes "0700123".
        Dim refslno As String = OPRefundBLL.GetRefSlNo(DateTime.Now.Year, Session("HoCode").ToString).Remove(0, 2)
        refslno = refslno.Insert(0, Session("HoCode").ToString)
        OpRefundDto.RFC_SLNO = refslno
        OpRefundDto.AR_SLNO = hdnarslno.Value
        OpRefundDto.RFC_FINYEAR = hdnFinYear.Value
        OpRefundDto.US_CODE = Session("UserCode").ToString
        ' The BL code from the session is sent only for the OP module; other modules send Nothing.
        If Request("Module") = "OP" Then
            OpRefundDto.BL_CODE = Session("BLCode").ToString
        Else
            OpRefundDto.BL_CODE = Nothing
        End If
        OpRefundDto.MH_CODE = Session("HoCode").ToString
        OpRefundDto.Rfc_Description = txtRefundRemarks.Value.Trim.Replace("'", "")

        hdnedit.Value = "S"

        ' A refund opened from a pending request is saved with the request flag and the request
        ' serial.
        If Request("ReqType") = "PendAdv" Then
            IsReqAuth = True
            refid = Request("RRC_SLNO").Trim
        End If

        _result = OPRefundBLL.SaveRefundEntry(OpRefundDto, Applogdto, hdnedit.Value, IsReqAuth, refid)
        ' The new serial is recorded whether or not the save reported success.
        hdnrefslno.Value = refslno
        Return _result

    End Function

    ''' <summary>
    ''' Builds a cancellation (RFC_CANCEL "Y") for the loaded refund together with an app log entry:
    ''' document number and date, payment type and amount, user, machine, module and reason with
    ''' authority. It is sent through the same OPRefundBLL.SaveRefundEntry call in mode "D". Any
    ''' exception is logged and reported as False.
    ''' </summary>
    Private Function DeleteRefundEntry(ByVal ipNo As String) As Boolean

        Dim Applogdto As New ApplogDto

        RunScript("PreventText();dateload();")

        Dim _result As Boolean
        Dim OpRefundDto As New OPRefundDto
        Dim refDateValue As DateTime
        Dim refdatestring As String

        Try
            OpRefundDto.Ip_No = ipNo
            OpRefundDto.AR_SLNO = hidArslno.Value
            OpRefundDto.RFC_CANCEL = "Y"
            OpRefundDto.RFC_SLNO = hdnrefslno.Value
            OpRefundDto.RFC_CCAUTHCODE = hdnauthcode.Value
            Applogdto.APC_MODULE = Request("Module")
            Applogdto.APC_DOCNO = refno.InnerText
            refdatestring = refdate.InnerText & " " & TimeOfDay.ToString("hh:mm:ss tt")
            _genFun.ConvertToDate(refdatestring, refDateValue, "dd/MM/yyyy hh:mm:ss tt")
            Applogdto.APD_DOCDATE = refDateValue
            Applogdto.APC_TYPE = "ADVANCE REFUND"
            ' The before and after log text are the same payment-type label followed by the refund
            ' amount.
            Select Case DdlType.SelectedValue
                Case "0"
                    Applogdto.APC_BEFORE = "CASH  " & txtRefundAmt.Value
                    Applogdto.APC_AFTER = "CASH  " & txtRefundAmt.Value
                Case "1"
                    Applogdto.APC_BEFORE = "CHEQUE  " & txtRefundAmt.Value
                    Applogdto.APC_AFTER = "CHEQUE  " & txtRefundAmt.Value
                Case "2"
                    Applogdto.APC_BEFORE = "CARD  " & txtRefundAmt.Value
                    Applogdto.APC_AFTER = "CARD  " & txtRefundAmt.Value
            End Select
            Applogdto.APC_ACTION = "C"
            Applogdto.PT_NO = ptno.InnerText.Trim.Replace("'", "")
            Applogdto.US_CODE = Session("UserCode").ToString()
            ' The reason logged is the cancel reason with quotes removed, followed by the
            ' authority code.
            Applogdto.APC_REASON = hdnreason.Value.Replace("'", "") + " Authority: " + hdnauthcode.Value.Trim
            Applogdto.CREATED_US_CODE = Session("UserCode").ToString()
            Applogdto.apc_mhcode = Session("HoCode").ToString()

            Applogdto.APC_MACHINE = _genFun.GetClientIPAddress()
            Applogdto.APC_MODULEFROM = "WEBMODULE-" & Request("Module") & " " & AssemblyInfo.GetVersionNumber()
            hdnedit.Value = "D"
            _result = OPRefundBLL.SaveRefundEntry(OpRefundDto, Applogdto, hdnedit.Value, False, "")
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _result = False

        End Try
        Return _result
    End Function

    ''' <summary>
    ''' Registers a script block with a key made from the current time and Rnd, so blocks registered
    ''' within the same request rarely share a key and replace one another.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String)
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500).ToString(), Script, True)
    End Sub
    ''' <summary>
    ''' Resets the patient and amount display, the payment type and the swipe selection. Hidden
    ''' serials such as hdnrefslno, hdnarslno and hidArslno are left untouched, which the cancel
    ''' path relies on to reload the refund.
    ''' </summary>
    Private Sub Clear()
        imgPhoto.Src = "../img/nophoto.png"
        ptname.InnerText = ""
        lblGender.InnerText = ""
        lblAge.InnerText = ""
        lblAddress.InnerText = ""
        lblMobile.InnerText = ""
        advdate.InnerText = "18/11/2014"
        txtInstrumentNo.Text = ""
        txtDateOnInstrument.Text = ""
        txtBankName.Text = ""
        txtRefundAmt.Value = "0.00"
        DdlType.SelectedValue = "0"
        advamt.InnerText = "00.00"
        balamt.InnerText = "00.00"
        txtDescription.InnerText = ""
        txtadvanceID.Text = ""
        hidArnCash.Value = ""
        hidArnCheque.Value = ""
        hidArnCard.Value = ""
        txtRefundRemarks.Value = ""
        ddlSwipe.SelectedIndex = 0

        _genFun.RunScript(Me, "$('#trSwipe').hide();", True)


    End Sub

    ''' <summary>
    ''' First step of saving. It checks the entered advance and instrument details and, when they
    ''' pass, only registers client script for a confirmation dialog; nothing is saved here. Labels
    ''' are plain markup and are not posted back, so every exit calls GetAdvanceAfEntry to reload
    ''' them from the database.
    ''' </summary>
    Protected Sub btnadventry_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnadventry.ServerClick


        Try
            Dim InstrumentDate As New DateTime
            Dim _AdvDate As New DateTime
            Dim Adv_Date As String = ""
            Dim ID_instrumentDate As String = ""
            Dim EnteredInstrumentDate As New DateTime

            If txtadvanceID.Text.Replace("'", "").Trim() = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter advance #');", False)
                GetAdvanceAfEntry()
                txtadvanceID.Focus()
                Exit Sub
            End If

            ' Types other than "0" need an instrument number, date and name; the card type ("2")
            ' also needs a swipe machine.
            If DdlType.SelectedValue <> "0" Then

                If txtInstrumentNo.Text.Replace("'", "").Trim() = "" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Enter cheque/card number');", False)
                    _genFun.RunScript(Me, "$('#txtInstrumentNo').focus();", False)
                    GetAdvanceAfEntry()
                    Exit Sub
                End If

                If (txtDateOnInstrument.Text.Replace("'", "").Trim() = "") Then
                    _genFun.RunScript(Me, "ShowError('Warning','Enter date');", False)
                    _genFun.RunScript(Me, "$('#txtDateOnInstrument').focus();", False)
                    GetAdvanceAfEntry()
                    Exit Sub
                End If

                If (txtBankName.Text.Replace("'", "").Trim() = "") Then
                    _genFun.RunScript(Me, "ShowError('Warning','Enter name');", False)
                    _genFun.RunScript(Me, "$('#txtBankName').focus();", False)
                    GetAdvanceAfEntry()
                    Exit Sub
                End If

                If DdlType.SelectedValue = "2" Then
                    If ddlSwipe.SelectedValue = "0" Then
                        _genFun.RunScript(Me, "ShowError('Warning','Select swiping machine');", False)
                        _genFun.RunScript(Me, "$('#ddlSwipe').focus();", False)
                        GetAdvanceAfEntry()
                        Exit Sub
                    End If
                End If

            End If

            ' The amount check compares the text with "0.00" exactly and runs only when an
            ' instrument number was entered.
            If txtInstrumentNo.Text.Replace("'", "").Trim() <> "" And txtRefundAmt.Value = "0.00" Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter refund amount');", False)
                txtRefundAmt.Focus()
                GetAdvanceAfEntry()
                Exit Sub
            End If

            _genFun.ConvertToDate(txtDateOnInstrument.Text, InstrumentDate, "dd/MM/yyyy")
            If (txtDateOnInstrument.Text.Replace("'", "").Trim() <> "") Then
                Adv_Date = hidAdvdate.Value
                Call _genFun.ConvertToDate(Adv_Date, _AdvDate, "dd/MM/yyyy")

                ID_instrumentDate = txtDateOnInstrument.Text.Replace("'", "").Trim()
                Call _genFun.ConvertToDate(ID_instrumentDate, EnteredInstrumentDate, "dd/MM/yyyy")

                ' The instrument date may not be earlier than the advance date kept in hidAdvdate.
                If EnteredInstrumentDate < _AdvDate Then
                    _genFun.RunScript(Me, "ShowError('Warning','Date cannot be less than advance date');", False)
                    GetAdvanceAfEntry()
                    txtDateOnInstrument.Focus()
                    Exit Sub
                End If

                ' An instrument date earlier than today gets a separate confirmation text through
                ' ShowExpirecheqdate(); otherwise the plain save confirmation is shown.
                If InstrumentDate < Date.Today Then

                    _genFun.RunScript(Me, "$('#divconfirmation').html('Cheque date is not current date. Are you sure to continue?');", False)
                    _genFun.RunScript(Me, "ShowExpirecheqdate();", False)
                    GetAdvanceAfEntry()

                Else

                    _genFun.RunScript(Me, " $('#divconfirmation').text('Do you want to save?');", False)
                    GetAdvanceAfEntry()
                    _genFun.RunScript(Me, "ShowDialog('S');", False)

                End If
            Else

                _genFun.RunScript(Me, " $('#divconfirmation').text('Do you want to save?');", False)
                GetAdvanceAfEntry()
                _genFun.RunScript(Me, "ShowDialog('S');", False)

            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")


            _genFun.RunScript(Me, "ShowError('Error','Failed to save advance entry');", False)

        End Try
    End Sub

    ''' <summary>
    ''' Server-side version of GetAdvance. It repeats the lookup from the posted advance number and
    ''' serial and writes the patient, amounts and refund date straight into the controls. It also
    ''' fills hidAdvdate, hidPtno and hdnarslno for the validation and save steps. No refund-request
    ''' approval is checked here. Errors are only logged.
    ''' </summary>
    Sub GetAdvanceAfEntry()
        Dim OPRefundBLL As New OPRefundBLL
        Dim advNo As String = ""
        Dim arSlno As String = ""
        Dim AdvanceDateValue As DateTime
        Dim AdvanceDate As String

        Dim Dtadvance As New DataTable

        Dim _hospitalDto As New HospitalDto
        Dim _hospitalBL As New HospitalBLL
        Dim Criteria As New Criteria
        Dim _genFun As New GenFunction
        Dim _settings As New SettingsBLL
        Dim _Hospsettings As New HospitalSettingsDto
        Dim decimalCount As Decimal
        Dim moduleColumn As String = ""
        _Hospsettings = _settings.GetHospitalSettings()
        Try
            _hospitalDto = _hospitalBL.Retrieve(Criteria)(0)
            decimalCount = Val(_hospitalDto.HospitalDecimal)
            arSlno = hidArslno.Value
            ' Advance numbers are left-padded with zeros to six characters, so "123" is looked up
            ' as "000123"; longer numbers are unchanged.
            advNo = txtadvanceID.Text.PadLeft(6, "0")
            ' As in GetAdvance, the advance date entered is used only when no advance serial is
            ' known.
            If arSlno = "" Then
                AdvanceDate = txtArddate.Text
                Call _genFun.ConvertToDate(AdvanceDate, AdvanceDateValue, "dd/MM/yyyy")
            End If
            If Request("Module") = "OP" Then
                moduleColumn = "OPC_OP"
            ElseIf Request("Module") = "IP" Then
                moduleColumn = "OPC_IP"
            ElseIf Request("Module") = "BL" Then
                moduleColumn = "OPC_BILL"
            ElseIf Request("Module") = "PB" Then
                moduleColumn = "OPC_PHARM"
            End If
            Dtadvance = OPRefundBLL.GetPatientInfo(advNo, Session("HoCode"), arSlno, AdvanceDateValue, moduleColumn)

            If Dtadvance.Rows.Count > 0 Then
                ' With a zero balance after rounding, only the padded number and the placeholder
                ' photo are set, and the other labels keep their current contents.
                If FormatNumber(Dtadvance.Rows(0)("balance").ToString, decimalCount) <> 0 Then
                    txtadvanceID.Text = advNo.PadLeft(6, "0")

                    ptname.InnerHtml = Dtadvance.Rows(0)("PTC_NAME").ToString
                    Dim yearage As String = ""
                    If Not IsDBNull(Dtadvance.Rows(0)("ptn_yearage")) Then
                        If Dtadvance.Rows(0)("ptn_yearage") > 0 Then
                            yearage = Dtadvance.Rows(0)("ptn_yearage") & "Y "
                        End If
                    End If
                    If Not IsDBNull(Dtadvance.Rows(0)("ptn_monthage")) Then
                        If Dtadvance.Rows(0)("ptn_monthage") > 0 Then
                            yearage = yearage & Dtadvance.Rows(0)("ptn_monthage") & "M "
                        End If
                    End If
                    If Not IsDBNull(Dtadvance.Rows(0)("ptn_dayage")) Then
                        If Dtadvance.Rows(0)("ptn_dayage") > 0 Then
                            yearage = yearage & Dtadvance.Rows(0)("ptn_dayage") & "D "
                        End If
                    End If

                    lblAge.InnerText = yearage
                    Dim address = Dtadvance.Rows(0)("ptc_loadd1").ToString
                    address = address & If(address = "", "", If(Dtadvance.Rows(0)("ptc_loadd2").ToString = "", "", "," & System.Environment.NewLine & Dtadvance.Rows(0)("ptc_loadd2").ToString))
                    address = address & If(address = "", "", If(Dtadvance.Rows(0)("ptc_loadd3").ToString = "", "", "," & System.Environment.NewLine & Dtadvance.Rows(0)("ptc_loadd3").ToString))
                    address = address & If(address = "", "", If(Dtadvance.Rows(0)("ptc_loadd4").ToString = "", "", "," & System.Environment.NewLine & Dtadvance.Rows(0)("ptc_loadd4").ToString))
                    lblAddress.InnerText = address
                    lblMobile.InnerText = IIf(IsDBNull(Dtadvance.Rows(0)("ptc_mobile")), "", Dtadvance.Rows(0)("ptc_mobile").ToString)
                    lblGender.InnerText = GetGender(Dtadvance.Rows(0)("ptc_sex"))

                    advdate.InnerHtml = CDate(Dtadvance.Rows(0)("ARD_DATE").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    hidAdvdate.Value = CDate(Dtadvance.Rows(0)("ARD_DATE").ToString()).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    ptno.InnerHtml = Dtadvance.Rows(0)("PT_NO").ToString
                    hidPtno.Value = Dtadvance.Rows(0)("PT_NO").ToString
                    advamt.InnerHtml = FormatNumber(Dtadvance.Rows(0)("ARN_AMOUNT").ToString, decimalCount)
                    balamt.InnerHtml = FormatNumber(Dtadvance.Rows(0)("balance").ToString, decimalCount)
                    txtDescription.Value = Dtadvance.Rows(0)("arc_description").ToString
                    ' The next refund number is shown padded to six characters with leading zeros.
                    refno.InnerHtml = OPRefundBLL.GetRefNo(Session("HoCode")).PadLeft(6, "0")
                    hdnarslno.Value = Dtadvance.Rows(0)("AR_SLNO").ToString

                    If Dtadvance.Rows(0)("PtPhoto").ToString <> "" Then
                        imgPhoto.Src = _Hospsettings.WebImagePath & "\PatientPhoto\" & Dtadvance.Rows(0)("PtPhoto").ToString
                    Else
                        imgPhoto.Src = "../img/nophoto.png"
                    End If

                    Dim refDatestring As String = OPRefundBLL.GetRefDate().ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                    Dim refDateValue As New DateTime
                    If refDatestring <> "" Then
                        _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
                    Else
                        refDatestring = DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                        _genFun.ConvertToDate(refDatestring, refDateValue, "dd/MM/yyyy")
                    End If
                    Me.refdate.InnerHtml = refDateValue.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)


                Else
                    txtadvanceID.Text = advNo.PadLeft(6, "0")
                    imgPhoto.Src = "../img/nophoto.png"
                End If
            Else
                txtadvanceID.Text = advNo.PadLeft(6, "0")
                imgPhoto.Src = "../img/nophoto.png"
            End If

        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")


        End Try
    End Sub

    ''' <summary>
    ''' Decides which buttons to show from the user's rights for this module's ADVANCEREFUND screen.
    ''' For a loaded refund Save stays hidden and Delete follows the Delete right. For a new refund
    ''' Save follows the Add right and Delete keeps its current visibility.
    ''' </summary>
    Private Sub EditDelRights()

        If hdnrefslno.Value <> "" Then
            btDelete.Visible = False
            btSave.Visible = False
        End If

        Dim userRights As UserRightsDto = New UserRightsDto()
        Dim uspfdal As New UserProfileDAL
        Dim unique As String

        unique = Request("Module")
        userRights = uspfdal.GetUserRightsByUniqueid(Session("UserCode"), unique, "ADVANCEREFUND", Session("HoCode"))

        '******canedit

        If hdnrefslno.Value <> "" Then

            If userRights.Delete = True Then
                btDelete.Visible = True
            Else
                btDelete.Visible = False
            End If

        Else
            If userRights.Add = True Then
                btSave.Visible = True
            Else
                btSave.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the refund amount with the total requested for this advance under the given request,
    ''' rounded to decimalCount and without commas. Errors are only logged.
    ''' </summary>
    Sub LoadRefundRequest(ByVal AR_SLNO As String, ByVal ReqSlno As String)
        Dim _billBll As New BillingBLL
        Try
            Dim dttotref As DataTable = _billBll.GetTotalQuantityRequestedForRefund(AR_SLNO, "ADV", Session("HOCODE"), ReqSlno)

            If dttotref IsNot Nothing AndAlso dttotref.Rows.Count > 0 Then
                txtRefundAmt.Value = FormatNumber(dttotref.Rows(0)("RFN_RATE").ToString, decimalCount).Replace(",", "")
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")


        End Try
    End Sub

    ''' <summary>
    ''' Page method that returns, under key Bkc_Code, the default bank code for a swipe machine
    ''' code. A missing SwCode key or a failed lookup is logged and returns Nothing.
    ''' </summary>
    <WebMethod()>
    Public Shared Function GetSwipeMachine(paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim response As New Dictionary(Of String, String)
        Dim advancebll As New OPAdvanceBLL
        Dim _genFun As New GenFunction
        Dim bankcode As String = ""
        Try
            Dim swcode As String = paramData("SwCode")
            bankcode = advancebll.GetDefaultSwipemachine(swcode)
            response.Add("Bkc_Code", bankcode)
            Return response
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return Nothing
        End Try
    End Function
End Class
