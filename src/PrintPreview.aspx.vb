' The print preview of a saved request, opened by the form's Print button in a window of its own.
Public Class EMR_PrintPreview
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objGen As New GenFunction
        ' Runs before anything is read, so a browser without a session is redirected before any
        ' record is loaded.
        objGen.CheckSession()
        Dim objMRI As New InvestigationBLL
        Dim dtMRI As New DataTable
        ' Only Page=MRIREQUESTFORM loads a request. Any other value leaves the table empty, and
        ' the page answers that there is nothing to print.
        If Request.Item("Page") = "MRIREQUESTFORM" Then
            dtMRI = objMRI.GetMRIRequest(Request.Item("PT_NO"), Request.Item("DoCode"), Request.Item("VisitNo"))
        End If
        If dtMRI.Rows.Count = 0 Then
            Response.Write("<p>There is nothing to print.</p>")
            Return
        End If
        Dim dr As DataRow = dtMRI.Rows(0)
        ' Only the first request row is printed; its MR_SLNO selects the saved study codes.
        Dim dtMRIDet As DataTable = objMRI.GetMRIStudies(CLng(dr.Item("MR_SLNO")))
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("<!DOCTYPE html><html><head><title>MRI Request Form</title>")
        sb.AppendLine("<style>th { text-align: left; vertical-align: top; padding-right: 12px; } td { white-space: pre-wrap; }</style></head>")
        ' The onload handler opens the browser's print dialog as soon as the page has loaded.
        sb.AppendLine("<body onload='window.print();'><h3>MRI Request Form</h3><table>")
        AddRow(sb, "Patient No", Request.Item("PT_NO"))
        AddRow(sb, "Visit No", Request.Item("VisitNo"))
        AddRow(sb, "Doctor Code", Request.Item("DoCode"))
        AddRow(sb, "Request Date", objGen.GetDateString(CDate(dr.Item("MR_REQDATE")), "dd/MM/yyyy"))
        ' A NULL appointment prints as empty. Otherwise it uses a 12-hour clock with AM/PM, for
        ' example 15/12/2026 02:30:00 PM.
        AddRow(sb, "Appointment Date", If(IsDBNull(dr.Item("MR_APPDATE")), "", objGen.GetDateString(CDate(dr.Item("MR_APPDATE")), "dd/MM/yyyy hh:mm:ss tt")))
        AddRow(sb, "Clinical Findings", dr.Item("MR_HISTORY").ToString())
        AddRow(sb, "Diagnosis", dr.Item("Diagnosis").ToString())
        ' For each type, the master list is walked in code order, and each description whose code
        ' is among the saved studies is added followed by a line feed. The pre-wrap style then
        ' shows each description on its own line, and a type with no saved code gets an empty row.
        For Each sType As String In {"R", "S", "O"}
            Dim sStudies As String = ""
            For Each drMaster As DataRow In objMRI.GetMRIMaster(sType).Rows
                If dtMRIDet.Select("MRI_CODE='" & drMaster("MRI_CODE") & "'").Length > 0 Then
                    sStudies = sStudies & drMaster("MRI_DESC") & vbLf
                End If
            Next
            ' "R" maps to Routine Studies, "S" to Special Studies, and any other type to Others.
            AddRow(sb, IIf(sType = "R", "Routine Studies", IIf(sType = "S", "Special Studies", "Others")), sStudies)
        Next
        AddRow(sb, "Metallic Implant", IIf(dr.Item("METTALICIMPLANT").ToString() = "Y", "Yes", "No"))
        AddRow(sb, "If Any Other", dr.Item("OTHERS").ToString())
        sb.AppendLine("</table></body></html>")
        Response.Write(sb.ToString())
    End Sub

    Private Sub AddRow(sb As System.Text.StringBuilder, sLabel As String, sValue As String)
        ' Only the value is HTML-encoded, because labels are fixed text. For example, O'Brien is
        ' written as O&#39;Brien.
        sb.AppendLine("<tr><th>" & sLabel & "</th><td>" & HttpUtility.HtmlEncode(sValue) & "</td></tr>")
    End Sub
End Class
