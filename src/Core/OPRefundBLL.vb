Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class OPRefundBLL

        ' The refund date: the database's today.
        Public Function GetRefDate() As Date
            Return CDate(DataAccess.GetValue("SELECT current_date"))
        End Function

        ' The first month of the financial year.
        Public Function GetHON_FMONTH() As Integer
            Return CInt(DataAccess.GetValue("SELECT hon_fmonth FROM hospital ORDER BY mh_code LIMIT 1"))
        End Function

        ' The next refund number of the hospital, six digits.
        Public Function GetRefNo(hocode As String) As String
            Return DataAccess.GetValue("SELECT COALESCE(MAX(CAST(rf_no AS integer)), 0) + 1 FROM refund WHERE mh_code = @p0", hocode).ToString.PadLeft(6, "0"c)
        End Function

        Public Function GetPatientInfo(advNo As String, hocode As String, arSlno As String, refDate As DateTime, moduleColumn As String) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Function RefundDetails(rfslno As String) As DataTable
            Throw New NotImplementedException()
        End Function

        Public Function GetRefSlNo(year As Integer, hocode As String) As String
            Throw New NotImplementedException()
        End Function

        Public Function SaveRefundEntry(refund As OPRefundDto, applog As ApplogDto, mode As String, isReqAuth As Boolean, refid As String) As Boolean
            Throw New NotImplementedException()
        End Function

        Public Function GetOPdaycloseRefAdvance(rfslno As String, counter As String) As String
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
