Namespace Cylaza.Mediware.CAS.SqlDataLayer

    Public Class UserProfileDAL

        ''' <summary>The user's Add, Edit and Delete rights on a screen of a module; all False without a rights row.</summary>
        Public Function GetUserRightsByUniqueid(ByVal userCode As String, ByVal moduleCode As String, ByVal screen As String, ByVal hospital As String) As Core.UserRightsDto
            Dim rights As New Core.UserRightsDto()
            Dim table As DataTable = DataAccess.GetTable(
                "SELECT urc_add, urc_edit, urc_delete FROM user_rights WHERE us_code = @p0 AND urc_module = @p1 AND urc_screen = @p2 AND mh_code = @p3",
                userCode, moduleCode, screen, hospital)
            If table.Rows.Count > 0 Then
                rights.Add = CBool(table.Rows(0)("urc_add"))
                rights.Edit = CBool(table.Rows(0)("urc_edit"))
                rights.Delete = CBool(table.Rows(0)("urc_delete"))
            End If
            Return rights
        End Function

    End Class

End Namespace
