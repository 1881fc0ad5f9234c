Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Linq
Partial Class PP_ViewAttachments
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper that this page uses for the portal session check, client script injection and
    ''' error logging.
    ''' </summary>
    Dim _genFun As New GenFunction

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The session check and LoadSettings run on every request, so the distributed-database
        ' flag is refreshed before any event handler reads it.
        _genFun.CheckPotalSession()
        ' On first load this runs before FillHospital, so the dropdown is still empty and the
        ' session hospital code is used.
        LoadSettings()
        If Not IsPostBack Then
            FillHospital()
            FillRepeater()
        Else
            ' Postbacks rebuild the page markup, so the client-side SetDataTable script is queued
            ' again.
            _genFun.RunScript(Me, "SetDataTable();", False)
        End If
    End Sub
    Sub LoadSettings()
        Try
            Dim strHospitalCode As String = ""
            If cmbHospital.Items.Count > 0 Then
                ' A selected hospital that differs from the session one takes precedence;
                ' otherwise the session value is used.
                If Not Session("HoCode").Equals(cmbHospital.SelectedValue) Then
                    strHospitalCode = cmbHospital.SelectedValue
                Else
                    strHospitalCode = Session("HoCode")
                End If
            Else
                strHospitalCode = Session("HoCode")
            End If
            Dim dtDisDB = (New PortalUserBLL).GetPortalSettings(strHospitalCode)
            If Not IsNothing(dtDisDB) AndAlso dtDisDB.Rows.Count > 0 Then
                Dim dr = dtDisDB.Select()
                ' Only the first settings row is read; if none come back, the previous ViewState
                ' value is kept.
                Me.ViewState("_DistributedDB") = dr(0).Item("PSC_DISTRIBUTED")
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#Region "Functions"


    Private Sub FillHospital()
        Dim objHospitalBLL As New HospitalBLL
        Dim objMultiHospitalBLL As New MultiHospitalBLL
        Dim objCriteria As New Criteria
        Dim objHospitalDto As New HospitalDto

        ' The first hospital from an unfiltered query becomes the default selection, before the
        ' Active filter is added to the criteria.
        objHospitalDto = objHospitalBLL.Retrieve(objCriteria).ElementAtOrDefault(0)
        objCriteria.Add("Active", "=", "Y", "")
        cmbHospital.DataSource = objMultiHospitalBLL.RetrieveAsDt(objCriteria)
        cmbHospital.DataTextField = "MultiHospitalName"
        cmbHospital.DataValueField = "MH_Code"
        cmbHospital.DataBind()
        cmbHospital.SelectedValue = objHospitalDto.HospitalCode
        ' The picker is shown unless exactly one active hospital exists; this runs the query a
        ' second time.
        If Not objMultiHospitalBLL.RetrieveAsDt(objCriteria).Rows.Count = 1 Then
            divHospital.Style.Remove("display")
        Else
            divHospital.Style.Add("display", "none")
        End If
    End Sub
    Public Sub FillRepeater()
        Try
            Dim dtViewAtt As New DataTable
            Dim objPortalbll As New PortalUserBLL()
            dtViewAtt = objPortalbll.GetLinkedPatients(Session("PortalUserCode"))
            ' Keeps active links whose patient number is exactly ten characters, e.g. "1234567890"
            ' passes and "12345" is dropped.
            Dim expression = "LEN([PT_NO])=10" _
                     + " AND [PPN_ACTIVE]=1"
            Dim foundRows = dtViewAtt.Select(expression)
            ' CopyToDataTable throws on an empty row set, so that case binds a blank table
            ' instead.
            If foundRows.Count > 0 Then
                rptPatients.DataSource = foundRows.CopyToDataTable()
                rptPatients.DataBind()
            Else
                rptPatients.DataSource = New DataTable
                rptPatients.DataBind()
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region

    Protected Sub cmbHospital_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHospital.SelectedIndexChanged
        If Not IsNothing(Me.ViewState("_DistributedDB")) Then
            ' When the flag is "Y", the session switches to the chosen hospital and the stored
            ' credentials are revalidated against it.
            If Me.ViewState("_DistributedDB") = "Y" Then
                Dim strHoCode = Session("HoCode")
                Session("HoCode") = cmbHospital.SelectedValue
                Dim objDTO = (New PortalUserBLL()).ValidateAndInsertUser(Session("Uname").ToString().Trim(), Session("Pwd").ToString().Trim())
                ' A zero user code is treated as failure, so the session hospital is restored.
                If objDTO.PunCode <> 0 Then
                    Session.Add("PortalUserCode", objDTO.PunCode)
                    Session.Add("PortalUserName", objDTO.UserName)
                    Session.Add("PortalPatient", objDTO.PatientNo)
                    Session.Add("PortalDispName", objDTO.DisplayName)
                    Session("Balance") = objDTO.Balance
                    ' Settings reload so the flag matches the newly selected hospital.
                    LoadSettings()
                    FillRepeater()
                Else
                    Session("HoCode") = strHoCode
                End If
            Else
                FillRepeater()
            End If
        Else
            FillRepeater()
        End If
    End Sub
End Class
