Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' Talks HTTP to the site that site.sh started, as a browser would; rows are set up straight in its database.
Public Class DepartmentsPageTests
    Private Const Page As String = "http://127.0.0.1:8080/CRM/CRMDepartments.aspx"
    Private Const Database As String = "Host=127.0.0.1;Database=crm;Username=crm;Password=crm"

    ''' <summary>
    ''' A random owner per test instance gives each test an empty department list; Next excludes
    ''' Integer.MaxValue, so _userCode + 1 below can't overflow.
    ''' </summary>
    Private ReadOnly _userCode As Integer = Random.Shared.Next(1000000, Integer.MaxValue)
    ''' <summary>
    ''' The cookie container keeps the session cookie from SignIn, so later posts are signed in as
    ''' _userCode.
    ''' </summary>
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})

    ' Signs in through the sign-in stand-in, which sends the browser on to the page; returns the page.
    Private Function SignIn() As String
        ' No ReturnUrl is passed, so the redirect lands on CRMDepartments.aspx and its HTML comes
        ' back.
        Return _client.GetStringAsync("http://127.0.0.1:8080/CRM/CRMLogin.aspx?UserCode=" & _userCode).Result
    End Function

    ''' <summary>
    ''' Inserts a department straight into the database plus the given number of outlets for it, and
    ''' returns the new GR_CODE.
    ''' </summary>
    Private Function AddRow(name As String, description As String, status As String, userCode As Integer, outlets As Integer) As Integer
        Using connection As New Npgsql.NpgsqlConnection(Database)
            connection.Open()
            ' GRC_ALIAS is not set; a Nothing description is written as NULL.
            Dim insert As New Npgsql.NpgsqlCommand("INSERT INTO CRM_DEPARTMENTS (GRC_DESC, GRC_DESCINFO, GRC_STATUS, US_CODE) VALUES (@name, @description, @status, @user) RETURNING GR_CODE", connection)
            insert.Parameters.AddWithValue("name", name)
            insert.Parameters.AddWithValue("description", If(CObj(description), DBNull.Value))
            insert.Parameters.AddWithValue("status", status)
            insert.Parameters.AddWithValue("user", userCode)
            ' ExecuteScalar yields the GR_CODE from RETURNING.
            Dim grCode As Integer = CInt(insert.ExecuteScalar())
            ' generate_series(1, @count) makes one outlet per number: 2 gives "Outlet 1" and
            ' "Outlet 2", 0 gives none.
            Dim outlet As New Npgsql.NpgsqlCommand("INSERT INTO CRM_OUTLETS (OL_NAME, GR_CODE) SELECT 'Outlet ' || n, @code FROM generate_series(1, @count) n", connection)
            outlet.Parameters.AddWithValue("code", grCode)
            outlet.Parameters.AddWithValue("count", outlets)
            outlet.ExecuteNonQuery()
            Return grCode
        End Using
    End Function

    ' Posts the page's form back as UpdatePanel1's partial postback does, with the hidden fields the page rendered.
    Private Function PostBack(html As String, control As String, fields As Dictionary(Of String, String)) As String
        Dim form As New Dictionary(Of String, String)
        ' Copies hidden fields such as __VIEWSTATE back HTML-decoded, as rendered; the pattern
        ' needs name, id and value in that order.
        For Each hidden As Match In Regex.Matches(html, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            form(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        For Each field In fields
            ' Keys are prefixed with the content placeholder's naming container to match the
            ' rendered control names.
            form("ctl00$ContentPlaceHolder1$" & field.Key) = field.Value
        Next
        ' A submit button posts its own name and value; any other control is named in __EVENTTARGET, as __doPostBack does.
        If Not fields.ContainsKey(control) Then form("__EVENTTARGET") = "ctl00$ContentPlaceHolder1$" & control
        ' The "panel|control" value tells the ScriptManager which UpdatePanel and control raised
        ' the async postback.
        form("ctl00$ScriptManager1") = "ctl00$ContentPlaceHolder1$UpdatePanel1|ctl00$ContentPlaceHolder1$" & control
        form("__ASYNCPOST") = "true"
        Dim request As New HttpRequestMessage(HttpMethod.Post, Page) With {.Content = New FormUrlEncodedContent(form)}
        ' With __ASYNCPOST this makes the server answer in the partial-rendering delta format,
        ' which the assertions search.
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Return _client.SendAsync(request).Result.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>
    ''' Posts a fresh page's dialog; hdnGrcodemode "0" adds a department, a real GR_CODE edits that
    ''' one.
    ''' </summary>
    Private Function Save(department As String, Optional grCode As String = "0") As String
        Return PostBack(SignIn(), "btnSave", New Dictionary(Of String, String) From {
            {"txtDepartment", department}, {"txtDeptDesc", "Desc of " & department}, {"txtAlias", "AL"},
            {"chkDeptActive", "on"}, {"hdnGrcodemode", grCode}, {"btnSave", " Save "}})
    End Function

    <Fact>
    Public Sub WithoutSession_RedirectsToSignIn()
        ' Redirects aren't followed and there is no cookie, so the unsigned-in 302 itself is
        ' checked.
        Dim client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
        Dim response = client.GetAsync(Page).Result
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        ' HttpUtility.UrlEncode writes slashes as lowercase %2f.
        Assert.Equal("/CRM/CRMLogin.aspx?ReturnUrl=%2fCRM%2fCRMDepartments.aspx", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub List_ShowsOnlyTheUsersDepartments()
        Dim sales As Integer = AddRow("Sales", "Selling <goods>", "Y", _userCode, 2)
        Dim stores As Integer = AddRow("Stores", Nothing, "N", _userCode, 0)
        ' Belongs to the next user code, so it must not appear in this user's list.
        AddRow("Someone else's", "hidden", "Y", _userCode + 1, 1)

        Dim html As String = SignIn()

        ' Expects Sales then Stores with serials 1 and 2, outlet counts in brackets, the
        ' description HTML-encoded, Y as Active, N as Inactive and each GR_CODE in data-slno.
        Assert.Matches("(?s)>\s*1\s*</td>.*Sales\(2\).*Selling &lt;goods&gt;.*>\s*Active\s*<.*data-slno='" & sales & "'.*" &
                       ">\s*2\s*</td>.*Stores\(0\).*>\s*Inactive\s*<.*data-slno='" & stores & "'", html)
        Assert.DoesNotContain("Someone else", html)
        Assert.DoesNotContain("No Data Found", html)
    End Sub

    <Fact>
    Public Sub List_WithNoDepartments_WarnsNoDataFound()
        Dim html As String = SignIn()

        ' An empty list shows the text in the table div and also raises a warning script.
        Assert.Contains("_CRMDeptDtls"" class=""crmtablediv "">No Data Found</div>", html)
        Assert.Contains("ShowError('Warning','No Data Found');", html)
    End Sub

    <Fact>
    Public Sub Add_WarnsOnEmptyOrDuplicateName_ElseSavesAndListsIt()
        Dim empty As String = Save("")
        Assert.Contains("ShowError('Warning','Please enter Message');", empty)
        ' An empty name is refused before saving, so the list stays empty.
        Assert.Contains("No Data Found", empty)

        Dim saved As String = Save("Sales")
        Assert.Contains("ShowError('Info','Data Saved Successfully');", saved)
        ' A good save hides the dialog, relists the row with 0 outlets and clears the name box.
        Assert.Contains("$('#ctl00_ContentPlaceHolder1_AddDeptDiv').hide();", saved)
        Assert.Matches("(?s)Sales\(0\)\s*</div>\s*<div class='TrDescription' >\s*Desc of Sales\s*</div>.*?>\s*Active\s*<", saved)
        Assert.Matches("_txtDepartment"" type=""text""[^>]* value="""" />", saved)

        Dim duplicate As String = Save("Sales")
        Assert.Contains("ShowError('Warning','Department Already Exist');", duplicate)
        ' A fresh page shows one Sales row, so the duplicate save added nothing.
        Assert.Single(Regex.Matches(SignIn(), "Sales\(0\)"))
    End Sub

    <Fact>
    Public Sub Edit_LoadsTheRowIntoTheDialog_AndSaveUpdatesIt()
        Dim grCode As String = AddRow("Stores", "Old", "N", _userCode, 1).ToString()
        ' The dialog's checkbox is still ticked from an earlier edit of an active department.
        Dim edit As String = PostBack(SignIn(), "BTedit", New Dictionary(Of String, String) From {{"hdnGrcodemode", grCode}, {"chkDeptActive", "on"}})
        Assert.Contains("$('#ctl00_ContentPlaceHolder1_AddDeptDiv').show();", edit)
        Assert.Matches("_txtDepartment"" type=""text""[^>]* value=""Stores""", edit)
        ' Status N renders the box unticked even though "on" was posted.
        Assert.Matches("_chkDeptActive"" type=""checkbox"" />", edit)
        Assert.Contains(">Old</textarea>", edit)

        Save("Stores North", grCode)
        Dim html As String = SignIn()
        ' The update keeps the same GR_CODE and its one outlet, with the new name, description and
        ' Active status.
        Assert.Matches("(?s)Stores North\(1\)\s*</div>\s*<div class='TrDescription' >\s*Desc of Stores North\s*</div>.*?>\s*Active\s*<", html)
        Assert.Contains("data-slno='" & grCode & "'", html)
        ' The old name no longer appears in the list.
        Assert.DoesNotMatch("Stores\(", html)
    End Sub
End Class
