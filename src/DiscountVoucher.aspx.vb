Imports Cylaza.Mediware.CAS
Imports Cylaza.Mediware.CAS.Core
Imports System.Web
Imports System.Security.Cryptography
Imports System.Text
Imports ASP
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.IO
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail
Imports System.Xml
Imports System.Math
Imports Cylaza.Mediware.CAS.SqlDataLayer
Imports Cylaza.Mediware.CAS.Domain

Partial Public Class IP_DiscountVoucher
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shared business-layer instance used across the page for receipt numbers, bill lookups,
    ''' discount saving, deletion checks and the amounts the balance is built from.
    ''' </summary>
    Dim IPAdmission As New IPAdmissionBLL
    Dim _genFun As New GenFunction
    Dim dt As DataTable
    Dim ipno As String = ""
    Dim bal As String = ""
    Dim _SettingsBLL As New SettingsBLL()
    Dim _HospSettingDto As New HospitalSettingsDto
    ''' <summary>
    ''' Number of decimal places for every FormatNumber call. A new page instance is created per
    ''' request, so this is set again in both Page_Load branches and in billtxtBTN_Click. Event
    ''' handlers run after Page_Load, so they always see it set.
    ''' </summary>
    Dim decimalCount As Decimal


    ''' <summary>
    ''' On the first request this fills the receipt number, the dates and both dropdowns. A dmcslno
    ''' query key loads a bill through loaddata, and the pair ircslno plus dmslno shows an existing
    ''' voucher read-only. Postbacks only reload the decimal count. EditDelRights runs last on every
    ''' request, so its button states override earlier ones.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim billno As DataTable
        Dim finalstr As String

        If Not IsPostBack Then
            If Session("UserCode").ToString <> "" Then
                ' Hidden1 carries the user code into savebill, where it becomes the voucher's
                ' US_CODE.
                Hidden1.Value = Session("UserCode").ToString
            End If

            Dim _HospDto As New HospitalDto
            Dim _hospBLL As New Domain.HospitalBLL
            Dim _criteria As New Criteria

            ' Takes the first hospital row returned for an empty Criteria. Only its
            ' HospitalDecimal value is used here.
            _HospDto = _hospBLL.Retrieve(_criteria)(0)
            decimalCount = Convert.ToDecimal(_HospDto.HospitalDecimal)
            ' Copies the decimal count into a hidden field so the browser side gets the same
            ' precision as the server.
            hidDecimalCount.Value = decimalCount

            Dim dt_con As DataTable
            txtreceipt.Text = IPAdmission.getreceipt("N", Session("IpCounter"))
            ' txtdate is for display. txtdates keeps the same date as dd/MM/yyyy text, and
            ' loaddata, billtxtBTN_Click and deletereceipt later parse it back with that exact
            ' format.
            txtdate.Text = Convert.ToDateTime(IPAdmission.getdates(Session("HoCode"))).Date.ToString("dd/MM/yyyy")
            txtdates.Value = Convert.ToDateTime(IPAdmission.getdates(Session("HoCode"))).Date.ToString("dd/MM/yyyy")
            dt_con = IPAdmission.getconauth()

            If dt_con.Rows.Count > 0 Then

                cmbconauth.DataSource = dt_con
                cmbconauth.DataTextField = "DAC_DESC"
                cmbconauth.DataValueField = "DA_CODE"
                cmbconauth.DataBind()
                ' The "--Select--" placeholder with value "0" is inserted after binding, so it
                ' sits at index 0. cleardata and the bill-not-found branch reset the dropdown by
                ' selecting index 0.
                cmbconauth.Items.Insert(0, New ListItem("--Select--", "0"))

            End If

            Dim dt_concategory As DataTable
            dt_concategory = IPAdmission.getconcategory()

            If dt_concategory.Rows.Count > 0 Then

                cmbconcategory.DataSource = dt_concategory
                cmbconcategory.DataTextField = "DCC_DESC"
                cmbconcategory.DataValueField = "DC_CODE"
                cmbconcategory.DataBind()
                cmbconcategory.Items.Insert(0, New ListItem("--Select--", "0"))
            End If

            If Request("dmcslno") <> "" Then
                loaddata()
            End If

            ' Print starts disabled. Only an existing voucher that is not cancelled turns it back
            ' on below.
            _genFun.RunScript(Me, "$('#btnPrint').attr('disabled', 'disabled');", True)

            ' Both query keys must be non-empty to enter view mode for an existing voucher.
            If Request("ircslno") <> "" And Request("dmslno") <> "" Then
                Dim irdt As DataTable
                irdt = IPAdmission.getirno(Request("ircslno").ToString)
                If irdt.Rows.Count > 0 Then
                    Dim dt1 As DataTable
                    dt1 = IPAdmission.getbillnumber(Request("dmslno").ToString)
                    hdndmcslno.Value = Request("dmslno").ToString.Trim
                    hdnircslno.Value = Request("ircslno").ToString.Trim
                    hdnirno.Value = irdt.Rows(0).Item("ir_no").ToString
                    txtreceipt.Text = Request("rctno").Trim
                    txtbill.Value = irdt.Rows(0).Item("DM_NO").ToString
                    Dim amt As String
                    ' Patient payable plus ADVCH, rounded to 2 places. For example, 1200.456 + 50
                    ' becomes 1250.46, and FormatNumber with 2 decimals then shows "1,250.46".
                    amt = Math.Round(Convert.ToDouble(dt1.Rows(0).Item("DMN_finalPTPAYABLE")) + Convert.ToDouble(dt1.Rows(0).Item("ADVCH")), 2).ToString("0.00")
                    txtpatpay.Text = FormatNumber(amt, Convert.ToInt32(decimalCount))
                    ' Balance is the rounded payable plus the rounded ADVCH minus the rounded
                    ' received amount. For example, 1200.46 + 50 − 1000 = 250.46. The Decimal
                    ' result is stored as text in finalstr before it is formatted.
                    finalstr = (Decimal.Add(Math.Round(Convert.ToDecimal(dt1.Rows(0).Item("DMN_finalPTPAYABLE").ToString), 2), Math.Round(Convert.ToDecimal(dt1.Rows(0).Item("ADVCH").ToString), 2)) - Math.Round(Convert.ToDecimal(dt1.Rows(0).Item("DMN_RECVD").ToString), 2))
                    txtbalance.Text = FormatNumber(finalstr, Convert.ToInt32(decimalCount))
                    txtcreditamt.Text = FormatNumber(dt1.Rows(0).Item("DMN_CREDIT"), Convert.ToInt32(decimalCount))
                    txtpatno.Text = irdt.Rows(0).Item("pt_no").ToString
                    txtsur.Text = irdt.Rows(0).Item("sacalias").ToString
                    txtname.Text = StrConv(irdt.Rows(0).Item("ptc_ptname").ToString, VbStrConv.ProperCase)
                    ' Unlike the other amounts, the bill total is only rounded to 2 places and is
                    ' not passed through FormatNumber, so it shows no thousands separators.
                    txtbillamt.Text = Math.Round(Convert.ToDecimal(irdt.Rows(0).Item("IRN_TOTAL").ToString), 2)

                    txtconcession.Text = FormatNumber(irdt.Rows(0).Item("IRN_DISCOUNT"), Convert.ToInt32(decimalCount))


                    ' The cash/credit type from the voucher row drives dptlist. deletereceipt
                    ' later reads "C" and "R" from this selection.
                    dptlist.SelectedValue = irdt.Rows(0).Item("DMC_CACR").ToString
                    txtdate.Text = Convert.ToDateTime(irdt.Rows(0).Item("IRD_DATE").ToString).Date.ToString("dd/MM/yyyy")
                    ' txtdate shows the voucher date, while txtdates holds the bill date from
                    ' DMD_DATE.
                    txtdates.Value = Convert.ToDateTime(irdt.Rows(0).Item("DMD_DATE").ToString).Date.ToString("dd/MM/yyyy")
                    Dim date1 As Date
                    _genFun.ConvertToDate(irdt.Rows(0).Item("IRD_DATE"), date1, "dd/MM/yyyy")
                    cmbconauth.SelectedValue = irdt.Rows(0).Item("DA_CODE").ToString
                    cmbconcategory.SelectedValue = irdt.Rows(0).Item("DC_CODE").ToString

                    ' A close flag of "Y" ticks the checkbox. Any other value, including empty,
                    ' leaves it unticked.
                    If irdt.Rows(0).Item("IRC_CLOSE").ToString = "Y" Then
                        checkbill.Checked = True
                    Else
                        checkbill.Checked = False
                    End If

                    Dim dates As String = dptlist.SelectedValue

                    billno = IPAdmission.getbillno(txtbill.Value, date1, dates)
                    txtremarks.InnerText = irdt.Rows(0).Item("IRC_DESC").ToString
                    ' Delete and New are shown only in view mode. Whether Delete is actually
                    ' usable is decided by EditDelRights at the end of Page_Load.
                    dltbtn.Style("display") = "inline-block"
                    btnnew.Style("display") = "inline-block"
                    ' A cancel flag of "C" shows the cancelled label and keeps Print disabled. Any
                    ' other value enables Print.
                    If irdt.Rows(0).Item("IRC_CANCEL").ToString = "C" Then
                        cancelLBL.Style.Add("display", "block")
                        _genFun.RunScript(Me, "$('#btnPrint').attr('disabled', 'disabled');", True)
                    Else
                        _genFun.RunScript(Me, "$('#btnPrint').removeAttr('disabled');", True)
                    End If
                    ' Locks the fields so an existing voucher cannot be re-entered. EditDelRights,
                    ' which runs afterwards, may still re-enable btsave when the user has Edit
                    ' rights.
                    disablecontrols()
                End If
            End If

        Else


            ' On postback, control values come back from view state, but page fields do not, so
            ' the decimal count has to be fetched again.
            Dim _HospDto As New HospitalDto
            Dim _hospBLL As New Domain.HospitalBLL
            Dim _criteria As New Criteria

            _HospDto = _hospBLL.Retrieve(_criteria)(0)
            decimalCount = Convert.ToDecimal(_HospDto.HospitalDecimal)
            hidDecimalCount.Value = decimalCount
        End If
        EditDelRights()
    End Sub

    ''' <summary>
    ''' Resolves the dmcslno query key to bill number, bill date and cash/credit type through
    ''' GetSearchData. It then looks up patient and amount details with getbillno. If the search
    ''' returns no row, getbillno still runs using whatever txtbill and txtdates already hold.
    ''' </summary>
    Public Sub loaddata()
        Dim fdate As Date
        Dim dates As String = dptlist.SelectedValue
        Dim dcs As String = Request("dmcslno")
        If dcs <> "" Then
            Dim dt1 As DataTable
            dt1 = New IpDischargeBillBLL().GetSearchData(dcs)
            If dt1.Rows.Count > 0 Then
                txtbill.Value = dt1.Rows(0).Item("dm_no").ToString
                txtdates.Value = Convert.ToDateTime(dt1.Rows(0).Item("dmd_date")).ToString("dd/MM/yyyy")
                dptlist.SelectedValue = dt1.Rows(0).Item("dmc_cacr").ToString
                dates = dptlist.SelectedValue
            End If
            ' Parses the dd/MM/yyyy text in txtdates into fdate for the getbillno lookup.
            _genFun.ConvertToDate(txtdates.Value, fdate, "dd/MM/yyyy")
            Dim dt2 As DataTable
            dt2 = IPAdmission.getbillno(txtbill.Value, fdate, dates)
            If dt2.Rows.Count > 0 Then
                txtpatno.Text = dt2.Rows(0).Item("pt_no").ToString
                txtsur.Text = dt2.Rows(0).Item("SAC_ALIAS").ToString
                txtname.Text = StrConv(dt2.Rows(0).Item("ptc_ptname").ToString, VbStrConv.ProperCase)
                ' The fifth FormatNumber argument, TriState.False, turns off digit grouping. For
                ' example, 12345.5 with 2 decimals shows as "12345.50" rather than "12,345.50".
                txtbillamt.Text = FormatNumber(dt2.Rows(0).Item("DMN_NETAMT"), Convert.ToInt32(decimalCount), , , TriState.False)

                txtpatpay.Text = FormatNumber(dt2.Rows(0).Item("DMN_finalPTPAYABLE"), Convert.ToInt32(decimalCount), , , TriState.False)
                txtcreditamt.Text = FormatNumber(dt2.Rows(0).Item("DMN_CREDIT"), Convert.ToInt32(decimalCount), , , TriState.False)
                ' hdndmcslno keeps the bill's serial number. savebill stores it as DMC_SLNO, and
                ' the edit-lock and modification checks key on it.
                hdnipno.Value = dt2.Rows(0).Item("ip_no").ToString
                hdndmcslno.Value = dt2.Rows(0).Item("dmc_slno").ToString
                disablecontrols()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Locks every entry field plus both save controls: the server button btnsave and the HTML
    ''' button btsave. It is called after loading a bill, after a save, and when a bill is blocked.
    ''' Nothing here unlocks the fields again except a fresh page request.
    ''' </summary>
    Public Sub disablecontrols()
        txtdates.Disabled = True
        txtbill.Disabled = True
        txtconcession.Enabled = False
        cmbconauth.Enabled = False
        cmbconcategory.Enabled = False
        dptlist.Enabled = False
        checkbill.Enabled = False
        btnsave.Enabled = False
        btsave.Disabled = True
    End Sub
    ''' <summary>
    ''' Validates the discount before saving. It must parse as a non-zero number and must not exceed
    ''' the displayed balance. For example, with a balance of 500, a discount of 200 saves, while
    ''' 600 falls through to the "should not be greater than Balance" warning.
    ''' </summary>
    Protected Sub btnsave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsave.Click

        Dim concession As Double
        If Not Double.TryParse(txtconcession.Text, concession) OrElse concession = 0 Then
            RunScript("ShowError('Warning','Enter Discount')")
            txtconcession.Focus()

        ElseIf Convert.ToDouble(txtbalance.Text) >= Convert.ToDouble(txtconcession.Text) Then
            ' Compares against zero formatted with the current decimal count, for example "0.00".
            ' A typed "0.00" is already rejected by the first check.
            If txtconcession.Text <> FormatNumber(0, Convert.ToInt32(decimalCount)) And txtconcession.Text <> "" Then
                savebill()
            End If
        Else
            If Convert.ToDouble(txtbalance.Text) = 0 And Convert.ToDouble(txtconcession.Text) = 0 Then
                RunScript("ShowError('Warning','Select a bill')")
                txtbill.Focus()

            Else
                If Convert.ToDouble(txtbalance.Text) <> 0 And Convert.ToDouble(txtconcession.Text) = 0 Then
                    RunScript("ShowError('Warning','Please enter concession amount')")
                    txtconcession.Focus()
                Else
                    RunScript("ShowError('Warning','Discount amount should not be greater than Balance amount')")
                    txtconcession.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a voucher DTO that records only a discount. Every cash, cheque, card, refund and tax
    ''' field is set to a formatted zero or an empty string. After a successful save, the DTO's
    ''' IRC_SLNO and IR_NO are copied into the hidden fields that the print and delete paths use.
    ''' </summary>
    Public Sub savebill()
        Dim flag As Boolean = False
        Dim discount As New DiscountVoucherDto()
        discount.DMC_TYPE = dptlist.SelectedValue
        discount.IRN_DISCOUNT = txtconcession.Text
        discount.DA_CODE = cmbconauth.SelectedValue
        discount.IRN_AMOUNT = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IRN_CHEQUE = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IRC_CHQNO = ""
        discount.IRD_CHQDATE = ""
        discount.IRC_ACCNO = ""
        discount.IRC_BANK = ""
        discount.IRN_CARD = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IRC_CARDNO = ""
        discount.IRC_CARDNAME = ""
        discount.IRN_BALANCE = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IRN_REFCHEQ = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IRC_REFCHQNO = ""
        discount.IRD_REFCHQDT = ""
        discount.IRC_REFACCNO = ""
        discount.IRC_REFBANK = ""
        discount.IRN_COLLECTED = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IRN_OUTSTAND = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IR_NO = txtreceipt.Text
        discount.PT_NO = txtpatno.Text
        discount.IRC_CANCEL = ""
        discount.IRC_SLNO = ""
        discount.IRC_DESC = txtremarks.InnerText
        ' The entry timestamp is taken from the server clock in 12-hour format with an AM/PM
        ' marker, not from the bill date.
        discount.IRD_DATE = Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt")
        discount.IRN_ADJPAID = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IRN_ADJRECV = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.US_CODE = Hidden1.Value

        discount.IRC_PATIENT = "N"

        ' Commas are stripped so a grouped total such as "12,345.00" is stored as "12345.00".
        discount.IRN_TOTAL = txtbillamt.Text.Replace(",", "")

        discount.CN_CODE = Session("IpCounter").ToString
        discount.IPC_ENT = "I"
        discount.DMC_SLNO = hdndmcslno.Value
        discount.IRC_CLOSE = "N"
        ' The financial year is derived from the current time, so a voucher for an older bill gets
        ' the year of the day it is entered.
        discount.IRC_FINYEAR = New SettingsBLL().GetFinancialYear(DateTime.Now)
        discount.IRN_SALETAX = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IRN_CESS = FormatNumber(0, Convert.ToInt32(decimalCount))
        discount.IRN_SALETAXCOLL = ""
        discount.IRN_CESSCOLL = ""
        discount.IRN_NEFT = "0"
        discount.IPC_MHCODE = Session("HoCode").ToString
        discount.DC_CODE = cmbconcategory.SelectedValue
        flag = IPAdmission.savediscount(discount, discount.IRC_SLNO, discount.IR_NO)

        If flag = True Then
            hdnircslno.Value = discount.IRC_SLNO
            hdnirno.Value = discount.IR_NO
            ' Asks the user whether to print. disablecontrols then stops the same voucher from
            ' being submitted a second time.
            RunScript(" $('#divPrint').text('Data saved successfully. Do you want to print?'); ShowPrintDialog(); ")
            disablecontrols()
        Else
            RunScript("ShowError('Info','Failed to Save')")
        End If
    End Sub
    Private Sub RunScript(ByVal Script As String)
        ' RegisterClientScriptBlock ignores a second block with the same type and key. The key
        ' therefore combines a timestamp to the second with Rnd(1500), the next random value in
        ' the sequence, so several scripts registered in one request are all kept.
        System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    Protected Sub btnsearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsearch.Click
        Response.Redirect("DiscountVoucherSearch.aspx")
    End Sub

    Protected Sub btclear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btclear.Click
        cleardata()
    End Sub

    ''' <summary>
    ''' Deletes the voucher shown in view mode. The Delete button's disabled state, set by
    ''' EditDelRights during Page_Load in this same request, and a posting check result of "1" each
    ''' stop the delete. deletedis receives the ircslno and dmslno query keys rather than the hidden
    ''' fields.
    ''' </summary>
    Protected Sub btndelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btndelete.Click
        Dim ipadmission As New IPAdmissionBLL()
        Dim checkpost As String
        checkpost = ipadmission.CheckPostingOfIP(hdnircslno.Value.Trim)
        Dim adloginfo As ApplogDto
        Dim dele As Boolean
        If dltbtn.Disabled Then
            Return
        End If
        If checkpost = "1" Then
            _genFun.RunScript(Me, "ShowError('Warning','Cannot delete this bill.FA posting had done');", False)
            Return
        End If

        adloginfo = deletereceipt()
        dele = ipadmission.deletedis(adloginfo, Request("ircslno"), Request("dmslno"))
        If dele = True Then
            ' After a successful delete, the script clicks btnnew on the client side to move the
            ' page on to a new entry.
            RunScript("ShowError('Info','Data deleted successfully');$('#btnnew').click();")
            cancelLBL.Style.Add("display", "block")
        End If
    End Sub

    ''' <summary>
    ''' Builds the audit-log entry passed to deletedis. APD_DATE is the literal text "SYSDATE". The
    ''' document date combines the parsed bill date with the current time of day. The before/after
    ''' text is filled only for types "C" and "R" and is left unset otherwise. The reason comes from
    ''' hdnreason.
    ''' </summary>
    Function deletereceipt() As ApplogDto
        Dim deleappentrydto As New ApplogDto

        deleappentrydto.APC_MODULE = "IP"
        deleappentrydto.APD_DATE = "SYSDATE"
        deleappentrydto.APC_DOCNO = txtreceipt.Text
        Dim _date As Date
        _genFun.ConvertToDate(txtdates.Value, _date, "dd/MM/yyyy")
        ' Concatenating a Date with "&" converts it using the current culture's default format,
        ' then appends the time, for example "2:05:09 PM".
        deleappentrydto.APD_DOCDATE = _date & " " & TimeOfDay.ToString("h:mm:ss tt")
        deleappentrydto.APC_TYPE = "DISCOUNT ENTRY"
        Dim value As String = dptlist.SelectedValue
        If value = "C" Then
            deleappentrydto.APC_BEFORE = "CASH " & txtconcession.Text
            deleappentrydto.APC_AFTER = "CASH" & txtconcession.Text
        ElseIf value = "R" Then
            deleappentrydto.APC_BEFORE = "CREDIT" & txtconcession.Text
            deleappentrydto.APC_AFTER = "CREDIT " & txtconcession.Text
        End If
        deleappentrydto.APC_ACTION = "C"
        deleappentrydto.PT_NO = txtpatno.Text
        deleappentrydto.US_CODE = Session("UserCode").ToString
        deleappentrydto.APC_REASON = hdnreason.Value
        deleappentrydto.CREATED_US_CODE = Session("UserCode").ToString()
        deleappentrydto.apc_mhcode = Session("HoCode").ToString
        Return deleappentrydto
    End Function

    ''' <summary>
    ''' Handles a typed bill number. It pads the number to 6 digits ("1234" becomes "001234") and
    ''' looks the bill up. It then stops on an edit lock, a modification flag or a transaction
    ''' block. Otherwise it warns about existing dues, rejects bills already paid, and computes the
    ''' balance that btnsave_Click checks the discount against.
    ''' </summary>
    Protected Sub billtxtBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles billtxtBTN.Click
        Dim reobj As New ReceiptEntryBLL
        Dim _HospDto As New HospitalDto
        Dim _hospBLL As New Domain.HospitalBLL
        Dim _criteria As New Criteria

        _HospDto = _hospBLL.Retrieve(_criteria)(0)
        decimalCount = Convert.ToDecimal(_HospDto.HospitalDecimal)
        txtbill.Value = txtbill.Value.PadLeft(6, "0"c)
        Dim finalstr As String
        Dim fdate As Date
        Dim totcon, balance, coll As Decimal
        Dim dt1, dt2 As DataTable
        Dim dates As String = dptlist.SelectedValue
        Dim dueamt As String = ""
        Dim advpaid As String = ""
        Dim tempstr As String = ""

        _genFun.ConvertToDate(txtdates.Value, fdate, "dd/MM/yyyy")
        dt1 = IPAdmission.getbillno(txtbill.Value, fdate, dates)
        If dt1.Rows.Count > 0 Then

            ' Holds the patient payable as text. The Double is converted to String before
            ' FormatNumber reads it back.
            finalstr = Convert.ToDouble(dt1.Rows(0).Item("DMN_finalPTPAYABLE"))

            txtpatno.Text = dt1.Rows(0).Item("pt_no").ToString
            txtsur.Text = dt1.Rows(0).Item("SAC_ALIAS").ToString
            txtname.Text = dt1.Rows(0).Item("ptc_ptname").ToString
            txtbillamt.Text = FormatNumber(dt1.Rows(0).Item("DMN_NETAMT").ToString, Convert.ToInt32(decimalCount))
            txtpatpay.Text = FormatNumber(finalstr, Convert.ToInt32(decimalCount))
            txtcreditamt.Text = FormatNumber(dt1.Rows(0).Item("DMN_CREDIT").ToString, Convert.ToInt32(decimalCount))
            hdnipno.Value = dt1.Rows(0).Item("ip_no").ToString
            hdndmcslno.Value = dt1.Rows(0).Item("dmc_slno").ToString

            '*************added to check whether bill is opened for editing************************************************
            Dim resultDt As New DataTable()
            Dim ipdischargeBill As New IpDischargeBillBLL()
            resultDt = ipdischargeBill.SelectBlockListForEditing(hdndmcslno.Value, "DBED")
            If resultDt.Rows.Count > 0 Then
                ' A lock row blocks this page unless both the client IP address and the web
                ' session ID match the lock. The same user in a different browser session is
                ' therefore blocked too.
                If Not resultDt.Rows(0).Item("Trc_Machine").ToString = _genFun.GetClientIPAddress() Or Not resultDt.Rows(0).Item("Trc_Websessionid").ToString = HttpContext.Current.Session.SessionID Then
                    _genFun.RunScript(Me, "ShowError('Warning','Bill is already taken for editing by " & resultDt.Rows(0).Item("Usc_Name").ToString() & " Machine : " & resultDt.Rows(0).Item("Trc_Machine").ToString() & "');", False)
                    disablecontrols()
                    Return
                End If
            End If

            '*************************************modification checking********************************
            Dim modified As String = ""
            Dim modifiedDt As DataTable
            modifiedDt = ipdischargeBill.GetSearchData(hdndmcslno.Value)
            If modifiedDt.Rows.Count > 0 Then
                modified = modifiedDt.Rows(0).Item("Dmc_Detmodified").ToString
            End If

            ' A modified flag of "Y" on the bill locks the form and stops here, before any balance
            ' is shown.
            If modified = "Y" Then
                disablecontrols()
                _genFun.RunScript(Me, "ShowError('Warning','Bill modification found');", False)
                Return
            End If
            Dim check As String
            check = reobj.CheckTransactionBlock(hdndmcslno.Value)
            ' CheckTransactionBlock returns the text "null" when the bill is free. Any other
            ' returned text is shown to the user as the warning.
            If check = "null" Then
                dueamt = IPAdmission.getdueamt(dt1.Rows(0).Item("pt_no").ToString, (Session("HoCode")))
                ' A due other than "0" only produces a warning. The lookup continues.
                If dueamt <> "0" Then
                    _genFun.RunScript(Me, "ShowError('Warning','Patient already having a due of Rs. " & dueamt & "  ');", False)
                End If

                Dim dt_disc As DataTable
                dt_disc = IPAdmission.getdiscount(hdndmcslno.Value)
                If dt_disc.Rows.Count > 0 Then
                    ' IIf substitutes "0" for empty values, and the string result is converted to
                    ' Decimal. If getdiscount returns no rows, both totals stay at their default
                    ' of 0.
                    totcon = IIf(dt_disc.Rows(0).Item("IRN_DISCOUNT").ToString <> "", dt_disc.Rows(0).Item("IRN_DISCOUNT").ToString, "0")
                    coll = IIf(dt_disc.Rows(0).Item("collectedAmt").ToString <> "", dt_disc.Rows(0).Item("collectedAmt").ToString, "0")
                End If

                Dim adjpaymount As Decimal
                Dim closestr As String = ""
                adjpaymount = 0

                dt2 = IPAdmission.billpaid(txtbill.Value, fdate, dates)
                If dt2.Rows.Count > 0 Then
                    ' Unpaid part equals net amount minus received amount plus sales tax
                    ' collected. For example, 5000 − (4800 + 200) = 0, and with a close flag of
                    ' "Y" the bill counts as already paid and processing stops.
                    adjpaymount = Convert.ToDecimal(dt2.Rows(0).Item("DMN_NETAMT").ToString) - (Convert.ToDecimal(dt2.Rows(0).Item("dmn_recvd").ToString) + Convert.ToDecimal(dt2.Rows(0).Item("SALESTAXCHCOLL").ToString))
                    closestr = dt2.Rows(0).Item("dmc_close").ToString

                    If closestr = "Y" And adjpaymount = 0 Then
                        RunScript("ShowError('Warning','Bill Already Paid')")
                        Return
                    End If
                End If

                ' Remaining balance equals patient payable minus collected amount plus earlier
                ' discounts. For example, 1250.46 − (1000 + 100) = 150.46. A balance of zero or
                ' less only warns, is still displayed, and then makes btnsave_Click reject any
                ' positive discount.
                balance = (Convert.ToDecimal(dt1.Rows(0).Item("DMN_finalPTPAYABLE").ToString)) - (Decimal.Add(coll, totcon))
                If balance <= 0 Then
                    RunScript("ShowError('Warning','No balance found against bill')")
                End If
                txtbalance.Text = FormatNumber((balance.ToString), Convert.ToInt32(decimalCount))
                hidbalance.Value = FormatNumber((balance.ToString), Convert.ToInt32(decimalCount))
                txtconcession.Focus()

            Else
                RunScript("ShowError('Warning', '" & check & "');")
                disablecontrols()
                Return
            End If
        Else
            RunScript("ShowError('Warning','Bill not found')")
            ' Resets the amounts and text like cleardata does, but keeps txtdates and the hidden
            ' keys so another bill number can be tried for the same date.
            txtconcession.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
            txtpatpay.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
            txtpatno.Text = ""
            txtname.Text = ""
            txtbillamt.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
            txtcreditamt.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
            txtbalance.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
            cmbconauth.SelectedIndex = 0
            cmbconcategory.SelectedIndex = 0
            txtsur.Text = ""
            txtremarks.InnerText = ""
            txtbill.Value = ""
            txtbill.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resets amounts to a formatted zero and empties the bill date and hidden keys. It does not
    ''' unlock fields that disablecontrols has locked.
    ''' </summary>
    Public Sub cleardata()
        txtconcession.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
        txtpatpay.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
        txtpatno.Text = ""
        txtname.Text = ""
        txtbillamt.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
        txtcreditamt.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
        txtbalance.Text = FormatNumber(0, Convert.ToInt32(decimalCount))
        cmbconauth.SelectedIndex = 0
        cmbconcategory.SelectedIndex = 0
        txtsur.Text = ""
        txtremarks.InnerText = ""
        txtbill.Value = ""
        txtdates.Value = ""
        hdndmcslno.Value = ""
        hdnircslno.Value = ""
        hdnirno.Value = ""
        btnnew.Style("display") = "inline-block"
    End Sub

    ''' <summary>
    ''' Loads the user's rights for the "IP" module's "DISCOUNTVOUCHER" screen. In view mode, Delete
    ''' follows the Delete right and btsave follows the Edit right. For a new entry, btsave follows
    ''' the Add right.
    ''' </summary>
    Private Sub EditDelRights()
        Try
            Dim _menuBLL As New Cylaza.Mediware.CAS.Domain.MenuBLL()
            Dim _userData As New DataTable()

            _userData = _menuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "IP", "S", "")

            Dim userrights As New Core.UserRightsDto()
            Dim userProfileDAL As New SqlDataLayer.UserProfileDAL()
            userrights = userProfileDAL.GetUserRightsByUniqueid(Session("UserCode"), "IP", "DISCOUNTVOUCHER", Session("HoCode"))

            If Request("ircslno") <> "" And Request("dmslno") <> "" Then
                If userrights.Delete = True Then
                    dltbtn.Disabled = False
                Else
                    dltbtn.Disabled = True
                End If
                If userrights.Edit = True Then
                    btsave.Disabled = False
                Else
                    btsave.Disabled = True
                End If


            Else
                If userrights.Add = True Then
                    btsave.Disabled = False
                Else
                    btsave.Disabled = True
                End If

            End If

        Catch ex As Exception
            ' Any failure is only logged, and the buttons keep whatever state they already had.
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod.Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

End Class
