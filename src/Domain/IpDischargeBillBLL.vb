Namespace Cylaza.Mediware.CAS.Domain

    Public Class IpDischargeBillBLL

        ''' <summary>The edit locks of that type held on the bill: machine, web session id and the holder's user name.</summary>
        Public Function SelectBlockListForEditing(ByVal billSerial As String, ByVal lockType As String) As DataTable
            Return SqlDataLayer.DataAccess.GetTable(
                "SELECT l.trc_machine, l.trc_websessionid, u.usc_name FROM edit_lock l JOIN users u ON u.us_code = l.us_code " &
                "WHERE l.dmc_slno = @p0::integer AND l.trc_locktype = @p1", billSerial, lockType)
        End Function

        ''' <summary>The bill with its number, date, type and modified flag (dmc_detmodified Y once its details were changed).</summary>
        Public Function GetSearchData(ByVal billSerial As String) As DataTable
            Return SqlDataLayer.DataAccess.GetTable(
                "SELECT dmc_slno, dm_no, dmd_date, dmc_cacr, dmc_detmodified FROM ip_bill WHERE dmc_slno = @p0::integer", billSerial)
        End Function

    End Class

End Namespace
