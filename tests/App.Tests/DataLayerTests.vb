''' <summary>The rules of the business and data classes, against the real database.</summary>
Public Class DataLayerTests

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so this field and the constructor's
    ''' Database.Load run once per test.
    ''' </summary>
    Private ReadOnly _ip As New IPAdmissionBLL()

    Public Sub New()
        Database.Load()
    End Sub

    ''' <summary>
    ''' IRD_DATE is formatted exactly as savediscount parses it. The empty texts check that blanks
    ''' are stored as NULL rather than failing the parse.
    ''' </summary>
    Private Function Voucher(ByVal billSerial As String, ByVal discount As String) As DiscountVoucherDto
        Return New DiscountVoucherDto With {
            .DMC_TYPE = "C", .IRN_DISCOUNT = discount, .DA_CODE = "MD", .DC_CODE = "STAFF", .IRN_AMOUNT = "0.00", .IRN_TOTAL = "5000.00",
            .IRD_DATE = Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt"), .IRD_CHQDATE = "", .IRN_SALETAXCOLL = "", .PT_NO = "P0001",
            .IRC_CANCEL = "", .CN_CODE = "IPC1", .DMC_SLNO = billSerial, .IPC_MHCODE = "MH01", .US_CODE = "ADMIN"}
    End Function

    <Fact>
    Public Sub BillIsFoundByNumberTypeAndFinancialYear()
        ' The day before this financial year's start falls in the previous year, so the bill added
        ' with it lies outside this year's window.
        Dim lastYear As Date = SettingsBLL.FinancialYearStart(Date.Today).AddDays(-1)
        AddBill("000900", 700, lastYear)
        Assert.Equal("P0001", _ip.getbillno("000101", Date.Today, "C").Rows(0)("pt_no"))
        Assert.Equal(0, _ip.getbillno("000101", Date.Today, "R").Rows.Count)
        ' Bill 000900 exists only last year, so a search by today's date finds nothing, while
        ' billpaid with lastYear finds its 700.
        Assert.Equal(0, _ip.getbillno("000900", Date.Today, "C").Rows.Count)
        Assert.Equal(700D, CDec(_ip.billpaid("000900", lastYear, "C").Rows(0)("dmn_netamt")))
    End Sub

    <Fact>
    Public Sub FinancialYearRunsFromAprilToMarch()
        Dim settings As New SettingsBLL()
        ' 31 Mar 2026 is before April, so its year starts in 2025. 1 Apr 2026 starts 2026-2027.
        Assert.Equal("2025-2026", settings.GetFinancialYear(#3/31/2026#))
        Assert.Equal("2026-2027", settings.GetFinancialYear(#4/1/2026#))
    End Sub

    <Fact>
    Public Sub SavingTakesTheCounterNumberAndLiveDiscountsAreSummed()
        Dim bill As String = AddBill("000901", 5000)
        Dim expected As String = _ip.getreceipt("N", "IPC1")
        ' getreceipt only reads the counter, so peeking twice gives the same number.
        Assert.Equal(expected, _ip.getreceipt("N", "IPC1"))
        Dim first As DiscountVoucherDto = Voucher(bill, "1,200.50")
        ' The DTO's own properties are passed ByRef. VB copies them back after the call, which is
        ' how first.IR_NO and first.IRC_SLNO get filled.
        Assert.True(_ip.savediscount(first, first.IRC_SLNO, first.IR_NO))
        Assert.Equal(expected, first.IR_NO)
        Assert.NotEqual(expected, _ip.getreceipt("N", "IPC1"))
        Dim second As DiscountVoucherDto = Voucher(bill, "300")
        Assert.True(_ip.savediscount(second, second.IRC_SLNO, second.IR_NO))
        Assert.Equal(_ip.getirno(first.IRC_SLNO).Rows(0)("ir_no"), first.IR_NO)
        ' 1200.50 + 300 = 1500.50 across the two live vouchers of the bill.
        Assert.Equal(1500.5D, CDec(_ip.getdiscount(bill).Rows(0)("IRN_DISCOUNT")))

        Dim log As New ApplogDto With {.APC_MODULE = "IP", .APD_DATE = "SYSDATE", .APD_DOCDATE = Date.Today.ToString(), .APC_ACTION = "C", .APC_REASON = "wrong bill"}
        ' Cancelling the second voucher leaves only the first in the sum: 1500.50 − 300 = 1200.50.
        Assert.True(_ip.deletedis(log, second.IRC_SLNO, bill))
        Assert.Equal("C", _ip.getirno(second.IRC_SLNO).Rows(0)("irc_cancel"))
        Assert.Equal(1200.5D, CDec(_ip.getdiscount(bill).Rows(0)("IRN_DISCOUNT")))
        ' "SYSDATE" means the log row's time is the database's localtimestamp, so it falls within
        ' the last hour.
        Assert.Equal(1L, Execute("SELECT count(*) FROM app_log WHERE apc_reason = 'wrong bill' AND apd_date > localtimestamp - interval '1 hour'"))
        ' A second cancel finds no live voucher, so it returns False and writes no second log row.
        Assert.False(_ip.deletedis(log, second.IRC_SLNO, bill))
        Assert.Equal(1L, Execute("SELECT count(*) FROM app_log WHERE apc_reason = 'wrong bill'"))
    End Sub

    <Fact>
    Public Sub SaveFailsWithoutTakingANumber()
        Dim expected As String = _ip.getreceipt("N", "IPC1")
        Dim bad As DiscountVoucherDto = Voucher("999999", "10")
        ' The save is expected to fail for this bill serial. The unchanged peek shows that the
        ' counter increment was rolled back with it.
        Assert.False(_ip.savediscount(bad, bad.IRC_SLNO, bad.IR_NO))
        Assert.Equal(expected, _ip.getreceipt("N", "IPC1"))
    End Sub

    <Fact>
    Public Sub PostingBlockDueAndRightsAnswers()
        Dim posted As String = Execute("SELECT irc_slno FROM ip_receipt WHERE irc_posted = 'Y'").ToString()
        Assert.Equal("1", _ip.CheckPostingOfIP(posted))
        Assert.Equal("0", _ip.CheckPostingOfIP(Execute("SELECT irc_slno FROM ip_receipt WHERE irc_posted = 'N' LIMIT 1").ToString()))

        Dim receipts As New ReceiptEntryBLL()
        Assert.Equal("Bill is blocked for transactions by accounts", receipts.CheckTransactionBlock("7"))
        Assert.Equal("null", receipts.CheckTransactionBlock("1"))

        ' The expected values depend on the rows Database.Load puts in place. A due of zero must
        ' come back as "0", not "0.00".
        Assert.Equal("1000.00", _ip.getdueamt("P0005", "MH01"))
        Assert.Equal("0", _ip.getdueamt("P0003", "MH01"))

        Dim users As New UserProfileDAL()
        Dim admin As UserRightsDto = users.GetUserRightsByUniqueid("ADMIN", "IP", "DISCOUNTVOUCHER", "MH01")
        Assert.True(admin.Add And admin.Edit And admin.Delete)
        Dim clerk As UserRightsDto = users.GetUserRightsByUniqueid("CLERK", "IP", "DISCOUNTVOUCHER", "MH01")
        Assert.False(clerk.Add Or clerk.Edit Or clerk.Delete)
    End Sub

    <Fact>
    Public Sub ConvertToDateKeepsTheDateWhenTheTextDoesNotParse()
        Dim genFun As New GenFunction()
        Dim day As Date = #1/2/2026#
        ' "31/02/2026" is not a real date, so TryParseExact fails and day keeps 2 Jan. The next
        ' call parses and replaces it.
        genFun.ConvertToDate("31/02/2026", day, "dd/MM/yyyy")
        Assert.Equal(#1/2/2026#, day)
        genFun.ConvertToDate("15/03/2026", day, "dd/MM/yyyy")
        Assert.Equal(#3/15/2026#, day)
    End Sub

End Class
