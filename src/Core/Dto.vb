Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>Search criteria for a Retrieve; an empty one selects every row.</summary>
    Public Class Criteria
    End Class

    ''' <summary>
    ''' Retrieve sets HospitalDecimal from the hospital table's mhn_decimal column. The search page
    ''' passes it to FormatNumber, so a value of 2 turns 1200.5 into "1,200.50".
    ''' </summary>
    Public Class HospitalDto
        ''' <summary>How many decimals amounts show.</summary>
        Public Property HospitalDecimal As Integer
    End Class

    Public Class HospitalSettingsDto
    End Class

    ''' <summary>
    ''' All three rights default to False. GetUserRightsByUniqueid leaves them that way when the
    ''' user has no rights row for the screen.
    ''' </summary>
    Public Class UserRightsDto
        Public Property Add As Boolean
        Public Property Edit As Boolean
        Public Property Delete As Boolean
    End Class

    ''' <summary>One discount voucher (IP receipt) as the page fills it: amounts as formatted text.</summary>
    Public Class DiscountVoucherDto
        Public Property DMC_TYPE As String
        ''' <summary>
        ''' Every IRN_ amount is text. savediscount parses it with NumberStyles.Number in the
        ''' current culture, so "1,200.50" is stored as 1200.50. Empty or Nothing is stored as NULL.
        ''' Any other text that does not parse makes savediscount return False.
        ''' </summary>
        Public Property IRN_DISCOUNT As String
        Public Property DA_CODE As String
        Public Property IRN_AMOUNT As String
        Public Property IRN_CHEQUE As String
        Public Property IRC_CHQNO As String
        ''' <summary>
        ''' IRD_CHQDATE and IRD_REFCHQDT must be exactly "dd/MM/yyyy", or empty for NULL.
        ''' </summary>
        Public Property IRD_CHQDATE As String
        Public Property IRC_ACCNO As String
        Public Property IRC_BANK As String
        Public Property IRN_CARD As String
        Public Property IRC_CARDNO As String
        Public Property IRC_CARDNAME As String
        Public Property IRN_BALANCE As String
        Public Property IRN_REFCHEQ As String
        Public Property IRC_REFCHQNO As String
        Public Property IRD_REFCHQDT As String
        Public Property IRC_REFACCNO As String
        Public Property IRC_REFBANK As String
        Public Property IRN_COLLECTED As String
        Public Property IRN_OUTSTAND As String
        ''' <summary>
        ''' savediscount never reads IR_NO or IRC_SLNO. It writes the counter's receipt number and
        ''' the new row's serial back into them.
        ''' </summary>
        Public Property IR_NO As String
        Public Property PT_NO As String
        ''' <summary>
        ''' The value "C" marks the voucher cancelled. deletedis sets it, getdiscount leaves such
        ''' rows out of its sums, and the search page shows them as Cancelled.
        ''' </summary>
        Public Property IRC_CANCEL As String
        Public Property IRC_SLNO As String
        Public Property IRC_DESC As String
        ''' <summary>
        ''' IRD_DATE must parse as "dd/MM/yyyy hh:mm:ss tt" in the current culture. That is a
        ''' 12-hour clock with that culture's AM/PM designator.
        ''' </summary>
        Public Property IRD_DATE As String
        Public Property IRN_ADJPAID As String
        Public Property IRN_ADJRECV As String
        Public Property US_CODE As String
        Public Property IRC_PATIENT As String
        Public Property IRN_TOTAL As String
        ''' <summary>
        ''' CN_CODE picks the counter row whose last number the save increments. A code with no
        ''' counter row makes the save fail.
        ''' </summary>
        Public Property CN_CODE As String
        Public Property IPC_ENT As String
        ''' <summary>
        ''' DMC_SLNO is the bill serial as digits. The SQL casts it to integer, so other text makes
        ''' the statement fail.
        ''' </summary>
        Public Property DMC_SLNO As String
        Public Property IRC_CLOSE As String
        Public Property IRC_FINYEAR As String
        Public Property IRN_SALETAX As String
        Public Property IRN_CESS As String
        Public Property IRN_SALETAXCOLL As String
        Public Property IRN_CESSCOLL As String
        Public Property IRN_NEFT As String
        Public Property IPC_MHCODE As String
        Public Property DC_CODE As String
    End Class

    ''' <summary>One row of the application log. APD_DATE "SYSDATE" stands for the database's current time.</summary>
    Public Class ApplogDto
        Public Property APC_MODULE As String
        ''' <summary>
        ''' APD_DATE "SYSDATE" is sent as NULL, which COALESCE turns into the database's
        ''' localtimestamp. Any other text goes through Date.Parse.
        ''' </summary>
        Public Property APD_DATE As String
        Public Property APC_DOCNO As String
        ''' <summary>
        ''' deletedis always parses APD_DOCDATE with Date.Parse; there is no "SYSDATE" escape here.
        ''' An exception from that parse leaves deletedis uncommitted.
        ''' </summary>
        Public Property APD_DOCDATE As String
        Public Property APC_TYPE As String
        Public Property APC_BEFORE As String
        Public Property APC_AFTER As String
        Public Property APC_ACTION As String
        Public Property PT_NO As String
        Public Property US_CODE As String
        Public Property APC_REASON As String
        Public Property CREATED_US_CODE As String
        Public Property apc_mhcode As String
    End Class

End Namespace
