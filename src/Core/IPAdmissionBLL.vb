Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class IPAdmissionBLL

        ' The patient's last discharged admission, or "N".
        Public Function GetDischargedIpNumber(ptno As String, hocode As String) As String
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
