' Stand-in: the hospital system's sign-in is not part of this program. This plain page, served at
' web.config's SignInUrl, asks for a user code and a clinic code and puts them into the session
' as UserCode and HoCode, then opens the mapping page. It checks nothing.
Namespace ASP
    Public Class signin_aspx
        Inherits Page
        Implements System.Web.SessionState.IRequiresSessionState

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If Request.HttpMethod = "POST" Then
                Session("UserCode") = Request.Form("UserCode")
                Session("HoCode") = Request.Form("HoCode")
                Response.Redirect("~/TV/TVDoctorRoomMapping.aspx")
            End If
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            writer.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"" action=""SignIn.aspx"">" &
                "<p><label>User code <input name=""UserCode"" /></label></p>" &
                "<p><label>Clinic code <input name=""HoCode"" /></label></p>" &
                "<p><input type=""submit"" value=""Sign in"" /></p></form></body></html>")
        End Sub
    End Class
End Namespace
