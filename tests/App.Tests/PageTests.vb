''' <summary>The jobs of /IP/DiscountVoucher.aspx, through the running site.</summary>
Public Class PageTests

    ''' <summary>
    ''' xUnit builds a new PageTests for each Fact, so each test drives its own Browser and starts
    ''' from a freshly opened page.
    ''' </summary>
    Private ReadOnly _page As New Browser()

    ''' <summary>
    ''' This runs before every test, but Database.Load rebuilds the schema and seed only on its
    ''' first call in the run, so rows that earlier tests add or change stay in place.
    ''' </summary>
    Public Sub New()
        Database.Load()
        _page.Open("DiscountVoucher.aspx")
    End Sub

    ''' <summary>
    ''' Sets txtbill and clicks billtxtBTN. The returned text is what the warning tests search for
    ''' ShowError calls.
    ''' </summary>
    Private Function LookUp(ByVal billNo As String) As String
        Return _page.Click("billtxtBTN", "txtbill", billNo)
    End Function

    ''' <summary>Looks up a new bill of that payable amount and saves a voucher of that discount on it.</summary>
    Private Function Save(ByVal payable As Decimal, ByVal discount As String) As String
        ' Ticks Mod 900000 falls in 0..899999, and adding 100000 gives a six-digit number from
        ' 100000 to 999999. For example, ticks ending in 1234567 give 334567 + 100000 = 434567.
        Dim billNo As String = (Now.Ticks Mod 900000 + 100000).ToString()
        ' With no date given, AddBill passes Nothing and COALESCE stores current_date. Net amount
        ' and final payable are both set to payable.
        AddBill(billNo, payable)
        ' The bill is looked up first so that the page holds it when btnsave is clicked.
        LookUp(billNo)
        ' Returns the page text so that the refusal tests can look for warnings instead of a saved
        ' voucher.
        Return _page.Click("btnsave", "cmbconauth", "MD", "cmbconcategory", "STAFF", "txtconcession", discount, "txtremarks", "Staff concession")
    End Function

    ''' <summary>
    ''' For example, Link(5, 12, "R1") gives
    ''' "DiscountVoucher.aspx?ircslno=5&amp;dmslno=12&amp;rctno=R1". It is Shared because it reads
    ''' no page state, which lets the posted-voucher test build it from database values.
    ''' </summary>
    Private Shared Function Link(ByVal voucherSerial As Object, ByVal billSerial As Object, ByVal receipt As Object) As String
        Return String.Format("DiscountVoucher.aspx?ircslno={0}&dmslno={1}&rctno={2}", voucherSerial, billSerial, receipt)
    End Function

    ''' <summary>
    ''' The three hidden fields are read from the current page, so this is called right after Save,
    ''' while that page is still loaded.
    ''' </summary>
    Private Function SavedVoucherLink() As String
        Return Link(_page.Value("hdnircslno"), _page.Value("hdndmcslno"), _page.Value("hdnirno"))
    End Function

    <Fact>
    Public Sub OpensANewVoucher()
        Assert.Equal(New IPAdmissionBLL().getreceipt("N", "IPC1"), _page.Value("txtreceipt"))
        Assert.Equal(Date.Today.ToString("dd/MM/yyyy"), _page.Value("txtdate"))
        Assert.Contains("<option value=""R"">Credit</option>", _page.Html)
        Assert.Contains("<option value=""MD"">Medical Director</option>", _page.Html)
        Assert.Contains("<option value=""STAFF"">Staff</option>", _page.Html)
        ' The visible btsave is checked for being enabled, while the page script clicks btnsave
        ' and btndelete.
        Assert.False(_page.Disabled("btsave"))
        Assert.Contains("document.getElementById(""btnsave"").click();", _page.Html)
        Assert.Contains("document.getElementById(""btndelete"").click();", _page.Html)
    End Sub

    <Fact>
    Public Sub LooksUpABill()
        ' "101" is entered, and the page shows it padded to six digits. The balance shows a
        ' thousands separator and two decimals.
        LookUp("101")
        Assert.Equal("000101", _page.Value("txtbill"))
        Assert.Equal("P0001", _page.Value("txtpatno"))
        Assert.Equal("RAVI KUMAR", _page.Value("txtname"))
        Assert.Equal("4,000.00", _page.Value("txtbalance"))
        Assert.DoesNotContain("ShowError('Warning','", _page.Html)
        ' The dmcslno parameter opens a bill by its serial, which is read here from ip_bill,
        ' rather than by bill number.
        _page.Open("DiscountVoucher.aspx?dmcslno=" & Execute("SELECT dmc_slno FROM ip_bill WHERE dm_no = '000102'").ToString())
        Assert.Equal("000102", _page.Value("txtbill"))
        Assert.Equal("P0002", _page.Value("txtpatno"))
    End Sub

    <Fact>
    Public Sub SavesAVoucherAndOpensItFromItsLink()
        Save(3000, "750")
        Assert.Contains("Data saved successfully. Do you want to print?", _page.Html)
        Assert.True(_page.Disabled("txtbill"))
        Dim receipt As String = _page.Value("hdnirno")
        ' The receipt number is taken from hdnirno and must match a stored row with the discount
        ' under authority MD and category STAFF.
        Assert.Equal(750D, CDec(Execute("SELECT irn_discount FROM ip_receipt WHERE ir_no = @p0 AND da_code = 'MD' AND dc_code = 'STAFF'", receipt)))

        ' A reopened voucher shows as saved: the concession box is disabled, printing is enabled
        ' and cancelLBL stays hidden.
        _page.Open(SavedVoucherLink())
        Assert.Equal(receipt, _page.Value("txtreceipt"))
        Assert.Equal("750.00", _page.Value("txtconcession"))
        Assert.Equal("MD", _page.Value("cmbconauth"))
        Assert.True(_page.Disabled("txtconcession"))
        Assert.Contains("$('#btnPrint').removeAttr('disabled');", _page.Html)
        Assert.Contains("display: none; color: Red", _page.Tag("cancelLBL"))
    End Sub

    <Fact>
    Public Sub DeletesAnOpenedVoucher()
        Save(2000, "100")
        Dim link As String = SavedVoucherLink()
        _page.Open(link)
        Assert.Contains("display:inline-block", _page.Tag("dltbtn"))
        ' The delete reason goes through hdnreason and is checked below in app_log against the
        ' receipt number.
        _page.Click("btndelete", "hdnreason", "entered twice")
        Assert.Contains("Data deleted successfully", _page.Html)
        Assert.Equal("C", Execute("SELECT irc_cancel FROM ip_receipt WHERE irc_slno = @p0::integer", _page.Value("hdnircslno")))
        Assert.Equal(1L, Execute("SELECT count(*) FROM app_log WHERE apc_reason = 'entered twice' AND apc_docno = @p0", _page.Value("txtreceipt")))
        Assert.Equal("CASH 100.00", Execute("SELECT apc_before FROM app_log WHERE apc_reason = 'entered twice' AND apc_docno = @p0", _page.Value("txtreceipt")))
        _page.Open(link)
        ' Spaces are stripped so the check holds whether the style is written "display: block" or
        ' "display:block".
        Assert.Contains("display:block", _page.Tag("cancelLBL").Replace(" ", ""))
    End Sub

    <Fact>
    Public Sub ClearsTheForm()
        LookUp("101")
        _page.Click("btclear")
        Assert.Equal("", _page.Value("txtpatno"))
        Assert.Equal("", _page.Value("txtbill"))
        ' Clearing empties the text boxes, but the balance goes back to "0.00" rather than blank.
        Assert.Equal("0.00", _page.Value("txtbalance"))
    End Sub

    <Fact>
    Public Sub SearchListsTheSavedVouchersWithTheLinksThatOpenThem()
        Save(900, "90")
        Dim link As String = SavedVoucherLink()
        Dim receipt As String = _page.Value("hdnirno")
        _page.Open("DiscountVoucher.aspx")
        _page.Click("btnsearch")
        ' In the href the & separators appear as &amp;, so the link is encoded the same way before
        ' matching.
        Assert.Contains("<a href=""" & link.Replace("&", "&amp;") & """>" & receipt & "</a>", _page.Html)
        _page.Open(link)
        Assert.Equal(receipt, _page.Value("txtreceipt"))
        Assert.Equal("90.00", _page.Value("txtconcession"))
    End Sub

    <Fact>
    Public Sub SaveAndDeleteFollowTheUserRights()
        Save(1000, "10")
        Dim link As String = SavedVoucherLink()
        ' The shared database is loaded only once per run, so this rights change would reach later
        ' tests without the Finally block below.
        Execute("UPDATE user_rights SET urc_add = false, urc_delete = false WHERE us_code = 'ADMIN'")
        Try
            _page.Open("DiscountVoucher.aspx")
            Assert.True(_page.Disabled("btsave"))
            _page.Open(link)
            Assert.True(_page.Disabled("dltbtn"))
            _page.Click("btndelete", "hdnreason", "no rights")
            ' A delete click without rights must leave irc_cancel as an empty string.
            Assert.Equal("", Execute("SELECT irc_cancel FROM ip_receipt WHERE irc_slno = @p0::integer", _page.Value("hdnircslno")))
        Finally
            Execute("UPDATE user_rights SET urc_add = true, urc_delete = true WHERE us_code = 'ADMIN'")
        End Try
    End Sub

    <Fact>
    Public Sub WarnsOnTheBillsItCannotTake()
        ' Each seed bill from 000103 to 000108 trips a different check, and 999999 is a number
        ' with no bill.
        Assert.Contains("ShowError('Warning','Bill not found')", LookUp("999999"))
        Assert.Contains("ShowError('Warning','Bill Already Paid')", LookUp("000103"))
        Assert.Contains("ShowError('Warning','No balance found against bill')", LookUp("000104"))
        Assert.Contains("ShowError('Warning','Bill is already taken for editing by Billing Clerk Machine : WARD-3-PC');", LookUp("000105"))
        Assert.Contains("ShowError('Warning','Bill modification found');", LookUp("000106"))
        Assert.Contains("ShowError('Warning', 'Bill is blocked for transactions by accounts');", LookUp("000107"))
        ' After the blocked-bill warning txtbill stays disabled, so the page is reopened before
        ' the next lookup.
        Assert.True(_page.Disabled("txtbill"))
        _page.Open("DiscountVoucher.aspx")
        Assert.Contains("ShowError('Warning','Patient already having a due of Rs. 1000.00  ');", LookUp("000108"))
        ' Bill 101 is found in LooksUpABill, but with txtdates cleared the same lookup reports it
        ' as not found.
        Assert.Contains("ShowError('Warning','Bill not found')", _page.Click("billtxtBTN", "txtbill", "101", "txtdates", ""))
    End Sub

    <Fact>
    Public Sub RefusesDiscountsThatDoNotFitTheBalance()
        ' Each Save adds a new bill with a 500 balance. 600 exceeds it, and both "0" and "" count
        ' as no discount.
        Assert.Contains("ShowError('Warning','Discount amount should not be greater than Balance amount')", Save(500, "600"))
        Assert.Contains("ShowError('Warning','Enter Discount')", Save(500, "0"))
        Assert.Contains("ShowError('Warning','Enter Discount')", Save(500, ""))
        ' A refused save leaves txtbill enabled, unlike the successful save in
        ' SavesAVoucherAndOpensItFromItsLink.
        Assert.False(_page.Disabled("txtbill"))
    End Sub

    <Fact>
    Public Sub RefusesToDeleteAPostedVoucher()
        ' Rows(0) needs at least one seeded receipt with irc_posted = 'Y', and the first one is
        ' used.
        Dim posted As DataRow = DataAccess.GetTable("SELECT irc_slno, dmc_slno, ir_no FROM ip_receipt WHERE irc_posted = 'Y'").Rows(0)
        _page.Open(Link(posted(0), posted(1), posted(2)))
        _page.Click("btndelete", "hdnreason", "posted")
        Assert.Contains("Cannot delete this bill.FA posting had done", _page.Html)
        Assert.Equal("", Execute("SELECT irc_cancel FROM ip_receipt WHERE irc_slno = @p0", posted(0)))
    End Sub

End Class
