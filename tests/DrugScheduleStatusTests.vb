' Drives the site that start.sh started (on PORT, default 8080) over HTTP, as the page's users reach
' it, against the demo data of db/demo.sql.
Public Class DrugScheduleStatusTests
    ''' <summary>
    ''' PORT overrides the port; when it is unset, the two-argument If falls back to 8080, and every
    ''' client from NewClient uses this as its base address.
    ''' </summary>
    Private Shared ReadOnly Site As New Uri("http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080"))
    Private Const PagePath As String = "/EMR/DrugScheduleStatus.aspx?PT_NO=P1001&IPNO=IP2001"
    ''' <summary>
    ''' The handler follows redirects, so tests compare this with the AbsolutePath of the final
    ''' request URI to see where CheckSession sent a request.
    ''' </summary>
    Private Const SignInPath As String = "/stubs/SignIn.aspx"

    Private Shared Function NewClient() As HttpClient
        ' Each client has its own cookie container, so the session cookie set at sign-in travels
        ' only with that client's later requests, and a new client starts signed out.
        Return New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.BaseAddress = Site}
    End Function

    ' Opens path, which sends a client without a signed-in user to sign-in, and signs in there.
    Private Shared Function SignIn(client As HttpClient, path As String, Optional userName As String = "nurse1") As HttpResponseMessage
        ' After the redirect is followed, RequestUri is the sign-in URL with its ReturnUrl query,
        ' so posting there signs in and comes back to path.
        Dim signInPage = client.GetAsync(path).Result
        Return client.PostAsync(signInPage.RequestMessage.RequestUri,
                                New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"UserName", userName}})).Result
    End Function

    Private Shared Function Text(response As HttpResponseMessage) As String
        Return response.Content.ReadAsStringAsync().Result
    End Function

    Private Shared Function OpenPage(path As String) As String
        Return Text(SignIn(NewClient(), path))
    End Function

    Private Shared Function Label(html As String, id As String) As String
        ' The lazy match stops at the first closing div after the element, and Trim drops the
        ' surrounding white space, such as the space added before each address line.
        Return Regex.Match(html, "id=""" & id & """[^>]*>(.*?)</div>", RegexOptions.Singleline).Groups(1).Value.Trim()
    End Function

    ' The page's state fields, to post it back.
    Private Shared Function StateFields(html As String) As Dictionary(Of String, String)
        ' ToDictionary throws if a name appears twice; values are HTML-decoded so
        ' FormUrlEncodedContent encodes them again, as a browser would.
        Return Regex.Matches(html, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""").
            ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value))
    End Function

    ' Each listed schedule's row and its doses, white space folded, in the order shown.
    Private Shared Function Schedules(html As String) As String()
        ' Splitting on the outer repeater's row id prefix gives one piece per listed schedule,
        ' running up to the next row, so it holds that schedule's inner dose table; Skip(1) drops
        ' the markup before the first row.
        Return html.Split("<tr id=""rptrDrugScheduleList_").Skip(1).Select(Function(s) Regex.Replace(s, "\s+", " ")).ToArray()
    End Function

    ' Total, given, rejected, omitted and to-give counts of a listed schedule.
    Private Shared Function Counts(schedule As String) As String
        ' Numbers come out in markup order, so one schedule yields for example 6,1,1,1,1; a count
        ' that is not rendered shortens the string rather than failing.
        Return String.Join(",", Regex.Matches(schedule, "margin-right:5px;' ?> (\d+)</div>").Select(Function(m) m.Groups(1).Value))
    End Function

    ' Posts the page back through btnLoadMed with one filter set, as the page that opens it does.
    Private Shared Function Filter(radio As String) As String()
        Dim client = NewClient()
        ' Signing in on this same client keeps the session, and the signed-in page supplies the
        ' state fields a postback needs.
        Dim fields = StateFields(Text(SignIn(client, PagePath)))
        fields("optCurrent") = radio
        ' Page_Load loads no data on a postback, so naming btnLoadMed is what runs
        ' FillPendingMedicineSchedule with the chosen filter.
        fields("__EVENTTARGET") = "btnLoadMed"
        Return Schedules(Text(client.PostAsync(PagePath, New FormUrlEncodedContent(fields)).Result))
    End Function

    <Fact>
    Public Sub PanelShowsThePatientsDetailsEncoded()
        Dim html = OpenPage(PagePath)
        ' Whole years, as the query's age() gives them: one less while today is before the
        ' birthday, so in year Y the age is Y-1986 before it and Y-1985 from it on.
        Dim age = Today.Year - 1985 - If(Today < New Date(Today.Year, 4, 20), 1, 0)
        Assert.Equal("P1001", Label(html, "divLbl_pId"))
        ' The apostrophe arrives as &#39; because the page HTML-encodes the title and name joined
        ' by a dot.
        Assert.Equal("Ms.Maria O&#39;Neil", Label(html, "divLbl_PatientName"))
        Assert.Matches("^\d\d/\d\d/1985$", Label(html, "divLbl_DOB"))
        Assert.Equal("0501234567", Label(html, "divLbl_Mobile"))
        Assert.Equal("maria@example.com", Label(html, "divLbl_Email"))
        Assert.Equal(age & "/ Female", Label(html, "divLbl_AgeGndr"))
        Assert.Equal("12 Palm Street Riverside Eastport", Label(html, "divLbl_Address"))
        Assert.Equal("Irish", Label(html, "divLbl_Nation"))
    End Sub

    <Fact>
    Public Sub UnknownPatientKeepsTheMarkupLabelsAndStillLists()
        Dim html = OpenPage("/EMR/DrugScheduleStatus.aspx?PT_NO=NOSUCH&IPNO=IP2001")
        Assert.Equal("", Label(html, "divLbl_pId"))
        ' With no patient row the labels keep their markup content, yet the list still binds,
        ' because it depends only on IPNO.
        Assert.Equal("&nbsp; <span></span>", Label(html, "divLbl_PatientName"))
        Assert.Equal(2, Schedules(html).Length)
    End Sub

    <Fact>
    Public Sub OnlyHidePatInfoYSwapsThePanelForTheCompactBlock()
        Dim html = OpenPage(PagePath & "&HidePatInfo=Y")
        Assert.Matches("id=""divPatInfo""[^>]*display:none;", html)
        Assert.Matches("id=""divPatInfoNamePatId""[^>]*display:block;", html)
        Assert.Equal("P1001", Label(html, "divLbl_pId_Secondary"))
        Assert.Equal("Ms.Maria O&#39;Neil", Label(html, "divLbl_PatientName_secondary"))
        ' Lower-case y fails the exact comparison, so the details panel stays shown and the
        ' compact block keeps its hidden markup style.
        html = OpenPage(PagePath & "&HidePatInfo=y")
        Assert.DoesNotMatch("id=""divPatInfo""[^>]*display:none;", html)
        Assert.Matches("id=""divPatInfoNamePatId""[^>]*display: none""", html)
    End Sub

    <Fact>
    Public Sub FirstRequestListsCurrentSchedulesNewestFirstWithTheirDoses()
        Dim rows = Schedules(OpenPage(PagePath))
        Assert.Equal(2, rows.Length)
        Assert.Contains("Amoxicillin", rows(0))
        ' Amoxicillin comes first under the newest-first PddDate sort, and with no dose given it
        ' is shaded wheat.
        Assert.Contains("class=""MedRow"" style=""background-color:Wheat;"" title=""Not Given schedule"">", rows(0))
        Assert.Equal("2,0,0,0,2", Counts(rows(0)))
        Assert.Contains("Paracetamol", rows(1))
        ' A schedule with a dose given gets no style or title, so its class follows the id
        ' directly.
        Assert.Matches("^\w+"" class=""MedRow"">", rows(1))
        Assert.Equal("6,1,1,1,1", Counts(rows(1)))
        Assert.Matches("class=GivenRowClass>.* 10/12/2026 08:00:00 AM .* Given " &
                       ".*class=RejectedRowClass>.* 10/12/2026 02:00:00 PM .* Rejected " &
                       ".*class=OmittedRowClass>.* 10/12/2026 08:00:00 PM " &
                       ".*class=PendingRowClass>.* 11/12/2026 08:00:00 AM .* Pending ", rows(1))
    End Sub

    <Fact>
    Public Sub StoppedListsStoppedSchedulesWithWhoAndWhy()
        Dim rows = Filter("optStopped")
        Assert.Single(rows)
        Assert.Contains("Ceftriaxone", rows(0))
        Assert.Contains("title=""Discontinued by: nurse.joy ,Reason : Allergic rash "" style='display:inline-block;'", rows(0))
        Assert.Equal("2,1,0,0,1", Counts(rows(0)))
        Assert.Matches("class=GivenRowClass>.*class=PendingRowClass>", rows(0))
    End Sub

    <Fact>
    Public Sub CompletedListsSchedulesWithNothingLeftToGive()
        Dim rows = Filter("optCompleted")
        Assert.Single(rows)
        Assert.Contains("Omeprazole", rows(0))
        Assert.Contains("style=""background-color:#bfe495;color:gray;"" title=""Completed schedule"">", rows(0))
        Assert.Matches("class=GivenRowClass>.*class=GivenRowClass>", rows(0))
    End Sub

    <Fact>
    Public Sub AllListsEveryScheduleInTheOrderReturned()
        Dim rows = Filter("optAll")
        ' Unfiltered, rows keep the query's pdcslno order, not the newest-first sort of the
        ' filtered views.
        Assert.Equal({"Paracetamol", "Amoxicillin", "Omeprazole", "Ceftriaxone"},
                     rows.Select(Function(r) Regex.Match(r, "normal;""> (\w+)").Groups(1).Value))
        Assert.All(rows, Sub(r) Assert.Contains("RowClass>", r))
    End Sub

    <Fact>
    Public Sub RequestsWithoutASignedInUserGoToSignIn()
        ' The state fields come from a signed-in page, so the later post is a proper postback that
        ' only lacks a session on the new client.
        Dim fields = StateFields(OpenPage(PagePath))
        fields("__EVENTTARGET") = "btnLoadMed"
        Dim client = NewClient()
        Assert.Equal(SignInPath, client.GetAsync(PagePath).Result.RequestMessage.RequestUri.AbsolutePath)
        Assert.Equal(SignInPath, client.PostAsync(PagePath, New FormUrlEncodedContent(fields)).Result.RequestMessage.RequestUri.AbsolutePath)
        ' An empty user name is refused, and the next GET is still redirected, so no session was
        ' stored.
        Assert.Contains("Enter a user name.", Text(SignIn(client, PagePath, "")))
        Assert.Equal(SignInPath, client.GetAsync(PagePath).Result.RequestMessage.RequestUri.AbsolutePath)
    End Sub

    <Fact>
    Public Sub AfterSignInThePageOpensWithTheHospitalSetting()
        Dim response = SignIn(NewClient(), PagePath)
        ' The redirect back to ReturnUrl keeps the original path and query string.
        Assert.Equal(PagePath, response.RequestMessage.RequestUri.PathAndQuery)
        Assert.Contains("id=""hdnAutoDrugSchedule"" type=""hidden"" value=""Y""", Text(response))
    End Sub

    <Fact>
    Public Sub CloseClosesTheWindowWithoutPostingBack()
        ' A button of type button submits no form, so Close runs only the script and sends no
        ' postback.
        Assert.Matches("<button id=""btnClose"" class=""NewButton"" type=""button""[^>]* onclick=""window.close\(\)"">\s*Close \[Alt\+O\]</button>",
                       OpenPage(PagePath))
    End Sub
End Class
