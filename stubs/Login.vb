' Stand-in for the record's sign-in, which belongs to another part of the EMR: it takes a user id,
' keeps it in the session where GenFunction.CheckSession looks, and goes back to ReturnUrl.
Public Class Login
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Request.Form("UserId") <> "" Then
            Session("UserId") = Request.Form("UserId")
            Response.Redirect(Request.QueryString("ReturnUrl"))
        End If
        Response.Write("<form method='post'>User id <input name='UserId' autofocus /> <button type='submit'>Sign in</button></form>")
    End Sub
End Class
