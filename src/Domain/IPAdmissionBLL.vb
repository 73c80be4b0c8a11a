Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>In-patient bills and their discount vouchers (IP receipts).</summary>
    Public Class IPAdmissionBLL

        Private Const BillWhere As String =
            " FROM ip_bill b JOIN patient p ON p.pt_no = b.pt_no WHERE b.dm_no = @p0 AND b.dmc_cacr = @p1 AND b.dmd_date >= @p2 AND b.dmd_date < @p3"

        ''' <summary>
        ''' Pads the number to at least six digits after the prefix: prefix "IP" and 42 give
        ''' "IP000042", while 1234567 keeps all seven digits.
        ''' </summary>
        Private Shared Function ReceiptNumber(ByVal prefix As String, ByVal number As Integer) As String
            Return prefix & number.ToString("000000")
        End Function

        ''' <summary>
        ''' The next receipt number of the counter. The type N gives the number the next voucher will
        ''' take, without taking it.
        ''' </summary>
        Public Function getreceipt(ByVal type As String, ByVal counter As String) As String
            ' This only reads the counter. The value is last number + 1, so repeated calls give
            ' the same answer until a save increments the counter. savediscount takes its number
            ' afresh, so this is the number it will get only if no other save comes first. Rows(0)
            ' throws when the counter code has no row.
            Dim table As DataTable = SqlDataLayer.DataAccess.GetTable("SELECT cnc_prefix, cnn_lastno FROM counter WHERE cn_code = @p0", counter)
            Return ReceiptNumber(table.Rows(0)("cnc_prefix").ToString(), CInt(table.Rows(0)("cnn_lastno")) + 1)
        End Function

        ''' <summary>The database's current date and time.</summary>
        Public Function getdates(ByVal hospital As String) As Date
            ' The time comes from the database server, not the web server, so it matches
            ' localtimestamp defaults written elsewhere. The hospital argument is not used in the
            ' query.
            Return CDate(SqlDataLayer.DataAccess.GetValue("SELECT localtimestamp"))
        End Function

        Public Function getconauth() As DataTable
            Return SqlDataLayer.DataAccess.GetTable("SELECT da_code, dac_desc FROM discount_authority ORDER BY dac_desc")
        End Function

        Public Function getconcategory() As DataTable
            Return SqlDataLayer.DataAccess.GetTable("SELECT dc_code, dcc_desc FROM discount_category ORDER BY dcc_desc")
        End Function

        ''' <summary>
        ''' Builds the financial-year window for the given day and runs the shared bill query. For
        ''' 15 Feb 2026 the window starts on 1 Apr 2025 and ends just before 1 Apr 2026.
        ''' </summary>
        Private Function Bill(ByVal columns As String, ByVal billNo As String, ByVal day As Date, ByVal type As String) As DataTable
            Dim start As Date = SettingsBLL.FinancialYearStart(day)
            ' The columns text is concatenated into the SQL, so only the fixed column lists of
            ' this class should reach it. The bill values travel as @p0 to @p3.
            Return SqlDataLayer.DataAccess.GetTable("SELECT " & columns & BillWhere, billNo, type, start, start.AddYears(1))
        End Function

        ''' <summary>The bill with that number and type (C cash, R credit) in the financial year that holds the date.</summary>
        Public Function getbillno(ByVal billNo As String, ByVal day As Date, ByVal type As String) As DataTable
            Return Bill("b.dmc_slno, b.ip_no, b.pt_no, p.sac_alias, p.ptc_ptname, b.dmn_netamt, b.dmn_finalptpayable, b.dmn_credit", billNo, day, type)
        End Function

        ''' <summary>What has been paid on the bill that getbillno finds, and whether it is closed.</summary>
        Public Function billpaid(ByVal billNo As String, ByVal day As Date, ByVal type As String) As DataTable
            Return Bill("b.dmn_netamt, b.dmn_recvd, b.salestaxchcoll, b.dmc_close", billNo, day, type)
        End Function

        ''' <summary>
        ''' The serial arrives as a string, and the ::integer cast makes PostgreSQL compare it as a
        ''' number. Text that is not a number makes the query throw.
        ''' </summary>
        Public Function getbillnumber(ByVal billSerial As String) As DataTable
            Return SqlDataLayer.DataAccess.GetTable(
                "SELECT dmn_finalptpayable, advch, dmn_recvd, dmn_credit FROM ip_bill WHERE dmc_slno = @p0::integer", billSerial)
        End Function

        ''' <summary>One row: the bill's live (not cancelled) discounts and what was collected on it.</summary>
        Public Function getdiscount(ByVal billSerial As String) As DataTable
            ' SUM over no matching rows still returns one row, holding NULLs. The unquoted alias
            ' comes back as lower-case irn_discount, while "collectedAmt" keeps its case because
            ' it is quoted.
            Return SqlDataLayer.DataAccess.GetTable(
                "SELECT SUM(irn_discount) AS irn_discount, SUM(irn_collected) AS ""collectedAmt"" FROM ip_receipt " &
                "WHERE dmc_slno = @p0::integer AND irc_cancel <> 'C'", billSerial)
        End Function

        ''' <summary>What the patient still owes on closed bills of the hospital, "0" when nothing.</summary>
        Public Function getdueamt(ByVal patient As String, ByVal hospital As String) As String
            ' Only bills with payable above received are summed, so an overpaid bill does not
            ' offset another. Payable 1500 with 500 received gives 1000. COALESCE turns "no such
            ' bills" into 0.
            Dim due As Decimal = CDec(SqlDataLayer.DataAccess.GetValue(
                "SELECT COALESCE(SUM(dmn_finalptpayable - dmn_recvd), 0) FROM ip_bill " &
                "WHERE pt_no = @p0 AND mh_code = @p1 AND dmc_close = 'Y' AND dmn_finalptpayable > dmn_recvd", patient, hospital))
            ' Zero gives "0" rather than "0.00". Other sums keep two decimals with the current
            ' culture's separator, so 1000 gives "1000.00".
            Return If(due = 0, "0", due.ToString("0.00"))
        End Function

        ''' <summary>The stored voucher with its bill and patient.</summary>
        Public Function getirno(ByVal voucherSerial As String) As DataTable
            ' The inner joins drop a voucher whose bill or patient row is missing. Then the table
            ' is empty, so callers must check Rows.Count before reading Rows(0).
            Return SqlDataLayer.DataAccess.GetTable(
                "SELECT r.ir_no, b.dm_no, r.pt_no, p.sac_alias AS sacalias, p.ptc_ptname, r.irn_total, r.irn_discount, b.dmc_cacr, " &
                "r.ird_date, b.dmd_date, r.da_code, r.dc_code, r.irc_close, r.irc_desc, r.irc_cancel " &
                "FROM ip_receipt r JOIN ip_bill b ON b.dmc_slno = r.dmc_slno JOIN patient p ON p.pt_no = r.pt_no WHERE r.irc_slno = @p0::integer",
                voucherSerial)
        End Function

        ''' <summary>
        ''' An empty or Nothing amount returns Nothing, which Command sends as DBNull.
        ''' NumberStyles.Number accepts a sign, group separators and decimals, so "1,200.50" becomes
        ''' 1200.50. Other text throws FormatException.
        ''' </summary>
        Private Shared Function Amount(ByVal text As String) As Object
            If String.IsNullOrEmpty(text) Then Return Nothing
            Return Decimal.Parse(text, NumberStyles.Number)
        End Function

        ''' <summary>
        ''' An empty date gives NULL. Anything else must match "dd/MM/yyyy" exactly, or ParseExact
        ''' throws.
        ''' </summary>
        Private Shared Function Day(ByVal text As String) As Object
            If String.IsNullOrEmpty(text) Then Return Nothing
            Return Date.ParseExact(text, "dd/MM/yyyy", CultureInfo.CurrentCulture)
        End Function

        ''' <summary>
        ''' Stores the voucher under the counter's next receipt number. Gives the voucher's serial and
        ''' receipt number back in IRC_SLNO and IR_NO; True when stored.
        ''' </summary>
        Public Function savediscount(ByVal dto As Core.DiscountVoucherDto, ByRef IRC_SLNO As String, ByRef IR_NO As String) As Boolean
            ' Any exception below, including a missing counter row, a bad date or amount, or a
            ' failing insert, lands in the Catch. There the transaction is disposed uncommitted,
            ' so the counter increment is rolled back and the ByRef outputs keep their values.
            Try
                Using connection As NpgsqlConnection = SqlDataLayer.DataAccess.Open()
                    Using transaction As NpgsqlTransaction = connection.BeginTransaction()
                        Dim number As String
                        ' One statement increments the counter and reads the new value. The UPDATE
                        ' holds the counter row locked until commit, so two concurrent saves on
                        ' the same counter cannot take the same number.
                        Using reader As NpgsqlDataReader = SqlDataLayer.DataAccess.Command(connection,
                            "UPDATE counter SET cnn_lastno = cnn_lastno + 1 WHERE cn_code = @p0 RETURNING cnc_prefix, cnn_lastno", dto.CN_CODE).ExecuteReader()
                            ' With no counter row, Read returns False and GetString throws. This
                            ' happens before anything is inserted.
                            reader.Read()
                            number = ReceiptNumber(reader.GetString(0), reader.GetInt32(1))
                        End Using
                        ' The 42 values bind to @p0 to @p41 by position, in the order of the
                        ' column list. A column added to the list needs its placeholder and its
                        ' value added at the same position.
                        Dim serial As Object = SqlDataLayer.DataAccess.Command(connection,
                            "INSERT INTO ip_receipt (ir_no, ird_date, dmc_slno, dmc_type, pt_no, da_code, dc_code, irn_discount, irn_amount, irn_cheque, " &
                            "irc_chqno, ird_chqdate, irc_accno, irc_bank, irn_card, irc_cardno, irc_cardname, irn_balance, irn_refcheq, irc_refchqno, " &
                            "ird_refchqdt, irc_refaccno, irc_refbank, irn_collected, irn_outstand, irc_cancel, irc_desc, irn_adjpaid, irn_adjrecv, us_code, " &
                            "irc_patient, irn_total, cn_code, ipc_ent, irc_close, irc_finyear, irn_saletax, irn_cess, irn_saletaxcoll, irn_cesscoll, irn_neft, ipc_mhcode) " &
                            "VALUES (@p0, @p1, @p2::integer, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, " &
                            "@p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p31, @p32, @p33, @p34, @p35, @p36, @p37, @p38, @p39, @p40, @p41) RETURNING irc_slno",
                            number, Date.ParseExact(dto.IRD_DATE, "dd/MM/yyyy hh:mm:ss tt", CultureInfo.CurrentCulture), dto.DMC_SLNO, dto.DMC_TYPE, dto.PT_NO,
                            dto.DA_CODE, dto.DC_CODE, Amount(dto.IRN_DISCOUNT), Amount(dto.IRN_AMOUNT), Amount(dto.IRN_CHEQUE),
                            dto.IRC_CHQNO, Day(dto.IRD_CHQDATE), dto.IRC_ACCNO, dto.IRC_BANK, Amount(dto.IRN_CARD), dto.IRC_CARDNO, dto.IRC_CARDNAME,
                            Amount(dto.IRN_BALANCE), Amount(dto.IRN_REFCHEQ), dto.IRC_REFCHQNO,
                            Day(dto.IRD_REFCHQDT), dto.IRC_REFACCNO, dto.IRC_REFBANK, Amount(dto.IRN_COLLECTED), Amount(dto.IRN_OUTSTAND),
                            dto.IRC_CANCEL, dto.IRC_DESC, Amount(dto.IRN_ADJPAID), Amount(dto.IRN_ADJRECV), dto.US_CODE,
                            dto.IRC_PATIENT, Amount(dto.IRN_TOTAL), dto.CN_CODE, dto.IPC_ENT, dto.IRC_CLOSE, dto.IRC_FINYEAR,
                            Amount(dto.IRN_SALETAX), Amount(dto.IRN_CESS), Amount(dto.IRN_SALETAXCOLL), Amount(dto.IRN_CESSCOLL), Amount(dto.IRN_NEFT),
                            dto.IPC_MHCODE).ExecuteScalar()
                        ' Nothing is stored or numbered until this commit. The outputs are set
                        ' only after it succeeds.
                        transaction.Commit()
                        IRC_SLNO = serial.ToString()
                        IR_NO = number
                        Return True
                    End Using
                End Using
            Catch ex As Exception
                ' The failure is written to App_Data/ErrorLog.txt with the voucher's user code,
                ' and the caller receives False instead of the exception.
                Dim genFun As New Core.GenFunction()
                genFun.AddToLogFile("Method : savediscount , Exception: " & ex.Message, ex, dto.US_CODE, "DISCOUNTVOUCHER")
                Return False
            End Try
        End Function

        ''' <summary>The hospital's saved discount vouchers, newest first, with their bills and patients.</summary>
        Public Function getdiscountvouchers(ByVal hospital As String) As DataTable
            ' The inner joins hide vouchers whose bill or patient row is missing. Zero-discount
            ' receipts are left out, and the serial breaks ties between vouchers that share a
            ' date.
            Return SqlDataLayer.DataAccess.GetTable(
                "SELECT r.irc_slno, r.dmc_slno, r.ir_no, r.ird_date, b.dm_no, r.pt_no, p.ptc_ptname, r.irn_discount, r.irc_cancel " &
                "FROM ip_receipt r JOIN ip_bill b ON b.dmc_slno = r.dmc_slno JOIN patient p ON p.pt_no = r.pt_no " &
                "WHERE r.ipc_mhcode = @p0 AND r.irn_discount <> 0 ORDER BY r.ird_date DESC, r.irc_slno DESC", hospital)
        End Function

        ''' <summary>"1" once the voucher is posted to accounts, else "0".</summary>
        Public Function CheckPostingOfIP(ByVal voucherSerial As String) As String
            ' With no voucher row, ExecuteScalar returns Nothing, and a NULL comes back as DBNull.
            ' Both convert to "", so both give "0".
            Dim posted As Object = SqlDataLayer.DataAccess.GetValue("SELECT irc_posted FROM ip_receipt WHERE irc_slno = @p0::integer", voucherSerial)
            Return If(Convert.ToString(posted) = "Y", "1", "0")
        End Function

        ''' <summary>Cancels the voucher of the bill and writes the app-log row, in one transaction; True when cancelled.</summary>
        Public Function deletedis(ByVal applog As Core.ApplogDto, ByVal voucherSerial As String, ByVal billSerial As String) As Boolean
            Using connection As NpgsqlConnection = SqlDataLayer.DataAccess.Open()
                Using transaction As NpgsqlTransaction = connection.BeginTransaction()
                    ' The update must hit exactly one live voucher of that bill. If the voucher is
                    ' already cancelled, belongs to another bill or does not exist, no row changes
                    ' and False is returned.
                    If SqlDataLayer.DataAccess.Command(connection,
                        "UPDATE ip_receipt SET irc_cancel = 'C' WHERE irc_slno = @p0::integer AND dmc_slno = @p1::integer AND irc_cancel <> 'C'",
                        voucherSerial, billSerial).ExecuteNonQuery() <> 1 Then
                        ' Returning here disposes the transaction without a commit, so no app-log
                        ' row is written for a cancel that did not happen.
                        Return False
                    End If
                    ' The log insert shares the transaction with the cancel, so both are stored or
                    ' neither is. A Date.Parse failure here propagates as an exception and leaves
                    ' the cancel uncommitted.
                    SqlDataLayer.DataAccess.Command(connection,
                        "INSERT INTO app_log (apc_module, apd_date, apc_docno, apd_docdate, apc_type, apc_before, apc_after, apc_action, pt_no, us_code, " &
                        "apc_reason, created_us_code, apc_mhcode) VALUES (@p0, COALESCE(@p1::timestamp, localtimestamp), @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12)",
                        applog.APC_MODULE, If(applog.APD_DATE = "SYSDATE", Nothing, CObj(Date.Parse(applog.APD_DATE))), applog.APC_DOCNO,
                        Date.Parse(applog.APD_DOCDATE), applog.APC_TYPE, applog.APC_BEFORE, applog.APC_AFTER, applog.APC_ACTION, applog.PT_NO,
                        applog.US_CODE, applog.APC_REASON, applog.CREATED_US_CODE, applog.apc_mhcode).ExecuteNonQuery()
                    transaction.Commit()
                    Return True
                End Using
            End Using
        End Function

    End Class

End Namespace
