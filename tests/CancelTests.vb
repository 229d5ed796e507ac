Imports Xunit

' Jobs 6 and 7: open a saved refund, cancel it.
Public Class CancelTests

    Private Shared Function Screen(rfslno As String) As String
        ' Builds the address that opens a saved refund by its serial; an empty serial is also
        ' passed to reach the screen with no refund named.
        Return "/OP/AdvanceRefund.aspx?Module=OP&rfslno=" & rfslno
    End Function

    ''' <summary>
    ''' The form values for a cancel: edit mode D with a reason and an authority code, which the
    ''' audit row later joins as "Paid twice Authority: MD".
    ''' </summary>
    Private Shared ReadOnly Cancel As New Dictionary(Of String, String) From {{"hdnedit", "D"}, {"hdnreason", "Paid twice"}, {"hdnauthcode", "MD"}}

    <Fact>
    Public Sub ASavedRefundOpensReadOnlyAndIsCancelledWithItsAuditRow()
        ' An advance of 1000 with one refund of 250 leaves 1000 − 250 = 750, the balance the
        ' opened refund must show.
        Dim arSlno = Db.AddAdvance(Db.NewAdvanceNo(), 1000)
        Dim rfslno = Db.AddRefund(arSlno, 250)
        Dim browser As New Site()

        Dim page = browser.GetPage(Screen(rfslno))
        Assert.Contains("value=""250.00""", page)
        Assert.Matches("id=""balamt""[^>]*>750.00<", page)
        Assert.Contains("value=""" & rfslno & """", page)
        Assert.Contains("id=""btDelete""", page)
        Assert.DoesNotContain(">Cancelled</label>", page)

        ' The cancel posts back on the opened page so its form state goes with it; the refund must
        ' then read cancelled, with the authority code stored.
        Dim cancelled = browser.PostBack(Screen(rfslno), page, "btnadvsav", Cancel)
        Assert.Contains(">Cancelled</label>", cancelled)
        Assert.Contains("Data deleted successfully", cancelled)
        Assert.Equal("MD", Db.Value("SELECT rfc_ccauthcode FROM refund WHERE rfc_slno = @p0 AND rfc_cancel = 'Y'", rfslno))
        ' The patient number is "T" plus the advance serial without its first two characters, the
        ' same form SaveTests.Entry posts as hidPtno; action C marks the cancel row.
        Assert.Equal("Paid twice Authority: MD", Db.Value("SELECT apc_reason FROM applog WHERE apc_type = 'ADVANCE REFUND' AND pt_no = @p0 AND apc_action = 'C'", "T" & arSlno.Substring(2)))

        ' A second cancel, posted from the already cancelled page, must be refused.
        Assert.Contains("Refund already cancelled. Cannot delete", browser.PostBack(Screen(rfslno), cancelled, "btnadvsav", Cancel))
    End Sub

    <Fact>
    Public Sub ACardRefundIsSavedAndOpensWithItsSwipingMachine()
        Dim advNo = Db.NewAdvanceNo()
        Dim arSlno = Db.AddAdvance(advNo, 1000)
        Dim browser As New Site()
        Dim entry = SaveTests.Entry(advNo, arSlno, "300.00", "S")
        ' Type 2 with swipe value "HDF,SW2" must be stored as rfc_cacr R, bkc_code HDF and sw_code
        ' SW2, or the query below finds no refund and ToString fails.
        entry("DdlType") = "2" : entry("txtInstrumentNo") = "4111" : entry("txtDateOnInstrument") = "01/01/2030"
        entry("txtBankName") = "A Holder" : entry("ddlSwipe") = "HDF,SW2"
        browser.PostBack("/OP/AdvanceRefund.aspx?Module=OP", browser.GetPage("/OP/AdvanceRefund.aspx?Module=OP"), "btnadvsav", entry)
        Dim rfslno = Db.Value("SELECT rfc_slno FROM refund WHERE ar_slno = @p0 AND rfc_cacr = 'R' AND bkc_code = 'HDF' AND sw_code = 'SW2'", arSlno).ToString()

        Dim page = browser.GetPage(Screen(rfslno))

        ' Reopening must reselect the combined "bank,machine" option and show the card label and
        ' the swipe row.
        Assert.Contains("<option selected=""selected"" value=""HDF,SW2"">", page)
        Assert.Contains(">Credit Card No</label>", page)
        Assert.Contains("$('#trSwipe').show();", page)
    End Sub

    <Fact>
    Public Sub DeleteIsHiddenWithoutTheDeleteRight()
        Dim userCode = "U" & Site.Unique()
        ' The user gets an add right but urc_delete stays NULL, so GetUserRightsByUniqueid gives
        ' Delete False and the delete button must not be rendered.
        Db.Value("INSERT INTO userrights (us_code, mh_code, urc_module, urc_menuid, urc_add) VALUES (@p0, '01', 'OP', 'ADVANCEREFUND', 'Y')", userCode)

        Dim page = New Site(userCode).GetPage(Screen(Db.AddRefund(Db.AddAdvance(Db.NewAdvanceNo(), 100), 50)))

        Assert.Contains("value=""50.00""", page)
        Assert.DoesNotContain("id=""btDelete""", page)
    End Sub

    <Fact>
    Public Sub ACancelThatFindsNoRefundWritesNoAuditRow()
        Dim reason = "Nothing " & Site.Unique()
        Dim browser As New Site()

        ' A cancel naming a serial that matches no refund updates zero rows, so SaveRefundEntry
        ' returns False and skips the applog insert.
        Dim refused = browser.PostBack(Screen(""), browser.GetPage(Screen("")), "btnadvsav", New Dictionary(Of String, String) From {{"hdnedit", "D"}, {"hdnrefslno", "RNOSUCH"}, {"hdnreason", reason}, {"hdnauthcode", "MD"}})

        Assert.Contains("Data cannot be deleted", refused)
        ' The unique reason ties the count to this run; the value is compared as 0L because
        ' PostgreSQL's COUNT(*) comes back as a 64-bit integer.
        Assert.Equal(0L, Db.Value("SELECT COUNT(*) FROM applog WHERE apc_reason = @p0", reason & " Authority: MD"))
    End Sub

    <Fact>
    Public Sub ARefundWhoseCounterCashIsClosedIsNotCancelled()
        Dim rfslno = Db.AddRefund(Db.AddAdvance(Db.NewAdvanceNo(), 1000), 250)
        ' The refund is moved 30 days back and a dayclose for counter OPC spans 31 to 29 days
        ' back, so GetOPdaycloseRefAdvance counts 1 and the cancel must be refused, leaving
        ' rfc_cancel N.
        Db.Value("UPDATE refund SET rfd_date = now() - interval '30 days' WHERE rfc_slno = @p0", rfslno)
        Db.Value("INSERT INTO dayclose (cn_code, dcd_from, dcd_to) VALUES ('OPC', now() - interval '31 days', now() - interval '29 days')")
        Dim browser As New Site()

        Dim refused = browser.PostBack(Screen(rfslno), browser.GetPage(Screen(rfslno)), "btnadvsav", Cancel)

        Assert.Contains("Cancel not possible. Cash close is done", refused)
        Assert.Equal("N", Db.Value("SELECT rfc_cancel FROM refund WHERE rfc_slno = @p0", rfslno))
    End Sub

End Class
