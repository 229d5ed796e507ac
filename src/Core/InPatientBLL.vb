Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class InPatientBLL

        ' The patient's current admission, or "N".
        Public Function GetCurrentIpNumber(ptno As String, hocode As String) As String
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
