Namespace Cylaza.Mediware.CAS.Core
    Public Class GenFunction
        ' Sends a browser with no signed-in user to the sign-in page, which brings it back here.
        Public Sub CheckSession()
            Dim context As HttpContext = HttpContext.Current
            If context.Session("UserId") Is Nothing Then
                context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl))
            End If
        End Sub

        ' Registers a start-up script once per script; bOnReady makes it wait until the document is ready.
        Public Sub RunScript(page As Page, sScript As String, bOnReady As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), sScript, IIf(bOnReady, "$(function () { " & sScript & " });", sScript), True)
        End Sub

        Public Function GetDateString(dDate As Date, sFormat As String) As String
            Return dDate.ToString(sFormat, CultureInfo.InvariantCulture)
        End Function

        Public Function ConvertToDate(sDate As String, ByRef dDate As Date, sFormat As String) As Boolean
            Return Date.TryParseExact(sDate, sFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dDate)
        End Function

        ' sUserId and sPageName say who and where, when the caller knows them.
        Public Sub AddToLogFile(sMessage As String, ex As Exception, sUserId As String, sPageName As String)
            IO.File.AppendAllText(HostingEnvironment.MapPath("~/App_Data/ErrorLog.txt"), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sMessage & " " & sUserId & " " & sPageName & vbCrLf & ex.ToString() & vbCrLf)
        End Sub
    End Class
End Namespace
