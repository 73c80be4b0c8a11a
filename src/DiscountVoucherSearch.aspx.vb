Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

''' <summary>
''' /IP/DiscountVoucherSearch.aspx: the saved discount vouchers, newest first. Each receipt number
''' links to DiscountVoucher.aspx with the voucher serial, bill serial and receipt number, which
''' opens that voucher read-only.
''' </summary>
Public Class IP_DiscountVoucherSearch
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' The page writes its whole response here by overriding Render, so none of the page's own
    ''' markup or controls are output.
    ''' </summary>
    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        ' This uses the first hospital row by mh_code; if the table has no rows, indexing (0)
        ' throws.
        Dim decimals As Integer = New HospitalBLL().Retrieve(New Criteria())(0).HospitalDecimal
        writer.Write("<!DOCTYPE html>" & vbCrLf & "<html><head><title>Discount Voucher Search</title>" &
                     "<link rel=""stylesheet"" href=""../css/EMRStyle.css"" type=""text/css"" /></head>" & vbCrLf & "<body><table>" & vbCrLf &
                     "<tr><th>Receipt No</th><th>Date</th><th>Bill No</th><th>Patient ID</th><th>Name</th><th>Discount</th><th>Cancelled</th></tr>" & vbCrLf)
        ' Only vouchers of the session's hospital with a non-zero discount come back, newest date
        ' first and then highest serial.
        For Each row As DataRow In New IPAdmissionBLL().getdiscountvouchers(Session("HoCode").ToString()).Rows
            ' The receipt number is URL-encoded for the query string and HTML-encoded for the link
            ' text. The two serials are written as the database returns them.
            writer.Write(String.Format("<tr><td><a href=""DiscountVoucher.aspx?ircslno={0}&amp;dmslno={1}&amp;rctno={2}"">{3}</a></td>",
                                       row("irc_slno"), row("dmc_slno"), HttpUtility.UrlEncode(row("ir_no").ToString()), HttpUtility.HtmlEncode(row("ir_no"))))
            ' Each cell is built as text and then HTML-encoded by the loop below. For example, a
            ' discount of 1200.5 with 2 decimals shows "1,200.50", and irc_cancel "C" shows
            ' "Cancelled".
            For Each cell As String In New String() {CDate(row("ird_date")).ToString("dd/MM/yyyy"), row("dm_no").ToString(), row("pt_no").ToString(),
                                                     row("ptc_ptname").ToString(), FormatNumber(row("irn_discount"), decimals),
                                                     If(row("irc_cancel").ToString() = "C", "Cancelled", "")}
                writer.Write("<td>" & HttpUtility.HtmlEncode(cell) & "</td>")
            Next
            writer.Write("</tr>" & vbCrLf)
        Next
        writer.Write("</table></body></html>" & vbCrLf)
    End Sub

End Class
