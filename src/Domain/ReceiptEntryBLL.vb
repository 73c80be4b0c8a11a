Namespace Cylaza.Mediware.CAS.Domain

    Public Class ReceiptEntryBLL

        ''' <summary>The message of the transaction block recorded for the bill, or the text "null" when there is none.</summary>
        Public Function CheckTransactionBlock(ByVal billSerial As String) As String
            Dim message As Object = SqlDataLayer.DataAccess.GetValue(
                "SELECT tbc_message FROM transaction_block WHERE dmc_slno = @p0::integer ORDER BY tbc_message LIMIT 1", billSerial)
            Return If(message Is Nothing, "null", message.ToString())
        End Function

    End Class

End Namespace
