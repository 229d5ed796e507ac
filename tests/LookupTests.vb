Imports Xunit

' Jobs 2 and 3: look up an advance, and a swiping machine's bank.
Public Class LookupTests

    Private Shared Function GetAdvance(browser As Site, advNo As String, Optional moduleName As String = "OP", Optional hoCode As String = "01", Optional rrcSlno As String = "") As Dictionary(Of String, Object)
        ' Calls the page method with an advance number and today's date and an empty arSlno, so
        ' the advance is named by number and date only; mode and request serial default to empty.
        Return browser.PageMethod("GetAdvance", New Dictionary(Of String, String) From {
            {"adno", advNo}, {"ardDate", DateTime.Today.ToString("dd/MM/yyyy")}, {"arSlno", ""}, {"hocode", hoCode},
            {"module", moduleName}, {"mode", ""}, {"RRCSlno", rrcSlno}})
    End Function

    <Fact>
    Public Sub GetAdvanceReturnsPatientAmountsAndBalanceLessRefundsNotCancelled()
        ' One refund of 300 and one of 200 added with "Y": the Balance expression drops refunds
        ' whose rfc_cancel is Y, so the expected balance is 1000 − 300 = 700.
        Dim advNo = Db.NewAdvanceNo()
        Dim arSlno = Db.AddAdvance(advNo, 1000)
        Db.AddRefund(arSlno, 300)
        Db.AddRefund(arSlno, 200, "Y")

        ' The number goes in without its zero padding; GetPatientInfo pads it back to six digits
        ' with PadLeft before matching ar_no.
        Dim answer = GetAdvance(New Site(), CInt(advNo).ToString())

        Assert.Equal(arSlno, answer("arslno"))
        Assert.Equal("T" & arSlno.Substring(2), answer("ptno"))
        Assert.Equal("Female", answer("gender"))
        ' The expected age text ends with a space after the years part.
        Assert.Equal("30Y ", answer("age"))
        Assert.Equal("1,000.00", answer("advamt"))
        Assert.Equal("700.00", answer("balamt"))
        Assert.Equal("", answer("msg"))
        ' Without a signed-in user, and for a user of another hospital, the page method must
        ' answer Nothing.
        Assert.Null(GetAdvance(New Site(""), CInt(advNo).ToString()))
        Assert.Null(GetAdvance(New Site("CASH1", "02"), CInt(advNo).ToString()))
    End Sub

    <Fact>
    Public Sub AdvanceFullyRefundedHasNoBalanceToReturn()
        Dim advNo = Db.NewAdvanceNo()
        ' Refunding 500 of 500 leaves 500 − 500 = 0, which must give the no-balance message.
        Db.AddRefund(Db.AddAdvance(advNo, 500), 500)

        Assert.Equal("No balance amount to return", GetAdvance(New Site(), advNo)("msg"))
    End Sub

    <Fact>
    Public Sub AdvanceIsNotFoundOutsideItsModulesCounters()
        Dim advNo = Db.NewAdvanceNo()
        Db.AddAdvance(advNo, 500)

        ' Under module IP the advance must not be found, and neither must a number never used;
        ' both answers carry adno "0".
        Assert.Equal("0", GetAdvance(New Site(), advNo, "IP")("adno"))
        Assert.Equal("0", GetAdvance(New Site(), "999999")("adno"))
    End Sub

    <Fact>
    Public Sub WhereRequestsAreRequiredTheRefundWaitsForAnApprovedRequest()
        ' A fresh hospital with advancerefundreq Y, plus an add right there for CASH1, so the
        ' screen opens with refunds bound to requests.
        Dim hoCode = "H" & Site.Unique().Substring(0, 5)
        Db.Value("INSERT INTO hospital (mh_code, mhc_name, advancerefundreq) VALUES (@p0, 'Request hospital', 'Y')", hoCode)
        Db.Value("INSERT INTO userrights (us_code, mh_code, urc_module, urc_menuid, urc_add) VALUES ('CASH1', @p0, 'OP', 'ADVANCEREFUND', 'Y')", hoCode)
        Dim advNo = Db.NewAdvanceNo()
        Dim arSlno = Db.AddAdvance(advNo, 800, hoCode)
        Dim browser As New Site("CASH1", hoCode)
        Dim page = browser.GetPage("/OP/AdvanceRefund.aspx?Module=OP")
        ' With requests required, the save button and the advance number box must both be rendered
        ' disabled.
        Assert.Matches("id=""btSave""[^>]*disabled", page)
        Assert.Matches("name=""txtadvanceID""[^>]*disabled", page)

        ' Three stages follow: no request, a request not yet approved, then an approved one; only
        ' the last clears msg.
        Assert.Equal("Refund request required for refund", GetAdvance(browser, advNo, hoCode:=hoCode)("msg"))

        ' The request reuses the advance serial as its own serial and as rfc_moduleslno, under
        ' module ADV, for 250.
        Db.Value("INSERT INTO refundreqmast (rrc_slno, rfc_module, rfc_moduleslno, mh_code, rfn_rate) VALUES (@p0, 'ADV', @p0, @p1, 250)", arSlno, hoCode)
        Assert.Equal("Refund cannot proceed without request approval", GetAdvance(browser, advNo, hoCode:=hoCode)("msg"))

        Db.Value("UPDATE refundreqmast SET rfc_approved = 'Y' WHERE rrc_slno = @p0", arSlno)
        Dim answer = GetAdvance(browser, advNo, hoCode:=hoCode, rrcSlno:=arSlno)
        Assert.Equal("", answer("msg"))
        ' The approved request's rfn_rate of 250 comes back as approveamt.
        Assert.Equal("250.00", answer("approveamt"))
    End Sub

    <Fact>
    Public Sub GetSwipeMachineReturnsItsBank()
        ' SW2 is expected to belong to bank HDF, the value GetDefaultSwipemachine reads from
        ' swipemachine.bkc_code.
        Dim answer = New Site().PageMethod("GetSwipeMachine", New Dictionary(Of String, String) From {{"SwCode", "SW2"}})

        Assert.Equal("HDF", answer("Bkc_Code"))
    End Sub

End Class
