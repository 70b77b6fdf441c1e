Namespace Cylaza.Mediware.CAS.Core
    Public Class DiagnosisBLL
        ' sIcdCode and sIcdType narrow the list; empty takes all.
        Public Function LoadDiagnosis(sPtNo As String, lOpnKey As Long, sIcdCode As String, sIcdType As String) As DataTable
            ' An empty sIcdCode makes the first OR true for every row, so only patient and
            ' consultation filter. icd_type is cast to text so it can be compared with the string.
            Return GetDataTable("SELECT icd_code, icd_desc, icd_type, icd_level, icc_orgicdcode FROM emr_diagnosis WHERE icd_ptno = @p0 AND opn_key = @p1 AND (@p2 = '' OR icd_code = @p2) AND (@p3 = '' OR icd_type::text = @p3)", sPtNo, lOpnKey, sIcdCode, sIcdType)
        End Function
    End Class
End Namespace
