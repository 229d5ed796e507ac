Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class RefundRequestBLL

        ' The requests that the criteria text selects, with RFC_APPROVED; refunded is Y or N, approval Y, N or ALL.
        Public Function GetProcedureForRefundRequestApproval(criteria As String, hocode As String, moduleName As String, refunded As String, approval As String) As DataTable
            Dim sql = "SELECT rrc_slno, rfc_moduleslno, rfn_rate, rfc_approved FROM refundreqmast WHERE " & criteria & " AND mh_code = @p0 AND rfc_module = @p1 AND rfc_refunded = @p2"
            If approval <> "ALL" Then sql &= " AND rfc_approved = @p3"
            Return DataAccess.GetTable(sql, hocode, moduleName, refunded, approval)
        End Function

    End Class

End Namespace
