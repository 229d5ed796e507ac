Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class InPatientBLL

        ' The patient's current admission, or "N".
        Public Function GetCurrentIpNumber(ptno As String, hocode As String) As String
            ' An admission counts as current while ipd_discharge is NULL; if several are open the
            ' latest ipd_admit wins, and no row turns Nothing into "N".
            Return If(DataAccess.GetValue("SELECT ip_no FROM admission WHERE pt_no = @p0 AND mh_code = @p1 AND ipd_discharge IS NULL ORDER BY ipd_admit DESC LIMIT 1", ptno, hocode)?.ToString(), "N")
        End Function

    End Class

End Namespace
