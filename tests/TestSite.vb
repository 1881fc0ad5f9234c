Imports Npgsql

' The site that start.sh starts and its database, as the tests reach them. Each test inserts its own rows:
' portal users of hospital H1 with the password "pw", patients, links and hospitals that it removes again.
Public Module TestSite
    Private Const ConnectionString = "Host=127.0.0.1;Port=5432;Database=portal;Username=portal;Password=portal"
    Private ReadOnly _random As New Random

    Public Function Sql(text As String, ParamArray values As Object()) As Object
        Using connection As New NpgsqlConnection(ConnectionString), command As New NpgsqlCommand(text, connection)
            For index = 0 To values.Length - 1
                command.Parameters.AddWithValue("p" & index, values(index))
            Next
            connection.Open()
            Return command.ExecuteScalar()
        End Using
    End Function

    Public Function AddUser() As String
        ' Twelve hex characters of a new GUID after "test" keep the user names apart across runs.
        Dim userName = "test" & Guid.NewGuid().ToString("N").Substring(0, 12)
        ' Every user belongs to H1 with the password pw, which SignedIn posts, and has its user
        ' name as display name.
        Sql("INSERT INTO portal_user (pun_ho_code, pun_user_name, pun_password, pun_display_name) VALUES ('H1', @p0, 'pw', @p0)", userName)
        Return userName
    End Function

    Public Function AddPatient(length As Integer, name As String) As String
        ' Length 10 gives ten random digits, which may start with 0.
        Dim patientNo = String.Concat(Enumerable.Range(0, length).Select(Function(i) _random.Next(10)))
        Sql("INSERT INTO patient (pt_no, pt_name) VALUES (@p0, @p1)", patientNo, name)
        Return patientNo
    End Function

    Public Sub Link(userName As String, patientNo As String, active As Integer, Optional hospitalCode As String = "H1")
        ' The link goes through the user's row at the given hospital; where that row is missing,
        ' the SELECT yields nothing and no link is inserted.
        Sql("INSERT INTO portal_patient_link SELECT pun_code, @p1, @p2 FROM portal_user WHERE pun_user_name = @p0 AND pun_ho_code = @p3",
            userName, patientNo, active, hospitalCode)
    End Sub

    ' An active hospital of the group with its PSC_DISTRIBUTED setting; RemoveHospital takes it and its users away.
    Public Function AddHospital(distributed As String) As String
        ' The code is T followed by a number from 0 to 999999.
        Dim code = "T" & _random.Next(1000000)
        Sql("INSERT INTO multi_hospital (mh_code, mh_name, active) VALUES (@p0, 'Test Hospital', 'Y')", code)
        Sql("INSERT INTO portal_settings (psc_ho_code, psc_distributed) VALUES (@p0, @p1)", code, distributed)
        Return code
    End Function

    Public Sub RemoveHospital(code As String)
        Sql("DELETE FROM multi_hospital WHERE mh_code = @p0", code)
    End Sub

    Public Function NewClient() As HttpClient
        ' The cookie container keeps the session between requests, and redirects are not followed
        ' so the tests can read 302 answers and their Location.
        Dim handler As New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False}
        Return New HttpClient(handler) With {.BaseAddress = New Uri("http://127.0.0.1:8080/PP/")}
    End Function

    Public Function Post(client As HttpClient, url As String, ParamArray fields As String()) As HttpResponseMessage
        ' The fields are read as name, value, name, value; an odd last field is dropped by the
        ' integer division.
        Dim pairs = Enumerable.Range(0, fields.Length \ 2).Select(Function(i) New KeyValuePair(Of String, String)(fields(2 * i), fields(2 * i + 1)))
        Return client.PostAsync(url, New FormUrlEncodedContent(pairs)).Result
    End Function

    Public Function SignedIn(userName As String) As HttpClient
        Dim client = NewClient()
        Assert.Equal(HttpStatusCode.Found, Post(client, "Login.aspx", "txtUserName", userName, "txtPassword", "pw").StatusCode)
        Return client
    End Function

    Public Function GetPage(client As HttpClient) As String
        Return client.GetStringAsync("ViewAttachments.aspx").Result
    End Function

    ' Chooses a hospital in the box, as the browser posts it back.
    Public Function ChooseHospital(client As HttpClient, page As String, code As String) As String
        ' The post carries the page's view state and event validation, as a WebForms postback of
        ' the box change needs.
        Dim response = Post(client, "ViewAttachments.aspx", "__EVENTTARGET", "cmbHospital", "cmbHospital", code,
                            "__VIEWSTATE", HiddenValue(page, "__VIEWSTATE"), "__EVENTVALIDATION", HiddenValue(page, "__EVENTVALIDATION"))
        Return response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
    End Function

    Public Function HiddenValue(page As String, id As String) As String
        ' The result is an empty string when the page has no such input.
        Return Regex.Match(page, "id=""" & id & """ value=""([^""]*)""").Groups(1).Value
    End Function

    ' The patient numbers of the list's rows, in order.
    Public Function PatientNumbers(page As String) As String()
        Return Regex.Matches(page, "hidptno[^>]*value=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function
End Module
