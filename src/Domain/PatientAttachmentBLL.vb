Imports Cylaza.Sysatro.CAS.Core

Namespace Cylaza.Sysatro.CAS.Domain
    ' A patient's attachments: each has a serial number, a number, a date and a file.
    Public Class PatientAttachmentBLL
        Public Function GetAttachments(patientNo As String) As DataTable
            Return DataAccess.GetDataTable("SELECT bm_slno, bm_no, bm_ddt, bm_file_name FROM patient_attachment " &
                                           "WHERE bm_pt_no = @p0 ORDER BY bm_slno", patientNo)
        End Function

        ' The attachment's file name and content; no rows where the patient has no such attachment.
        Public Function GetAttachment(patientNo As String, serialNo As Integer) As DataTable
            Return DataAccess.GetDataTable("SELECT bm_file_name, bm_content FROM patient_attachment " &
                                           "WHERE bm_pt_no = @p0 AND bm_slno = @p1", patientNo, serialNo)
        End Function
    End Class
End Namespace
