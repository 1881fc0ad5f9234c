Namespace Cylaza.Sysatro.CAS.Core
    Public Class GenFunction

        ' Sends a request that has no portal session to the sign-in page.
        Public Sub CheckPotalSession()
            If HttpContext.Current.Session("PortalUserCode") Is Nothing Then
                HttpContext.Current.Response.Redirect("~/PP/Login.aspx", True)
            End If
        End Sub

        ' Makes the browser run the script once the page has loaded, after full and partial postbacks alike.
        Public Sub RunScript(page As Page, script As String, hasScriptTags As Boolean)
            ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, Not hasScriptTags)
        End Sub

        ' Appends one line to App_Data/ErrorLog.txt under the web root.
        Public Sub AddToLogFile(message As String, ex As Exception, detail1 As String, detail2 As String)
            Dim folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data")
            Directory.CreateDirectory(folder)
            File.AppendAllText(Path.Combine(folder, "ErrorLog.txt"),
                               String.Join(" | ", DateTime.Now.ToString("s"), message, ex, detail1, detail2) & Environment.NewLine)
        End Sub
    End Class
End Namespace
