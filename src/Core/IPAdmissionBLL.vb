Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class IPAdmissionBLL

        ' The patient's last discharged admission, or "N".
        Public Function GetDischargedIpNumber(ptno As String, hocode As String) As String
            ' LIMIT 1 after sorting by discharge descending keeps the latest discharge; with no
            ' discharged admission ExecuteScalar gives Nothing, ?.ToString() stays Nothing, and If
            ' falls back to "N".
            Return If(DataAccess.GetValue("SELECT ip_no FROM admission WHERE pt_no = @p0 AND mh_code = @p1 AND ipd_discharge IS NOT NULL ORDER BY ipd_discharge DESC LIMIT 1", ptno, hocode)?.ToString(), "N")
        End Function

    End Class

End Namespace
