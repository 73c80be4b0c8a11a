Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Reads the hospital rows that the voucher pages use for display settings.
    ''' </summary>
    Public Class HospitalBLL

        ''' <summary>The hospital rows; HospitalDecimal is how many decimals amounts show.</summary>
        Public Function Retrieve(ByVal criteria As Core.Criteria) As List(Of Core.HospitalDto)
            Dim hospitals As New List(Of Core.HospitalDto)
            ' The criteria argument does not enter the query, so every hospital row is returned,
            ' ordered by mh_code.
            For Each row As DataRow In SqlDataLayer.DataAccess.GetTable("SELECT mhn_decimal FROM hospital ORDER BY mh_code").Rows
                hospitals.Add(New Core.HospitalDto With {.HospitalDecimal = CInt(row("mhn_decimal"))})
            Next
            Return hospitals
        End Function

    End Class

End Namespace
