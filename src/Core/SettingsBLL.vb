Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class SettingsBLL

        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim settings As New HospitalSettingsDto
            ' The table is read without a filter and only its first row is used.
            Dim dt = DataAccess.GetTable("SELECT hsc_webimagepath FROM hospitalsettings")
            ' With no row WebImagePath keeps the default set in HospitalSettingsDto, so it is
            ' never Nothing here.
            If dt.Rows.Count > 0 Then settings.WebImagePath = dt.Rows(0)("hsc_webimagepath").ToString
            Return settings
        End Function

    End Class

End Namespace
