Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class RefundRequestBLL

        ' The requests that the criteria text selects, with RFC_APPROVED.
        Public Function GetProcedureForRefundRequestApproval(criteria As String, hocode As String, moduleName As String, refunded As String, approval As String) As DataTable
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
