Imports Xunit

' Job 1: open the screen.
Public Class OpenScreenTests

    <Fact>
    Public Sub OpenShowsNextRefundNumberDateAndListsFromTheDatabase()
        ' A unique code seeds one bank, one swipe machine on that bank and one authority granted
        ' to CASH1, so each list must show that option.
        Dim code = Site.Unique()
        Db.Value("INSERT INTO bank (bkc_code, bkc_desc) VALUES (@p0, 'Bank ' || @p0)", code)
        Db.Value("INSERT INTO swipemachine (sw_code, swc_desc, bkc_code) VALUES (@p0, 'Machine ' || @p0, @p0)", code)
        Db.Value("INSERT INTO authority (da_code, dac_desc) VALUES (@p0, 'Authority ' || @p0)", code)
        Db.Value("INSERT INTO userauthority (us_code, da_code) VALUES ('CASH1', @p0)", code)
        ' The expected next refund number uses the same query as GetRefNo, formatted to six
        ' digits.
        Dim nextNo = CInt(Db.Value("SELECT COALESCE(MAX(CAST(rf_no AS integer)), 0) + 1 FROM refund WHERE mh_code = '01'")).ToString("000000")

        Dim page = New Site().GetPage("/OP/AdvanceRefund.aspx?Module=OP")

        Assert.Contains(">" & nextNo & "</label>", page)
        Assert.Contains(">" & DateTime.Today.ToString("dd/MM/yyyy") & "</label>", page)
        Assert.Contains("<option value=""" & code & """>Bank " & code & "</option>", page)
        ' The machine's option value is "code,code" because GetSwipemachines joins bank code and
        ' machine code with a comma.
        Assert.Contains("<option value=""" & code & "," & code & """>Machine " & code & "</option>", page)
        Assert.Contains("<option value=""" & code & """>Authority " & code & "</option>", page)
        Assert.Contains("id=""btSave""", page)
        Assert.Contains("paramData.hocode = '01';", page)
        Dim yy = DateTime.Today.Year Mod 100
        ' The financial year starts in April: with yy = 25, April to December give "2526" and
        ' January to March give "2425".
        Assert.Contains("id=""hdnFinYear"" type=""hidden"" value=""" & If(DateTime.Today.Month >= 4, yy & (yy + 1), (yy - 1) & yy) & """", page)
        Assert.Contains("id=""hidDecimal"" type=""hidden"" value=""2""", page)
    End Sub

    <Fact>
    Public Sub SaveIsHiddenWithoutTheAddRight()
        ' A fresh unique user has no userrights row, so Add stays False and the save button is
        ' left out while the advance box still renders.
        Dim page = New Site("U" & Site.Unique()).GetPage("/OP/AdvanceRefund.aspx?Module=OP")

        Assert.Contains("id=""txtadvanceID""", page)
        Assert.DoesNotContain("id=""btSave""", page)
    End Sub

    <Fact>
    Public Sub WithoutSessionSendsToSignIn()
        ' With an empty user the session has no UserCode, so CheckSession redirects to the sign-in
        ' page with ReturnUrl.
        Dim answer = New Site("").GetResponse("/OP/AdvanceRefund.aspx?Module=OP")

        ' The response's RequestMessage holds the address reached after the redirect, which must
        ' be the sign-in page.
        Assert.StartsWith(Site.Root & "/Login.aspx?ReturnUrl=", answer.RequestMessage.RequestUri.ToString())
    End Sub

End Class
