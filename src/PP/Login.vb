Imports Cylaza.Sysatro.CAS.Domain

' ~/PP/Login.aspx: signs a portal user in and sets the session keys that ViewAttachments.aspx reads.
Public Class PP_Login
    Implements IHttpHandler, SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        ' A GET leaves this empty, so the form is written with an empty message paragraph.
        Dim message = ""
        If context.Request.HttpMethod = "POST" Then
            Dim userName = context.Request.Form("txtUserName")
            Dim password = context.Request.Form("txtPassword")
            If String.IsNullOrWhiteSpace(userName) OrElse String.IsNullOrWhiteSpace(password) Then
                message = "Enter the user name and the password."
            Else
                Dim session = context.Session
                ' The session's hospital is the first hospital by code. ValidateAndInsertUser
                ' reads it from Session("HoCode"), so it must be set before that call.
                session("HoCode") = (New HospitalBLL).Retrieve(New Cylaza.Sysatro.CAS.Core.Criteria).ElementAtOrDefault(0).HospitalCode
                ' The lookup uses the trimmed name and password, while Uname and Pwd below keep
                ' the text as posted.
                Dim objDTO = (New PortalUserBLL()).ValidateAndInsertUser(userName.Trim(), password.Trim())
                If objDTO.PunCode <> 0 Then
                    session("PortalUserCode") = objDTO.PunCode
                    session("PortalUserName") = objDTO.UserName
                    session("PortalPatient") = objDTO.PatientNo
                    session("PortalDispName") = objDTO.DisplayName
                    session("Balance") = objDTO.Balance
                    session("Uname") = userName
                    session("Pwd") = password
                    ' With False the response is not ended at once; the Return keeps the form from
                    ' being written after the redirect.
                    context.Response.Redirect("ViewAttachments.aspx", False)
                    Return
                End If
                message = "Invalid user name or password."
            End If
        End If
        context.Response.ContentType = "text/html"
        ' Only the message is HTML-encoded into the page; the input names are the form fields that
        ' the POST branch reads.
        context.Response.Write("<!DOCTYPE html><html><head><title>|| Patient Portal ||</title></head><body>" &
            "<form method=""post"" action=""Login.aspx""><h2>Sign in</h2><p>" & HttpUtility.HtmlEncode(message) & "</p>" &
            "<p>User name <input name=""txtUserName"" /></p><p>Password <input name=""txtPassword"" type=""password"" /></p>" &
            "<p><input type=""submit"" value=""Sign in"" /></p></form></body></html>")
    End Sub
End Class
