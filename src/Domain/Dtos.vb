' The records that the Advance Refund screen reads and writes.
Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Carries no members; HospitalBLL's Retrieve methods take it as a parameter.
    ''' </summary>
    Public Class Criteria
    End Class

    Public Class HospitalDto
        ''' <summary>
        ''' Filled from hospital.hon_decimal by HospitalBLL.Retrieve, one object per hospital row.
        ''' </summary>
        Public Property HospitalDecimal As Integer
    End Class

    Public Class HospitalSettingsDto
        ''' <summary>
        ''' Initialised so a missing hospitalsettings row still leaves a non-null path.
        ''' </summary>
        Public Property WebImagePath As String = ""
    End Class

    ''' <summary>
    ''' Both flags stay False unless UserProfileDAL finds the matching userrights row with "Y" in
    ''' the column.
    ''' </summary>
    Public Class UserRightsDto
        Public Property Add As Boolean
        Public Property Delete As Boolean
    End Class

    ''' <summary>
    ''' One property per applog column; SaveRefundEntry writes all fourteen, in this order, only
    ''' when a cancel has updated a refund row.
    ''' </summary>
    Public Class ApplogDto
        Public Property APC_MODULE As String
        Public Property APC_DOCNO As String
        Public Property APD_DOCDATE As DateTime
        Public Property APC_TYPE As String
        Public Property APC_BEFORE As String
        Public Property APC_AFTER As String
        Public Property APC_ACTION As String
        Public Property PT_NO As String
        Public Property US_CODE As String
        Public Property APC_REASON As String
        Public Property CREATED_US_CODE As String
        Public Property apc_mhcode As String
        Public Property APC_MACHINE As String
        Public Property APC_MODULEFROM As String
    End Class

    ''' <summary>
    ''' One refund row: SaveRefundEntry inserts eighteen of these properties on save, and on cancel
    ''' uses only RFC_SLNO, RFC_CANCEL and RFC_CCAUTHCODE.
    ''' </summary>
    Public Class OPRefundDto
        Public Property Ip_No As String
        ''' <summary>
        ''' Checked against the advance's balance inside the save transaction; a larger amount
        ''' aborts the save.
        ''' </summary>
        Public Property RFN_AMT As Decimal
        Public Property RFC_CACR As String
        Public Property RFC_CHEQUNO As String
        ''' <summary>
        ''' DateTime.MinValue means no instrument date, and SaveRefundEntry then stores NULL
        ''' instead.
        ''' </summary>
        Public Property RFC_CHEQDATE As DateTime
        Public Property RFC_BANK As String
        Public Property Bkc_Code As String
        Public Property Sw_Code As String
        Public Property CN_CODE As String
        Public Property RF_NO As String
        Public Property RFD_DATE As DateTime
        Public Property RFC_SLNO As String
        Public Property AR_SLNO As String
        Public Property RFC_FINYEAR As String
        Public Property US_CODE As String
        Public Property BL_CODE As String
        Public Property MH_CODE As String
        Public Property Rfc_Description As String
        Public Property RFC_CANCEL As String
        Public Property RFC_CCAUTHCODE As String
    End Class

End Namespace
