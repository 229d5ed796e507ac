Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class OPAdvanceBLL

        Public Function GetBankDetails() As DataTable
            ' Each row pairs a bank code with its description; the list is sorted by description,
            ' not by code.
            Return DataAccess.GetTable("SELECT bkc_code, bkc_desc FROM bank ORDER BY bkc_desc")
        End Function

        ' Bkc_Code is "bank,machine".
        Public Function GetSwipemachines() As DataTable
            ' The || concatenation puts both codes in one value, e.g. bank HDF and machine SW2
            ' give "HDF,SW2", so one list item carries the bank and the machine.
            Return DataAccess.GetTable("SELECT bkc_code || ',' || sw_code AS bkc_code, swc_desc FROM swipemachine ORDER BY swc_desc")
        End Function

        ' The authorities that the user may name.
        Public Function GetDiscountAuthority(usercode As String) As DataTable
            ' The inner join keeps only authorities linked to this user in userauthority; a user
            ' with no link gets an empty table.
            Return DataAccess.GetTable("SELECT a.da_code, a.dac_desc FROM authority a JOIN userauthority u ON u.da_code = a.da_code WHERE u.us_code = @p0 ORDER BY a.dac_desc", usercode)
        End Function

        ' The bank of a swiping machine.
        Public Function GetDefaultSwipemachine(swcode As String) As String
            ' An unknown machine code gives "" rather than Nothing, so callers always get a
            ' string.
            Return If(DataAccess.GetValue("SELECT bkc_code FROM swipemachine WHERE sw_code = @p0", swcode)?.ToString(), "")
        End Function

    End Class

End Namespace
