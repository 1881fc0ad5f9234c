<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' These tests sign in and browse the running site through TestSite. Parallel runs are off for the
''' assembly, because the box test counts active hospitals and a parallel test adding one would
''' change that count.
''' </summary>
Public Class PortalTests
    ''' <summary>
    ''' This markup is in the page only while the hospital box is hidden, that is, while the page
    ''' offers no choice of hospital.
    ''' </summary>
    Private Const HiddenBox = "id=""divHospital"" class=""option_box"" style=""display:none;"""

    <Fact>
    Public Sub SignInTakesTheRightPasswordOnly()
        Dim userName = AddUser()
        Dim response = Post(NewClient(), "Login.aspx", "txtUserName", userName, "txtPassword", "pw")
        ' Redirects are not followed, so the last segment of the Location header shows where the
        ' right password leads.
        Assert.Equal("ViewAttachments.aspx", response.Headers.Location.ToString().Split("/"c).Last())
        Dim wrong = Post(NewClient(), "Login.aspx", "txtUserName", userName, "txtPassword", "wrong")
        Assert.Contains("Invalid user name or password.", wrong.Content.ReadAsStringAsync().Result)
        Dim empty = Post(NewClient(), "Login.aspx", "txtUserName", userName, "txtPassword", "")
        Assert.Contains("Enter the user name and the password.", empty.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub PageWithoutSessionGoesToSignIn()
        Dim response = NewClient().GetAsync("ViewAttachments.aspx").Result
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.Equal("/PP/Login.aspx", response.Headers.Location.ToString())
    End Sub

    <Fact>
    Public Sub ListShowsActiveLinksWithTenCharacterNumbersOnly()
        Dim userName = AddUser()
        Dim shown = AddPatient(10, "Shown Patient")
        Link(userName, shown, 1)
        Link(userName, AddPatient(10, "Inactive Link"), 0)
        Link(userName, AddPatient(8, "Short Number"), 1)
        Dim page = GetPage(SignedIn(userName))
        ' Of the three links, only the active one with a ten-digit number is listed; the inactive
        ' link and the eight-digit number are left out.
        Assert.Equal({shown}, PatientNumbers(page))
        Assert.Matches("<td>\s*1\s*</td>\s*<td>\s*" & shown & "[\s\S]*Shown Patient", page)
    End Sub

    <Fact>
    Public Sub HospitalBoxShowsWithTwoActiveHospitalsOnly()
        Dim client = SignedIn(AddUser())
        ' With only H1 active the box is hidden. One more active hospital makes it visible, with
        ' the new code as an option.
        Assert.Contains(HiddenBox, GetPage(client))
        Dim code = AddHospital("N")
        Try
            Dim page = GetPage(client)
            Assert.DoesNotContain(HiddenBox, page)
            Assert.Contains("value=""" & code & """>Test Hospital", page)
        Finally
            RemoveHospital(code)
        End Try
    End Sub

    <Fact>
    Public Sub DistributedHospitalSignsTheUserInThere()
        Dim userName = AddUser()
        Link(userName, AddPatient(10, "First Hospital Patient"), 1)
        Dim code = AddHospital("Y")
        Try
            Dim client = SignedIn(userName)
            ' Choosing the distributed hospital signs the user in there. That hospital's copy of
            ' the user has no links yet, so the list is empty.
            Assert.Empty(PatientNumbers(ChooseHospital(client, GetPage(client), code)))
            Dim patientNo = AddPatient(10, "Second Hospital Patient")
            Link(userName, patientNo, 1, code)
            ' The link made for the second hospital's user appears on the next load, so the
            ' session now holds that user.
            Assert.Equal({patientNo}, PatientNumbers(GetPage(client)))
        Finally
            RemoveHospital(code)
        End Try
    End Sub

    ' A choice that fails to sign the user in leaves the session at the first hospital: a later choice of a
    ' hospital without a distributed setting then only refreshes the list.
    <Fact>
    Public Sub FailedHospitalChoiceKeepsTheSessionHospital()
        Dim userName = AddUser()
        Dim patientNo = AddPatient(10, "Kept Patient")
        Link(userName, patientNo, 1)
        Dim failing = AddHospital("Y")
        Dim plain = AddHospital("N")
        Try
            ' With no settings row, the plain hospital has no distributed setting.
            Sql("DELETE FROM portal_settings WHERE psc_ho_code = @p0", plain)
            Dim client = SignedIn(userName)
            ' With the password changed, the sign-in at the failing hospital finds no user there
            ' or at any other hospital, so nothing is copied.
            Sql("UPDATE portal_user SET pun_password = 'changed' WHERE pun_user_name = @p0", userName)
            ChooseHospital(client, GetPage(client), failing)
            ' The password is restored first, so the empty count below shows that the plain choice
            ' made no sign-in, not merely a failed one.
            Sql("UPDATE portal_user SET pun_password = 'pw' WHERE pun_user_name = @p0", userName)
            Assert.Equal({patientNo}, PatientNumbers(ChooseHospital(client, GetPage(client), plain)))
            Assert.Equal(0L, Sql("SELECT count(*) FROM portal_user WHERE pun_ho_code = @p0", plain))
        Finally
            RemoveHospital(failing)
            RemoveHospital(plain)
        End Try
    End Sub

    <Fact>
    Public Sub PlainHospitalOnlyRefreshesTheList()
        Dim userName = AddUser()
        Dim patientNo = AddPatient(10, "Kept Patient")
        Link(userName, patientNo, 1)
        Dim code = AddHospital("N")
        Try
            Dim client = SignedIn(userName)
            Assert.Equal({patientNo}, PatientNumbers(ChooseHospital(client, GetPage(client), code)))
            Assert.Equal(0L, Sql("SELECT count(*) FROM portal_user WHERE pun_ho_code = @p0", code))
        Finally
            RemoveHospital(code)
        End Try
    End Sub

    <Fact>
    Public Sub AttachmentsGoToLinkedPatientsOnly()
        Dim userName = AddUser()
        Dim linked = AddPatient(10, "Linked Patient")
        Dim other = AddPatient(10, "Other Patient")
        Link(userName, linked, 1)
        For Each patientNo In {linked, other}
            ' Both patients get an attachment with serial 1, so only the link check keeps the
            ' other patient's file back.
            Sql("INSERT INTO patient_attachment VALUES (@p0, 1, 'BM1', DATE '2026-12-01', 'note.txt', @p1)",
                patientNo, Text.Encoding.ASCII.GetBytes("note of " & patientNo))
        Next
        Dim client = SignedIn(userName)
        Assert.Equal("[{""SlNo"":1,""No"":""BM1"",""Date"":""2026-12-01"",""FileName"":""note.txt""}]",
                     client.GetStringAsync("Attachments.ashx?ptno=" & linked).Result)
        Dim file = client.GetAsync("Attachments.ashx?ptno=" & linked & "&slno=1").Result
        Assert.Equal("text/plain", file.Content.Headers.ContentType.MediaType)
        Assert.Equal("note of " & linked, file.Content.ReadAsStringAsync().Result)
        ' The unlinked patient gets a 404 for the list and for the file alike.
        Assert.Equal(HttpStatusCode.NotFound, client.GetAsync("Attachments.ashx?ptno=" & other).Result.StatusCode)
        Assert.Equal(HttpStatusCode.NotFound, client.GetAsync("Attachments.ashx?ptno=" & other & "&slno=1").Result.StatusCode)
    End Sub
End Class
