' Stand-in for the program's sign-in page, ~/Login.aspx (not part of this screen): it puts the session values the
' screen reads (HoCode, UserCode, UserName, OutletCode, LbCode) from its query string into the session and sends the
' browser on to ReturnUrl. Without a UserCode it shows a form that asks for them.
Namespace ASP
    Public Class login_aspx
        Inherits System.Web.UI.Page
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared ReadOnly Keys() As String = {"HoCode", "UserCode", "UserName", "OutletCode", "LbCode"}

        Protected Overrides Sub OnLoad(e As EventArgs)
            If Len(Request.QueryString("UserCode")) > 0 Then
                For Each key In Keys
                    Session(key) = Request.QueryString(key)
                Next
                Response.Redirect(Request.QueryString("ReturnUrl"))
            End If
            Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""get"">")
            For Each key In Keys
                Response.Write("<label>" & key & " <input name=""" & key & """/></label><br/>")
            Next
            Response.Write("<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(Request.QueryString("ReturnUrl")) & """/>" &
                "<input type=""submit"" value=""Sign in""/></form></body></html>")
            Response.End()
        End Sub
    End Class
End Namespace
