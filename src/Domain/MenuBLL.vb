Namespace Cylaza.Mediware.CAS.Domain

    Public Class MenuBLL

        ''' <summary>The menu rows of that type (S a screen) that the user may open in the module.</summary>
        Public Function GetUserMenuData(ByVal hospital As String, ByVal userCode As String, ByVal userName As String,
                                        ByVal moduleCode As String, ByVal menuType As String, ByVal uniqueId As String) As DataTable
            Return SqlDataLayer.DataAccess.GetTable(
                "SELECT urc_screen, urc_add, urc_edit, urc_delete FROM user_rights " &
                "WHERE mh_code = @p0 AND us_code = @p1 AND urc_module = @p2 AND urc_type = @p3 ORDER BY urc_screen",
                hospital, userCode, moduleCode, menuType)
        End Function

    End Class

End Namespace
