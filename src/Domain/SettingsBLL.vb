Namespace Cylaza.Mediware.CAS.Domain

    Public Class SettingsBLL

        ''' <summary>
        ''' The first day of the financial year (1 April to 31 March) that holds the date. A day before
        ''' 1 April of year 1, such as the date that a blank date box leaves, gets 1 April of year 1.
        ''' </summary>
        Public Shared Function FinancialYearStart(ByVal day As Date) As Date
            Return New Date(Math.Max(1, If(day.Month >= 4, day.Year, day.Year - 1)), 4, 1)
        End Function

        ''' <summary>The financial year that holds the date, such as 2026-2027.</summary>
        Public Function GetFinancialYear(ByVal day As Date) As String
            Dim start As Date = FinancialYearStart(day)
            Return start.Year & "-" & (start.Year + 1)
        End Function

    End Class

End Namespace
