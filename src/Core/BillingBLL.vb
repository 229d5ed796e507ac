Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class BillingBLL

        ' The hospital's billing switches (MHC_USERCASHSHIFT).
        Public Function GetAssameBillType(hocode As String) As DataTable
            Return DataAccess.GetTable("SELECT mhc_usercashshift FROM hospital WHERE mh_code = @p0", hocode)
        End Function

        ' "0" when the user has an open cash shift at that time, else the message to show.
        Public Function CheckUserShift(time As DateTime, usercode As String, hocode As String) As String
            Throw New NotImplementedException()
        End Function

        ' The refund requests of a document that are not refunded yet.
        Public Function RefundRequestCount(moduleSlno As String, hocode As String, moduleName As String) As Integer
            Throw New NotImplementedException()
        End Function

        ' RFN_RATE: the amount requested for refund, of one request when reqSlno is given.
        Public Function GetTotalQuantityRequestedForRefund(moduleSlno As String, moduleName As String, hocode As String, reqSlno As String) As DataTable
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
