Imports System.Web
Imports System.Web.Services
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

''' <summary>
''' Serves an MRI request form: on first load it fills the request fields and builds one checkbox
''' table per study type, and a shared web method takes the posted values and study selections to
''' save them.
''' </summary>
Public Class EMR_MRIRequestForm
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents ScriptManager1 As System.Web.UI.ScriptManager
    Protected WithEvents updateProgress1 As System.Web.UI.UpdateProgress
    Protected WithEvents lblTitle As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtDate As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents chkApp As System.Web.UI.HtmlControls.HtmlInputCheckBox
    Protected WithEvents TxtAppDate As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtClinicalFindings As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtDiagnosis As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents divRoutineDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtOther As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents divSpecialDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents optYes As System.Web.UI.HtmlControls.HtmlInputRadioButton
    Protected WithEvents optNo As System.Web.UI.HtmlControls.HtmlInputRadioButton
    Protected WithEvents divOtherDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnShowPrint As System.Web.UI.HtmlControls.HtmlButton
    Protected WithEvents frmMRIRequest As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Each LoadMRIMasters call fetches the saved request again and refills the same shared fields,
    ''' so the three calls write identical values. Only the study table each call builds differs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objcomm As New GenFunction
        objcomm.CheckSession()
        If Not IsPostBack Then
            LoadMRIMasters("R")
            LoadMRIMasters("S")
            ' The "O" call reads optNo.Checked, which is already set by this point from the saved
            ' METTALICIMPLANT value. That is what disables the Others checkboxes when the implant
            ' answer was No.
            LoadMRIMasters("O")
        End If
    End Sub
    ''' <summary>
    ''' Builds the checkbox table for one study type ("R", "S", anything else is Others) into its
    ''' div. It also fills the header fields, either from a saved request or, if none exists, from
    ''' the consultation's diagnoses and complaints. The StringBuilder sb is shared by every step,
    ''' so it must be empty before the table HTML is started.
    ''' </summary>
    Public Sub LoadMRIMasters(sType As String)
        Dim objGen As New GenFunction
        Try
            Dim objMRI As New InvestigationBLL
            Dim dt As New DataTable
            Dim dtMRI As New DataTable
            Dim dtMRIDet As New DataTable
            Dim sb As New System.Text.StringBuilder
            Dim chkStatus As String
            Dim iCnt As Integer = 1
            Dim typ As String = ""

            If (sType = "R") Then
                typ = "Routine Studies"
            ElseIf (sType = "S") Then
                typ = "Special Studies"
            Else
                typ = "Others"
            End If
            chkStatus = ""
            ' The saved request is matched on the pt_no, DoCode and VisitNo query-string values.
            ' Only the first returned row is used.
            dtMRI = objMRI.GetMRIRequest(Request.Item("pt_no"), Request.Item("DoCode"), Request.Item("VisitNo"))
            If dtMRI.Rows.Count > 0 Then
                ' Printing is enabled only when a saved request exists.
                btnShowPrint.Disabled = False
                ' With no saved request dtMRIDet stays an empty table, so no study checkbox is
                ' pre-checked.
                dtMRIDet = objMRI.GetMRIStudies(CLng(dtMRI.Rows(0).Item("MR_SLNO")))
                txtDate.Value = objGen.GetDateString(CDate(dtMRI.Rows(0).Item("MR_REQDATE")), "dd/MM/yyyy")
                If Not IsDBNull(dtMRI.Rows(0).Item("MR_APPDATE")) Then
                    ' Uses the 12-hour format with AM/PM. SaveMRIRequest parses appdate with this
                    ' same pattern, so both must change together.
                    TxtAppDate.Value = objGen.GetDateString(CDate(dtMRI.Rows(0).Item("MR_APPDATE")), "dd/MM/yyyy hh:mm:ss tt")
                    chkApp.Checked = True
                    TxtAppDate.Disabled = False
                End If
                If Not IsDBNull(dtMRI.Rows(0).Item("MR_HISTORY")) Then
                    txtClinicalFindings.Value = CStr(dtMRI.Rows(0).Item("MR_HISTORY"))
                End If
                If Not IsDBNull(dtMRI.Rows(0).Item("Diagnosis")) Then
                    txtDiagnosis.Value = CStr(dtMRI.Rows(0).Item("Diagnosis"))
                End If
                If Not IsDBNull(dtMRI.Rows(0).Item("OTHERS")) Then
                    txtOther.Value = CStr(dtMRI.Rows(0).Item("OTHERS"))
                End If
                If Not IsDBNull(dtMRI.Rows(0).Item("METTALICIMPLANT")) Then
                    ' Any value other than "Y" is shown as No.
                    If dtMRI.Rows(0).Item("METTALICIMPLANT") = "Y" Then
                        optYes.Checked = True
                        ' Besides setting Checked on the server, the matching radio is also
                        ' clicked on the client through RunScript.
                        objGen.RunScript(Me, "$('#optYes').click();", True)
                    Else
                        optNo.Checked = True
                        objGen.RunScript(Me, "$('#optNo').click();", True)
                    End If
                End If
            Else
                Dim objDiag As New DiagnosisBLL
                Dim objOPConsult As New OpConsultDto
                Dim objOP As New OpConsultBLL
                objOPConsult = objOP.GetOpConsultation(Request.Item("VisitNo"), Request.Item("pt_no"), Request.Item("DoCode"), "N")
                dt = objDiag.LoadDiagnosis(Request.Item("pt_no"), objOPConsult.OpnKey, "", "")
                If dt.Rows.Count > 0 Or objOPConsult.OtherDiagnosis.Trim.Length > 0 Then
                    Dim dr As DataRow
                    ' Select with an empty filter returns every row, sorted ascending by
                    ' ICD_LEVEL. A row with ICD_TYPE 1, no ICC_ORGICDCODE, code A1 and description
                    ' Foo becomes the line "? A1 - Foo".
                    For Each dr In dt.Select("", "ICD_LEVEL")
                        If dr("ICD_TYPE") = 1 Then
                            sb.Append("? ")
                        End If
                        If Not IsDBNull(dr.Item("ICC_ORGICDCODE")) Then
                            sb.AppendLine(dr.Item("ICC_ORGICDCODE") & " - " & dr.Item("ICD_DESC"))
                        Else
                            sb.AppendLine(dr.Item("ICD_CODE") & " - " & dr.Item("ICD_DESC"))
                        End If
                    Next
                    ' The free-text other diagnosis is appended after the coded lines, even when
                    ' no coded rows exist.
                    sb.AppendLine(objOPConsult.OtherDiagnosis)
                End If
                txtDiagnosis.Value = sb.ToString()
                ' Clearing here keeps the diagnosis text out of the remarks and out of the table
                ' HTML built later.
                sb.Clear()
                Dim dtRemarks As New DataTable
                dtRemarks = objOP.GetComplaintsAndHistory(objOPConsult.OpnKey)
                If dtRemarks.Rows.Count > 0 Then
                    For Each dr As DataRow In dtRemarks.Rows
                        ' Each complaint/history remark becomes one line of the clinical findings.
                        sb.AppendLine(dr("EDC_REMARKS"))
                    Next
                    txtClinicalFindings.Value = sb.ToString()
                    sb.Clear()
                End If
            End If
            dt = objMRI.GetMRIMaster(sType)
            If dt.Rows.Count > 0 Then
                ' The table id gets the type suffix, so the three tables are tblMRI_R, tblMRI_S
                ' and tblMRI_O.
                sb.AppendLine("<table id='tblMRI_" & sType & "' class='tblMRI TableData FS11' cellpadding='2' cellspacing='0'>")
                sb.AppendLine("<thead>")
                sb.AppendLine("<tr>")
                sb.AppendLine("<th class='TableHead' style='width:2%;text-align:left;'>Sl#</th>")
                sb.AppendLine("<th class='TableHead' style='width:1%;text-align:left;'></th>")
                sb.AppendLine("<th class='TableHead' style='width:97%;text-align:left;'>" & typ & "</th>")
                sb.AppendLine("</tr>")
                sb.AppendLine("</thead>")
                sb.AppendLine("<tbody>")
                For Each dr As DataRow In dt.Rows
                    sb.AppendLine("<tr>")
                    ' iCnt starts at 1 and numbers both the Sl# column and the checkbox ids. For
                    ' example, the third Special row gets the id chkS_3, which its label's for
                    ' attribute points to.
                    sb.AppendLine("<td>" & iCnt & "</td>")
                    chkStatus = ""
                    If dtMRIDet.Rows.Count > 0 Then
                        ' A study is pre-checked when any saved study row has the same MRI_CODE.
                        If dtMRIDet.Select("MRI_CODE='" & dr("MRI_CODE") & "'").Length > 0 Then
                            chkStatus = "Checked='checked'"
                        End If
                    End If
                    ' data-mricode carries the study code to the client. Others checkboxes are
                    ' rendered disabled when the No implant radio is checked.
                    sb.AppendLine("<td><input type='checkbox' id='chk" & sType & "_" & iCnt & "' " & chkStatus & " data-mricode='" & dr("MRI_CODE") & "' " & IIf(sType = "O" And optNo.Checked = True, "disabled='disabled'", "") & "></td>")
                    sb.AppendLine("<td><label for='chk" & sType & "_" & iCnt & "'>" & dr("MRI_DESC") & "</label></td>")
                    sb.AppendLine("</tr>")
                    iCnt = iCnt + 1
                Next
                sb.AppendLine("</tbody>")
                sb.AppendLine("</table>")
                If (sType = "R") Then
                    divRoutineDet.InnerHtml = sb.ToString
                ElseIf (sType = "S") Then
                    divSpecialDet.InnerHtml = sb.ToString
                Else
                    divOtherDet.InnerHtml = sb.ToString
                End If
                ' The SetDatatableDetails call is registered only for types whose master list has
                ' rows.
                objGen.RunScript(Me, "SetDatatableDetails();", False)
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown. The page still renders with whatever fields were
            ' filled before the failure.
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Shared, so it has no access to the page's controls. Every input comes from paramData and the
    ''' three arrays. A missing key throws, which is logged and returns False. The Boolean results
    ''' are converted to the String return type, giving "True" or "False".
    ''' </summary>
    <WebMethod()>
    Public Shared Function SaveMRIRequest(paramData As Dictionary(Of String, String), MRIRoutine() As String, MRISpecial() As String, MRIOther() As String) As String
        Dim objGen As New GenFunction
        Dim objInv As New InvestigationBLL
        Try
            Dim dto As New MRIRequestDTO
            dto.Ptno = paramData.Item("ptno")
            dto.Visitno = paramData.Item("visitNo")
            dto.Docode = paramData.Item("docode")
            ' An empty date string leaves the DTO's date field at its default.
            If paramData("reqdate") <> "" Then
                objGen.ConvertToDate(paramData.Item("reqdate"), dto.ReqDate, "dd/MM/yyyy")
            End If
            If paramData("appdate") <> "" Then
                ' Parses with the same pattern LoadMRIMasters uses to display the appointment
                ' date.
                objGen.ConvertToDate(paramData.Item("appdate"), dto.AppDate, "dd/MM/yyyy hh:mm:ss tt")
            End If
            dto.ClinicalFindings = paramData.Item("clinicalfind")
            dto.Diagnosis = paramData.Item("diagnosis")
            dto.Implant = paramData.Item("implant")
            dto.Other = paramData.Item("other")

            ' The three study-code arrays are passed through unchanged, one per study type.
            If objInv.SaveMRIRequest(dto, MRIRoutine, MRISpecial, MRIOther) = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

End Class
