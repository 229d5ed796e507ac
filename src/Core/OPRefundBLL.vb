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

        ' The advance's amount less its refunds that are not cancelled.
        Private Const Balance As String = "a.arn_amount - COALESCE((SELECT SUM(r.rfn_amt) FROM refund r WHERE r.ar_slno = a.ar_slno AND r.rfc_cancel <> 'Y'), 0)"
        Private Const PatientColumns As String = "p.pt_no, p.ptc_name, p.ptc_sex, p.ptn_yearage, p.ptn_monthage, p.ptn_dayage, p.ptc_loadd1, p.ptc_loadd2, p.ptc_loadd3, p.ptc_loadd4, p.ptc_mobile"

        ' The advance by its serial, or by its number and date, within the hospital, among the advances
        ' whose counter has moduleColumn (OPC_OP, OPC_IP, OPC_BILL or OPC_PHARM) set; any counter when it is empty.
        Public Function GetPatientInfo(advNo As String, hocode As String, arSlno As String, advanceDate As DateTime, moduleColumn As String) As DataTable
            Dim sql = "SELECT a.ar_slno, a.ar_no, a.ard_date, a.arn_amount, a.arn_cash, a.arn_cheque, a.arn_card, a.arc_description, " & PatientColumns & ", p.ptc_patientimagename AS ptphoto, " & Balance & " AS balance" &
                " FROM advance a JOIN patient p ON p.pt_no = a.pt_no JOIN counter c ON c.cn_code = a.cn_code WHERE a.mh_code = @p0"
            sql &= If(arSlno <> "", " AND a.ar_slno = @p1", " AND a.ar_no = @p2 AND a.ard_date::date = @p3")
            If moduleColumn <> "" Then sql &= " AND c." & moduleColumn & " = 'Y'"
            Return DataAccess.GetTable(sql, hocode, arSlno, advNo.PadLeft(6, "0"c), advanceDate.Date)
        End Function

        ' The refund with its advance and patient.
        Public Function RefundDetails(rfslno As String) As DataTable
            Return DataAccess.GetTable("SELECT r.*, a.ar_no, a.ard_date, a.arn_amount, a.arc_description, " & PatientColumns & ", p.ptc_patientimagename, " & Balance & " AS balance" &
                " FROM refund r JOIN advance a ON a.ar_slno = r.ar_slno JOIN patient p ON p.pt_no = a.pt_no WHERE r.rfc_slno = @p0", rfslno)
        End Function

        ' The next refund serial of the hospital in that year: the year, then a six-digit number. The page puts
        ' the hospital code in place of the century, so serials read hospital code, two-digit year, number.
        Public Function GetRefSlNo(year As Integer, hocode As String) As String
            Dim prefix = hocode & (year Mod 100).ToString("00")
            Dim number = DataAccess.GetValue("SELECT COALESCE(MAX(CAST(SUBSTRING(rfc_slno FROM @p1) AS integer)), 0) + 1 FROM refund WHERE LEFT(rfc_slno, @p2) = @p0", prefix, prefix.Length + 1, prefix.Length)
            Return year.ToString() & CInt(number).ToString("000000")
        End Function

        ' Mode S saves the refund (and marks request refid refunded when isReqAuth); an amount above the
        ' advance's balance is refused. Mode D cancels the refund and, when it cancelled one, writes the audit log row.
        Public Function SaveRefundEntry(refund As OPRefundDto, applog As ApplogDto, mode As String, isReqAuth As Boolean, refid As String) As Boolean
            Using connection = DataAccess.Connect(), transaction = connection.BeginTransaction()
                Dim saved As Integer
                If mode = "S" Then
                    Dim left = CDec(DataAccess.Command(connection, "SELECT " & Balance & " FROM advance a WHERE a.ar_slno = @p0 FOR UPDATE", refund.AR_SLNO).ExecuteScalar())
                    If refund.RFN_AMT > left Then Throw New ApplicationException("There is no sufficient amount in the advance for this refund")
                    saved = DataAccess.Command(connection, "INSERT INTO refund (rfc_slno, rf_no, rfd_date, ar_slno, mh_code, cn_code, us_code, bl_code, ip_no, rfn_amt, rfc_cacr, rfc_chequno, rfc_cheqdate, rfc_bank, bkc_code, sw_code, rfc_finyear, rfc_description)" &
                        " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17)",
                        refund.RFC_SLNO, refund.RF_NO, refund.RFD_DATE, refund.AR_SLNO, refund.MH_CODE, refund.CN_CODE, refund.US_CODE, refund.BL_CODE, refund.Ip_No, refund.RFN_AMT, refund.RFC_CACR,
                        refund.RFC_CHEQUNO, If(refund.RFC_CHEQDATE = DateTime.MinValue, Nothing, CObj(refund.RFC_CHEQDATE)), refund.RFC_BANK, refund.Bkc_Code, refund.Sw_Code, refund.RFC_FINYEAR, refund.Rfc_Description).ExecuteNonQuery()
                    If isReqAuth Then DataAccess.Command(connection, "UPDATE refundreqmast SET rfc_refunded = 'Y' WHERE rrc_slno = @p0", refid).ExecuteNonQuery()
                ElseIf mode = "D" Then
                    saved = DataAccess.Command(connection, "UPDATE refund SET rfc_cancel = @p1, rfc_ccauthcode = @p2 WHERE rfc_slno = @p0", refund.RFC_SLNO, refund.RFC_CANCEL, refund.RFC_CCAUTHCODE).ExecuteNonQuery()
                    If saved > 0 Then DataAccess.Command(connection, "INSERT INTO applog (apc_module, apc_docno, apd_docdate, apc_type, apc_before, apc_after, apc_action, pt_no, us_code, apc_reason, created_us_code, apc_mhcode, apc_machine, apc_modulefrom)" &
                        " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13)",
                        applog.APC_MODULE, applog.APC_DOCNO, applog.APD_DOCDATE, applog.APC_TYPE, applog.APC_BEFORE, applog.APC_AFTER, applog.APC_ACTION, applog.PT_NO, applog.US_CODE, applog.APC_REASON,
                        applog.CREATED_US_CODE, applog.apc_mhcode, applog.APC_MACHINE, applog.APC_MODULEFROM).ExecuteNonQuery()
                End If
                transaction.Commit()
                Return saved > 0
            End Using
        End Function

        ' How many cash closes of the counter cover the refund's date.
        Public Function GetOPdaycloseRefAdvance(rfslno As String, counter As String) As String
            Return DataAccess.GetValue("SELECT COUNT(*) FROM dayclose d JOIN refund r ON r.rfd_date BETWEEN d.dcd_from AND d.dcd_to WHERE r.rfc_slno = @p0 AND d.cn_code = @p1", rfslno, counter).ToString()
        End Function

    End Class

End Namespace
