Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain

' ~/PP/Attachments.ashx: for a patient linked and active for the signed-in portal user, the list of the
' patient's attachments as JSON (?ptno=), or one attachment's file (?ptno=&slno=).
Public Class PP_Attachments
    Implements IHttpHandler, SessionState.IRequiresSessionState

    ''' <summary>
    ''' ProcessRequest keeps all its state in locals, so one instance can serve many requests.
    ''' </summary>
    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        ' A request without PortalUserCode in the session is sent to the sign-in page and goes no
        ' further.
        Call New GenFunction().CheckPotalSession()
        Dim patientNo = context.Request.QueryString("ptno")
        Dim serialNo = context.Request.QueryString("slno")
        ' The patient must be one of the signed-in user's links with PPN_ACTIVE 1. Otherwise the
        ' answer is a 404 with no body, the same as for an unknown attachment.
        Dim linked = (New PortalUserBLL).GetLinkedPatients(context.Session("PortalUserCode")).AsEnumerable().
            Any(Function(row) row.Field(Of String)("PT_NO") = patientNo AndAlso row.Field(Of Integer)("PPN_ACTIVE") = 1)
        Dim attachments As New PatientAttachmentBLL
        If Not linked Then
            context.Response.StatusCode = 404
        ElseIf serialNo Is Nothing Then
            ' The anonymous object's property names become the JSON keys SlNo, No, Date and
            ' FileName, and the date is written as yyyy-MM-dd.
            Dim list = attachments.GetAttachments(patientNo).AsEnumerable().Select(
                Function(row) New With {.SlNo = row("bm_slno"), .No = row("bm_no"),
                                        .[Date] = row.Field(Of Date)("bm_ddt").ToString("yyyy-MM-dd"), .FileName = row("bm_file_name")})
            context.Response.ContentType = "application/json"
            context.Response.Write(New Script.Serialization.JavaScriptSerializer().Serialize(list.ToArray()))
        Else
            Dim file = attachments.GetAttachment(patientNo, CInt(serialNo))
            If file.Rows.Count = 0 Then
                context.Response.StatusCode = 404
            Else
                ' The content type follows the file name's extension; for example, note.txt gives
                ' text/plain, as the tests check.
                context.Response.ContentType = MimeMapping.GetMimeMapping(file.Rows(0).Field(Of String)("bm_file_name"))
                context.Response.BinaryWrite(file.Rows(0).Field(Of Byte())("bm_content"))
            End If
        End If
    End Sub
End Class
