Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.SqlDataLayer

    Public Class UserProfileDAL

        ' The user's rights on one menu of a module.
        Public Function GetUserRightsByUniqueid(usercode As String, moduleName As String, menuId As String, hocode As String) As UserRightsDto
            Dim rights As New UserRightsDto
            ' One row per user, module, menu and hospital is looked for; if more match, only the
            ' first is read.
            Dim dt = DataAccess.GetTable("SELECT urc_add, urc_delete FROM userrights WHERE us_code = @p0 AND urc_module = @p1 AND urc_menuid = @p2 AND mh_code = @p3", usercode, moduleName, menuId, hocode)
            If dt.Rows.Count > 0 Then
                ' Only an exact "Y" grants a right; any other text, a NULL (ToString gives "") or
                ' a missing row leaves the flag False.
                rights.Add = dt.Rows(0)("urc_add").ToString = "Y"
                rights.Delete = dt.Rows(0)("urc_delete").ToString = "Y"
            End If
            Return rights
        End Function

    End Class

End Namespace
