Imports Xunit

' Jobs 4, 5, 8 and 9: check the entry, save the refund, refund an approved request, open from an advance.
Public Class SaveTests
    ''' <summary>
    ''' Every entry here opens and posts back to the OP module of the screen.
    ''' </summary>
    Private Const Screen As String = "/OP/AdvanceRefund.aspx?Module=OP"

    ' What the page's script keeps in the form once the advance is looked up, and the refund entered.
    Friend Shared Function Entry(advNo As String, arSlno As String, amount As String, Optional edit As String = "") As Dictionary(Of String, String)
        ' The patient number is "T" plus the serial without its first two characters, the advance
        ' date is today, DdlType 0 has no instrument fields, and edit defaults to "" (a check)
        ' while "S" asks for a save.
        Return New Dictionary(Of String, String) From {
            {"txtadvanceID", advNo}, {"hdnarslno", arSlno}, {"hidPtno", "T" & arSlno.Substring(2)}, {"hidAdvdate", DateTime.Today.ToString("dd/MM/yyyy")},
            {"txtRefundAmt", amount}, {"DdlType", "0"}, {"hdnedit", edit}}
    End Function

    <Fact>
    Public Sub EntryIsCheckedBeforeItIsConfirmed()
        Dim browser As New Site()
        Dim page = browser.GetPage(Screen)
        Dim arSlno = Db.AddAdvance(Db.NewAdvanceNo(), 1000)
        Dim entry = SaveTests.Entry("000001", arSlno, "100.00")

        ' An empty form must fail on the first check, the advance number.
        Assert.Contains("ShowError('Warning','Enter advance #')", browser.PostBack(Screen, page, "btnadventry", New Dictionary(Of String, String)))

        entry("DdlType") = "1"
        ' Type 1 without an instrument number is refused next.
        Assert.Contains("ShowError('Warning','Enter cheque/card number')", browser.PostBack(Screen, page, "btnadventry", entry))

        entry("txtInstrumentNo") = "123456" : entry("txtBankName") = "State Bank"
        ' An instrument date one day before the advance date, which is today, is refused.
        entry("txtDateOnInstrument") = DateTime.Today.AddDays(-1).ToString("dd/MM/yyyy")
        Assert.Contains("ShowError('Warning','Date cannot be less than advance date')", browser.PostBack(Screen, page, "btnadventry", entry))

        ' Moving the advance date ten days back passes that check, but yesterday is still not
        ' today, so the cheque date warning follows.
        entry("hidAdvdate") = DateTime.Today.AddDays(-10).ToString("dd/MM/yyyy")
        Assert.Contains("Cheque date is not current date", browser.PostBack(Screen, page, "btnadventry", entry))

        ' The first day of next month passes every check, and the page must ask to confirm with
        ' dialog mode S.
        entry("txtDateOnInstrument") = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(1).ToString("dd/MM/yyyy")
        Dim confirm = browser.PostBack(Screen, page, "btnadventry", entry)
        Assert.Contains("Do you want to save?", confirm)
        Assert.Contains("ShowDialog('S');", confirm)
    End Sub

    <Fact>
    Public Sub SaveLowersTheBalanceAndMovesTheRefundNumberOn()
        Dim advNo = Db.NewAdvanceNo()
        Dim arSlno = Db.AddAdvance(advNo, 1000)
        Dim browser As New Site()
        Dim page = browser.GetPage(Screen)
        ' An admission discharged two days ago makes "IP" plus the serial the patient's last
        ' discharged admission, which the saved refund's ip_no must carry.
        Db.Value("INSERT INTO admission (ip_no, pt_no, mh_code, ipd_admit, ipd_discharge) VALUES (@p0, @p1, '01', now() - interval '9 days', now() - interval '2 days')", "IP" & arSlno, "T" & arSlno.Substring(2))
        ' The same next-number query as GetRefNo; after the save the screen must show the
        ' following number, e.g. 000041 saved then 000042 shown.
        Dim refNo = CInt(Db.Value("SELECT COALESCE(MAX(CAST(rf_no AS integer)), 0) + 1 FROM refund WHERE mh_code = '01'")).ToString("000000")

        Dim saved = browser.PostBack(Screen, page, "btnadvsav", Entry(advNo, arSlno, "400.00", "S"))

        Assert.Contains("Do you want to print?", saved)
        Assert.Contains(">" & (CInt(refNo) + 1).ToString("000000") & "</label>", saved)
        ' The LIKE '01%' matches GetRefSlNo's layout with hospital code 01 in front of the serial.
        Assert.Equal(400D, CDec(Db.Value("SELECT rfn_amt FROM refund WHERE ar_slno = @p0 AND rf_no = @p1 AND cn_code = 'OPC' AND rfc_slno LIKE '01%' AND ip_no = 'IP' || @p0", arSlno, refNo)))
        ' Looking the advance up by serial alone must now give 1000 − 400 = 600.
        Dim after = browser.PageMethod("GetAdvance", New Dictionary(Of String, String) From {
            {"adno", ""}, {"ardDate", ""}, {"arSlno", arSlno}, {"hocode", "01"}, {"module", "OP"}, {"mode", ""}, {"RRCSlno", ""}})
        Assert.Equal("600.00", after("balamt"))

        ' 600.01 is one cent above the 600 balance, so the save is refused and hdnrefslno comes
        ' back with no value.
        Dim refused = browser.PostBack(Screen, page, "btnadvsav", Entry(advNo, arSlno, "600.01", "S"))
        Assert.Contains("Insufficent amount for doing this refund", refused)
        Assert.Contains("<input name=""hdnrefslno"" id=""hdnrefslno"" type=""hidden"" />", refused)
    End Sub

    <Fact>
    Public Sub WithTheCashShiftSwitchOnAUserWithoutAnOpenShiftIsRefused()
        Dim hoCode = "S" & Site.Unique().Substring(0, 5)
        ' A hospital with mhc_usercashshift Y and no cashshift row, so CheckUserShift counts 0 and
        ' returns its message as the warning.
        Db.Value("INSERT INTO hospital (mh_code, mhc_name, mhc_usercashshift) VALUES (@p0, 'Shift hospital', 'Y')", hoCode)
        Dim advNo = Db.NewAdvanceNo()
        Dim arSlno = Db.AddAdvance(advNo, 1000, hoCode)
        Dim browser As New Site("CASH1", hoCode)

        Dim refused = browser.PostBack(Screen, browser.GetPage(Screen), "btnadvsav", Entry(advNo, arSlno, "100.00", "S"))

        Assert.Contains("ShowError('Warning','No cash shift is open for this user')", refused)
        ' No refund row may have been written for the advance.
        Assert.Equal(0L, Db.Value("SELECT COUNT(*) FROM refund WHERE ar_slno = @p0", arSlno))
    End Sub

    <Fact>
    Public Sub AnApprovedRequestFillsItsAmountAndIsMarkedRefundedOnSave()
        Dim advNo = Db.NewAdvanceNo()
        Dim arSlno = Db.AddAdvance(advNo, 1000)
        ' An approved request of 350 keyed by the advance serial; the address opens the screen in
        ' PendAdv mode for that request.
        Db.Value("INSERT INTO refundreqmast (rrc_slno, rfc_module, rfc_moduleslno, mh_code, rfn_rate, rfc_approved) VALUES (@p0, 'ADV', @p0, '01', 350, 'Y')", arSlno)
        Dim path = Screen & "&ReqType=PendAdv&advno=" & advNo & "&ArSlno=" & arSlno & "&RRC_SLNO=" & arSlno
        Dim browser As New Site()
        Dim page = browser.GetPage(path)

        ' The requested 350 must fill the amount box, rendered disabled.
        Assert.Matches("id=""txtRefundAmt""[^>]*value=""350.00""[^>]*disabled", page)
        Dim entry = SaveTests.Entry(advNo, arSlno, "", "S")
        ' The amount is dropped from the post, as a browser does not submit a disabled input; the
        ' saved amount must still be 350.
        entry.Remove("txtRefundAmt")
        browser.PostBack(path, page, "btnadvsav", entry)

        ' SaveRefundEntry's isReqAuth branch sets rfc_refunded Y in the same transaction as the
        ' insert.
        Assert.Equal("Y", Db.Value("SELECT rfc_refunded FROM refundreqmast WHERE rrc_slno = @p0", arSlno))
        Assert.Equal(350D, CDec(Db.Value("SELECT rfn_amt FROM refund WHERE ar_slno = @p0", arSlno)))
    End Sub

    <Fact>
    Public Sub OpenFromAnAdvanceFillsItsNumberAndLooksItUp()
        ' Opening with advno and ArSlno must prefill both values and emit a Patientinfo() call so
        ' the advance is looked up in the browser.
        Dim page = New Site().GetPage(Screen & "&advno=000002&ArSlno=012026000002")

        Assert.Matches("value=""000002"" name=""txtadvanceID""", page)
        Assert.Contains("value=""012026000002""", page)
        Assert.Contains("Patientinfo();", page)
    End Sub

End Class
