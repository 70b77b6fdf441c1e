Namespace Cylaza.Mediware.CAS.Core
    Public Class OpConsultBLL
        ' The consultation of a visit whose cancelled flag (Y/N) is sCancelled; an empty one where there is none.
        Public Function GetOpConsultation(sVisitNo As String, sPtNo As String, sDoCode As String, sCancelled As String) As OpConsultDto
            ' The object is built before the query, so when no row matches the caller still gets
            ' an object with OpnKey 0 and OtherDiagnosis "".
            Dim objConsult As New OpConsultDto
            Dim dt As DataTable = GetDataTable("SELECT opn_key, opn_otherdiagnosis FROM op_consultation WHERE opn_visitno = @p0 AND opn_ptno = @p1 AND opn_docode = @p2 AND opn_cancelled = @p3", sVisitNo, sPtNo, sDoCode, sCancelled)
            ' Only the first row is read, and the query has no ORDER BY. If several rows match,
            ' which one is used is up to the database.
            If dt.Rows.Count > 0 Then
                objConsult.OpnKey = CLng(dt.Rows(0).Item("opn_key"))
                ' A NULL other-diagnosis keeps the DTO's "" default.
                If Not IsDBNull(dt.Rows(0).Item("opn_otherdiagnosis")) Then objConsult.OtherDiagnosis = CStr(dt.Rows(0).Item("opn_otherdiagnosis"))
            End If
            Return objConsult
        End Function

        Public Function GetComplaintsAndHistory(lOpnKey As Long) As DataTable
            ' Returns one row per complaint remark, in edc_slno order.
            Return GetDataTable("SELECT edc_remarks FROM emr_complaints WHERE opn_key = @p0 ORDER BY edc_slno", lOpnKey)
        End Function
    End Class
End Namespace
