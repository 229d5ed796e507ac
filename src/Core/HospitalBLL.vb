Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Both methods read the hospital table through DataAccess, each opening and closing its own
    ''' connection.
    ''' </summary>
    Public Class HospitalBLL

        ' Every hospital, first by code.
        Public Function Retrieve(criteria As Criteria) As List(Of HospitalDto)
            Dim hospitals As New List(Of HospitalDto)
            ' Rows come in mh_code order, so the list's first item belongs to the lowest hospital
            ' code; only hon_decimal is read, and a NULL there makes CInt throw.
            For Each row As DataRow In DataAccess.GetTable("SELECT hon_decimal FROM hospital ORDER BY mh_code").Rows
                hospitals.Add(New HospitalDto With {.HospitalDecimal = CInt(row("hon_decimal"))})
            Next
            Return hospitals
        End Function

        ' The hospital's row with its switches (ADVANCEREFUNDREQ, ...).
        Public Function RetrieveAsDt(criteria As Criteria, hocode As String) As DataTable
            ' SELECT * brings every column, so switches are read by column name; an unknown hocode
            ' gives an empty table, not Nothing.
            Return DataAccess.GetTable("SELECT * FROM hospital WHERE mh_code = @p0", hocode)
        End Function

    End Class

End Namespace
