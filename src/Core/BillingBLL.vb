Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class BillingBLL

        ' The hospital's billing switches (MHC_USERCASHSHIFT).
        Public Function GetAssameBillType(hocode As String) As DataTable
            Return DataAccess.GetTable("SELECT mhc_usercashshift FROM hospital WHERE mh_code = @p0", hocode)
        End Function

        ' "0" when the user has an open cash shift at that time, else the message to show.
        Public Function CheckUserShift(time As DateTime, usercode As String, hocode As String) As String
            Dim open = CLng(DataAccess.GetValue("SELECT COUNT(*) FROM cashshift WHERE us_code = @p0 AND mh_code = @p1 AND csd_open <= @p2 AND (csd_close IS NULL OR csd_close > @p2)", usercode, hocode, time))
            Return If(open > 0, "0", "No cash shift is open for this user")
        End Function

        ' The refund requests of a document that are not refunded yet.
        Public Function RefundRequestCount(moduleSlno As String, hocode As String, moduleName As String) As Integer
            Return CInt(DataAccess.GetValue("SELECT COUNT(*) FROM refundreqmast WHERE rfc_moduleslno = @p0 AND mh_code = @p1 AND rfc_module = @p2 AND rfc_refunded = 'N'", moduleSlno, hocode, moduleName))
        End Function

        ' RFN_RATE: the amount requested for refund, of one request when reqSlno is given.
        Public Function GetTotalQuantityRequestedForRefund(moduleSlno As String, moduleName As String, hocode As String, reqSlno As String) As DataTable
            Return DataAccess.GetTable("SELECT SUM(rfn_rate) AS rfn_rate FROM refundreqmast WHERE rfc_moduleslno = @p0 AND rfc_module = @p1 AND mh_code = @p2 AND rfc_refunded = 'N' AND (@p3 = '' OR rrc_slno = @p3)", moduleSlno, moduleName, hocode, If(reqSlno, ""))
        End Function

    End Class

End Namespace
