Imports Cylaza.Sysatro.CAS.Core

Namespace Cylaza.Sysatro.CAS.Domain
    Public Class PortalUserDto
        Public Property PunCode As Integer
        Public Property UserName As String
        Public Property PatientNo As String
        Public Property DisplayName As String
        Public Property Balance As Decimal
    End Class

    Public Class PortalUserBLL
        ''' <summary>
        ''' The SELECT and the INSERT ... RETURNING below share this column list, so both give rows
        ''' that the same code reads into PortalUserDto. The leading space lets it follow SELECT and
        ''' RETURNING directly.
        ''' </summary>
        Private Const UserColumns = " pun_code, pun_user_name, pun_pt_no, pun_display_name, pun_balance"

        Public Function GetPortalSettings(hospitalCode As String) As DataTable
            ' The quoted alias keeps the column name PSC_DISTRIBUTED in upper case for whoever
            ' reads the table; a hospital with no settings row yields an empty table.
            Return DataAccess.GetDataTable("SELECT psc_distributed AS ""PSC_DISTRIBUTED"" FROM portal_settings WHERE psc_ho_code = @p0", hospitalCode)
        End Function

        ' All the patients linked to the portal user, active or not.
        Public Function GetLinkedPatients(portalUserCode As Integer) As DataTable
            ' PPN_ACTIVE comes back as stored. Attachments.ashx keeps only the rows whose value is
            ' 1, and the tests link with 1 or 0.
            Return DataAccess.GetDataTable("SELECT p.pt_no AS ""PT_NO"", p.pt_name AS ""PatientName"", l.ppn_active AS ""PPN_ACTIVE"" " &
                                           "FROM portal_patient_link l JOIN patient p ON p.pt_no = l.ppn_pt_no " &
                                           "WHERE l.ppn_pun_code = @p0 ORDER BY p.pt_no", portalUserCode)
        End Function

        ' The user of the hospital in Session("HoCode"); one that only another hospital of the group has is
        ' inserted for this hospital first. PunCode is 0 where no hospital has that user with that password.
        Public Function ValidateAndInsertUser(userName As String, password As String) As PortalUserDto
            Dim hospitalCode = HttpContext.Current.Session("HoCode")
            Dim table = DataAccess.GetDataTable("SELECT" & UserColumns & " FROM portal_user " &
                                                "WHERE pun_ho_code = @p0 AND pun_user_name = @p1 AND pun_password = @p2",
                                                hospitalCode, userName, password)
            If table.Rows.Count = 0 Then
                ' This runs only when this hospital has no matching user. It copies at most one
                ' matching row of another hospital listed in multi_hospital under this hospital's
                ' code. RETURNING gives the new row in the same shape as the SELECT, or no row
                ' where nothing matched, so the code below serves both paths.
                table = DataAccess.GetDataTable("INSERT INTO portal_user (pun_ho_code, pun_user_name, pun_password, pun_pt_no, pun_display_name) " &
                                                "SELECT @p0, pun_user_name, pun_password, pun_pt_no, pun_display_name FROM portal_user " &
                                                "WHERE pun_ho_code <> @p0 AND pun_user_name = @p1 AND pun_password = @p2 " &
                                                "AND pun_ho_code IN (SELECT mh_code FROM multi_hospital) LIMIT 1 RETURNING" & UserColumns,
                                                hospitalCode, userName, password)
            End If
            Dim user As New PortalUserDto
            ' An empty table leaves every property at its default, PunCode 0, and that is how
            ' Login tells a failed sign-in apart.
            If table.Rows.Count > 0 Then
                Dim row = table.Rows(0)
                user.PunCode = row.Field(Of Integer)("pun_code")
                user.UserName = row.Field(Of String)("pun_user_name")
                user.PatientNo = row.Field(Of String)("pun_pt_no")
                user.DisplayName = row.Field(Of String)("pun_display_name")
                user.Balance = row.Field(Of Decimal)("pun_balance")
            End If
            Return user
        End Function
    End Class
End Namespace
